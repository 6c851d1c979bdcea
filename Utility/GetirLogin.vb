' Gets and caches an auth token for the remote service through one shared GetirLogin instance.
' Init first checks that GetirLoginModel found its configuration. It then reuses a login younger
' than 50 minutes, or else posts LoginInfo as JSON to auth/login and stores the parsed reply in
' Login. Failures set IsError and write to the log. GetMenu awaits Init before it reads
' Login.token.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Net.Http.Headers
Imports Newtonsoft

Public Class GetirLogin
    Private Shared _instance As GetirLogin
    Public Login As GetirLoginResult
    Public IsError As String

    Private Shared ReadOnly Lock As New Object
    Private Sub New()

    End Sub

    ''' <summary>
    ''' The instance is created under Lock, so concurrent first calls get the same object. Login and
    ''' IsError on it are shared by every caller.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As GetirLogin
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New GetirLogin
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Public Async Function Init() As Task
        Dim HTTPResponse As HttpResponseMessage
        Dim cevap As String = String.Empty
        Try
            IsError = String.Empty

            If Not GetirLoginModel.GetInstance.Tanimli Then
                'Tanimsiz
                IsError = "App.config te getir bilgileri tanimsiz"
                Log.GetInstance.cv(IsError, "GetirLogin")
                Login = Nothing
                Exit Function
            End If

            If Not IsNothing(Login) Then
                ' Example: a login made at 10:00 is reused by calls up to 10:49. From 10:50 on, it
                ' is dropped and a new token is requested.
                If DateDiff(DateInterval.Minute, Login.changedAt, Date.Now) < 50 Then
                    Exit Function
                Else
                    Login = Nothing
                End If
            End If

            Dim httpContent As HttpContent = New StringContent(Json.JsonConvert.SerializeObject(GetirLoginModel.GetInstance.LoginInfo), Encoding.UTF8, "application/json")
            Using HTTPClient As New HttpClient
                'Define request validation
                HTTPClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                HTTPClient.BaseAddress = New Uri(GetirPath.GetGetirPath)

                HTTPResponse = Await HTTPClient.PostAsync("auth/login", httpContent)
                cevap = Await HTTPResponse.Content.ReadAsStringAsync
                ' A non-OK status leaves IsError empty and Login as Nothing, so callers must test
                ' Login as well as IsError.
                If HTTPResponse.StatusCode = HttpStatusCode.OK Then
                    Login = Json.JsonConvert.DeserializeObject(Of GetirLoginResult)(cevap)
                    If IsNothing(Login) OrElse Login.token.IsEmpty Then
                        IsError = "App.config ten getir bilgilerini kotrol ediniz"
                        Log.GetInstance.cv(IsError, "GetirLogin")
                        Login = Nothing
                    End If
                Else
                    Log.GetInstance.cv("Getir Login : " & If(cevap.NotEmpty, cevap, ""))
                End If
            End Using
        Catch ex As Exception
            ' Any exception clears Login, so the next Init tries the login again.
            IsError = ex.Message
            Login = Nothing
            Log.GetInstance.cv(ex.Message, "Getir Login : " & If(cevap.NotEmpty, cevap, ""))
        End Try
    End Function
End Class
