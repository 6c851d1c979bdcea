Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml.Serialization
Imports System.IO
Imports UretimDll
Imports Extensions
Imports System.Text
Imports Utility
Imports EFaturaUtil

''' <summary>
''' Bien sends UBL invoices through a WCF IntegrationClient, using one shared client and a
''' connection flag. It records each send's outcome through Erteleme, EUtil and the local POS_GECICI
''' tables.
''' </summary>
Public Class Bien
    Implements IEfatura

    ''' <summary>
    ''' Shared, so the single instance from GetInstance and every call use the same authenticated
    ''' client; it is built in the constructor.
    ''' </summary>
    Private Shared _client As BienService.IntegrationClient
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Holds the result of the last TestConnection. The send and query methods test again only
    ''' while it is False, and the general exception handlers refresh it by testing.
    ''' </summary>
    Private _hasConnection As Boolean = False

    ''' <summary>
    ''' Private, so instances are made only through GetInstance. A failure here is only logged,
    ''' which leaves the client partly configured for later calls.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New BienService.IntegrationClient()
            Dim clientEndpoint = _client.Endpoint.Address.ToString()
            _client.Endpoint.Address = New EndpointAddress(clientEndpoint)
            ' WCF applies endpoint behaviors when the channel opens, so this one has to be added
            ' before the first service call.
            _client.Endpoint.Behaviors.Add(New BienEndpointBehavior())
            ' The user name and password come from the sender's Fis credentials and go with every
            ' request on this client.
            _client.ClientCredentials.UserName.UserName = _gonderici.FisKullaniciAdi
            _client.ClientCredentials.UserName.Password = _gonderici.FisSifre
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Bien/New/" & _client.ExStateValue())
        End Try
    End Sub

    Private Shared Lazy As Lazy(Of Bien) = Nothing

    ''' <summary>
    ''' Only the first call's gonderici is used. Later calls get the same instance whatever they
    ''' pass, and construction runs on the first read of Value.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of Bien)(Function() New Bien(gonderici))
        End If

        Return Lazy.Value
    End Function

    ''' <summary>
    ''' The root element Invoice in the UBL Invoice-2 namespace has to match the XML from CreateXml.
    ''' Any other root makes Deserialize throw, which the send methods catch as a general exception.
    ''' </summary>
    Private Shared ReadOnly _invoiceSerializer As New Lazy(Of XmlSerializer)(Function()
                                                                                Return New XmlSerializer(GetType(BienService.InvoiceType), New XmlRootAttribute("Invoice") With {.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2", .IsNullable = False})
                                                                            End Function)

    ''' <summary>
    ''' Sets _hasConnection and never throws. It checks the internet first, then the client state,
    ''' and only then calls the service's own TestConnection. azamiYasSaniye is passed straight to
    ''' IsConnededNet.
    ''' </summary>
    Private Sub TestConnection(Optional azamiYasSaniye As Integer = -1)
        Try
            If Not InternetConnection.GetInstance().IsConnededNet(False, azamiYasSaniye) Then
                _hasConnection = False
                Return
            End If

            If _client.ExIsActive() Then
                _hasConnection = _client.TestConnection().Value
            Else
                _hasConnection = False
            End If
        Catch ex As Exception
            _hasConnection = False
            Sabitler.HataYaz.Log(ex, "Bien/TestConnection/" & _client.ExStateValue())
        End Try
    End Sub

    ''' <summary>
    ''' Sends fis as an e-invoice. It returns Erteleme's stored result when there is one, and
    ''' ErrorCode -1 with the message in Uid when there is no connection. Otherwise it returns the
    ''' service ids, which are also written to the finance records and Erteleme.
    ''' </summary>
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim result As New EbelgeDonus
        ' A non-null result from Erteleme ends the call, so a fis already held there is not sent
        ' again from here.
        Dim rt As EbelgeDonus = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(rt) Then
            Return rt
        End If

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try
            Dim xmlDonus As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                ' The generated XML string is read back into the service's InvoiceType. TryCast
                ' leaves invCreate Nothing if the object is of another type.
                Dim xml = _invoiceSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim invCreate = TryCast(xml, BienService.InvoiceType)
                Dim invoiceInfo() = New BienService.InvoiceInfo() {New BienService.InvoiceInfo With {.Invoice = invCreate}}
                ' The target customer alias is set only when it is non-empty; otherwise
                ' TargetCustomer stays unset.
                If firmaAlias.ExNotEmpty() Then
                    invoiceInfo(0).TargetCustomer = New BienService.CustomerInfo With {
                        .Alias = firmaAlias
                    }
                End If

                ' Only one invoice is sent, so the first identity in the response belongs to it.
                Dim invoiceIdentitiesResponse = _client.SendInvoice(invoiceInfo)
                If invoiceIdentitiesResponse.IsSucceded Then
                    If Not IsNothing(invoiceIdentitiesResponse.Value(0).Id) Then
                        result.Uid = invoiceIdentitiesResponse.Value(0).Id.ToString()
                    Else
                        ' With no Id the send still counts as a success, and this message is
                        ' stored as Uid.
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If

                    ' Number becomes BelgeNo. UpdateFinans then gets both ids, and Erteleme is
                    ' told of the success.
                    result.BelgeNo = invoiceIdentitiesResponse.Value(0).Number.ToString()
                    EUtil.UpdateFinans(result, fis)
                    Erteleme.GetInstance.Succes(fis, result)
                Else
                    ' A failed send may still have reached the outbox. CheckUid looks up the
                    ' locally generated Uid there; on a hit its ids replace the failure, and it
                    ' has already updated finance.
                    Dim sonuc = CheckUid(xmlDonus.Uid, fis)
                    If sonuc.ErrorCode = 0 Then
                        result = sonuc
                    Else
                        result.Uid = invoiceIdentitiesResponse.Message
                        result.ErrorCode = -1
                        ' Only when the outbox lookup also fails is the fis marked Fatal with the
                        ' service message.
                        Erteleme.GetInstance.Fatal(fis, invoiceIdentitiesResponse.Message)
                    End If
                End If
            Else
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As UtilityException
            ' Beklet decides whether Erteleme also records the failure. Both branches log and
            ' return the message through Hata.
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                Sabitler.HataYaz.Log(ex, "Bien/SendFatura/")
                result.Hata(ex.Message)
            Else
                Sabitler.HataYaz.Log(ex, "Bien/SendFatura/")
                result.Hata(ex.Message)
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Bien/SendFatura/")
            result.Hata(ex.Message)
            ' Unexpected errors test the connection again, so the next call starts with a current
            ' _hasConnection.
            TestConnection()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Follows the same flow as SendFatura but for e-archive: the XML comes from CreateXml.Arsiv,
    ''' there is no target alias, and a delivery type is attached.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus
        Dim rt As EbelgeDonus = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(rt) Then
            Return rt
        End If

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try
            Dim xmlDonus As XmlDonus = Nothing
            ' Only print types 4, 5 and 6 build XML. Any other value shows a message and leaves
            ' xmlDonus Nothing, so the method returns "Xml oluşturulamadı".
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If

            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim xml = _invoiceSerializer.Value.Deserialize(GetStream(xmlDonus.Xml))
                Dim invCreate = TryCast(xml, BienService.InvoiceType)
                Dim invoiceInfo() = New BienService.InvoiceInfo() {New BienService.InvoiceInfo With {.Invoice = invCreate}}
                ' DocumentType "KAGIT" selects Paper delivery; any other value, including Nothing,
                ' selects Electronic.
                invoiceInfo(0).EArchiveInvoiceInfo = New BienService.EArchiveInvoiceInformation With {
                    .DeliveryType = If(xmlDonus.DocumentType = "KAGIT", BienService.InvoiceDeliveryType.Paper, BienService.InvoiceDeliveryType.Electronic)
                }

                Dim invoiceIdentitiesResponse = _client.SendInvoice(invoiceInfo)
                If invoiceIdentitiesResponse.IsSucceded Then
                    If Not IsNothing(invoiceIdentitiesResponse.Value(0).Id) Then
                        result.Uid = invoiceIdentitiesResponse.Value(0).Id.ToString()
                    Else
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    result.BelgeNo = invoiceIdentitiesResponse.Value(0).Number.ToString()
                    EUtil.UpdateFinans(result, fis)
                    Erteleme.GetInstance.Succes(fis, result)
                Else
                    ' As in SendFatura, an outbox hit on the local Uid turns a failed send into a
                    ' success.
                    Dim sonuc = CheckUid(xmlDonus.Uid, fis)
                    If sonuc.ErrorCode = 0 Then
                        result = sonuc
                    Else
                        result.Uid = invoiceIdentitiesResponse.Message.ToString()
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis, invoiceIdentitiesResponse.Message)
                    End If
                End If

            Else
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As UtilityException
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                Sabitler.HataYaz.Log(ex, "Bien/SendArsiv/")
                result.Hata(ex.Message)
            Else
                Sabitler.HataYaz.Log(ex, "Bien/SendArsiv/")
                result.Hata(ex.Message)
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Bien/SendArsiv/")
            result.Hata(ex.Message)
            TestConnection()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Asks whether a tax number is registered for e-invoicing. Exceptions from IsEInvoiceUser are
    ''' not caught here and reach the caller.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim result As New ResultEfaturaMukellefimi
        If Not _hasConnection Then
            ' 5 is passed as azamiYasSaniye and goes on to the internet check.
            TestConnection(5)
            If Not _hasConnection Then
                result.Sonuc = ResultEfaturaMukellefimi.Status.KOTROL_EDILEMEDI
                Return result
            End If
        End If

        ' Only 10 or 11 characters reach the service. For example "1234567890" is checked, while
        ' "123456789" gets HAYIR at once.
        If vegiNumarasi.Length < 10 OrElse vegiNumarasi.Length > 11 Then
            result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
            Return result
        End If

        ' A second internet check runs just before the call. If it fails, the result is returned
        ' with its default Sonuc.
        If Not InternetConnection.GetInstance().IsConnededNet(False, 5) Then
            Return result
        End If

        If _client.IsEInvoiceUser(vegiNumarasi, "").Value Then
            result.Sonuc = ResultEfaturaMukellefimi.Status.EVET
        Else
            result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
        End If

        Return result
    End Function

    ''' <summary>
    ''' Queries the outbox status of the ids in value.CheckList and writes each status to
    ''' POS_GECICI_EGONDER and EUtil. It returns the code of the last item handled, or 0 when there
    ''' is no connection or nothing to query.
    ''' </summary>
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Dim responseCode As Integer
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                Return responseCode
            End If
        End If

        Try
            Dim cevap As String
            Dim uuidList As New List(Of String)
            ' Ids that have a Cache entry are skipped, so an id stays out of the query while its
            ' entry exists.
            For Each item In value.CheckList
                If IsNothing(Cache.GetCache(item)) Then
                    uuidList.Add(item)
                End If
            Next

            If uuidList.Count = 0 Then
                Return 0
            End If

            ' All remaining ids go in one request.
            Dim response = _client.QueryOutboxInvoiceStatus(uuidList.ToArray())
            If Not IsNothing(response) AndAlso response.IsSucceded Then
                If Not IsNothing(response.Value) Then
                    For Each item In response.Value
                        ' Known states map to local codes: Accepted 1, Rejected 2, Sent 4, InQueue
                        ' 5. Any other state keeps its numeric StatusCode and adds
                        ' GetStatusAcilama's text to the service message.
                        Select Case item.StatusCode
                            Case BienService.InvoiceStatusType.InQueue
                                responseCode = 5
                                cevap = "Gonderime hazır zarflanıyor"

                            Case BienService.InvoiceStatusType.Sent
                                responseCode = 4
                                cevap = "Gönderildi"

                            Case BienService.InvoiceStatusType.Accepted
                                responseCode = 1
                                cevap = "Kabul edildi"

                            Case BienService.InvoiceStatusType.Rejected
                                responseCode = 2
                                cevap = "Rededildi"

                            Case Else
                                responseCode = item.StatusCode
                                cevap = item.Message & " / " & GetStatusAcilama(responseCode)
                        End Select

                        ' An item whose code is 0 is not recorded at all.
                        If responseCode <> 0 Then
                            Dim posGeciciID = value.GetPosGecici(item.InvoiceId)
                            ' Codes other than 1, 2, 4 and 2000 put the id in Cache with 5, so the
                            ' next GetStatus skips it. For example InQueue (5) is cached and
                            ' Accepted (1) is not.
                            If Not responseCode.In(1, 2, 4, 2000) Then
                                Cache.Add(item.InvoiceId, item.InvoiceId, 5)
                            End If

                            If posGeciciID > 0 Then
                                ' Rows are touched only when the invoice id maps to a POS_GECICI
                                ' row that has a FIS.
                                Dim fis As Long = Sabitler.DblLocal.GetLong("SELECT FIS FROM POS_GECICI WHERE ID=" & posGeciciID)
                                If fis > 0 Then
                                    ' Single quotes in the message are doubled so the SQL string
                                    ' literal stays intact. The same code goes to both STATUS and
                                    ' E_FATURA_KABUL_DURUMU.
                                    Dim sqlUpdateStatus = "UPDATE POS_GECICI_EGONDER SET  MESSAGE='" & cevap.Replace("'", "''") & "',STATUS =" & responseCode & ", E_FATURA_KABUL_DURUMU=" & responseCode &
                                        " WHERE POS_GECICI=" & posGeciciID
                                    If Sabitler.DblLocal.SaveRow(sqlUpdateStatus, True) Then
                                        ' Once the status is saved, CheckUid fetches the document
                                        ' number, and the POS_GECICI row gets it when it is
                                        ' non-empty.
                                        Dim sonuc = CheckUid(item.InvoiceId, fis)
                                        If sonuc.ErrorCode = 0 AndAlso sonuc.BelgeNo.ExNotEmpty Then
                                            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI ='" & sonuc.BelgeNo.Replace("'", "''") & "' WHERE ID = " & posGeciciID, True)
                                        End If
                                    End If
                                End If
                            End If
                            ' Runs for every item with a non-zero code, even when no local row was
                            ' found.
                            EUtil.StatusSave(responseCode, cevap)
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any failure ends the loop. Items already processed keep their updates, and the last
            ' code reached is returned.
            TestConnection()
        End Try

        Return responseCode
    End Function

    ''' <summary>
    ''' Gives Turkish text for a raw status code, compared against the enum values' numbers. Codes
    ''' not listed give an empty string.
    ''' </summary>
    Private Function GetStatusAcilama(code As Integer) As String
        Select Case code
            Case BienService.InvoiceStatusType.Draft
                Return "Taslak"
            Case BienService.InvoiceStatusType.Cancelled
                Return "İptal edildi"
            Case BienService.InvoiceStatusType.InQueue
                Return "Kuyrukta"
            Case BienService.InvoiceStatusType.InProgress
                Return "İşlemde"
            Case BienService.InvoiceStatusType.Sent
                Return "Gibe gönderildi"
            Case BienService.InvoiceStatusType.Accepted
                Return "Onaylandı"
            Case BienService.InvoiceStatusType.AwaitsApproval
                Return "Onay bekliyor"
            Case BienService.InvoiceStatusType.Rejected
                Return "Rededildi"
            Case BienService.InvoiceStatusType.ForceCancelled
                Return "İptal edildi"
            Case BienService.InvoiceStatusType.EArchiveCancelled
                Return "E Arşiv iptal edildi"
            Case BienService.InvoiceStatusType.Error
                Return "Hata"
        End Select

        Return ""
    End Function

    ''' <summary>
    ''' StreamWriter writes UTF-8 by default. The writer is only flushed, because disposing it would
    ''' also close the stream, and Position is reset so the reader starts at the first byte.
    ''' </summary>
    Private Function GetStream(s As String) As Stream
        Dim stream = New MemoryStream()
        Dim writer = New StreamWriter(stream)
        writer.Write(s)
        writer.Flush()
        stream.Position = 0
        Return stream
    End Function

    ''' <summary>
    ''' Looks up one invoice in the outbox by id. A failed call, an empty list or any exception
    ''' gives ErrorCode -1; otherwise Uid and BelgeNo come from the item and the finance records for
    ''' fis are updated.
    ''' </summary>
    Private Function CheckUid(uuid As String, fis As Long) As EbelgeDonus
        Dim result As New EbelgeDonus
        Try
            ' A single id with PageSize 1 limits the answer to that one invoice.
            Dim outboxInvoiceListQueryModel As New BienService.OutboxInvoiceListQueryModel With {
                .InvoiceIds = New String() {uuid},
                .PageSize = 1
            }

            Dim outboxInvoiceList = _client.GetOutboxInvoiceList(outboxInvoiceListQueryModel)
            If outboxInvoiceList.IsSucceded Then
                If Not IsNothing(outboxInvoiceList.Value.Items) AndAlso outboxInvoiceList.Value.Items.Count > 0 Then

                    For i = 0 To outboxInvoiceList.Value.Items.Count - 1
                        result.Uid = outboxInvoiceList.Value.Items(i).DocumentId
                        result.BelgeNo = outboxInvoiceList.Value.Items(i).InvoiceId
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
    ''' Not handled by this provider; callers receive Nothing.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function

