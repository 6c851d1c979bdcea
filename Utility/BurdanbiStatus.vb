' Sends order status changes and a store-level status value to a remote POS API as JSON POST
' requests, using one lazily created shared instance. SetStatus picks an endpoint and payload
' shape from the enum value and passes them to Execute. Execute and ChangeStatus follow the same
' sequence: run BiLogin's Init, check its error, login and token, then post with the token in a
' Cookie header. Failures are written to LogFile instead of being thrown to the caller.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

Public Class BurdanbiStatus

    ''' <summary>
    ''' With the default Lazy(Of T) mode, the instance is built once, on the first read of
    ''' GetInstance, even when several threads read it at the same time.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of BurdanbiStatus) = New Lazy(Of BurdanbiStatus)(Function() New BurdanbiStatus())

    Public Shared ReadOnly Property GetInstance As BurdanbiStatus
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Private, so GetInstance is the only way to get an instance.
    ''' </summary>
    Private Sub New()

    End Sub


    ''' <summary>
    ''' Callers cannot await an Async Sub, so the only trace of a failure is the log entry. A status
    ''' that matches no branch leaves url empty, and nothing is sent.
    ''' </summary>
    Async Sub SetStatus(ByVal id As Long, ByVal status As Enumlar.BurdanbiStatus, Optional ByVal paketciId As Long = 0, Optional ByVal paketciAd As String = "",
                        Optional redSebebi As String = "")
        Try
        ' HAZIRLANIYOR and TESLIM_EDILDI send this base payload unchanged. The other branches copy
        ' its id and storeId into their own payload.
        Dim statusModel = New StatusModel With {
            .id = id,
            .storeId = LoginModel.GetInstance.LoginInfo.s
        }
        Dim url As String = String.Empty
        If status = Enumlar.BurdanbiStatus.ONAYLANDI Then
            url = "https://" & BiLogin.GetInstance().login.api & "/api/pos/kabul"

            statusModel = New StatusModel With {
                .id = id,
                .storeId = LoginModel.GetInstance.LoginInfo.s
            }

        ElseIf status = Enumlar.BurdanbiStatus.HAZIRLANIYOR Then
            url = "https://" & BiLogin.GetInstance.login.api & "/api/pos/basla"
        ElseIf status = Enumlar.BurdanbiStatus.YOLDA Then
            url = "https://" & BiLogin.GetInstance.login.api & "/api/pos/teslimatbasla"

            ' With the optional arguments left at their defaults, carrierId is sent as 0 and
            ' carrierName as an empty string.
            statusModel = New StatusModelYolda With {
                .carrierName = paketciAd,
                .id = statusModel.Id,
                .storeId = statusModel.storeId,
                .carrierId = paketciId
            }

        ElseIf status = Enumlar.BurdanbiStatus.TESLIM_EDILDI Then
            url = "https://" & BiLogin.GetInstance.login.api & "/api/pos/teslimedildi"
        ElseIf status = Enumlar.BurdanbiStatus.REDDEDILDI Then
            url = "https://" & BiLogin.GetInstance.login.api & "/api/siparis/reddet"
            ' Only REDDEDILDI sets notes, so every other payload serializes notes as null.
            statusModel.notes = redSebebi
        ElseIf status = Enumlar.BurdanbiStatus.IPTAL_EDILDI Then
            url = "https://" & BiLogin.GetInstance.login.api & "/api/pos/teslimatsorun"
            ' This payload also carries problem, which is always 5.
            statusModel = New StatusModelIptal With {.id = statusModel.Id, .storeId = statusModel.storeId}
        End If
        ' When no branch matched, url keeps its String.Empty initial value and the request is
        ' skipped.
        If url.NotEmpty Then
            Await Execute(url, statusModel)
        End If
        Catch ex As Exception
            LogFile.GetInstance.Log("BurdanbiStatus : " & id, ex.Message)
        End Try
    End Sub

    Private Async Function Execute(ByVal url As String, ByVal body As Object) As Task

        Dim jsonData As String
        Dim response As String = String.Empty

        Try
            ' Init runs before every request, so the login, token and api host read below reflect
            ' its result.
            Await BiLogin.GetInstance().Init()
            If BiLogin.GetInstance.IsError.isEmpty() Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then

                    If BiLogin.GetInstance.Login.token.NotEmpty Then
                        ' The body is serialized by its runtime type, so subclass fields such as
                        ' carrierId or problem are included even though the parameter is Object.
                        jsonData = JsonConvert.SerializeObject(body)


                        ' Without a media type argument, StringContent labels the body as
                        ' text/plain.
                        Dim content = New StringContent(jsonData, Encoding.UTF8)
                        ' UseCookies is False so that the Cookie header added by hand is sent;
                        ' otherwise the handler's cookie container would replace it.
                        Using client As HttpClient = New HttpClient(New HttpClientHandler() With {
                                                                    .UseCookies = False
                        })

                            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            ' The login token is sent as the Cookie header value and authenticates
                            ' the request.
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance().login.token))
                            Dim result As HttpResponseMessage = Await client.PostAsync(url, content)
                            ' Only non-200 responses are read and logged; the body of a 200
                            ' response is ignored.
                            If result.StatusCode <> HttpStatusCode.OK Then
                                response = Await result.Content.ReadAsStringAsync
                                ' The url, JSON and response body are joined with no separator
                                ' between them.
                                LogFile.GetInstance.Log("BurdanbiStatus : " & url & jsonData & If(Not IsNothing(response), response, ""), "")
                            End If
                        End Using

                    Else
                        LogFile.GetInstance().Log("IS Null BiLogin.GetInstance.Login.token")
                    End If
                Else
                    LogFile.GetInstance().Log("IS Null BiLogin.GetInstance.Login")
                End If
            Else
                LogFile.GetInstance().Log(BiLogin.GetInstance.IsError)
            End If
        Catch ex As Exception
            ' response is still empty unless the exception happened after a non-200 body was read.
            LogFile.GetInstance.Log("BurdanbiStatus : " & If(Not IsNothing(response), response, ""), ex.Message)
        End Try


    End Function

    ''' <summary>
    ''' Returns True only when the server answers 200. A non-200 answer or an exception returns
    ''' False, and the error, login and token branches only log and then fall through to the default
    ''' False.
    ''' </summary>
    Async Function ChangeStatus(ByVal stt As Integer) As Task(Of Boolean)
        Dim jsonData As String
        Dim response As String = String.Empty
        Try
            Await BiLogin.GetInstance().Init()
            If BiLogin.GetInstance.IsError.isEmpty() Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then

                    If BiLogin.GetInstance.Login.token.NotEmpty Then
                        ' Wraps the integer, so the body is a single status field, e.g. 3 becomes
                        ' {"status":3}.
                        jsonData = JsonConvert.SerializeObject(New Statu(stt))

                        Dim content = New StringContent(jsonData, Encoding.UTF8)
                        Using client As HttpClient = New HttpClient(New HttpClientHandler() With {
                                                                    .UseCookies = False
                        })

                            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance().login.token))
                            Dim result As HttpResponseMessage = Await client.PostAsync("https://" & BiLogin.GetInstance().login.api & "/api/pos/yogunluk", content)
                            If result.StatusCode <> HttpStatusCode.OK Then
                                response = Await result.Content.ReadAsStringAsync
                                ' The body of the failed response is read but is not logged or
                                ' returned.
                                Return False
                            End If
                            Return True
                        End Using

                    Else
                        LogFile.GetInstance().Log("IS Null BiLogin.GetInstance.Login.token")
                    End If
                Else
                    LogFile.GetInstance().Log("IS Null BiLogin.GetInstance.Login")
                End If
            Else
                LogFile.GetInstance().Log(BiLogin.GetInstance.IsError)
            End If
        Catch ex As Exception
            LogFile.GetInstance.Log("BurdanbiStatus : " & If(Not IsNothing(response), response, ""), ex.Message)
            Return False
        End Try
    End Function

End Class

''' <summary>
''' Base payload for order status calls. Newtonsoft serializes its public fields by their exact
''' names.
''' </summary>
Class StatusModel
    Public storeId As Integer
    Public id As Long
    Public notes As String
End Class

Class StatusModelYolda
    Inherits StatusModel
    Public carrierId As Long
    Public carrierName As String
End Class

Class StatusModelIptal
    Inherits StatusModel
    ''' <summary>
    ''' Every instance starts at 5, and SetStatus never changes it.
    ''' </summary>
    Public problem As Integer = 5
End Class

''' <summary>
''' Body for ChangeStatus, holding a single integer status.
''' </summary>
Class Statu
    Public status As Integer


    Public Sub New(ByVal stt As Integer)
        status = stt
    End Sub
End Class
