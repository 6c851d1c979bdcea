' Sends sales receipts as UBL invoices and e-archive invoices to a SOAP integration service. It
' also checks whether a tax number is registered for e-invoicing and pulls outbox statuses back
' into local tables. One shared instance holds the WCF client and the user credentials that go
' with every call. Both send methods first ask Erteleme for a stored result, then make sure
' _hasConnection is true through TestConnection. They then build XML with CreateXml, deserialize
' it into the service's InvoiceType and submit it. When a submission is rejected, CheckUid looks
' the invoice up in the outbox, so an invoice the service already holds is still reported as sent.
Imports EFaturaUtil
Imports Extensions
Imports P_POS.BienService
Imports System.ServiceModel.Description
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports Utility
Imports System.Net.Http
Imports System.Net.Http.Headers

Public Class Bien
    Implements IEfatura

    ''' <summary>
    ''' The client and user information are shared, so every caller of GetInstance uses the same
    ''' client; both are set only in the constructor.
    ''' </summary>
    Private Shared _client As BienService.BasicIntegrationClient
    Private Shared _userInfo As BienService.UserInformation
    Private Shared _invoiceSerializer As XmlSerializer
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Starts False, so the first operation runs TestConnection. It changes only inside
    ''' TestConnection, which runs while the flag is False or after an unexpected exception in a
    ''' send or status query.
    ''' </summary>
    Private _hasConnection As Boolean = False

    ''' <summary>
    ''' Holds the single instance, which is created only on the first GetInstance call.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Bien) = Nothing

    ''' <summary>
    ''' The gonderici passed on later calls is ignored: once Lazy exists, the instance built from
    ''' the first caller's sender details is returned.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If (IsNothing(Lazy)) Then
            Lazy = New Lazy(Of Bien)(Function() New Bien(gonderici))
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Credentials go onto the WCF client's user-name credentials and also into _userInfo, which is
    ''' the first argument of every service call. A failure is logged, and the fields stay as far as
    ''' they had been set.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New BienService.BasicIntegrationClient()
            _userInfo = New BienService.UserInformation()

            ' The configured address is replaced by a new EndpointAddress built only from its URI
            ' string.
            Dim address As String = _client.Endpoint.Address.ToString()
            _client.Endpoint.Address = New EndpointAddress(address)

            ' The behavior is added before any call opens the channel, because WCF does not apply
            ' behaviors added after the channel opens.
            _client.Endpoint.Behaviors.Add(New BienEndpointBehavior)

            _client.ClientCredentials.UserName.UserName = _gonderici.FisKullaniciAdi
            _client.ClientCredentials.UserName.Password = _gonderici.FisSifre

            _userInfo.Username = _gonderici.FisKullaniciAdi
            _userInfo.Password = _gonderici.FisSifre

        Catch ex As Exception
            HataYaz.Log(ex, "Bien/New/" + _client.ExStateValue)
        End Try
    End Sub

    ''' <summary>
    ''' Sets _hasConnection from three checks in order: the local internet check, the client's
    ''' ExIsActive state and the service's own TestConnection reply. Any exception counts as no
    ''' connection and is logged.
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
            HataYaz.Log(ex, "Bien/TestConnection/" + _client.ExStateValue)
        End Try
    End Sub

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim res As New EbelgeDonus
        ' A non-Nothing result from Erteleme for this receipt is returned unchanged, so no XML is
        ' built and nothing is sent.
        Dim problem = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(problem) Then Return problem

        ' The service test runs only while the flag is False, so after one success sends go
        ' straight through. On failure the result is ErrorCode -1 with the message in Uid.
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                res.ErrorCode = -1
                res.Uid = "Entegratör bağlantı hatası"
                Return res
            End If
        End If

        Try
            Dim xmlRes As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xmlRes) AndAlso Not IsNothing(xmlRes.Xml) Then
                ' The root name and UBL Invoice-2 namespace must match the generated XML, or
                ' Deserialize will not accept the root element.
                Dim root As XmlRootAttribute = New XmlRootAttribute("Invoice") With {
                        .Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2",
                        .IsNullable = False
                    }
                ' The serializer is built once and kept in the shared field. XmlSerializer does
                ' not cache the code it generates for constructors that take an XmlRootAttribute,
                ' so building one per call would generate new code each time.
                If IsNothing(_invoiceSerializer) Then _invoiceSerializer = New XmlSerializer(GetType(InvoiceType), root)
                Dim serilizer As XmlSerializer = _invoiceSerializer
                Dim invoiceType As InvoiceType = TryCast(serilizer.Deserialize(GetStream(xmlRes.Xml)), InvoiceType)
                ' The service takes an array, but only one invoice is sent, so only index 0 of the
                ' reply is read.
                Dim invoices(0) As InvoiceInfo
                invoices(0) = New InvoiceInfo
                invoices(0).Invoice = invoiceType
                ' A non-empty alias addresses a specific receiver; with an empty alias
                ' TargetCustomer stays unset.
                If firmaAlias.ExNotEmpty Then invoices(0).TargetCustomer = New CustomerInfo With {.Alias = firmaAlias}

                Dim resData As InvoiceIdentitiesResponse = _client.SendInvoice(_userInfo, invoices)

                ' On success the service Id becomes Uid, or a fixed notice when Id is Nothing, and
                ' Number becomes BelgeNo. The result is then written through UpdateFinans and
                ' recorded with Erteleme.
                If resData.IsSucceded Then
                    If Not IsNothing(resData.Value(0).Id) Then
                        res.Uid = resData.Value(0).Id.ToString()
                    Else
                        res.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    res.BelgeNo = resData.Value(0).Number.ToString()
                    UpdateFinans(res, fis)
                    Erteleme.GetInstance.Succes(fis, res)
                Else
                    ' A rejected send can still mean the invoice exists on the service, so
                    ' CheckUid looks up the UUID from the generated XML; if found, its result
                    ' replaces the failure. Otherwise the service message is returned with
                    ' ErrorCode -1 and the receipt goes to Erteleme.Fatal.
                    Dim resCheck As EbelgeDonus = CheckUid(xmlRes.Uid, fis)
                    If resCheck.ErrorCode = 0 Then
                        res = resCheck
                    Else
                        res.Uid = resData.Message
                        res.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis, resData.Message)
                    End If
                End If
            Else
                res.Hata("Xml oluşturulamadı")
            End If
        Catch ex As UtilityException
            ' Only a UtilityException with Beklet set is recorded with Erteleme.Fatal; both
            ' branches log and return the exception message.
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                HataYaz.Log(ex, "Bien/SendFatura/")
                res.Hata(ex.Message)
            Else
                HataYaz.Log(ex, "Bien/SendFatura/")
                res.Hata(ex.Message)
            End If
        Catch ex As Exception
            HataYaz.Log(ex, "Bien/SendFatura/")
            res.Hata(ex.Message)
            ' Any other exception may mean the service is unreachable, so the connection flag is
            ' re-evaluated for the next call.
            TestConnection()
        End Try
        Return res
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim res As New EbelgeDonus
        Dim problem = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(problem) Then Return problem

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                res.ErrorCode = -1
                res.Uid = "Entegratör bağlantı hatası"
                Return res
            End If
        End If

        Try
            Dim xmlRes As XmlDonus = Nothing
            ' Only printing types 4, 5 and 6 produce XML. Any other value, for example 3, shows a
            ' message, leaves xmlRes Nothing and ends in the XML-creation error below.
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlRes = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If

            If Not IsNothing(xmlRes) AndAlso Not IsNothing(xmlRes.Xml) Then
                Dim root As XmlRootAttribute = New XmlRootAttribute("Invoice") With {
                    .Namespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2",
                    .IsNullable = False
                }
                ' A new serializer is created on every call here, unlike the shared one in
                ' SendFatura.
                Dim serilizer As New XmlSerializer(GetType(InvoiceType), root)

                Dim invoiceType As InvoiceType = TryCast(serilizer.Deserialize(GetStream(xmlRes.Xml)), InvoiceType)
                Dim invoices(0) As InvoiceInfo
                invoices(0) = New InvoiceInfo
                invoices(0).Invoice = invoiceType

                ' DocumentType "KAGIT" selects paper delivery; any other value, including Nothing,
                ' selects e-mail.
                invoices(0).EArchiveInvoiceInfo = New EArchiveInvoiceInformation With {
                            .DeliveryType = If(xmlRes.DocumentType = "KAGIT",
                            InvoiceDeliveryType.Paper, InvoiceDeliveryType.EMail)
                        }

                Dim resData As InvoiceIdentitiesResponse = _client.SendInvoice(_userInfo, invoices)

                If resData.IsSucceded Then
                    If Not IsNothing(resData.Value(0).Id) Then
                        res.Uid = resData.Value(0).Id.ToString()
                    Else
                        res.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    res.BelgeNo = resData.Value(0).Number.ToString()
                    UpdateFinans(res, fis)
                    Erteleme.GetInstance.Succes(fis, res)
                Else
                    ' Same recovery as in SendFatura: an invoice found by UUID in the outbox turns
                    ' the rejection into a success.
                    Dim resCheck As EbelgeDonus = CheckUid(xmlRes.Uid, fis)
                    If resCheck.ErrorCode = 0 Then
                        res = resCheck
                    Else
                        res.Uid = resData.Message.ToString
                        res.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis, resData.Message)
                    End If

                End If
            Else
                res.Hata("Xml oluşturulamadı")
            End If
        Catch ex As UtilityException
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                HataYaz.Log(ex, "Bien/SendArsiv/")
                res.Hata(ex.Message)
            Else
                HataYaz.Log(ex, "Bien/SendArsiv/")
                res.Hata(ex.Message)
            End If
        Catch ex As Exception
            HataYaz.Log(ex, "Bien/SendArsiv/")
            res.Hata(ex.Message)
            TestConnection()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Returns KOTROL_EDILEMEDI when the service cannot be reached. A tax number whose length is
    ''' not 10 or 11, for example 9 characters, is answered HAYIR without a call. Otherwise the
    ''' service is asked with an empty alias. If the internet check fails at that point, Sonuc keeps
    ''' its initial value.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim res As New ResultEfaturaMukellefimi
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                res.Sonuc = ResultEfaturaMukellefimi.Status.KOTROL_EDILEMEDI
                Return res
            End If
        End If

        If vegiNumarasi.Length < 10 OrElse vegiNumarasi.Length > 11 Then
            res.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
        ElseIf InternetConnection.GetInstance.IsConnededNet Then
            Dim resData = _client.IsEInvoiceUser(_userInfo, vegiNumarasi, "")
            If resData.Value Then
                res.Sonuc = ResultEfaturaMukellefimi.Status.EVET
            Else
                res.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' Queries outbox status for the ids in CheckList that Cache does not hold and maps each code
    ''' to a local status. It writes that status to POS_GECICI_EGONDER and refreshes the document
    ''' number. Returns the last processed status, or 0 when there is no connection or nothing is
    ''' left to query.
    ''' </summary>
    Private Function IEfatura_GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Dim durum As Integer
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                Return durum
            End If
        End If

        Try
            Dim msg As String

            Dim queryList As New List(Of String)
            ' ToArray takes a snapshot of CheckList before the loop runs.
            For Each item In value.CheckList.ToArray()
                If IsNothing(Cache.GetCache(item)) Then queryList.Add(item)
            Next

            If queryList.Count = 0 Then
                Return 0
            End If

            Dim resData As InvoiceStatusResponse = _client.QueryOutboxInvoiceStatus(_userInfo, queryList.ToArray)

            If Not IsNothing(resData) AndAlso resData.IsSucceded AndAlso Not IsNothing(resData.Value) Then
                For Each item As InvoiceStatusInfo In resData.Value
                    Select Case item.StatusCode
                        ' Codes 100, 300, 1000 and 1200 map to 5, 4, 1 and 2. Any other code
                        ' passes through unchanged: 2000 stays 2000 with the service message plus
                        ' " / Hata". Code 0 gives durum 0, so the item is skipped.
                        Case 100
                            durum = 5
                            msg = "Gonderime hazır zarflanıyor"
                        Case 300
                            durum = 4
                            msg = "Gönderildi"
                        Case 1000
                            durum = 1
                            msg = "Kabul edildi"
                        Case 1200
                            durum = 2
                            msg = "Rededildi"
                        Case Else
                            durum = item.StatusCode
                            msg = item.Message + " / " + GetStatusAcilama(durum)
                    End Select

                    If durum <> 0 Then
                        Dim pgid As Long = value.GetPosGecici(item.InvoiceId)

                        ' Statuses other than 1, 2, 4 and 2000 go into Cache, so the filter above
                        ' leaves them out of later queries while cached. For example, code 100
                        ' (local 5) is cached, while code 300 (local 4) is queried again.
                        If Not durum.In(1, 2, 4, 2000) Then
                            'sorgulanmayacak
                            Cache.Add(item.InvoiceId, item.InvoiceId, 5)
                        End If

                        If pgid > 0 Then
                            ' GetPosGecici maps the invoice id to a POS_GECICI row, and that row's
                            ' FIS is needed for CheckUid and UpdateFinans.
                            Dim fis As Long = DblLocal.GetLong("SELECT FIS FROM POS_GECICI WHERE ID=" & pgid)
                            If fis > 0 Then
                                ' Single quotes in msg are doubled to keep the SQL literal valid,
                                ' and the same status goes into both STATUS and
                                ' E_FATURA_KABUL_DURUMU.
                                Dim str As String = "UPDATE POS_GECICI_EGONDER SET " & _
					" MESSAGE='" & msg.Replace("'", "''") & "'," &
					"STATUS =" & durum & "," & _
					" E_FATURA_KABUL_DURUMU=" & durum & " WHERE POS_GECICI=" & pgid
                                If DblLocal.SaveRow(str, True) Then
                                    ' Only after the status row is saved is the outbox queried
                                    ' again; a non-empty document number from that query goes into
                                    ' BELGE_NUMARASI.
                                    Dim resCheck As EbelgeDonus = CheckUid(item.InvoiceId, fis)
                                    If resCheck.ErrorCode = 0 AndAlso resCheck.BelgeNo.ExNotEmpty Then
                                        DblLocal.SaveRow("UPDATE POS_GECICI SET BELGE_NUMARASI ='" & resCheck.BelgeNo.Replace("'", "''") & "' WHERE ID = " & pgid, True)
                                    End If
                                End If
                            End If
                        End If
                        ' Runs for every non-zero status, whether or not a local row was found.
                        StatusSave(durum, msg)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are swallowed after the connection is re-tested, and durum keeps whatever
            ' value it had reached.
            TestConnection()
        End Try

        Return durum
    End Function

    ''' <summary>
    ''' Gives the text appended for service codes that GetStatus does not map itself; unknown codes
    ''' give an empty string.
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
    ''' Writes the string with StreamWriter's default UTF-8 encoding and rewinds to position 0 so
    ''' Deserialize reads from the start. The writer is not disposed, because disposing it would
    ''' close the memory stream.
    ''' </summary>
    Private Function GetStream(s As String) As System.IO.Stream
        Dim memstream As New System.IO.MemoryStream
        Dim writer As New System.IO.StreamWriter(memstream)
        writer.Write(s)
        writer.Flush()
        memstream.Position = 0
        Return memstream
    End Function

    ''' <summary>
    ''' Looks up one outbox invoice by UUID with page size 1. When found, DocumentId goes to Uid and
    ''' InvoiceId to BelgeNo, UpdateFinans runs and ErrorCode is left as constructed; callers treat
    ''' 0 as found. A failed reply, no items or an exception give ErrorCode -1.
    ''' </summary>
    Private Function CheckUid(uuid As String, fis As Long) As EbelgeDonus
        Dim check As New EbelgeDonus
        Try
            Dim sorgu As New OutboxInvoiceListQueryModel With {
                .InvoiceIds = {uuid},
                .PageSize = 1
            }
            Dim cevap As OutboxInvoiceListResponse = _client.GetOutboxInvoiceList(_userInfo, sorgu)
            If cevap.IsSucceded Then
                If Not IsNothing(cevap.Value.Items) AndAlso cevap.Value.Items.Count > 0 Then
                    For i As Integer = 0 To cevap.Value.Items.Count - 1
                        check.Uid = cevap.Value.Items(i).DocumentId
                        check.BelgeNo = cevap.Value.Items(i).InvoiceId
                        UpdateFinans(check, fis)
                    Next
                Else
                    check.ErrorCode = -1
                End If
            Else
                check.ErrorCode = -1
            End If
        Catch ex As Exception
            check.ErrorCode = -1
        End Try

        Return check
    End Function

#Region "ADISYON"
    ''' <summary>
    ''' Returns Nothing, so callers must handle a Nothing result.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function
#End Region
End Class
