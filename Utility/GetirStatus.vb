' Sends order and restaurant status changes to a remote food-order HTTP API, and reads cancel
' options and restaurant data from it. A lazily created single instance holds the order base URL.
' Every request method first awaits GetirLogin.Init, sends the login token in a "token" header,
' and returns False or Nothing when login state is missing. Order-level helpers read and update
' the POS_GECICI table through DataLayer to pick the endpoint: the delivery type chooses deliver
' or handover, and a forward-dated flag blocks the prepare call until verification clears it.
' IslemBekleyenSiparisler lists orders whose delayed prepare call is still pending.
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Public Class GetirStatus
#Region "Instance"
    ''' <summary>
    ''' Lazy(Of T) in its default thread-safe mode runs the private constructor at most once, on the
    ''' first read of GetInstance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of GetirStatus)(Function() New GetirStatus())
    Public Shared ReadOnly Property GetInstance As GetirStatus
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        ' The base URL is fixed when the instance is created, and the order methods build on it.
        ' The restaurant, cancel-option and open/close methods call GetGetirPath again on each
        ' request instead. For example, a path P gives P/food-orders/ here, so prepare goes to
        ' P/food-orders/<id>/prepare.
        _baseUrl = GetirPath.GetGetirPath() + "/food-orders/"
    End Sub
#End Region
    ''' <summary>
    ''' Created on the first read of IslemBekleyenSiparisler rather than in the constructor, so
    ''' callers of that property never get Nothing.
    ''' </summary>
    Private _islemBekleyenGetirSiparisleri As List(Of String)
    Private ReadOnly _baseUrl As String

    Public ReadOnly Property IslemBekleyenSiparisler As List(Of String)
        Get
            If (IsNothing(_islemBekleyenGetirSiparisleri)) Then _islemBekleyenGetirSiparisleri = New List(Of String)
            Return _islemBekleyenGetirSiparisleri
        End Get
    End Property

    ''' <summary>
    ''' Clears the forward-dated flag on the row whose GETIR column matches the order id. Single
    ''' quotes in the id are doubled so it stays inside the SQL string literal, and a Nothing id
    ''' becomes an empty string.
    ''' </summary>
    Private Sub SetIleritarihliDegil(orderId As String) ''------31/12/2024---------
        Dim sqlQury As String = "UPDATE POS_GECICI SET GETIR_ILERI_TARIHLI=0 WHERE GETIR='" + If(orderId, "").Replace("'", "''") + "'"
        DataLayer.GetInstance.SaveRow(sqlQury)
    End Sub

    ''' <summary>
    ''' Returns the stored delivery type of the first matching row; SetStatusTeslimEdildi treats
    ''' only the value 2 as a separate case.
    ''' </summary>
    Private Function GetDeliveryType(orderId As String) As Integer ''---------02/11/2023-
        Dim sqlQury As String = "SELECT TOP 1 GETIR_DELIVERY_TYPE FROM POS_GECICI WHERE GETIR = '" + If(orderId, "").Replace("'", "''") + "'"
        Return DataLayer.GetInstance.GetInt(sqlQury)

    End Function

    ''' <summary>
    ''' ISNULL turns a missing flag value into 0, so an order with no stored flag reads as not
    ''' forward-dated.
    ''' </summary>
    Private Function IsIleriTarihli(orderId As String) As Boolean ''------31/12/2024---------
        Dim sqlQury As String = "SELECT TOP 1 ISNULL(GETIR_ILERI_TARIHLI,0) AS GETIR_ILERI_TARIHLI" +
                                " FROM POS_GECICI WHERE GETIR = '" + If(orderId, "").Replace("'", "''") + "'"
        Return DataLayer.GetInstance.GetBoolen(sqlQury)
    End Function

    ''' <summary>
    ''' Marks an order as being prepared, after a delay. Forward-dated orders are skipped until
    ''' SetStatusOnaylandi clears their flag. As an Async Sub, it cannot be awaited, and the caller
    ''' cannot see whether the POST succeeded.
    ''' </summary>
    Public Async Sub SetStatusHazilaniyor(orderId As String)
        If orderId.IsEmpty() OrElse IsIleriTarihli(orderId) Then Exit Sub
        IslemBekleyenSiparisler.Add(orderId)

        ' This pause is awaited, so the caller's thread is not blocked during the 61 seconds.
        ' For that time and during the request, the order is listed in
        ' IslemBekleyenSiparisler.
        Await Threading.Tasks.Task.Delay(61000)
        Await Execute(_baseUrl + orderId + "/prepare")
        ' Execute catches its own exceptions and returns a Boolean, so this removal runs whether
        ' or not the request succeeded. List.Remove drops only the first match, so an id added
        ' twice stays listed until both calls finish.
        IslemBekleyenSiparisler.Remove(orderId)
    End Sub

    Public Async Sub SetStatusTeslimEdildi(orderId As String)
        If orderId.IsEmpty() Then Exit Sub

        ' Type 2 goes to the deliver endpoint; any other value, for example 1 or 0, goes to
        ' handover.
        If GetDeliveryType(orderId) = 2 Then
            Await Execute(_baseUrl + orderId + "/deliver")
        Else
            Await Execute(_baseUrl + orderId + "/handover")
        End If
    End Sub

    ''' <summary>
    ''' Cancel and reject both POST the serialized CancelBody to the same cancel endpoint and differ
    ''' only in name. An empty id returns False without sending a request.
    ''' </summary>
    Public Async Function SetStatusIptalEdildi(orderId As String, cancelBody As CancelBody) As Task(Of Boolean)
        If orderId.IsEmpty() Then Return False
        Return Await Execute(_baseUrl + orderId + "/cancel", cancelBody)
    End Function

    Public Async Function SetStatusRedEdildi(orderId As String, cancelBody As CancelBody) As Task(Of Boolean)
        If orderId.IsEmpty() Then Return False
        Return Await Execute(_baseUrl + orderId + "/cancel", cancelBody)
    End Function

    ''' <summary>
    ''' Close and open both send an empty-body PUT through ExecuteOpenClose and return True only on
    ''' HTTP 200.
    ''' </summary>
    Public Async Function SetStatusRestoranClose() As Task(Of Boolean)

        Return Await ExecuteOpenClose(GetirPath.GetGetirPath() + "/" + "restaurants/status/close")
    End Function

    Public Async Function SetStatusRestoranOpen() As Task(Of Boolean)

        Return Await ExecuteOpenClose(GetirPath.GetGetirPath() + "/" + "restaurants/status/open")
    End Function

    ''' <summary>
    ''' POSTs to url with the CancelBody serialized as JSON, or with an empty string body when none
    ''' is given. Returns True only when login reports no error, a login object with a non-empty
    ''' token exists, and the response is 200 OK. Every other outcome, including any exception, is
    ''' logged and returns False.
    ''' </summary>
    Public Async Function Execute(url As String, Optional cancelBody As CancelBody = Nothing) As Task(Of Boolean)
        Dim deger As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init()
            If GetirLogin.GetInstance.IsError.IsEmpty() Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then
                        Dim content As HttpContent = New StringContent(If(Not IsNothing(cancelBody), JsonConvert.SerializeObject(cancelBody), ""), Encoding.UTF8)
                        ' A new HttpClient is created and disposed on each call, so the headers
                        ' added here apply only to this request.
                        Using httpClient As New HttpClient
                            httpClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                            httpClient.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)
                            Dim response As HttpResponseMessage = Await httpClient.PostAsync(url, content)
                            ' The body is read before the status check so that a non-200 response
                            ' can be logged together with its content.
                            deger = Await response.Content.ReadAsStringAsync()
                            If response.StatusCode = HttpStatusCode.OK Then
                            Else
                                Log.GetInstance.cv("Getir Status : " + If(Not IsNothing(deger), deger, ""), "")
                                Return False
                            End If
                        End Using
                    Else
                        Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login.token", "")
                        Return False
                    End If
                Else
                    Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login", "")
                    Return False
                End If
            Else
                Log.GetInstance.cv(GetirLogin.GetInstance.IsError, "")
                Return False
            End If
        Catch ex As Exception
            ' deger is still an empty string if the exception was thrown before the response body
            ' was read.
            Log.GetInstance.cv(ex.Message, "Getir Status : " + If(Not IsNothing(deger), deger, ""))
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Uses the same login checks and return rule as Execute, but sends a PUT and reads the
    ''' response body only when the status is not 200.
    ''' </summary>
    Public Async Function ExecuteOpenClose(url As String) As Task(Of Boolean)
        Dim deger As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init()
            If GetirLogin.GetInstance.IsError.IsEmpty() Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then
                        Dim content As HttpContent = New StringContent("", Encoding.UTF8)
                        Using httpClient As New HttpClient
                            httpClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                            httpClient.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)
                            Dim response As HttpResponseMessage = Await httpClient.PutAsync(url, content)
                            If response.StatusCode = HttpStatusCode.OK Then
                            Else
                                deger = Await response.Content.ReadAsStringAsync()
                                Log.GetInstance.cv("Getir Status : " + If(Not IsNothing(deger), deger, ""), "")
                                Return False
                            End If
                        End Using
                    Else
                        Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login.token", "")
                        Return False
                    End If
                Else
                    Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login", "")
                    Return False
                End If
            Else
                Log.GetInstance.cv(GetirLogin.GetInstance.IsError, "")
                Return False
            End If
        Catch ex As Exception
            Log.GetInstance.cv(ex.Message, "Getir Status : " + If(Not IsNothing(deger), deger, ""))
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fetches the cancel reasons for an order and returns the deserialized list on 200. A non-200
    ''' response or an exception is logged and falls through to the final Return Nothing, so callers
    ''' must handle Nothing.
    ''' </summary>
    Public Async Function GetOptions(orderId As String) As Task(Of List(Of CancelOption))
        Dim deger As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init()
            If GetirLogin.GetInstance.IsError.IsEmpty() Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then
                        Using httpClient As New HttpClient
                            httpClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                            httpClient.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)
                            Dim response As HttpResponseMessage = Await httpClient.GetAsync(GetirPath.GetGetirPath() + "/food-orders/" + orderId + "/cancel-options")
                            deger = Await response.Content.ReadAsStringAsync()
                            If response.StatusCode = HttpStatusCode.OK Then
                                Return JsonConvert.DeserializeObject(Of List(Of CancelOption))(deger)
                            Else
                                Log.GetInstance.cv("Getir Login : " + If(Not IsNothing(deger), deger, ""), "")
                            End If
                        End Using
                    Else
                        Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login.token", "")
                        Return Nothing
                    End If
                Else
                    Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login", "")
                    Return Nothing
                End If
            Else
                Log.GetInstance.cv(GetirLogin.GetInstance.IsError, "")
                Return Nothing
            End If
        Catch ex As Exception
            Log.GetInstance.cv(ex.Message, "OrdersGetir : " + If(Not IsNothing(deger), deger, ""))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fetches the restaurant record in the same way as GetOptions. It returns the parsed Restorant
    ''' on 200, and Nothing on any other status, a failed login check or an exception.
    ''' </summary>
    Public Async Function GetRestorant() As Task(Of Restorant)
        Dim deger As String = String.Empty
        Try
            Await GetirLogin.GetInstance.Init()
            If GetirLogin.GetInstance.IsError.IsEmpty() Then
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    If GetirLogin.GetInstance.Login.token.NotEmpty Then
                        Using httpClient As New HttpClient
                            httpClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                            httpClient.DefaultRequestHeaders.Add("token", GetirLogin.GetInstance.Login.token)
                            Dim response As HttpResponseMessage = Await httpClient.GetAsync(GetirPath.GetGetirPath() + "/restaurants")
                            deger = Await response.Content.ReadAsStringAsync()
                            If response.StatusCode = HttpStatusCode.OK Then
                                Return JsonConvert.DeserializeObject(Of Restorant)(deger)
                            Else
                                Log.GetInstance.cv("Getir Login : " + If(Not IsNothing(deger), deger, ""), "")
                            End If
                        End Using
                    Else
                        Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login.token", "")
                        Return Nothing
                    End If
                Else
                    Log.GetInstance.cv("IS Null GetirLogin.GetInstance.Login", "")
                    Return Nothing
                End If
            Else
                Log.GetInstance.cv(GetirLogin.GetInstance.IsError, "")
                Return Nothing
            End If
        Catch ex As Exception
            Log.GetInstance.cv(ex.Message, "GetRestorant : " + If(Not IsNothing(deger), deger, ""))
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Confirms an order. Scheduled orders use verify-scheduled and keep their forward-dated flag.
    ''' Other orders have the flag cleared in the table before the verify POST, which lets a later
    ''' SetStatusHazilaniyor call go through.
    ''' </summary>
    Public Async Sub SetStatusOnaylandi(orderId As String, isScheduled As Boolean)
        If orderId.IsEmpty() Then Exit Sub
        If isScheduled Then ''29/Nisan/2020 Periyodik
            Await Execute(_baseUrl + orderId + "/verify-scheduled")
        Else
            SetIleritarihliDegil(orderId) ''------31/12/2024---------
            Await Execute(_baseUrl + orderId + "/verify")
        End If
    End Sub

End Class
