' Reports status changes for a given id, and a separate integer status, to the remote POS API over
' authenticated POST requests. SetStatus maps a Status value to an endpoint and a JSON body built
' from StatusModel or one of its subclasses, then hands both to Execute. Execute and ChangeStatus
' each await BiLogin.Init first. They then check IsError, Login and its token in that order, and
' send the token as a raw Cookie header. Failures are written to the log rather than thrown; only
' ChangeStatus reports its outcome, as a Boolean.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

Public Class BurdanbiStatus
    Private Shared _instance As BurdanbiStatus
    Private Shared ReadOnly Lock As New Object()

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates the single instance on first access; the lock keeps two threads from both creating
    ''' one.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As BurdanbiStatus
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New BurdanbiStatus()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' Async Sub, so callers cannot await it or learn whether the request succeeded; the optional
    ''' carrier and reason arguments are read only by the YOLDA and REDDEDILDI branches.
    ''' </summary>
    Public Async Sub SetStatus(id As Long, status As Status, Optional paketciId As Long = 0, Optional paketciAd As String = "", Optional redSebebi As String = "")
        Dim url As String
        ' Default body with the given id and the store id from LoginInfo.s; HAZIRLANIYOR and
        ' TESLIM_EDILDI send it unchanged.
        Dim body = New StatusModel With {.id = id, .storeId = LoginModel.GetInstance.LoginInfo.s}
        If status = BurdanbiStatus.Status.ONAYLANDI Then
            url = "https://mars.burdanbi.com:33103/api/pos/kabul"
            body = New StatusModel With
                {.id = id, .storeId = LoginModel.GetInstance.LoginInfo.s}
        ElseIf status = BurdanbiStatus.Status.HAZIRLANIYOR Then
            url = "https://mars.burdanbi.com:33103/api/pos/basla"
        ElseIf status = BurdanbiStatus.Status.YOLDA Then
            url = "https://mars.burdanbi.com:33103/api/pos/teslimatbasla"
            ' Copies id and storeId into a subclass that adds carrier fields, e.g. carrierId 0 and
            ' carrierName empty when the optional arguments are omitted.
            body = New StatusModelYolda With {.carrierName = paketciAd, .id = body.id, .storeId = body.storeId, .carrierId = paketciId}
        ElseIf status = BurdanbiStatus.Status.TESLIM_EDILDI Then
            url = "https://mars.burdanbi.com:33103/api/pos/teslimedildi"
        ElseIf status = BurdanbiStatus.Status.REDDEDILDI Then
            url = "https://mars.burdanbi.com:33103/api/siparis/reddet"
            ' Keeps the base body and only fills notes; no other branch sets notes, so it stays
            ' Nothing there.
            body.notes = redSebebi
        ElseIf status = BurdanbiStatus.Status.IPTAL_EDILDI Then
            url = "https://mars.burdanbi.com:33103/api/pos/teslimatsorun"
            ' The subclass adds a problem field that is always 5.
            body = New StatusModelIptal With {.id = body.id, .storeId = body.storeId}
        End If
        If url.IsNotNullAndEmpty Then
            Await Execute(url, body)
        End If
    End Sub

    Private Async Function Execute(ByVal url As String, ByVal body As Object) As Task
        Dim xx As String
        Try
            ' Init runs before every request so a missing or expired login is renewed first.
            Await BiLogin.GetInstance.Init
            If String.IsNullOrEmpty(BiLogin.GetInstance.IsError) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If BiLogin.GetInstance.Login.token.IsNotNullAndEmpty() Then
                        Dim jsonBody As String = JsonConvert.SerializeObject(body)
                        Dim StrContent As StringContent = New StringContent(jsonBody, Encoding.UTF8)
                        Dim httpClientHandler As HttpClientHandler = New HttpClientHandler()
                        ' Cookie handling is switched off so the Cookie header added below is sent
                        ' as given instead of being taken from the handler's cookie container.
                        httpClientHandler.UseCookies = False
                        Using client As New HttpClient(httpClientHandler)
                            client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance.Login.token))

                            Dim value = Await client.PostAsync(url, StrContent)
                            ' Only a non-OK reply is read and logged, together with the URL and
                            ' the sent JSON; success is silent.
                            If value.StatusCode <> HttpStatusCode.OK Then
                                xx = Await value.Content.ReadAsStringAsync()
                                Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("BurdanbiStatus : " & url & jsonBody & If(Not IsNothing(xx), xx, ""))
                            End If
                        End Using
                    Else
                        Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("IS Null BiLogin.GetInstance.Login.token")
                    End If
                Else
                    Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("IS Null BiLogin.GetInstance.Login")
                End If
            Else
                Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError(BiLogin.GetInstance.IsError)
            End If
        Catch e As Exception
            ' xx holds response text only if a non-OK reply was read before the exception.
            Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("BurdanbiStatus : " & If(Not IsNothing(xx), xx, ""), e)
        End Try
    End Function

    ''' <summary>
    ''' Explicit numeric values; IPTAL_ISTEGI_GONDERILDI and VAZGECILDI have no branch in SetStatus.
    ''' </summary>
    Public Enum Status
        ONAYLANDI = 2
        HAZIRLANIYOR = 3
        YOLDA = 4
        TESLIM_EDILDI = 5
        REDDEDILDI = 6
        IPTAL_ISTEGI_GONDERILDI = 7
        IPTAL_EDILDI = 8
        VAZGECILDI = 9
    End Enum

    ''' <summary>
    ''' Posts the given integer wrapped as {"status": n} and returns True only for HTTP 200. A
    ''' non-OK reply, a configuration error, a missing login or token, or an exception all return
    ''' False, and all of these except the non-OK reply are logged.
    ''' </summary>
    Public Async Function ChangeStatus(ByVal stt As Integer) As Task(Of Boolean)
        Dim xx As String
        Try
            Await BiLogin.GetInstance.Init

            If String.IsNullOrEmpty(BiLogin.GetInstance.IsError) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If BiLogin.GetInstance.Login.token.IsNotNullAndEmpty() Then
                        Dim StrContent As StringContent = New StringContent(JsonConvert.SerializeObject(New Statu(stt)), Encoding.UTF8)
                        Dim httpClientHandler As HttpClientHandler = New HttpClientHandler()
                        httpClientHandler.UseCookies = False
                        Using client As New HttpClient(httpClientHandler)
                            client.DefaultRequestHeaders.Accept.Add(
                                New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", BiLogin.GetInstance.Login.token))

                            Dim value = Await client.PostAsync("https://mars.burdanbi.com:33103/api/pos/yogunluk", StrContent)
                            If value.StatusCode = HttpStatusCode.OK Then
                                Return True
                            Else
                                xx = Await value.Content.ReadAsStringAsync()
                                Return False
                            End If
                        End Using
                    Else
                        Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("IS Null BiLogin.GetInstance.Login.token")
                        Return False
                    End If
                Else
                    Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("IS Null BiLogin.GetInstance.Login")
                    Return False
                End If
            Else
                Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError(BiLogin.GetInstance.IsError)
                Return False
            End If
        Catch e As Exception
            Sabitler.GetLog(GetType(BurdanbiStatus).ToString).WriteError("BurdanbiStatus : " & If(Not IsNothing(xx), xx, ""), e)
            Return False
        End Try
    End Function


End Class

''' <summary>
''' Public fields are serialized by Newtonsoft.Json under their own names, so subclasses add keys to
''' the same JSON object.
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
    Public problem As Integer = 5
End Class
Class Statu
    Public status As Integer
    Sub New(status As Integer)
        Me.status = status
    End Sub
End Class

''' <summary>
''' The whole object is serialized as the login request body; s also becomes storeId in status
''' bodies, and c is appended to the login URL query.
''' </summary>
Public Class LooginInfo
    Public Property e As String
    Public Property s As Integer
    Public Property t As String
    Public Property p As String
    Public Property c As String
End Class
