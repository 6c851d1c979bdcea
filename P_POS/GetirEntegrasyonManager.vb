Imports Getir
Imports System.Net
Imports System.Net.Http

Public Class GetirMenu
    ''' <summary>
    ''' Returns the parsed menu only when the login is valid and the server answers 200; an invalid
    ''' login, any other status or an exception is logged and the function returns Nothing.
    ''' </summary>
    Public Async Function GetMenu(login As GetirLogin) As Task(Of Utility.Root)
        ' Declared outside the Try block so the Catch handler can log whatever response body was
        ' read before the failure.
        Dim result As String = String.Empty
        Try
            If login.Login.Valid() Then
                Using client = New HttpClient()
                    client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                    ' The login token is sent in a custom "token" header, not an Authorization
                    ' header.
                    client.DefaultRequestHeaders.Add("token", login.Login.token)
                    Dim response As HttpResponseMessage = Await client.GetAsync(GetirPath.GetGetirPath & "/restaurants/menu")
                    result = Await response.Content.ReadAsStringAsync()
                    ' Only exactly 200 counts as success; any other code, including 201 or 204,
                    ' falls to the logging branch.
                    If response.StatusCode = HttpStatusCode.OK Then
                        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of Utility.Root)(result)
                    Else
                        Utility.Log.GetInstance.Log("GetirMenu : " & If(Not IsNothing(result), result, ""), "")
                    End If
                End Using
            Else
                Utility.Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login", "")
            End If
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "GetirMenu : " & If(Not IsNothing(result), result, ""))
        End Try
        Return Nothing
    End Function
End Class
Module GetirPath
    ''' <summary>
    ''' Passes straight through to Utility.GetirPath, so the menu URL is built from that base path.
    ''' </summary>
    Public Function GetGetirPath() As String
        Return Utility.GetirPath.GetGetirPath()
    End Function
End Module
