' Fetches the restaurant menu. GetMenu awaits GetirLogin.Init, which may reuse a cached token. It
' then checks in turn that no error was recorded, that a login exists and that its token is set.
' Only then does it send a GET to restaurants/menu with the token in a "token" header. Every
' failure path logs and returns Nothing instead of a Root.
Imports System.Net
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports Newtonsoft

Public Class GetirMenu
    Public Async Function GetMenu() As Task(Of Root)
        Dim HTTPResponse As HttpResponseMessage
        Dim cevap As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init
            If GetirLogin.GetInstance.IsError.IsEmpty Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then
                        Using HTTPClient As New HttpClient
                            'Define request validation
                            HTTPClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                            HTTPClient.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)

                            HTTPResponse = Await HTTPClient.GetAsync(GetirPath.GetGetirPath & "/restaurants/menu")
                            cevap = Await HTTPResponse.Content.ReadAsStringAsync
                            ' An OK reply is parsed into Root. Any other status is logged, and
                            ' control runs on to the end of the function, which returns Nothing.
                            If HTTPResponse.StatusCode = HttpStatusCode.OK Then
                                Return Json.JsonConvert.DeserializeObject(Of Root)(cevap)
                            Else
                                Log.GetInstance.cv("Getir Login : " & If(Not IsNothing(cevap), cevap, ""))
                            End If
                        End Using
                    Else
                        Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login.token")
                        Return Nothing
                    End If
                Else
                    Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login")
                    Return Nothing
                End If
            Else
                Log.GetInstance.cv(GetirLogin.GetInstance.IsError)
                Return Nothing
            End If
        Catch ex As Exception
            Log.GetInstance.cv(ex.Message, "GetirMenu : " & If(Not IsNothing(cevap), cevap, ""))
            Return Nothing
        End Try
    End Function

End Class
