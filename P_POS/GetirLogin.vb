Imports Extensions
Imports Utility
Imports System.Net
Imports System.Net.Http

''' <summary>
''' Keeps the Getir token in Login, taken from a JSON file or fetched by posting the restaurant's
''' credentials.
''' </summary>
Public Class GetirLogin
    Public Login As GetirLoginResult
    ''' <summary>
    ''' A relative path, so the file is read and written in the process's current directory.
    ''' </summary>
    Private _fileName As String = "GetirLoginResult.json"
    Sub New()
    End Sub
    Public Sub DeleteFile()
        If IO.File.Exists(_fileName) Then
            IO.File.Delete(_fileName)
        End If
    End Sub
    ''' <summary>
    ''' Gives the cached login only when the file holds a result that passes Valid. An invalid one
    ''' deletes the file, and any read or parse error gives Nothing.
    ''' </summary>
    Private Function CheckFileLogin() As GetirLoginResult
        Try
            If IO.File.Exists(_fileName) Then
                Dim fileContent = IO.File.ReadAllText(_fileName)
                If fileContent.ExNotEmpty Then
                    Dim fileLogin = Newtonsoft.Json.JsonConvert.DeserializeObject(Of GetirLoginResult)(fileContent)
                    If Not fileLogin.Valid() Then
                        DeleteFile()
                        Return Nothing
                    Else
                        Return fileLogin
                    End If
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Async Function Init(entInfo As Entegrasyon.EntFirmaInfo) As Task
        ' A login that is already valid returns at once, without touching the file or the network.
        If Not Login.Valid Then
            Login = CheckFileLogin()
        Else
            Return
        End If
        ' A new login is requested only when the file gave no valid one.
        If Not Login.Valid Then
            Dim content As String = String.Empty
            Try
                Dim model = New Getir.GetirLoginModel(entInfo)
                If Not model.Tanimli Then
                    Utility.Log.GetInstance.Log("Getir ApiSecret bilgisi eksik", "GetirLogin")
                    Login = Nothing
                    Return
                End If
                Dim stringJson = Newtonsoft.Json.JsonConvert.SerializeObject(model.LoginInfo)
                Dim byteContent = New StringContent(stringJson, System.Text.Encoding.UTF8, "application/json")
                Using client = New HttpClient()
                    client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                    client.BaseAddress = New Uri(GetGetirPath)
                    ' Under Uri rules, when GetGetirPath has no trailing slash, its last path
                    ' segment is replaced by auth/login.
                    Dim response As HttpResponseMessage = Await client.PostAsync("auth/login", byteContent)
                    content = Await response.Content.ReadAsStringAsync()
                    If response.StatusCode = HttpStatusCode.OK Then
                        Login = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Utility.GetirLoginResult)(content)
                        If IsNothing(Login) OrElse Login.token.ExEmpty Then
                            Utility.Log.GetInstance.Log("Getir bilgilerini kotrol ediniz", "GetirLogin")
                        End If
                        ' Saving the reply lets the next Init reuse it through CheckFileLogin.
                        Login.ExToFile(_fileName)
                    Else
                        Utility.Log.GetInstance.Log("Getir Login : " & If(content.ExNotEmpty, content, ""), "")
                        Dim ex = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Getir.GetirError)(content)
                        ' Error code 4, or this exact message, clears ApiSecret on entInfo and
                        ' throws a marker exception.
                        If Not IsNothing(ex) AndAlso (ex.code = 4 OrElse ex.message.Trim = "Restaurant Secret Key Not Active") Then
                            entInfo.ApiSecret = String.Empty
                            Throw New Exception("RestaurantSecretKeyNotActive")
                        End If
                    End If
                End Using
            Catch ex As Exception
                ' Every failure, the marker included, leaves Login as Nothing.
                Login = Nothing
                Utility.Log.GetInstance.Log(ex.Message, "Getir Login : " & If(content.ExNotEmpty, content, ""))
                ' The marker is recognised by its message and thrown again, so callers can tell a
                ' deactivated key from other failures, which are only logged.
                If ex.Message = "RestaurantSecretKeyNotActive" Then
                    Throw New Exception("RestaurantSecretKeyNotActive")
                End If
            End Try
        End If
    End Function
End Class
