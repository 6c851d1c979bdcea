Imports System.IO
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports EFaturaUtil
Imports Extensions
Imports Utility

''' <summary>
''' Wraps three WCF clients (invoice and e-archive, guest check, despatch) behind IEfatura. Each
''' Send method builds UBL XML through CreateXml, deserializes it into the service's generated type,
''' sends it as a one-element array and copies the returned id and number into an EbelgeDonus.
''' GetStatus polls delivery states and writes them to the local POS tables.
''' </summary>
Public Class Uyumsoft
    Implements IEfatura

    ''' <summary>
    ''' Used for e-invoices, e-archive invoices, taxpayer lookups, status queries and outbox
    ''' lookups.
    ''' </summary>
    ReadOnly _client As UyumsoftService.IntegrationClient
    ''' <summary>
    ''' Used only for guest checks and their PDF links.
    ''' </summary>
    ReadOnly _clientAdisyon As UyumsoftAdisyon.GuestCheckIntegrationClient
    ''' <summary>
    ''' Used only by SendIrsaliye.
    ''' </summary>
    ReadOnly _clientIrsaliye As UyumIrsaliye.DespatchIntegrationClient
    ''' <summary>
    ''' Sender settings captured once. They supply the user name and password for all three clients
    ''' and are passed to every CreateXml call.
    ''' </summary>
    ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Starts False, so the first GetStatus call always runs TestConnection before it contacts the
    ''' service.
    ''' </summary>
    Dim _hasConnection As Boolean = False
    ''' <summary>
    ''' Shared across the process, so every caller gets the same instance and the same three
    ''' clients.
    ''' </summary>
    Dim Shared Lazy As Lazy(Of Uyumsoft) = Nothing

    ''' <summary>
    ''' Only the first call's gonderici is used. Later calls return the instance that already exists
    ''' and ignore their argument.
    ''' </summary>
    Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If (IsNothing(Lazy)) Then
            Lazy = New Lazy(Of Uyumsoft)(Function() New Uyumsoft(gonderici), System.Threading.LazyThreadSafetyMode.PublicationOnly)
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Any exception is logged and thrown again. Lazy does not cache the failure, so a later call
    ''' tries to create the instance again.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New UyumsoftService.IntegrationClient()
            ' The address is rebuilt from its URI string alone. The client keeps the configured
            ' URI but gets a freshly constructed EndpointAddress.
            Dim addr = _client.Endpoint.Address.ToString()
            _client.Endpoint.Address = New EndpointAddress(addr)
            _client.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior())
            _client.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
            _client.ClientCredentials.UserName.Password = _gonderici.FaturaSifre

            _clientAdisyon = New UyumsoftAdisyon.GuestCheckIntegrationClient()
            Dim addr1 = _clientAdisyon.Endpoint.Address.ToString()
            _clientAdisyon.Endpoint.Address = New EndpointAddress(addr1)
            _clientAdisyon.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior())
            _clientAdisyon.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
            _clientAdisyon.ClientCredentials.UserName.Password = _gonderici.FaturaSifre


            ' Unlike the other two clients, the despatch client keeps its configured endpoint
            ' address as it is.
            _clientIrsaliye = New UyumIrsaliye.DespatchIntegrationClient()
            _clientIrsaliye.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior())
            _clientIrsaliye.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
            _clientIrsaliye.ClientCredentials.UserName.Password = _gonderici.FaturaSifre

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Uyumsoft/New/")
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Each serializer is built once, on first use, and shared. The root name and namespace must
    ''' match the XML that CreateXml produces, or Deserialize throws and the send ends in its catch
    ''' block.
    ''' </summary>
    Private Shared ReadOnly _invoiceSerializer As New Lazy(Of XmlSerializer)(Function() New XmlSerializer(GetType(UyumsoftService.InvoiceType), New XmlRootAttribute("Invoice") With {.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2", .IsNullable = False}))
    Private Shared ReadOnly _despatchSerializer As New Lazy(Of XmlSerializer)(Function() New XmlSerializer(GetType(UyumIrsaliye.DespatchAdviceType), New XmlRootAttribute("DespatchAdvice") With {.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2", .IsNullable = False}))
    Private Shared ReadOnly _creditNoteSerializer As New Lazy(Of XmlSerializer)(Function() New XmlSerializer(GetType(UyumsoftAdisyon.CreditNoteType), New XmlRootAttribute("CreditNote") With {.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2", .IsNullable = False}))

    ''' <summary>
    ''' Sends a single e-invoice. If firmaAlias is empty, the invoice goes out with no
    ''' TargetCustomer, and routing is left to the service.
    ''' </summary>
    Public Function SendFatura(fis As Long, ByVal firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim donus = New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If (Not IsNothing(xmlDonus)) AndAlso (Not IsNothing(xmlDonus.Xml)) Then
                ' TryCast yields Nothing when the root type differs, and that Nothing is still
                ' sent as the invoice.
                Dim obj = _invoiceSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim dctInvoice As UyumsoftService.InvoiceType = TryCast(obj, UyumsoftService.InvoiceType)
                Dim invoices = {New UyumsoftService.InvoiceInfo() With {.Invoice = dctInvoice}}
                ' ExNotEmpty gates the alias, so a blank alias never creates an empty
                ' CustomerInfo.
                If firmaAlias.ExNotEmpty Then
                    invoices(0).TargetCustomer = New UyumsoftService.CustomerInfo() With {.Alias = firmaAlias}
                End If
                ' Exactly one invoice is sent, so Value(0) is the result for this fis.
                Dim response = _client.SendInvoice(invoices)
                If (response.IsSucceded) Then
                    ' When the service returns no Id, a readable placeholder is stored as Uid. The
                    ' number is still read and the finance row is still updated.
                    If (Not IsNothing(response.Value(0).Id)) Then
                        donus.Uid = response.Value(0).Id.ToString
                    Else
                        donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If

                    ' If Number is Nothing, ToString throws and the catch block turns that into an
                    ' error result.
                    donus.BelgeNo = response.Value(0).Number.ToString
                    EUtil.UpdateFinans(donus, fis)
                Else
                    donus.Hata(response.Message.ToString)
                End If
            Else
                ' The user sees the message on screen, and the caller also gets it in donus.
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Uyumsoft/SendFatura/")
            donus.Hata(ex)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Sends a despatch note. If no XML is produced, it returns an EbelgeDonus with an error set
    ''' and shows no message.
    ''' </summary>
    Public Function SendIrsaliye(fis As Long, ByVal firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Dim donus = New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = CreateXml.GetInstance.Irsaliye(fis, _gonderici)
            If (Not IsNothing(xmlDonus)) AndAlso (Not IsNothing(xmlDonus.Xml)) Then
                Dim obj = _despatchSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim dctDespatch As UyumIrsaliye.DespatchAdviceType = TryCast(obj, UyumIrsaliye.DespatchAdviceType)
                Dim despatches = {New UyumIrsaliye.DespatchInfo() With {.DespatchAdvice = dctDespatch}}
                Dim response = _clientIrsaliye.SendDespatch(despatches)
                If (response.IsSucceded) Then
                    If (Not IsNothing(response.Value(0).Id)) Then
                        donus.Uid = response.Value(0).Id.ToString
                    Else
                        donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If

                    donus.BelgeNo = response.Value(0).Number.ToString
                    ' Writes the send time, the returned id and the document number straight to
                    ' FIS. Single quotes are doubled so the values stay inside their SQL literals.
                    DataLayer.GetInstance.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & donus.Uid.Replace("'", "''") & "',BELGENO='" & donus.BelgeNo.Replace("'", "''") & "' WHERE ID=" & fis.ToString)
                    ' Copies the document number to every FINANS row of the same fis.
                    DataLayer.GetInstance.SaveRow("UPDATE FINANS SET BELGENO='" & donus.BelgeNo.Replace("'", "''") & "' WHERE FIS=" & fis.ToString)
                Else
                    ' On service failure, the message goes into Uid with ErrorCode -1, not through
                    ' Hata as in the invoice paths.
                    donus.Uid = response.Message.ToString
                    donus.ErrorCode = -1
                End If
            Else
                donus.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Uyumsoft/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Sends an e-archive invoice. Only print types 4, 5 and 6 build XML. For any other type,
    ''' xmlDonus stays Nothing, so the user sees two messages (print type, then XML failure) and
    ''' gets an error result.
    ''' </summary>
    Public Function SendArsiv(fis As Long, ByVal belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim donus = New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = Nothing
            If belgeBasimTipi.In({4, 5, 6}) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If

            If (Not IsNothing(xmlDonus)) AndAlso (Not IsNothing(xmlDonus.Xml)) Then
                Dim obj = _invoiceSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim dctInvoice As UyumsoftService.InvoiceType = TryCast(obj, UyumsoftService.InvoiceType)
                Dim invoices = {New UyumsoftService.InvoiceInfo() With {.Invoice = dctInvoice}}
                ' A DocumentType of "KAGIT" selects CdFirst delivery. Anything else, for example
                ' "ELEKTRONIK", selects InternetEnv.
                invoices(0).EArchiveInvoiceInfo = New UyumsoftService.EArchiveInvoiceInformation() With {.DeliveryType = If(xmlDonus.DocumentType = "KAGIT", UyumsoftService.InvoiceDeliveryType.CdFirst, UyumsoftService.InvoiceDeliveryType.InternetEnv)}
                Dim response = _client.SendInvoice(invoices)
                If (response.IsSucceded) Then
                    If (Not IsNothing(response.Value(0).Id)) Then
                        donus.Uid = response.Value(0).Id.ToString
                    Else
                        donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If

                    donus.BelgeNo = response.Value(0).Number.ToString
                    EUtil.UpdateFinans(donus, fis)
                Else
                    donus.Hata(response.Message.ToString)
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Uyumsoft/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Turns a string into a readable stream for the XmlSerializer. The writer is flushed but not
    ''' disposed, because disposing it would close the underlying MemoryStream.
    ''' </summary>
    Private Function GetStream(ByVal s As String) As Stream
        Dim memoryStream = New MemoryStream()
        Dim writer = New StreamWriter(memoryStream)
        writer.Write(s)
        writer.Flush()
        ' The position is rewound to 0, because after Flush it sits at the end and Deserialize
        ' would read nothing.
        memoryStream.Position = 0
        Return memoryStream
    End Function


    ''' <summary>
    ''' Checks whether a tax number is registered for e-invoicing. If no connection is found, Sonuc
    ''' keeps its default value. Service exceptions are not caught here and reach the caller.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim sonuc As New ResultEfaturaMukellefimi
        If (InternetConnection.GetInstance.IsConnededNet(False, 5)) Then
            ' Called with an empty second argument. A True Value marks the number as registered.
            Dim pk = _client.IsEInvoiceUser(vegiNumarasi, "")
            If pk.IsSucceded AndAlso pk.Value Then
                sonuc.Sonuc = ResultEfaturaMukellefimi.Status.EVET 'mükelleftir
            ElseIf pk.IsSucceded Then
                sonuc.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR 'mükellef değil
            End If
        End If
        Return sonuc

    End Function

    ''' <summary>
    ''' Polls outbox status for the uids in value.CheckList. The returned integer is the mapped
    ''' status of the last result processed, or 0 when there is no connection, every uid is cached,
    ''' or an exception occurs before any result.
    ''' </summary>
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Dim status As Integer
        ' A failed check is retried once per call. If it is still offline, the method returns 0
        ' without contacting the service.
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                Return status
            End If
        End If
        Try
            Dim StatusMesaj As String
            Dim uids As New List(Of String)
            ' Uids with a cache entry are skipped, so documents polled recently are not queried
            ' again until their entry expires.
            For Each uid In value.CheckList.ToArray
                If IsNothing(Cache.GetCache(uid)) Then
                    uids.Add(uid)
                End If
            Next
            If uids.Count = 0 Then
                Return 0
            End If
            Dim qRes = _client.QueryOutboxInvoiceStatus(uids.ToArray)
            If Not IsNothing(qRes) Then
                If qRes.IsSucceded Then
                    If Not IsNothing(qRes.Value) Then
                        For Each res In qRes.Value
                            ' Four codes map to local statuses (100→5, 300→4, 1000→1, 1200→2). Any
                            ' other code is kept as it is. For example, 1100 stays 1100, and its
                            ' message combines the service text with "Onay bekliyor".
                            Select Case res.StatusCode
                                Case 100
                                    status = 5
                                    StatusMesaj = "Gonderime hazır zarflanıyor"
                                Case 300
                                    status = 4
                                    StatusMesaj = "Gönderildi"
                                Case 1000
                                    status = 1
                                    StatusMesaj = "Kabul edildi"
                                Case 1200
                                    status = 2
                                    StatusMesaj = "Rededildi"
                                Case Else
                                    status = res.StatusCode
                                    StatusMesaj = res.Message & " / " & GetStatusAcilama(status)
                            End Select
                            ' A raw code of 0 (draft) leaves status at 0, so that result is
                            ' neither cached nor saved.
                            If status <> 0 Then
                                Dim fis As Long = value.GetPosGecici(res.InvoiceId)
                                ' Only statuses outside 1, 2, 4 and 2000 are cached, for example 5
                                ' or 1100. Those uids then skip the next polls. Results of 1, 2, 4
                                ' or 2000 stay uncached and are queried again on each call.
                                If Not status.In({1, 2, 4, 2000}) Then
                                    Cache.Add(res.InvoiceId, res.InvoiceId, 5)
                                End If
                                If fis > 0 Then
                                    ' The POS_GECICI row must point to a FIS. Otherwise the local
                                    ' status update and the number lookup are both skipped.
                                    Dim posFis = Sabitler.DblLocal.GetLong("SELECT FIS FROM POS_GECICI WHERE ID=" & CStr(fis))
                                    If posFis > 0 Then
                                        Dim uSendQuery As String = "UPDATE POS_GECICI_EGONDER SET  MESSAGE='" & StatusMesaj.Replace("'", "''") & "',STATUS =" & CStr(status) & ", E_FATURA_KABUL_DURUMU=" & CStr(status) &
                                        " WHERE POS_GECICI=" & CStr(fis)
                                        ' The document number is fetched from the outbox only
                                        ' after the status row has been saved.
                                        If Sabitler.DblLocal.SaveRow(uSendQuery, True) Then
                                            Dim res1 = CheckUid(res.InvoiceId, posFis)
                                            If res1.ErrorCode = 0 AndAlso res1.BelgeNo.ExNotEmpty Then
                                                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI ='" & res1.BelgeNo.Replace("'", "''") & "' WHERE ID = " & CStr(fis), True)
                                            End If
                                        End If
                                    End If
                                End If
                                ' Runs for every nonzero status, even when no POS_GECICI row
                                ' matched the invoice id.
                                EUtil.StatusSave(status, StatusMesaj)
                            End If
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure re-checks the connection, so _hasConnection reflects the current state
            ' on the next poll.
            Sabitler.HataYaz.Log(ex, "Uyumsoft/GetStatus/")
            TestConnection()
        End Try

        Return status

    End Function

    ''' <summary>
    ''' Looks up one outbox invoice by its id and copies its document id and number into the finance
    ''' rows for fis. If the service fails, returns no items, or throws, the result has ErrorCode
    ''' -1.
    ''' </summary>
    Private Function CheckUid(uuid As String, fis As Long) As EbelgeDonus
        Dim res = New EbelgeDonus

        Try
            ' Filters by this single id with PageSize 1, so at most one item is expected back.
            Dim sorgu As New UyumsoftService.OutboxInvoiceListQueryModel With {.InvoiceIds = New String() {uuid}, .PageSize = 1}
            Dim irs = _client.GetOutboxInvoiceList(sorgu)
            If irs.IsSucceded Then
                If Not IsNothing(irs.Value.Items) AndAlso (irs.Value.Items.Count > 0) Then
                    ' If several items came back, each would update the finance rows, and the last
                    ' one would remain in res.
                    For i = 0 To irs.Value.Items.Count - 1
                        ' The outbox item's DocumentId becomes Uid, and its InvoiceId becomes
                        ' BelgeNo.
                        res.Uid = irs.Value.Items(i).DocumentId
                        res.BelgeNo = irs.Value.Items(i).InvoiceId
                        EUtil.UpdateFinans(res, fis)
                    Next
                Else
                    res.ErrorCode = -1
                End If
            Else
                res.ErrorCode = -1
            End If
        Catch ex As Exception
            res.ErrorCode = -1
        End Try
        Return res

    End Function

    ''' <summary>
    ''' Maps a raw service status code to a Turkish label. Codes not listed, such as 500, return an
    ''' empty string.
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
        End Select
        Return ""

    End Function

    ''' <summary>
    ''' Sets _hasConnection. It is False when the general network check fails, when the client is
    ''' not active, or when any exception occurs. Otherwise it takes the service's own
    ''' TestConnection result.
    ''' </summary>
    Private Sub TestConnection()
        Try
            If Not InternetConnection.GetInstance.IsConnededNet(False, -1) Then
                _hasConnection = False
                Exit Sub
            End If
            If _client.ExIsActive Then
                _hasConnection = _client.TestConnection.Value
            Else
                _hasConnection = False
            End If
        Catch ex As Exception
            _hasConnection = False
            ' The client's state is appended to the log tag to show why the call failed.
            Sabitler.HataYaz.Log(ex, "Uyumsoft/TestConnection/" & _client.ExStateValue)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a guest check. Only print types 0, 3, 4, 5 and 6 build XML. Every path reports to
    ''' Erteleme under the fis cache key: Succes on success, and Fatal on service failure, missing
    ''' XML or an exception.
    ''' </summary>
    Public Function SendAdisyon(ByVal fis As Long, ByVal belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Dim donus = New EbelgeDonus
        Try

            Dim xmlDonus As XmlDonus = Nothing
            If belgeBasimTipi.In({0, 3, 4, 5, 6}) Then
                xmlDonus = CreateXml.GetInstance.Adisyon(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If


            If (Not IsNothing(xmlDonus)) AndAlso (Not IsNothing(xmlDonus.Xml)) Then
                Dim obj = _creditNoteSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim dctAdisyon As UyumsoftAdisyon.CreditNoteType = TryCast(obj, UyumsoftAdisyon.CreditNoteType)

                ' A guest check travels as a UBL CreditNote wrapped in GuestCheckInfo.
                Dim guestcheck = {New UyumsoftAdisyon.GuestCheckInfo() With {.GuestCheck = dctAdisyon}}

                Dim response = _clientAdisyon.SendGuestCheck(guestcheck)

                If (response.IsSucceded) Then
                    ' Unlike the invoice paths, no placeholder is used. DocumentId and
                    ' GuestCheckNumber are taken as they are, and no database row is updated here.
                    donus.Uid = response.Value(0).DocumentId
                    donus.BelgeNo = response.Value(0).GuestCheckNumber

                    ' Must run after Uid is set, because the PDF link is requested for that
                    ' document id.
                    donus.DocumentUrl = Me.GetAdisyon(donus.Uid)
                    Erteleme.GetInstance.Succes(fis.ExCacheKeyString, donus)
                Else
                    donus.Hata(response.Message.ToString)
                    Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, response.Message)
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
                Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, donus.ErrorMesage)
            End If
        Catch ex As Exception
            ' Exceptions are shown on screen as well as logged, unlike in the other send methods.
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, "Uyumsoft/SendAdisyon/")
            donus.Hata(ex.Message)
            Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Same flow as SendAdisyon, but for XML the caller has already built. There is no print-type
    ''' check and nothing is shown on screen. Erteleme is still told the outcome on every path.
    ''' </summary>
    Public Function SendAdisyonWithXml(ByVal fis As Long, ByVal invoiceXml As XmlDonus) As EbelgeDonus
        Dim donus = New EbelgeDonus
        Try
            If (Not IsNothing(invoiceXml)) AndAlso (Not IsNothing(invoiceXml.Xml)) Then
                Dim obj = _creditNoteSerializer.Value.Deserialize(GetStream(invoiceXml.Xml))
                Dim dctAdisyon As UyumsoftAdisyon.CreditNoteType = TryCast(obj, UyumsoftAdisyon.CreditNoteType)

                Dim guestcheck = {New UyumsoftAdisyon.GuestCheckInfo() With {.GuestCheck = dctAdisyon}}

                Dim response = _clientAdisyon.SendGuestCheck(guestcheck)
                If (response.IsSucceded) Then
                    donus.Uid = response.Value(0).DocumentId
                    donus.BelgeNo = response.Value(0).GuestCheckNumber
                    donus.DocumentUrl = Me.GetAdisyon(donus.Uid)
                    Erteleme.GetInstance.Succes(fis.ExCacheKeyString, donus)
                Else
                    donus.Hata(response.Message.ToString)
                    Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, response.Message)
                End If
            Else
                donus.Hata("Xml oluşturulamadı")
                Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, donus.ErrorMesage)
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Uyumsoft/SendAdisyonWithXml/")
            donus.Hata(ex.Message)
            Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Asks the guest check service for a PDF link to the document. On any exception it returns the
    ''' document id itself, so DocumentUrl may hold an id rather than a URL.
    ''' </summary>
    Private Function GetAdisyon(Uid As String) As String
        Try
            Dim docAdi = New UyumsoftAdisyon.DocumentAccessInfo() With {.DocumentId = Uid, .DocumentType = UyumsoftAdisyon.SystemDocumentType.GuestCheck, .FileType = UyumsoftAdisyon.DocumentAccessFileType.Pdf}
            Dim res = _clientAdisyon.GenerateDocumentUrl(docAdi)
            Return res.Value
        Catch ex As Exception
            Return Uid
        End Try
    End Function

End Class
