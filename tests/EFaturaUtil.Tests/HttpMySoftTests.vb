Imports System.Net
Imports System.Threading
Imports Xunit

''' <summary>
''' Each test points HttpMySoft at a local HttpListener on port 5081 that stands in for the service,
''' then checks both the request it sent and how it read the canned answer.
''' </summary>
Public Class HttpMySoftTests
    ''' <summary>Serves one request on 127.0.0.1:5081 with the given answer and returns what it got.</summary>
    Private Shared Function Sun(cevap As String, istek As Action) As String
        ' The server thread writes this and Sun reads it after Join; it stays Nothing if no
        ' request arrives within the wait.
        Dim alinan As String = Nothing
        Using listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:5081/")
            listener.Start()
            ' GetContext blocks until a request comes, so the listener runs on its own thread
            ' while istek makes the call on this one.
            Dim sunucu As New Thread(
                Sub()
                    Dim ctx = listener.GetContext()
                    Dim govde = New IO.StreamReader(ctx.Request.InputStream).ReadToEnd()
                    ' The request is recorded as path with query, Authorization header and body,
                    ' joined by spaces, so the asserts can match its start and its parts.
                    alinan = ctx.Request.Url.PathAndQuery & " " & ctx.Request.Headers("Authorization") & " " & govde
                    Dim b = Text.Encoding.UTF8.GetBytes(cevap)
                    ctx.Response.OutputStream.Write(b, 0, b.Length)
                    ctx.Response.Close()
                End Sub)
            sunucu.Start()
            istek()
            ' Waits at most 5 seconds; the Using block then closes the listener even if the thread
            ' is still waiting.
            sunucu.Join(5000)
        End Using
        Return alinan
    End Function

    ''' <summary>
    ''' The shared account: "u" and "p" become the Basic credential the first test expects.
    ''' </summary>
    Private Shared ReadOnly Gonderici As New EFaturaUtil.GondericiInfo With {.FaturaKullaniciAdi = "u", .FaturaSifre = "p", .FaturaAlias = "urn:mail:gb@x"}

    <Fact>
    Public Sub SendsTheInvoiceWithTheAccountAndReadsTheAnswer()
        Dim sonuc As EFaturaUtil.SendInvoiceResult = Nothing
        Dim xml As New Utility.XmlDonus With {.Xml = "<Invoice/>", .Prefix = "MYS"}
        Dim alinan = Sun("{""succeed"":true,""invoiceId"":""MYS2024000000001"",""invoiceUUID"":""u-1""}",
                         Sub() sonuc = EFaturaUtil.HttpMySoft.GetInstance.InvoiceSend(Gonderici, xml, "urn:mail:pk@x"))

        Assert.True(sonuc.IsSucces())
        Assert.Equal("MYS2024000000001", sonuc.invoiceId)
        ' The call goes to /invoice/send, and Basic authentication carries base64 of the UTF-8
        ' bytes of "u:p".
        Assert.StartsWith("/invoice/send Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("u:p")), alinan)
        ' The UBL travels base64-encoded inside the body.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<Invoice/>")), alinan)
        Assert.Contains("urn:mail:pk@x", alinan)
    End Sub

    <Fact>
    Public Sub ReadsTheEnvelopeStatusOfTheDocument()
        Dim sonuc As EFaturaUtil.InvoiceGetStatusResultMySoft = Nothing
        Dim alinan = Sun("{""succeed"":true,""data"":{""envelopeStatusCode"":940,""envelopeStatusText"":""OK""}}",
                         Sub() sonuc = EFaturaUtil.HttpMySoft.GetInstance.InvoiceGetStatus(Gonderici, "u-1"))

        ' The status call passes the document's UUID as a query parameter.
        Assert.StartsWith("/invoice/status?uuid=u-1", alinan)
        Assert.True(sonuc.succeed)
        Assert.Equal(940, sonuc.data.envelopeStatusCode)
    End Sub
End Class
