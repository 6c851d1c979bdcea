Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json

''' <summary>
''' Fetches Getir food orders that are not yet approved. GetOrders first awaits GetirLogin's Init,
''' then checks in turn that it reported no error, has a Login and has a non-empty token. Each
''' failed check is logged and returns False. With a token, it posts an empty body to the
''' unapproved-orders path. Only a 200 reply is parsed into Siparisler, so any other outcome leaves
''' the previous list in place.
''' </summary>
Public Class OrdersGetir
    Public Siparisler As List(Of GetirOrderInfo)
    Public Async Function GetOrders() As Task(Of Boolean)
        Dim result As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init()
            If GetirLogin.GetInstance.IsError.IsEmpty Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then

                        Dim httpContent As New StringContent("", System.Text.Encoding.UTF8)
                        Using client As New HttpClient()
                            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                            client.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)
                            Dim response As HttpResponseMessage = Await client.PostAsync(GetirPath.GetGetirPath & "/food-orders/periodic/unapproved", httpContent)
                            ' The body is read before the status check, so a non-200 reply or a
                            ' parse failure can be logged with its text.
                            result = Await response.Content.ReadAsStringAsync
                            If response.StatusCode = HttpStatusCode.OK Then
                                Siparisler = JsonConvert.DeserializeObject(Of List(Of GetirOrderInfo))(result)
                            Else
                                Log.GetInstance.Log("Getir Login : " & If(Not IsNothing(result), result, ""), "")
                                Return False
                            End If
                        End Using
                    Else
                        Log.GetInstance.Log("IS Null GetirLogin.GetInstance.Login.token", "")
                        Return False
                    End If
                Else
                    Log.GetInstance.Log("IS Null GetirLogin.GetInstance.Login", "")
                    Return False
                End If
            Else
                Log.GetInstance.Log(GetirLogin.GetInstance.IsError, "")
                Return False
            End If

        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "OrdersGetir : " & If(Not IsNothing(result), result, ""))
            Return False
        End Try
        ' Reached only after a 200 reply was parsed. A JSON null body sets Siparisler to Nothing
        ' and still returns True.
        Return True
    End Function
End Class
