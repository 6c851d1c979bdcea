' Fetches a list of BurdanbiOrderInfo from the API's /api/pos/bekleyen endpoint into Siparisler,
' returning success as a Boolean and writing failures to LogFile. It awaits BiLogin.Init and
' checks the error text, login and token in the same order as BurdanbiSend.Execute, then sends a
' GET with the token as a Cookie header.
Imports System.Net.Http
Imports Newtonsoft.Json
Public Class OrdersBurdanbi
    Public Siparisler As List(Of BurdanbiOrderInfo)

    Public Async Function GetOrders() As Task(Of Boolean)
        Dim responseBody As String
        responseBody = String.Empty
        Try
            Await BiLogin.GetInstance.Init()
            If (BiLogin.GetInstance.IsError.IsEmpty()) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If (BiLogin.GetInstance.Login.token.NotEmpty()) Then
                        ' UseCookies is off so the Cookie header set by hand is sent as is.
                        Dim handler As New HttpClientHandler With {
                            .UseCookies = False
                        }
                        Using client As New HttpClient(handler)
                            client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance.Login.token))
                            Dim URL As String = "https://" & BiLogin.GetInstance.Login.api & "/api/pos/bekleyen?filters={}"

                            Dim response = Await client.GetAsync(URL)
                            ' The body is kept in responseBody before parsing, so the catch can log the
                            ' text that failed to parse.
                            responseBody = Await response.Content.ReadAsStringAsync()
                            ' The status code is not checked: a body that does not parse as an
                            ' array throws and ends in the catch, while a JSON null sets
                            ' Siparisler to Nothing and the call still returns True.
                            Siparisler = JsonConvert.DeserializeObject(Of List(Of BurdanbiOrderInfo))(responseBody)

                        End Using
                        Return True
                    Else
                        LogFile.GetInstance.Log("IS Null BiLogin.GetInstance.Login.token")
                        Return False
                    End If

                Else
                    LogFile.GetInstance.Log("IS Null BiLogin.GetInstance.Login")
                    Return False
                End If
            Else
                LogFile.GetInstance.Log(BiLogin.GetInstance.IsError)
                Return False
            End If
        Catch ex As Exception
            LogFile.GetInstance.Log("OrdersBurdanbi : " & If(Not IsNothing(responseBody), responseBody, ""), ex.Message)
            Return False
        End Try
    End Function
End Class
