' Fetches the restaurant's unapproved food orders from the Getir API and stores them in
' Siparisler. GetOrders checks the session held by the GetirLogin and posts with its token. On
' error code 7 it deletes the saved login and clears it, so the session must be renewed.
Imports Getir
Imports System.Text
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Utility

Public Class OrdersGetir
    ''' <summary>
    ''' Replaced wholesale by each successful GetOrders call.
    ''' </summary>
    Public Siparisler As List(Of GetirOrderInfo)
    ''' <summary>
    ''' https://getir.stoplight.io/docs/integration/Restaurant_Web_API_Updated.json/paths/~1food-orders~1periodic~1unapproved/post
    ''' </summary>
    Public Async Function GetOrders(login As GetirLogin) As Task(Of Boolean)
        Dim response As Net.Http.HttpResponseMessage
        Dim Value As String = String.Empty

        Try
            If Not login.Login.Valid Then
                Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login", "GetOrders")
                Return False
            End If
            Using client As New Net.Http.HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("token", login.Login.token)
                ' The POST carries an empty body; only the token header is sent.
                Dim content = New System.Net.Http.StringContent("", Encoding.UTF8)
                response = Await client.PostAsync(GetirPath.GetGetirPath + "/food-orders/periodic/unapproved", content)
                Value = Await response.Content.ReadAsStringAsync
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    Siparisler = JsonConvert.DeserializeObject(Of List(Of GetirOrderInfo))(Value)
                Else
                    Log.GetInstance.Log("GetOrders : " & If(Not IsNothing(Value), Value, ""), "")
                    Dim hata As GetirError = JsonConvert.DeserializeObject(Of GetirError)(Value)
                    ' Code 7 marks an auth failure; clearing Login makes later calls throw at the
                    ' Valid check, which the Catch turns into False.
                    If hata.code = 7 Then 'Auth code
                        login.DeleteFile()
                        login.Login = Nothing
                    End If
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Value holds the reply text if the exception came after it was read.
            Log.GetInstance.Log(ex.Message, "GetOrders : " & If(Not IsNothing(Value), Value, ""))
            Return False
        End Try
        ' True only for an OK reply; a non-OK reply returns False and leaves Siparisler unchanged.
        Return True
    End Function

End Class
