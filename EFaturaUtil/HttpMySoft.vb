Imports System.Configuration
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Utility

''' <summary>
''' The JSON web service of the MySoft integrator: sends invoices and e-archive documents as
''' base64 UBL with the sender's e-invoice account (basic authentication) and asks for the
''' envelope status of a document. The address comes from the MySoftEBelgeUrl setting. Calls are
''' synchronous; the callers run them on Task.Run.
''' </summary>
Public Class HttpMySoft
    Private Shared ReadOnly Lazy As New Lazy(Of HttpMySoft)(Function() New HttpMySoft())

    Public Shared ReadOnly Property GetInstance As HttpMySoft
        Get
            Return Lazy.Value
        End Get
    End Property

    Private ReadOnly _client As HttpClient

    Private Sub New()
        Dim adres = ConfigurationManager.AppSettings("MySoftEBelgeUrl")
        If String.IsNullOrWhiteSpace(adres) Then adres = "http://127.0.0.1:5081/"
        If Not adres.EndsWith("/") Then adres &= "/"
        _client = New HttpClient() With {.BaseAddress = New Uri(adres), .Timeout = TimeSpan.FromSeconds(60)}
    End Sub

    Public Function InvoiceSend(gonderici As GondericiInfo, xml As XmlDonus, aliciAlias As String) As SendInvoiceResult
        Dim body As New SendInvoiceRequestMySoft With {
            .vkn = gonderici.VergiNumarasi,
            .senderAlias = gonderici.FaturaAlias,
            .receiverAlias = aliciAlias,
            .invoicePrefix = xml.Prefix,
            .invoiceUUID = xml.Uid,
            .invoiceData = Convert.ToBase64String(Encoding.UTF8.GetBytes(If(xml.Xml, String.Empty)))
        }
        Return Send(Of SendInvoiceResult)(HttpMethod.Post, "invoice/send", body, gonderici)
    End Function

    Public Function ArchivevSend(gonderici As GondericiInfo, xml As XmlDonus) As SendInvoiceResult
        Dim body As New SendInvoiceRequestMySoft With {
            .vkn = gonderici.VergiNumarasi,
            .invoicePrefix = xml.Prefix,
            .invoiceUUID = xml.Uid,
            .invoiceData = Convert.ToBase64String(Encoding.UTF8.GetBytes(If(xml.Xml, String.Empty)))
        }
        Return Send(Of SendInvoiceResult)(HttpMethod.Post, "archive/send", body, gonderici)
    End Function

    Public Function InvoiceGetStatus(gonderici As GondericiInfo, uuid As String) As InvoiceGetStatusResultMySoft
        Return Send(Of InvoiceGetStatusResultMySoft)(HttpMethod.Get, "invoice/status?uuid=" & Uri.EscapeDataString(If(uuid, String.Empty)), Nothing, gonderici)
    End Function

    Private Function Send(Of T)(method As HttpMethod, path As String, body As Object, gonderici As GondericiInfo) As T
        Using request As New HttpRequestMessage(method, path)
            Dim hesap = Convert.ToBase64String(Encoding.UTF8.GetBytes(gonderici.FaturaKullaniciAdi & ":" & gonderici.FaturaSifre))
            request.Headers.Add("Authorization", "Basic " & hesap)
            If body IsNot Nothing Then
                request.Content = New StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json")
            End If
            Using response = _client.SendAsync(request).Result
                Return JsonConvert.DeserializeObject(Of T)(response.Content.ReadAsStringAsync().Result)
            End Using
        End Using
    End Function
End Class

''' <summary>The body of an invoice or e-archive send.</summary>
Public Class SendInvoiceRequestMySoft
    Public Property vkn As String
    Public Property senderAlias As String
    Public Property receiverAlias As String
    Public Property invoicePrefix As String
    Public Property invoiceUUID As String
    Public Property invoiceData As String
End Class

''' <summary>The answer to an invoice or e-archive send: the number and UUID the document got.</summary>
Public Class SendInvoiceResult
    Public Property succeed As Boolean
    Public Property message As String
    Public Property invoiceId As String
    Public Property invoiceUUID As String

    Public Function IsSucces() As Boolean
        Return succeed
    End Function

    Public Function GetErrorMessage() As String
        Return message
    End Function
End Class

''' <summary>The answer to a status query: the envelope status of the document in data.</summary>
Public Class InvoiceGetStatusResultMySoft
    Public Property succeed As Boolean
    Public Property message As String
    Public Property data As InvoiceStatusMySoft
End Class

Public Class InvoiceStatusMySoft
    Public Property envelopeStatusCode As Integer
    Public Property envelopeStatusText As String
End Class
