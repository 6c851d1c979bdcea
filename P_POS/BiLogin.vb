' Obtains and caches a login session for a remote POS API, shared through one lazily created
' instance. Init first checks that login details are configured. It reuses the held LoginResult
' while its changedAt lies in the future, and otherwise posts the serialized login info and keeps
' the response plus a cookie token. Callers await Init and then read IsError, which is empty on
' success, and Login.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

Public Class BiLogin
    Private Shared _instance As BiLogin
    Public Login As LoginResult
    ''' <summary>
    ''' An empty string after Init means no error was detected; otherwise it holds a message or
    ''' exception text.
    ''' </summary>
    Public IsError As String
    Private Shared ReadOnly Lock As New Object()

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As BiLogin
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New BiLogin()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Public Async Function Init() As Task
        Dim xx As String = Nothing
        Try
            ' Cleared first so the value read after awaiting describes only this call.
            IsError = String.Empty
            If Not LoginModel.GetInstance.Tanimli Then
                IsError = "App.config ten burdanbi bilgileritanimsiz"
                Sabitler.GetLog(GetType(BiLogin).ToString).WriteError(IsError)
                Login = Nothing
                Exit Function
            End If

            ' A login whose changedAt is still in the future is reused without a request. A POST
            ' is sent when no login is held or its changedAt is not later than now.
            If Not IsNothing(Login) AndAlso
                            Login.changedAt > DateTime.Now Then
                Exit Function
            End If
            Dim info As LooginInfo = LoginModel.GetInstance.LoginInfo
            Dim jsonBody As String = JsonConvert.SerializeObject(info)
            Dim StrContent As StringContent = New StringContent(jsonBody, Encoding.UTF8)
            Using client As New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                Dim value = Await client.PostAsync("https://site.burdanbi.com:33103/api/pos/login?c=" + info.c, StrContent)
                xx = Await value.Content.ReadAsStringAsync()
                ' On a non-OK reply Login keeps its earlier value and IsError stays empty, so only
                ' the log shows the failure.
                If value.StatusCode = HttpStatusCode.OK Then
                    Login = JsonConvert.DeserializeObject(Of LoginResult)(xx)
                    If Not IsNothing(Login.api) Then
                        ' Keeps the first set-cookie value up to its first semicolon and re-adds
                        ' one, e.g. "sid=42; path=/" becomes "sid=42;".
                        Login.token = value.Headers.GetValues("set-cookie")(0).Split(";")(0) & ";"
                    Else
                        IsError = "App.config ten burdanbi bilgilerini kotrol ediniz"
                        Sabitler.GetLog(GetType(BiLogin).ToString).WriteError(IsError)
                    End If
                Else
                    Sabitler.GetLog(GetType(BiLogin).ToString).WriteError("Bi Login : " & If(Not IsNothing(xx), xx, ""))
                End If
            End Using
        Catch e As Exception
            ' Any exception clears Login, so the next Init call posts again instead of reusing a
            ' session.
            IsError = e.Message
            Login = Nothing
            Sabitler.GetLog(GetType(BiLogin).ToString).WriteError("Bi Login : " & If(Not IsNothing(xx), xx, ""), e)
        End Try

    End Function
End Class
