' Sends receipts to the Uyumsoft web services as e-invoices, e-archive invoices and guest checks,
' and polls their status. The Uyumsoft singleton holds two WCF clients that share the sender's
' credentials. Each client gets an endpoint behavior whose inspector adds a SoftwareDefinitionId
' header to requests. Each Send method asks CreateXml for the receipt's XML, deserializes it into
' the service's UBL type, sends it and records the returned id and number through
' EUtil.UpdateFinans or Erteleme. GetStatus uses _hasConnection, refreshed by TestConnection, to
' decide whether to query, then writes the reported states to POS_GECICI_EGONDER and POS_GECICI.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports P_POS.UyumsoftService
Imports P_POS.UyumsoftAdisyon

Public Class Uyumsoft
    Implements IEfatura


    ''' <summary>
    ''' The invoice client and its user record serve SendFatura, SendArsiv, EfaturaMuklefimi,
    ''' GetStatus, CheckUid and TestConnection.
    ''' </summary>
    Private ReadOnly _client As UyumsoftService.BasicIntegrationClient
    Private ReadOnly _userInfo As UyumsoftService.UserInformation
    ''' <summary>
    ''' The guest-check client and its user record are used only by SendAdisyon.
    ''' </summary>
    Private ReadOnly _clientAdisyon As BasicGuestCheckIntegrationClient
    Private ReadOnly _userInfoAdisyon As UyumsoftAdisyon.UserInformation
    Private ReadOnly _gonderici As EFaturaUtil.GondericiInfo

    ''' <summary>
    ''' Starts False, so the first GetStatus call always runs TestConnection before querying. Only
    ''' TestConnection changes it.
    ''' </summary>
    Private _hasConnection As Boolean = False

    ''' <summary>
    ''' The lambda captures the gonderici of the first GetInstance call. Later calls get the
    ''' instance built from that sender, and so does a retry after a failed construction. With
    ''' PublicationOnly, several threads may run the constructor, and the first one to finish is
    ''' published.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Uyumsoft) = Nothing
    Public Shared Function GetInstance(gonderici As EFaturaUtil.GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then _
            Lazy = New Lazy(Of Uyumsoft)(Function() New Uyumsoft(gonderici), System.Threading.LazyThreadSafetyMode.PublicationOnly)
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' An exception here is logged and thrown again. Lazy does not cache the failure, so a later
    ''' call tries to create the instance again.
    ''' </summary>
    Private Sub New(gonderici As EFaturaUtil.GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New BasicIntegrationClient
            _userInfo = New UyumsoftService.UserInformation
            Dim adress As String = _client.Endpoint.Address.ToString
            ' Rebuilds the endpoint address from its own string form before the behavior and
            ' credentials are attached.
            _client.Endpoint.Address = New System.ServiceModel.EndpointAddress(adress)
            ' The behavior is added before any call opens the channel, so its inspector sees every
            ' request of this client.
            _client.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior)
            ' Credentials go both on the WCF client and into the UserInformation record that every
            ' service operation takes as its first argument.
            _client.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
            _client.ClientCredentials.UserName.Password = _gonderici.FaturaSifre
            _userInfo.Username = _gonderici.FaturaKullaniciAdi
            _userInfo.Password = _gonderici.FaturaSifre


            ' The guest-check client gets the same address, behavior and credential setup as the
            ' invoice client.
            _clientAdisyon = New BasicGuestCheckIntegrationClient
            _userInfoAdisyon = New UyumsoftAdisyon.UserInformation
            Dim adressa As String = _clientAdisyon.Endpoint.Address.ToString
            _clientAdisyon.Endpoint.Address = New System.ServiceModel.EndpointAddress(adressa)
            _clientAdisyon.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior)
            _clientAdisyon.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
            _clientAdisyon.ClientCredentials.UserName.Password = _gonderici.FaturaSifre
            _userInfoAdisyon.Username = _gonderici.FaturaKullaniciAdi
            _userInfoAdisyon.Password = _gonderici.FaturaSifre
        Catch ex As Exception
            HataYaz.Log(ex, "Uyumsoft/New/")
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Exceptions inside the Try are logged and stored on the result, so the caller gets an
    ''' EbelgeDonus rather than an exception.
    ''' </summary>
    Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura

        Dim result = New EbelgeDonus()
        Try
            Dim x As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(x) AndAlso Not IsNothing(x.Xml) Then
                ' The root name and namespace must match the UBL Invoice element in the generated
                ' XML. Otherwise Deserialize throws an InvalidOperationException, which is caught
                ' below.
                Dim xRoot As New Xml.Serialization.XmlRootAttribute("Invoice")
                xRoot.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2"
                xRoot.IsNullable = False

                Dim mySerializer As New Xml.Serialization.XmlSerializer(GetType(UyumsoftService.InvoiceType), xRoot)
                Dim gecici As UyumsoftService.InvoiceType = TryCast(mySerializer.Deserialize(GetStream(x.Xml)), UyumsoftService.InvoiceType)
                Dim invoiceInfo As New UyumsoftService.InvoiceInfo() With {.Invoice = gecici}
                Dim infol = New UyumsoftService.InvoiceInfo() {invoiceInfo}
                ' TargetCustomer is set only when ExNotEmpty reports the alias as non-empty.
                If firmaAlias.ExNotEmpty Then
                    infol(0).TargetCustomer = New UyumsoftService.CustomerInfo() With {.Alias = firmaAlias}
                End If
                Dim sonuc = _client.SendInvoice(_userInfo, infol)
                ' Only the first reply element is read, matching the single invoice sent. A
                ' missing Id still counts as success: Uid gets a notice text and UpdateFinans
                ' still runs.
                If sonuc.IsSucceded = True Then
                    If Not IsNothing(sonuc.Value(0).Id) Then
                        result.Uid = sonuc.Value(0).Id.ToString
                    Else
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    result.BelgeNo = sonuc.Value(0).Number.ToString
                    '''Parametreden gelen finans unik kod update ediliyor.
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.Hata(sonuc.Message.ToString)
                End If

            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            HataYaz.Log(ex, "Uyumsoft/SendFatura/")
            result.Hata(ex)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Only belgeBasimTipi 4, 5 or 6 builds XML. A value such as 2 shows FIS_BASIM_TIPI_BOS, leaves
    ''' x as Nothing and then also takes the "Xml oluşturulamadı" branch, so the user sees two
    ''' messages.
    ''' </summary>
    Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result = New EbelgeDonus()
        Try
            Dim x As XmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                x = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If


            If Not IsNothing(x) AndAlso Not IsNothing(x.Xml) Then
                Dim xRoot As New Xml.Serialization.XmlRootAttribute("Invoice")
                xRoot.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2"
                xRoot.IsNullable = False

                Dim mySerializer As New Xml.Serialization.XmlSerializer(GetType(UyumsoftService.InvoiceType), xRoot)
                Dim gecici As UyumsoftService.InvoiceType = TryCast(mySerializer.Deserialize(GetStream(x.Xml)), UyumsoftService.InvoiceType)
                Dim invoiceInfo As New UyumsoftService.InvoiceInfo() With {.Invoice = gecici}
                Dim infol = New UyumsoftService.InvoiceInfo() {invoiceInfo}
                ' DeliveryType is 0 only when DocumentType equals "KAGIT". Any other value,
                ' including Nothing, gives 1.
                infol(0).EArchiveInvoiceInfo = New EArchiveInvoiceInformation() With {.DeliveryType = If(x.DocumentType = "KAGIT", 0, 1)}

                Dim sonuc = _client.SendInvoice(_userInfo, infol)
                If sonuc.IsSucceded = True Then
                    If Not IsNothing(sonuc.Value(0).Id) Then
                        result.Uid = sonuc.Value(0).Id.ToString
                    Else
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    result.BelgeNo = sonuc.Value(0).Number.ToString

                    '''Parametreden gelen finans unik kod update ediliyor.
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.Hata(sonuc.Message.ToString)
                End If

            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            HataYaz.Log(ex, "Uyumsoft/SendArsiv/")
            ' Unlike SendFatura, only the exception text is stored on the result.
            result.Hata(ex.Message)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Rewinding to position 0 lets Deserialize read from the start. The writer is not disposed
    ''' because disposing a StreamWriter also closes the stream being returned.
    ''' </summary>
    Private Function GetStream(ByVal s As String) As IO.Stream
        Dim stream As New MemoryStream()
        Dim writer As New StreamWriter(stream)
        writer.Write(s)
        writer.Flush()
        stream.Position = 0
        Return stream
    End Function
    ''' <summary>
    ''' With no internet connection the service is not called, and Sonuc keeps the default set by
    ''' ResultEfaturaMukellefimi. Exceptions from IsEInvoiceUser propagate to the caller.
    ''' </summary>
    Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim result = New ResultEfaturaMukellefimi
        If InternetConnection.GetInstance.IsConnededNet Then
            If _client.IsEInvoiceUser(_userInfo, vegiNumarasi, "").Value Then
                result.Sonuc = ResultEfaturaMukellefimi.Status.EVET
            Else
                result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns 0 when no connection can be made, because Nothing converts to 0 for Integer. It also
    ''' returns 0 when every id in CheckList is cached. Otherwise it returns the mapped code of the
    ''' last invoice in the reply.
    ''' </summary>
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Dim returng As Integer

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then Return Nothing
        End If
        Try
            Dim mesaj As String

            Dim kontrol As New List(Of String)
            ' Ids still held in Utility.Cache are skipped, which keeps recently queried invoices
            ' out of the request.
            For Each i In value.CheckList.ToArray
                If IsNothing(Utility.Cache.GetCache(i)) Then kontrol.Add(i)
            Next

            If kontrol.Count = 0 Then Return 0
            Dim result = _client.QueryOutboxInvoiceStatus(_userInfo, kontrol.ToArray)
            If Not IsNothing(result) AndAlso result.IsSucceded AndAlso Not IsNothing(result.Value) Then
                For Each inv In result.Value
                    ' Known codes map to the local states: 100 to 5, 300 to 4, 1000 to 1 and 1200
                    ' to 2. Other codes pass through unchanged with the service message plus
                    ' GetStatusAcilama's text. For example, code 2000 gives returng 2000 and the
                    ' message "<message> / Hata".
                    Select Case inv.StatusCode
                        Case 100
                            returng = 5
                            mesaj = "Gonderime hazır zarflanıyor"
                        Case 300
                            returng = 4
                            mesaj = "Gönderildi"
                        Case 1000
                            returng = 1
                            mesaj = "Kabul edildi"
                        Case 1200
                            returng = 2
                            mesaj = "Rededildi"
                        Case Else
                            returng = inv.StatusCode
                            mesaj = inv.Message & " / " & GetStatusAcilama(returng)
                    End Select
                    ' A reported code of 0 falls to Case Else as 0 and skips every update for that
                    ' invoice.
                    If Not returng = 0 Then

                        Dim gecici = value.GetPosGecici(inv.InvoiceId)
                        ' Every code except 1, 2, 4 and 2000 caches the id, so later calls skip it
                        ' while the entry lives. An invoice at 100 (mapped to 5) is cached; one at
                        ' 1000 (mapped to 1) is not.
                        If Not returng.In(1, 2, 4, 2000) Then
                            Utility.Cache.Add(inv.InvoiceId, inv.InvoiceId, 5)
                        End If
                        If gecici > 0 Then
                            ' The variable holds the row's FIS value and is later passed to
                            ' CheckUid as fis.
                            Dim uuid = DblLocal.GetLong($"SELECT FIS FROM POS_GECICI WHERE ID={gecici}")
                            If uuid > 0 Then
                                ' Single quotes are doubled so the message stays inside its SQL
                                ' literal. STATUS and E_FATURA_KABUL_DURUMU both receive the
                                ' mapped code.
                                Dim sql = $"UPDATE POS_GECICI_EGONDER SET  MESSAGE='{mesaj.Replace("'", "''")}',STATUS ={returng}, " &
                                          $"E_FATURA_KABUL_DURUMU={returng} " &
                                          $"WHERE POS_GECICI={gecici}"
                                If DblLocal.SaveRow(sql, True) Then
                                    ' The document number is looked up only after the status row
                                    ' is saved. It is copied to BELGE_NUMARASI only when CheckUid
                                    ' returns ErrorCode 0 and a non-empty number.
                                    Dim result2 = CheckUid(inv.InvoiceId, uuid)
                                    If result2.ErrorCode = 0 AndAlso result2.BelgeNo.ExNotEmpty Then
                                        Dim sql2 = $"UPDATE POS_GECICI SET BELGE_NUMARASI ='{result2.BelgeNo.Replace("'", "''")}' WHERE ID = {gecici}"
                                        DblLocal.SaveRow(sql2, True)
                                    End If
                                End If
                            End If
                        End If
                        ' Runs for every non-zero code, even when no POS_GECICI row or FIS value
                        ' was found.
                        EUtil.StatusSave(returng, mesaj)
                    End If
                Next



            End If



        Catch ex As Exception
            HataYaz.Log(ex, "Uyumsoft/GetStatus/")
            ' After a failure the connection is tested again. If it is now down, the next call
            ' tests first and returns 0 when it stays down.
            TestConnection()
        End Try
        Return returng
    End Function
    ''' <summary>
    ''' Queries the outbox for the single id with PageSize 1, copies DocumentId into Uid and
    ''' InvoiceId into BelgeNo, and calls UpdateFinans for each item. An unsuccessful query, an
    ''' empty list or any exception sets ErrorCode to -1. GetStatus treats only 0 as success.
    ''' </summary>
    Private Function CheckUid(ByVal uuid As String, ByVal fis As Long) As EbelgeDonus
        Dim result = New EbelgeDonus()
        Try
            Dim filterModel = New OutboxInvoiceListQueryModel() With {
            .InvoiceIds = {uuid},
            .PageSize = 1
        }
            Dim queryResult = _client.GetOutboxInvoiceList(_userInfo, filterModel)
            If queryResult.IsSucceded Then
                If Not IsNothing(queryResult.Value.Items) AndAlso queryResult.Value.Items.Count > 0 Then
                    For l = 0 To queryResult.Value.Items.Count - 1
                        result.Uid = queryResult.Value.Items(l).DocumentId
                        result.BelgeNo = queryResult.Value.Items(l).InvoiceId
                        EUtil.UpdateFinans(result, fis)
                    Next
                Else
                    result.ErrorCode = -1
                End If
            Else
                result.ErrorCode = -1
            End If
        Catch ex As Exception
            result.ErrorCode = -1
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Unknown codes return an empty string. For example, code 500 makes GetStatus store
    ''' "&lt;message&gt; / ".
    ''' </summary>
    Private Function GetStatusAcilama(code As Integer) As String
        Select Case code
            Case 0
                Return "Taslak"
            Case 10
                Return "İptal edildi"
            Case 100
                Return "Kuyrukta"
            Case 200
                Return "İşlemde"
            Case 300
                Return "Gibe gönderildi"
            Case 1000
                Return "Onaylandı"
            Case 1100
                Return "Onay bekliyor"
            Case 1200
                Return "Rededildi"
            Case 1300
                Return "İptal edildi"
            Case 1400
                Return "E Arşiv iptal edildi"
            Case 2000
                Return "Hata"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' _hasConnection becomes True only when the internet check passes, ExIsActive holds and the
    ''' service's TestConnection returns True. Every other path, including an exception, leaves it
    ''' False.
    ''' </summary>
    Private Sub TestConnection()

        Try
            If Not InternetConnection.GetInstance.IsConnededNet Then
                _hasConnection = False
                Exit Sub
            End If
            If _client.ExIsActive Then
                _hasConnection = _client.TestConnection(_userInfo).Value
            Else
                _hasConnection = False
            End If
        Catch ex As Exception
            _hasConnection = False
            HataYaz.Log(ex, "Bien/TestConnection/" & _client.ExStateValue)
        End Try
    End Sub
    ''' <summary>
    ''' Accepts more print types than SendArsiv: 0, 3, 4, 5 and 6. Every outcome is reported to
    ''' Erteleme under fis.ExCacheKeyString: Succes on success, and Fatal on a service error,
    ''' missing XML or an exception.
    ''' </summary>
    Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Dim result = New EbelgeDonus()
        Try
            Dim x As XmlDonus = Nothing
            If belgeBasimTipi.In(0, 3, 4, 5, 6) Then
                x = CreateXml.GetInstance.Adisyon(fis, _gonderici)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
            If Not IsNothing(x) AndAlso Not IsNothing(x.Xml) Then
                ' The guest-check XML is read as a UBL CreditNote, so the root name and namespace
                ' must match that element.
                Dim xRoot As New Xml.Serialization.XmlRootAttribute("CreditNote")
                xRoot.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2"
                xRoot.IsNullable = False

                Dim mySerializer As New Xml.Serialization.XmlSerializer(GetType(UyumsoftAdisyon.CreditNoteType), xRoot)
                Dim gecici As UyumsoftAdisyon.CreditNoteType = TryCast(mySerializer.Deserialize(GetStream(x.Xml)), UyumsoftAdisyon.CreditNoteType)
                Dim guestCheckInfoList As UyumsoftAdisyon.GuestCheckInfo() = New UyumsoftAdisyon.GuestCheckInfo() {New UyumsoftAdisyon.GuestCheckInfo() With {.GuestCheck = gecici}}

                Dim sonuc = _clientAdisyon.SendGuestCheck(_userInfoAdisyon, guestCheckInfoList)
                If sonuc.IsSucceded = True Then
                    result.Uid = sonuc.Value(0).DocumentId
                    result.BelgeNo = sonuc.Value(0).GuestCheckNumber
                    ' DocumentUrl receives the same DocumentId value as Uid.
                    result.DocumentUrl = sonuc.Value(0).DocumentId
                    Erteleme.GetInstance.Succes(fis.ExCacheKeyString, result)
                Else
                    result.Hata(sonuc.Message.ToString)
                    Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, sonuc.Message)
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                result.Hata("Xml oluşturulamadı")
                ' Must follow the Hata call, which sets the ErrorMesage passed here.
                Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, result.ErrorMesage)
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            HataYaz.Log(ex, "Uyumsoft/SendAdisyon/")
            result.Hata(ex.Message)
            Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, ex.Message)
        End Try
        Return result
    End Function
End Class
''' <summary>
''' Only ApplyClientBehavior does any work. The other interface methods are left empty.
''' </summary>
Public Class UyumSoftEndpointBehavior
    Implements System.ServiceModel.Description.IEndpointBehavior

    Public Sub Validate(ByVal endpoint As System.ServiceModel.Description.ServiceEndpoint) Implements System.ServiceModel.Description.IEndpointBehavior.Validate

    End Sub
    Public Sub ApplyDispatchBehavior(ByVal endpoint As System.ServiceModel.Description.ServiceEndpoint, ByVal endpointDispatcher As System.ServiceModel.Dispatcher.EndpointDispatcher) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyDispatchBehavior

    End Sub
    Public Sub AddBindingParameters(ByVal endpoint As System.ServiceModel.Description.ServiceEndpoint, ByVal bindingParameters As System.ServiceModel.Channels.BindingParameterCollection) Implements System.ServiceModel.Description.IEndpointBehavior.AddBindingParameters

    End Sub
    Public Sub ApplyClientBehavior(ByVal endpoint As System.ServiceModel.Description.ServiceEndpoint, ByVal clientRuntime As System.ServiceModel.Dispatcher.ClientRuntime) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyClientBehavior
        clientRuntime.MessageInspectors.Add(New UyumSoftMessageInspector())
    End Sub
