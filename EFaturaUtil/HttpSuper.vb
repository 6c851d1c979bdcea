Imports System.Configuration
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Utility

''' <summary>
''' The JSON web service of the Super integrator: logs in with the sender's e-invoice (or
''' e-receipt) account, then sends invoices, e-archive documents, e-receipts and adisyons as base64
''' UBL, asks for their status and whether a tax number is an e-invoice user. The address comes
''' from the SuperEBelgeUrl setting. Calls are synchronous; the callers run them on Task.Run.
''' </summary>
Public Class HttpSuper
    Private Shared ReadOnly Lazy As New Lazy(Of HttpSuper)(Function() New HttpSuper())

    Public Shared ReadOnly Property GetInstance As HttpSuper
        Get
            Return Lazy.Value
        End Get
    End Property

    Private ReadOnly _client As HttpClient
    ''' <summary>Access tokens by user name, so each account logs in once.</summary>
    Private ReadOnly _tokenlar As New Dictionary(Of String, String)

    Private Sub New()
        Dim adres = ConfigurationManager.AppSettings("SuperEBelgeUrl")
        If String.IsNullOrWhiteSpace(adres) Then adres = "http://127.0.0.1:5080/"
        If Not adres.EndsWith("/") Then adres &= "/"
        _client = New HttpClient() With {.BaseAddress = New Uri(adres), .Timeout = TimeSpan.FromSeconds(60)}
    End Sub

    ''' <summary>The service's test answer as plain text (it names the File service when up).</summary>
    Public Function ArchivevTest() As String
        Using response = _client.GetAsync("archive/test").Result
            Return response.Content.ReadAsStringAsync().Result
        End Using
    End Function

    Public Function InvoiceSend(gonderici As GondericiInfo, xml As XmlDonus, firmaAlias As String) As ArchiveSendResult
        Dim body As New InvoiceSendResponse(firmaAlias) With {
            .senderGbAlias = gonderici.FaturaAlias,
            .invoiceIdPrefix = xml.Prefix,
            .invoiceData = Base64(xml.Xml)
        }
        Return Post(Of ArchiveSendResult)("invoice/send", body, gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    Public Function ArchivevSend(gonderici As GondericiInfo, xml As XmlDonus) As ArchiveSendResult
        Dim body As New ArchiheSendResponse With {
            .invoiceIdPrefix = xml.Prefix,
            .invoiceData = Base64(xml.Xml),
            .includeDocumentData = False
        }
        Return Post(Of ArchiveSendResult)("archive/send", body, gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    ''' <summary>E-receipts go with the e-receipt account of the sender.</summary>
    Public Function EfisSend(gonderici As GondericiInfo, xml As XmlDonus) As ArchiveSendResult
        Dim body As New EfisSendResponse With {
            .invoiceIdPrefix = xml.Prefix,
            .invoiceData = Base64(xml.Xml),
            .includeDocumentData = False
        }
        Return Post(Of ArchiveSendResult)("efis/send", body, gonderici.FisKullaniciAdi, gonderici.FisSifre, gonderici.VergiNumarasi)
    End Function

    Public Function AdisyonSend(gonderici As GondericiInfo, xml As XmlDonus) As AdisyonSendResult
        Dim body As New ArchiheSendResponse With {
            .invoiceIdPrefix = xml.Prefix,
            .invoiceData = Base64(xml.Xml),
            .includeDocumentData = False
        }
        Return Post(Of AdisyonSendResult)("adisyon/send", body, gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    ''' <summary>A producer receipt (e-müstahsil) goes with the e-invoice account; erpReferenceId is the receipt id.</summary>
    Public Function MustahsilSend(gonderici As GondericiInfo, xml As XmlDonus) As MustahsilSendResult
        Dim body As New MustahsilSendResponse With {
            .erpReferenceId = xml.FisId.ToString(),
            .documentIdPrefix = xml.Prefix,
            .documentData = Base64(xml.Xml)
        }
        Return Post(Of MustahsilSendResult)("mustahsil/send", body, gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    ''' <summary>The producer receipt of the uid as JSON (eProducersReceipt filled), without its binary data.</summary>
    Public Function MustahsilGet(gonderici As GondericiInfo, uid As String) As MustahsilGetResult
        Dim body As New MustahsilGetResponse(uid, "JSON_FORMAT") With {.includeDocumentBinaryData = False}
        Return Post(Of MustahsilGetResult)("mustahsil/get", body, gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    Public Function InvoiceGetStatus(gonderici As GondericiInfo, uuidList As List(Of String)) As InvoiceGetStatusResult
        Return Post(Of InvoiceGetStatusResult)("invoice/status", New ArchiveGetStatusResponse(uuidList), gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    Public Function ArchiveGetStatus(gonderici As GondericiInfo, uuidList As List(Of String)) As InvoiceGetStatusResult
        Return Post(Of InvoiceGetStatusResult)("archive/status", New ArchiveGetStatusResponse(uuidList), gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
    End Function

    Public Function InvoiceIsCustomer(vergiNumarasi As String, gonderici As GondericiInfo) As InvoiceIsCustomerResult
        Dim erisim = Token(gonderici.FaturaKullaniciAdi, gonderici.FaturaSifre, gonderici.VergiNumarasi)
        Using request As New HttpRequestMessage(HttpMethod.Get, "invoice/isCustomer?identifier=" & Uri.EscapeDataString(vergiNumarasi))
            request.Headers.Add("Authorization", "Bearer " & erisim)
            Using response = _client.SendAsync(request).Result
                Return JsonConvert.DeserializeObject(Of InvoiceIsCustomerResult)(response.Content.ReadAsStringAsync().Result)
            End Using
        End Using
    End Function

    Private Shared Function Base64(text As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(If(text, String.Empty)))
    End Function

    ''' <summary>
    ''' Logs the account in once and keeps its token. A refused login throws with the service's
    ''' message code.
    ''' </summary>
    Private Function Token(kullanici As String, sifre As String, vkn As String) As String
        SyncLock _tokenlar
            Dim mevcut As String = Nothing
            If _tokenlar.TryGetValue(kullanici, mevcut) Then Return mevcut
        End SyncLock

        Dim answer As ResponseAuthSuper
        Using content As New StringContent(JsonConvert.SerializeObject(New RequestAuthSuper(kullanici, sifre, vkn)), Encoding.UTF8, "application/json")
            Using response = _client.PostAsync("auth/login", content).Result
                answer = JsonConvert.DeserializeObject(Of ResponseAuthSuper)(response.Content.ReadAsStringAsync().Result)
            End Using
        End Using
        If answer Is Nothing OrElse Not answer.isSuccessed OrElse String.IsNullOrEmpty(answer.accessToken) Then
            Throw New UtilityException("Entegratör girişi başarısız: " & If(answer?.resultMessageCode, ""))
        End If

        SyncLock _tokenlar
            _tokenlar(kullanici) = answer.accessToken
        End SyncLock
        Return answer.accessToken
    End Function

    ''' <summary>
    ''' Posts the body as JSON with the account's token. An answer of 401 drops the token, so the
    ''' next call logs in again.
    ''' </summary>
    Private Function Post(Of T)(path As String, body As Object, kullanici As String, sifre As String, vkn As String) As T
        Dim accessToken = Token(kullanici, sifre, vkn)
        Using request As New HttpRequestMessage(HttpMethod.Post, path)
            request.Headers.Add("Authorization", "Bearer " & accessToken)
            request.Content = New StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json")
            Using response = _client.SendAsync(request).Result
                If response.StatusCode = Net.HttpStatusCode.Unauthorized Then
                    SyncLock _tokenlar
                        _tokenlar.Remove(kullanici)
                    End SyncLock
                End If
                Return JsonConvert.DeserializeObject(Of T)(response.Content.ReadAsStringAsync().Result)
            End Using
        End Using
    End Function
End Class

''' <summary>The answer to an invoice, e-archive or e-receipt send.</summary>
Public Class ArchiveSendResult
    Public Property invoiceId As String
    Public Property invoiceUUID As String
    Public Property documentUrl As String
    Public Property status As String
    Public Property statusDescription As String

    Public Function IsSucces() As Boolean
        Return Not IsNothing(status) AndAlso status.ToLower = "success"
    End Function

    Public Function GetErrorMessage() As String
        Return statusDescription
    End Function
End Class

''' <summary>The answer to an adisyon send.</summary>
Public Class AdisyonSendResult
    Public Property documentId As String
    Public Property documentUuid As String
    Public Property documentUrl As String
    Public Property isSuccess As Boolean
    Public Property Message As String
End Class

''' <summary>The answer to a status query: one InvoiceStatus per asked UUID.</summary>
Public Class InvoiceGetStatusResult
    Public Property status As String
    Public Property statusDescription As String
    Public Property invoiceStatuses As List(Of InvoiceStatus)

    Public Function IsSucces() As Boolean
        Return Not IsNothing(status) AndAlso status.ToLower = "success"
    End Function
End Class

Public Class InvoiceStatus
    Public Property invoiceUUID As String
    ''' <summary>The invoice number (e-invoice); e-archive documents carry it in documentId.</summary>
    Public Property invoiceID As String
    Public Property documentId As String
    Public Property gibStatus As String
    Public Property gibStatusMessage As String
    Public Property statusEnumValue As Integer
    Public Property statusDescription As String
End Class
