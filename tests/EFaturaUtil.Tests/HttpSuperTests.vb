Imports System.Net
Imports System.Threading
Imports Xunit

Public Class HttpSuperTests
    ''' <summary>
    ''' An invoice send logs the sender's account in, posts the UBL as base64 with the token and
    ''' reads the service's answer.
    ''' </summary>
    <Fact>
    Public Sub SendsTheInvoiceWithTheLoginTokenAndReadsTheAnswer()
        ' Filled by the server thread in arrival order: index 0 is the login and index 1 the send.
        Dim istekler As New List(Of String)
        Using listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:5080/")
            listener.Start()
            Dim sunucu As New Thread(
                Sub()
                    ' The server answers exactly two requests, so a login and a single send are
                    ' all the client may make.
                    For i = 1 To 2
                        Dim ctx = listener.GetContext()
                        Dim govde = New IO.StreamReader(ctx.Request.InputStream).ReadToEnd()
                        istekler.Add(ctx.Request.Url.AbsolutePath & " " & ctx.Request.Headers("Authorization") & " " & govde)
                        ' A path ending in login gets the access token T1; any other path gets a
                        ' successful send answer.
                        Dim cevap = If(ctx.Request.Url.AbsolutePath.EndsWith("login"),
                            "{""isSuccessed"":true,""accessToken"":""T1""}",
                            "{""status"":""success"",""invoiceId"":""SPR2024000000001"",""invoiceUUID"":""u-1""}")
                        Dim b = Text.Encoding.UTF8.GetBytes(cevap)
                        ctx.Response.OutputStream.Write(b, 0, b.Length)
                        ctx.Response.Close()
                    Next
                End Sub)
            sunucu.Start()

            Dim gonderici As New EFaturaUtil.GondericiInfo With {.FaturaKullaniciAdi = "u@x", .FaturaSifre = "p", .VergiNumarasi = "1234567890"}
            Dim xml As New Utility.XmlDonus With {.Xml = "<Invoice/>", .Prefix = "SPR"}
            Dim sonuc = EFaturaUtil.HttpSuper.GetInstance.InvoiceSend(gonderici, xml, "urn:mail:pk@x")
            ' Waits at most 5 seconds for both requests to be served before the asserts read
            ' istekler.
            sunucu.Join(5000)

            Assert.True(sonuc.IsSucces())
            Assert.Equal("SPR2024000000001", sonuc.invoiceId)
            Assert.StartsWith("/auth/login", istekler(0))
            ' The token from the login answer comes back as a Bearer header on the send.
            Assert.Contains("Bearer T1", istekler(1))
            Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<Invoice/>")), istekler(1))
            Assert.Contains("urn:mail:pk@x", istekler(1))
        End Using
    End Sub
End Class
