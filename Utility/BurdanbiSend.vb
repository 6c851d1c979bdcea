' Posts lists of BurdanbiUrun and BurdanbiStokMiktar records as JSON arrays to two endpoints of
' the configured API, and reports request problems through a ResultBurdanbi instead of throwing.
' Both public senders build the URL, reject empty input, serialize the list and pass it to
' Execute. Execute awaits BiLogin.Init on every call and checks its error text, then its login,
' then its token, in that order, before posting with the token as a Cookie header.
Imports System.Net.Http
Imports Newtonsoft.Json
Public Class BurdanbiSend


    Public Shared Async Function SendProduct(body As List(Of BurdanbiUrun)) As Task(Of ResultBurdanbi)
        Dim Url As String = If(InStr(BiLogin.GetInstance.Login.api, "://") > 0, BiLogin.GetInstance.Login.api.TrimEnd("/"c), "https://" & BiLogin.GetInstance.Login.api) & "/api/satis/urunkart"
        If IsNothing(body) OrElse body.Count = 0 Then
            Return New ResultBurdanbi("Liste bos Send product")
        End If
        ' NullValueHandling.Ignore leaves Nothing fields, such as unset nullable prices, out of
        ' the JSON instead of sending null.
        Dim JsonText As String = JsonConvert.SerializeObject(body, Formatting.None, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        Return Await Execute(Url, JsonText)
    End Function
    Public Shared Async Function SendStock(body As List(Of BurdanbiStokMiktar)) As Task(Of ResultBurdanbi)
        Dim Url As String = If(InStr(BiLogin.GetInstance.Login.api, "://") > 0, BiLogin.GetInstance.Login.api.TrimEnd("/"c), "https://" & BiLogin.GetInstance.Login.api) & "/api/satis/rafmiktar"
        If IsNothing(body) OrElse body.Count = 0 Then
            Return New ResultBurdanbi("Liste Bos SendStock")
        End If
        Dim JsonText As String = JsonConvert.SerializeObject(body, Formatting.None, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        Return Await Execute(Url, JsonText)
    End Function
    Private Shared Async Function Execute(url As String, jsonText As String) As Task(Of ResultBurdanbi)
        Dim responseBody As String
        responseBody = String.Empty
        Try
            Await BiLogin.GetInstance.Init()
            If (BiLogin.GetInstance.IsError.IsEmpty()) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If (BiLogin.GetInstance.Login.token.NotEmpty()) Then
                        Dim content As New StringContent(jsonText, System.Text.Encoding.UTF8)
                        ' UseCookies is off so the handler does not replace the Cookie header
                        ' added by hand below.
                        Dim handler As New HttpClientHandler With {
                            .UseCookies = False
                        }
                        Using client As New HttpClient(handler)
                            client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance.Login.token))

                            Dim response As HttpResponseMessage = Await client.PostAsync(url, content)
                            ' Any other status, including other 2xx codes, is a failure whose
                            ' message joins the URL, the payload and the response body.
                            If (response.StatusCode = Net.HttpStatusCode.OK) Then
                                Return New ResultBurdanbi
                            Else
                                responseBody = Await response.Content.ReadAsStringAsync()
                                Return New ResultBurdanbi("BurdanbiSend : " & url & jsonText & If(Not IsNothing(responseBody), responseBody, ""))
                            End If
                        End Using
                    Else
                        Return New ResultBurdanbi("IS Null BiLogin.GetInstance.Login.token")
                    End If

                Else
                    Return New ResultBurdanbi("IS Null BiLogin.GetInstance.Login")
                End If
            Else
                Return New ResultBurdanbi(BiLogin.GetInstance.IsError)
            End If

        Catch ex As Exception
            ' Exceptions from Init or the request become a failed result rather than reaching the
            ' caller.
            Return New ResultBurdanbi("BurdanbiSend : " & url & If(Not IsNothing(responseBody), responseBody, "") & vbCrLf & " Execption Message : " & ex.Message)
        End Try

    End Function

End Class

''' <summary>
''' The parameterless constructor marks success (Status True, empty message), and the string
''' constructor marks failure with that message.
''' </summary>
Public Class ResultBurdanbi
    Public Status As Boolean
    Public ErrorMessage As String
    Public Sub New()
        Status = True
        ErrorMessage = String.Empty
    End Sub
    Public Sub New(errormessage As String)
        Status = False
        Me.ErrorMessage = errormessage
    End Sub
End Class
