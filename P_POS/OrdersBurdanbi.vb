' Fetches pending orders from a remote HTTP service after a shared login step, and fills the
' public Siparisler list from the JSON reply. GetOrders reads the singleton BiLogin after awaiting
' its Init. It makes the request only when no login error is set and a non-empty token exists.
' Every failure path is logged and returns False.
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class OrdersBurdanbi
    ''' <summary>
    ''' Replaced only on the success path, so after a False result it keeps whatever the previous
    ''' successful call loaded.
    ''' </summary>
    Public Siparisler As List(Of BurdanbiOrderInfo)
    Public Async Function GetOrders() As Task(Of Boolean)
        ' Kept outside the Try so the Catch can log the raw response text when deserialization
        ' fails.
        Dim Szloginmi As String
        Try
            Await BiLogin.GetInstance.Init()
            If String.IsNullOrEmpty(BiLogin.GetInstance.IsError) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If BiLogin.GetInstance.Login.token.IsNotNullAndEmpty() Then

                        Dim cpcBIClientHandler As New HttpClientHandler()
                        ' Cookies are turned off on the handler so the hand-built Cookie header
                        ' below is sent instead of the handler's cookie container.
                        cpcBIClientHandler.UseCookies = False
                        Using cpcBIClient As New HttpClient(cpcBIClientHandler)
                            cpcBIClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            cpcBIClient.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            cpcBIClient.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance.Login.token))
                            Dim request As HttpResponseMessage = Await cpcBIClient.GetAsync("https://mars.burdanbi.com:33103/api/pos/bekleyen?filters={}")
                            Szloginmi = Await request.Content.ReadAsStringAsync()
                            Siparisler = JsonConvert.DeserializeObject(Of List(Of BurdanbiOrderInfo))(Szloginmi)
                        End Using
                        ' Reached whenever the body was read and parsed; the HTTP status code is
                        ' not checked.
                        Return True
                    Else
                        Sabitler.GetLog(GetType(OrdersBurdanbi).ToString()).WriteError("IS Null BiLogin.GetInstance.Login.token")
                    End If

                Else
                    Sabitler.GetLog(GetType(OrdersBurdanbi).ToString()).WriteError("IS Null BiLogin.GetInstance.Login")
                End If
            Else
                Sabitler.GetLog(GetType(OrdersBurdanbi).ToString()).WriteError(BiLogin.GetInstance.IsError)
            End If
            Return False
        Catch ex As Exception
            Sabitler.GetLog(GetType(OrdersBurdanbi).ToString()).WriteError("OrdersBurdanbi : " & If(Not IsNothing(Szloginmi), Szloginmi, ""), ex)
            Return False
        End Try
    End Function
End Class
