' Logs in to the Burdanbi service and keeps one shared session for the process. Init first checks
' that LoginModel holds login info, then keeps an existing Login according to its changedAt;
' otherwise it posts the info as JSON and stores the returned LoginResult, with the session cookie
' in token. IsError is cleared at the start of each Init and set when the info is missing, the
' reply has no api, or the call throws. Read Login and IsError only after awaiting Init.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Process-wide holder of the Burdanbi session (Utility's copy of P_POS's BiLogin); callers read
''' Login and IsError after each Init. The login goes to the host in the "burdanbi" setting's u
''' (https unless u names its own scheme).
''' </summary>
Public Class BiLogin
    Private Shared _instance As BiLogin
    Public Login As LoginResult
    Public IsError As String
    Private Shared ReadOnly Lock As New Object()

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creation happens inside the lock, so callers that arrive together on first use still share
    ''' one instance.
    ''' </summary>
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
        Dim responseBody As String = Nothing
        Try
            IsError = String.Empty
            If Not LoginModel.GetInstance.Tanimli OrElse IsNothing(LoginModel.GetInstance.LoginInfo) Then
                IsError = "App.config ten burdanbi bilgileritanimsiz"
                LogFile.GetInstance.Log(IsError, "BiLogin")
                Login = Nothing
                Exit Function
            End If

            ' A Login whose changedAt is earlier than now is kept and no request is sent; a
            ' missing Login, or one whose changedAt is in the future, logs in again.
            If Not IsNothing(Login) AndAlso
                            Login.changedAt < DateTime.Now Then
                Exit Function
            End If
            Dim info As LooginInfo = LoginModel.GetInstance.LoginInfo
            Dim host As String = If(info.u.Contains("://"), info.u.TrimEnd("/"c), "https://" & info.u)
            Dim jsonBody As String = JsonConvert.SerializeObject(info)
            Dim StrContent As StringContent = New StringContent(jsonBody, Encoding.UTF8)
            Using client As New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                Dim response = Await client.PostAsync(host & "/api/pos/login?c=" + info.c, StrContent)
                responseBody = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = HttpStatusCode.OK Then
                    Login = JsonConvert.DeserializeObject(Of LoginResult)(responseBody)
                    If Not IsNothing(Login.api) Then
                        ' token is the name=value part of the first Set-Cookie value with ";"
                        ' added, e.g. "s=abc; Path=/" gives "s=abc;"; if the header is missing,
                        ' GetValues throws and the catch below clears Login.
                        Login.token = response.Headers.GetValues("set-cookie")(0).Split(";"c)(0) & ";"
                    Else
                        IsError = "App.config ten burdanbi bilgilerini kotrol ediniz"
                        LogFile.GetInstance.Log(IsError, "BiLogin")
                    End If
                Else
                    ' A status other than OK only logs the body, leaving Login as it was and
                    ' IsError empty.
                    LogFile.GetInstance.Log("Bi Login : " & If(Not IsNothing(responseBody), responseBody, ""), "BiLogin")
                End If
            End Using
        Catch e As Exception
            IsError = e.Message
            Login = Nothing
            LogFile.GetInstance.Log(e, "Bi Login : " & If(Not IsNothing(responseBody), responseBody, ""))
        End Try

    End Function
End Class