End Class

''' <summary>
''' DigitalPlanet sends UBL bytes through a SOAP client authenticated once in the constructor. It
''' has no connection check and no Erteleme tracking, and it makes no status or registration
''' queries.
''' </summary>
Public Class DigitalPlanet
    Implements IEfatura

    Private ReadOnly _client As eFaturaServis.IntegrationServiceSoapClient
    Private ReadOnly _ticket As String
    Private ReadOnly _gonderici As GondericiInfo

    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New eFaturaServis.IntegrationServiceSoapClient
            ' Obtained once with the firm code, user name and password, then passed to every later
            ' call. If this fails, the error is only logged and _ticket stays Nothing.
            _ticket = _client.GetFormsAuthenticationTicket(_gonderici.FaturaFirmaKodu, _gonderici.FaturaKullaniciAdi, _gonderici.FaturaSifre)
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "DigitalPlanet/New/")
        End Try
    End Sub

    Private Shared Lazy As Lazy(Of DigitalPlanet) = Nothing

    ''' <summary>
    ''' As in Bien, only the first gonderici is used, unless its ticket could not be obtained, in
    ''' which case the instance is built again with the current gonderici.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) OrElse (Lazy.IsValueCreated AndAlso IsNothing(Lazy.Value._ticket)) Then
            Lazy = New Lazy(Of DigitalPlanet)(Function() New DigitalPlanet(gonderici))
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Sends the XML as UTF-8 UBL bytes with the firm code and alias. ErrorCode 0 means success;
    ''' otherwise Uid becomes "code//description" and the service's ErrorCode is copied.
    ''' </summary>
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura

        Dim result As New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim value = _client.SendInvoiceData(_ticket, eFaturaServis.File.UBL, Encoding.UTF8.GetBytes(xmlDonus.Xml), _gonderici.FaturaFirmaKodu, String.Empty, firmaAlias)
                If Not IsNothing(value) AndAlso value.ErrorCode = 0 Then
                    If Not IsNothing(value.Invoices(0).UUID) AndAlso value.Invoices(0).UUID.ExNotEmpty Then
                        result.Uid = value.Invoices(0).UUID
                    Else
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    result.BelgeNo = value.Invoices(0).InvoiceId
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.Uid = value.ErrorCode & "//" & value.ServiceResultDescription
                    result.ErrorCode = value.ErrorCode
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            ' Errors are shown to the user as well as logged.
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, "DigitalPlanet/SendFatura/")
            result.Hata(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' The e-archive version uses the same print-type gate as Bien.SendArsiv and sends no alias. On
    ''' failure, Uid carries the "code//description" text and the service's ErrorCode is copied.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If

            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim value = _client.SendEArchiveData(_ticket, eFaturaServis.File.UBL, Encoding.UTF8.GetBytes(xmlDonus.Xml), _gonderici.FaturaFirmaKodu, String.Empty)
                If Not IsNothing(value) AndAlso value.ErrorCode = 0 Then
                    If Not IsNothing(value.Invoices(0).UUID) AndAlso value.Invoices(0).UUID.ExNotEmpty Then
                        result.Uid = value.Invoices(0).UUID
                    Else
                        result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    result.BelgeNo = value.Invoices(0).InvoiceId
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.Uid = value.ErrorCode & "//" & value.ServiceResultDescription
                    result.ErrorCode = value.ErrorCode
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, "DigitalPlanet/SendArsiv/")
            result.Hata(ex.Message)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns a default result without contacting the service.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Return New ResultEfaturaMukellefimi
    End Function

    ''' <summary>
    ''' Always returns 0; no status is queried.
    ''' </summary>
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Return 0
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function

End Class
