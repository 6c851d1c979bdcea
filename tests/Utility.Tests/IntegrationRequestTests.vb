Imports System.Collections.Specialized
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Text
Imports Utility

''' <summary>
''' A listener on 127.0.0.1 that records each request and answers from a table of path -> reply.
''' </summary>
Public NotInheritable Class LocalHttp
    ''' <summary>
    ''' One shared listener serves every test, so all tests share one address and Requests keeps
    ''' growing across them.
    ''' </summary>
    Public Shared ReadOnly Instance As New LocalHttp()
    Public ReadOnly BaseAddress As String
    ''' <summary>
    ''' Serve appends from its own thread, so every access goes through SyncLock Requests.
    ''' </summary>
    Public ReadOnly Requests As New List(Of (Method As String, Url As String, Headers As NameValueCollection, Body As String))
    ''' <summary>
    ''' The keys are absolute paths without the query string; a non-Nothing Cookie is sent back as
    ''' Set-Cookie.
    ''' </summary>
    Public ReadOnly Replies As New Dictionary(Of String, (Body As String, Cookie As String))
    Private ReadOnly _listener As New HttpListener()

    Private Sub New()
        ' The address the test config gives the Getir and Burdanbi settings.
        BaseAddress = ConfigurationManager.AppSettings("getirPath")
        ' HttpListener prefixes must end in "/", and the listener starts before Serve begins
        ' looping.
        _listener.Prefixes.Add(BaseAddress & "/")
        _listener.Start()
        Task.Run(AddressOf Serve)
    End Sub

    ''' <summary>
    ''' Requests are handled one at a time: read the UTF-8 body, record it, pick the reply, write it
    ''' as JSON, then close.
    ''' </summary>
    Private Sub Serve()
        While _listener.IsListening
            Dim c = _listener.GetContext()
            Dim body = New StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd()
            SyncLock Requests
                Requests.Add((c.Request.HttpMethod, c.Request.Url.PathAndQuery, c.Request.Headers, body))
            End SyncLock
            Dim reply As (Body As String, Cookie As String) = Nothing
            ' Matching uses AbsolutePath, so "/api/pos/login?c=MAG1" finds the key
            ' "/api/pos/login".
            If Replies.TryGetValue(c.Request.Url.AbsolutePath, reply) Then
                If reply.Cookie IsNot Nothing Then c.Response.Headers.Add("Set-Cookie", reply.Cookie)
            Else
                ' An unknown path gets status 404 with the body "{}".
                c.Response.StatusCode = 404
                reply = ("{}", Nothing)
            End If
            Dim bytes = Encoding.UTF8.GetBytes(reply.Body)
            c.Response.ContentType = "application/json"
            c.Response.OutputStream.Write(bytes, 0, bytes.Length)
            c.Response.Close()
        End While
    End Sub

    ''' <summary>
    ''' This returns the latest request whose path and query start with path; Last throws when none
    ''' matches, which fails the test.
    ''' </summary>
    Public Function Istek(path As String) As (Method As String, Url As String, Headers As NameValueCollection, Body As String)
        SyncLock Requests
            Return Requests.Last(Function(r) r.Url.StartsWith(path))
        End SyncLock
    End Function

End Class

Public Class IntegrationRequestTests

    Private ReadOnly _http As LocalHttp = LocalHttp.Instance

    <Fact>
    Public Async Function Getir_LogsInThenFetchesUnapprovedOrdersWithToken() As Task
        ' Replies are registered before the call, because the client hits these paths at once.
        _http.Replies("/auth/login") = ("{""token"":""tk-1"",""restaurantId"":""r1""}", Nothing)
        _http.Replies("/food-orders/periodic/unapproved") =
            ("[{""id"":""o1"",""confirmationId"":""K9"",""totalPrice"":120.5,""client"":{""name"":""Ali"",""clientPhoneNumber"":""0850 1 / 1234"",""deliveryAddress"":{""address"":""Cad. 1"",""floor"":""3""}},""products"":[{""product"":""p1"",""name"":{""tr"":""Lahmacun"",""en"":""Lahmacun""},""count"":2,""price"":50}]}]", Nothing)

        Dim orders As New OrdersGetir()
        Assert.True(Await orders.GetOrders())

        Dim login = _http.Istek("/auth/login")
        Assert.Equal("POST", login.Method)
        Assert.Contains("""restaurantSecretKey"":""restoran-anahtari""", login.Body)
        ' The token from the login reply is expected as the "token" header of the order fetch,
        ' which ties the fetch to a login that came first.
        Assert.Equal("tk-1", _http.Istek("/food-orders/periodic/unapproved").Headers("token"))
        Assert.Equal("K9", orders.Siparisler(0).confirmationId)
        Assert.Equal("Lahmacun", orders.Siparisler(0).products(0).name.tr)
        ' The address and floor are expected to be joined as "Cad. 1 Kat: 3".
        Assert.Equal("Cad. 1 Kat: 3", orders.Siparisler(0).GetAddres())
    End Function

    <Fact>
    Public Async Function Burdanbi_LoginPostsStoreCodeAndKeepsSessionCookie() As Task
        ' The cookie "sid=abc; Path=/" is expected to be kept as the token "sid=abc;", which is
        ' the text up to and including its first semicolon.
        _http.Replies("/api/pos/login") = ("{""api"":""127.0.0.1:1"",""changedAt"":""2099-01-01T00:00:00""}", "sid=abc; Path=/")

        Await BiLogin.GetInstance.Init()

        Dim istek = _http.Istek("/api/pos/login")
        ' The store code MAG1 travels both as the query parameter c and in the JSON body.
        Assert.Equal("/api/pos/login?c=MAG1", istek.Url)
        Assert.Equal("pcpos", istek.Headers("User-Agent"))
        Assert.Contains("""c"":""MAG1""", istek.Body)
        ' An empty IsError means the login succeeded.
        Assert.Equal("", BiLogin.GetInstance.IsError)
        Assert.Equal("sid=abc;", BiLogin.GetInstance.Login.token)
    End Function

    <Fact>
    Public Async Function Trendyol_AcceptSendsPackageAndBasicAuth() As Task
        ' Trendyol.json is written to the working directory with Path pointing at the listener, so
        ' Id 42 yields /suppliers/42/packages/picked.
        File.WriteAllText("Trendyol.json", "[{""ApiKey"":""k"",""ApiSecret"":""s"",""Path"":""" & _http.BaseAddress & "/suppliers/"",""Id"":""42"",""RestoranId"":7}]")
        _http.Replies("/suppliers/42/packages/picked") = ("", Nothing)

        Assert.True(Await TrendYolExecute.GetInstance.SetStatusOnaylandi("P-1", 20))

        Dim istek = _http.Istek("/suppliers/42/packages/picked")
        Assert.Equal("PUT", istek.Method)
        ' The Basic credential is the Base64 of "ApiKey:ApiSecret", here "k:s".
        Assert.Equal("Basic " & Convert.ToBase64String(Encoding.ASCII.GetBytes("k:s")), istek.Headers("Authorization"))
        Assert.Equal("{""packageId"":""P-1"",""preparationTime"":20}", istek.Body)
    End Function

End Class