End Class
''' <summary>
''' Adds the SoftwareDefinitionId header to outgoing requests of both clients. FindHeader returns a
''' negative index when the header is absent, so it is added at most once per message. No
''' correlation state is needed because AfterReceiveReply does nothing.
''' </summary>
Public Class UyumSoftMessageInspector
    Implements System.ServiceModel.Dispatcher.IClientMessageInspector

    Public Function BeforeSendRequest(ByRef request As System.ServiceModel.Channels.Message, ByVal channel As System.ServiceModel.IClientChannel) As Object Implements System.ServiceModel.Dispatcher.IClientMessageInspector.BeforeSendRequest
        If request.Headers.FindHeader("SoftwareDefinitionId", "IntegrationClient") < 0 Then
            Dim messageHeader = System.ServiceModel.Channels.MessageHeader.CreateHeader("SoftwareDefinitionId", "IntegrationClient", "00000000-0000-0000-0000-000000000000")
            request.Headers.Add(messageHeader)
        End If
        Return Nothing
    End Function
    Public Sub AfterReceiveReply(ByRef reply As System.ServiceModel.Channels.Message, ByVal correlationState As Object) Implements System.ServiceModel.Dispatcher.IClientMessageInspector.AfterReceiveReply

    End Sub
End Class

''' <summary>
''' Lazy singleton that uses Lazy's default ExecutionAndPublication mode, so the constructor runs
''' once. The three builders differ only in the EbelgeTuru passed to FactoryFatura, the build type
''' (RESTARAUNT for Adisyon, CASH_REGISTER otherwise) and which GetXml method produces the result.
''' </summary>
Public Class CreateXml
    Private Shared ReadOnly Lazy As Lazy(Of CreateXml) = New Lazy(Of CreateXml)(Function() New CreateXml())
    Public Shared ReadOnly Property GetInstance As CreateXml
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()

    End Sub
    Public Function Fatura(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As XmlDonus
        ' The value comes from FactoryFatura for this sender and the EFATURA type, and is handed
        ' to EFaturaUtil.Xml with the receipt id.
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, Utility.Enumlar.EbelgeTuru.EFATURA)
        Dim x As New EFaturaUtil.Xml(fisId, belgeNo, Utility.Enumlar.BelgeOlusturmaTipi.CASH_REGISTER, gonderici)
        Return x.GetXmlFatura()
    End Function
    Public Function Arsiv(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, Utility.Enumlar.EbelgeTuru.EARSIV)
        Dim x As New EFaturaUtil.Xml(fisId, belgeNo, Utility.Enumlar.BelgeOlusturmaTipi.CASH_REGISTER, gonderici)
        Return x.GetXmlArsiv()
    End Function
    Public Function Adisyon(fisId As Long, gonderici As EFaturaUtil.GondericiInfo) As XmlDonus
        Dim belgeNo As String = FactoryFatura.BelgeNoSabiti(gonderici, Utility.Enumlar.EbelgeTuru.EADISYON)
        Dim x As New EFaturaUtil.Xml(fisId, belgeNo, Utility.Enumlar.BelgeOlusturmaTipi.RESTARAUNT, gonderici)
        Return x.GetXmlAdisyon()
    End Function
End Class
