' Moves a Getir food order through its status steps and keeps the local POS database in step with
' each change. The public step methods read the locally stored status through a stored procedure,
' skip any step already reached, and post the next status to the remote food-orders endpoint.
' Execute records the new status locally only when that post returns 200. Verify, Prepare and
' Delivery form a chain: each awaits the earlier step, then re-reads the local status before
' acting. Other calls open or close the restaurant, fetch restaurant data and list cancel options,
' sending the login token header and logging any failure instead of rethrowing it.
Imports Entegrasyon
Imports Extensions
Imports Getir
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports System.Text

Public Class GetirStatus
    Private ReadOnly _login As GetirLogin
    ''' <summary>
    ''' Built once when the object is created; Execute appends the order id and an action segment to
    ''' it.
    ''' </summary>
    ReadOnly _baseUrl As String = GetirPath.GetGetirPath() & "/food-orders/"
    Private Sub New(ByVal login As GetirLogin)
        _login = login
    End Sub
    ''' <summary>
    ''' Returns a new instance on every call, so nothing is shared between instances except the
    ''' login passed in.
    ''' </summary>
    Public Shared Function GetInstance(ByVal login As GetirLogin) As GetirStatus
        Return New GetirStatus(login)
    End Function
    ''' <summary>
    ''' Doubling single quotes keeps the order id inside the SQL string literal; for example, an id
    ''' of ab'c is sent as 'ab''c'. Callers treat a Nothing result as meaning the order has no local
    ''' status yet.
    ''' </summary>
    Private Function GetStatus(ByVal orderId As String) As OrderStatus
        Threading.Thread.Sleep(5)
        Dim sql As String = "EXEC POS_ORDER_STATUS_GET @ORDERID='" & Replace(orderId, "'", "''") & "'"
        Return DataDapper.GetValue(Of OrderStatus)(sql, False, 120, "LOCAL")
    End Function
    ''' <summary>
    ''' Stores the enum's integer value, the same value the step methods compare against when
    ''' deciding whether a step is already done.
    ''' </summary>
    Private Sub SetStatus(ByVal orderId As String, ByVal status As EntStatus)
        Dim sql As String = "EXEC POS_ORDER_STATUS @ORDERID='" & Replace(orderId, "'", "''") & "', @STATUS=" & status.IntValue
        Sabitler.DblLocal.SaveRow(sql, True)
    End Sub
    ''' <summary>
    ''' Clears GETIR_ILERI_TARIHLI on the POS_GECICI row for this order; Verify calls it before
    ''' moving an unscheduled order to Hazirlaniyor.
    ''' </summary>
    Private Sub SetIleritarihliDegil(ByVal orderId As String)
        Dim sql As String = "UPDATE POS_GECICI SET GETIR_ILERI_TARIHLI=0 WHERE GETIR='" & Replace(orderId, "'", "''") & "'"
        Sabitler.DblLocal.SaveRow(sql, True)
    End Sub
    ''' <summary>
    ''' Blocks the calling thread for the stored delay; a value of zero or less returns at once.
    ''' Callers re-read the status afterwards, because another process may have advanced the order
    ''' during the wait.
    ''' </summary>
    Private Sub Bekle(ByVal orderStatus As OrderStatus)
        If orderStatus.Millisecond > 0 Then
            Threading.Thread.Sleep(CInt(orderStatus.Millisecond))
        End If
    End Sub

    Public Async Function Ac() As Task(Of Boolean)
        Return Await ExecuteOpenClose(GetirPath.GetGetirPath() & "/restaurants/status/open")
    End Function

    ''' <summary>
    ''' Returns Nothing on an invalid login, a non-200 reply or any exception, so callers must check
    ''' for Nothing before using the list.
    ''' </summary>
    Public Async Function GetOptions(ByVal orderId As String) As Task(Of List(Of Utility.CancelOption))
        Dim response As Net.Http.HttpResponseMessage = Nothing
        Dim resultString As String = String.Empty
        Try
            If _login.Login.Valid Then
                Using client As New Net.Http.HttpClient()
                    'HTTP HEADER
                    client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                    client.DefaultRequestHeaders.Add("token", _login.Login.token)
                    response = Await client.GetAsync(GetirPath.GetGetirPath() & "/food-orders/" & orderId & "/cancel-options")
                    resultString = Await response.Content.ReadAsStringAsync
                    If response.StatusCode = Net.HttpStatusCode.OK Then
                        Return JsonConvert.DeserializeObject(Of List(Of Utility.CancelOption))(resultString)
                    Else
                        Utility.Log.GetInstance.Log("Getir Login : " & If(Not IsNothing(resultString), resultString, ""))
                    End If
                End Using
            Else
                Utility.Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login.token")
            End If
            Return Nothing
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "OrdersGetir : " & If(Not IsNothing(resultString), resultString, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as GetOptions: the deserialized restaurant on 200, and Nothing on
    ''' any other outcome.
    ''' </summary>
    Public Async Function GetRestorant() As Task(Of Utility.Restorant)
        Dim response As Net.Http.HttpResponseMessage = Nothing
        Dim resultString As String = String.Empty
        Try
            If _login.Login.Valid Then
                Using client As New Net.Http.HttpClient()
                    'HTTP HEADER
                    client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                    client.DefaultRequestHeaders.Add("token", _login.Login.token)
                    response = Await client.GetAsync(GetirPath.GetGetirPath() & "/restaurants")
                    resultString = Await response.Content.ReadAsStringAsync
                    If response.StatusCode = Net.HttpStatusCode.OK Then
                        Return JsonConvert.DeserializeObject(Of Utility.Restorant)(resultString)
                    Else
                        Utility.Log.GetInstance.Log("GetRestorant : " & If(Not IsNothing(resultString), resultString, ""), "GetRestorant")
                    End If
                End Using
            Else
                Utility.Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login.token", "GetRestorant")
            End If
            Return Nothing
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "GetRestorant : " & If(Not IsNothing(resultString), resultString, ""))
            Return Nothing
        End Try
    End Function

    Private Async Function Execute(ByVal orderId As String, ByVal status As EntStatus, ByVal cancelBody As CancelBody) As Task(Of Boolean)
        Dim response As Net.Http.HttpResponseMessage = Nothing
        Dim resultString As String = String.Empty
        ' The action segment is the status name in lower case, with underscores turned into
        ' hyphens. If ExEnumString gives Teslim_edildi, the URL ends in
        ' /food-orders/{orderId}/teslim-edildi.
        Dim url As String = _baseUrl & orderId & "/" & status.ExEnumString.ToLower.Replace("_", "-")
        Try
            If _login.Login.Valid Then
                ' The body is the serialized cancel body, or an empty string for the other steps.
                ' No media type is passed, so StringContent labels it text/plain.
                Dim content As Net.Http.HttpContent = New Net.Http.StringContent(If(Not IsNothing(cancelBody), JsonConvert.SerializeObject(cancelBody), ""), Encoding.UTF8)
                Using client As New Net.Http.HttpClient()
                    'HTTP HEADER
                    client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                    client.DefaultRequestHeaders.Add("token", _login.Login.token)
                    response = Await client.PostAsync(url, content)
                    resultString = Await response.Content.ReadAsStringAsync
                    If response.StatusCode <> Net.HttpStatusCode.OK Then
                        Utility.Log.GetInstance.Log("Getir Status : " & If(Not IsNothing(resultString), resultString, "") & "  " & url)
                        Return False
                    Else
                        ' The local status is written only after a 200 reply. A failed post leaves
                        ' the local state unchanged, so a later call still sees the step as
                        ' pending and sends it again.
                        SetStatus(orderId, status)
                    End If
                End Using
            Else
                Utility.Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login.token")
                Return False
            End If
            Return True
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "Getir Status : " & If(Not IsNothing(resultString), resultString, "") & "  " & url)
            Return False
        End Try
    End Function

    Private Async Function ExecuteOpenClose(ByVal url As String) As Task(Of Boolean)
        Dim response As Net.Http.HttpResponseMessage = Nothing
        Dim resultString As String = String.Empty
        Try
            If _login.Login.Valid Then
                ' The open and close calls send an empty body marked as JSON with PUT, and they
                ' change no local state.
                Dim content As Net.Http.HttpContent = New Net.Http.StringContent("", Encoding.UTF8, "application/json")
                Using client As New Net.Http.HttpClient()
                    'HTTP HEADER
                    client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                    client.DefaultRequestHeaders.Add("token", _login.Login.token)
                    response = Await client.PutAsync(url, content)
                    resultString = Await response.Content.ReadAsStringAsync
                    If response.StatusCode <> Net.HttpStatusCode.OK Then
                        Utility.Log.GetInstance.Log("Getir Status : " & If(Not IsNothing(resultString), resultString, ""))
                        Return False
                    End If
                End Using
            Else
                Utility.Log.GetInstance.Log("Not Valid GetirLogin.GetInstance.Login.token")
                Return False
            End If
            Return True
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "Getir Status : " & If(Not IsNothing(resultString), resultString, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing if the local status is already Hazirlaniyor or later. A scheduled order only
    ''' moves to Onaylandi. Any other order has its scheduled flag cleared and moves to
    ''' Hazirlaniyor. The result of Execute is not checked.
    ''' </summary>
    Public Async Function Verify(ByVal orderId As String, Optional ByVal isScheduled As Boolean = False) As Task
        Dim stat As OrderStatus = GetStatus(orderId)
        If Not IsNothing(stat) AndAlso stat.Status.IntValue >= EntStatus.Hazirlaniyor.IntValue Then
        Else
            If isScheduled Then
                Await Execute(orderId, EntStatus.Onaylandi, Nothing)
            Else
                SetIleritarihliDegil(orderId)
                Await Execute(orderId, EntStatus.Hazirlaniyor, Nothing)
            End If
        End If
    End Function
    ''' <summary>
    ''' Calls Verify first, then re-reads the status. If Verify's post failed, the local status is
    ''' still below Hazirlaniyor and the method returns.
    ''' </summary>
    Public Async Function Prepare(ByVal orderId As String) As Task
        Await Verify(orderId)
        Dim stat As OrderStatus = GetStatus(orderId)
        ' Stops here when the preparing step is not recorded locally.
        If IsNothing(stat) OrElse stat.Status.IntValue < EntStatus.Hazirlaniyor.IntValue Then
            Return
        End If
        ' Scheduled orders never reach Hazirlandi here, and orders already at or past it are left
        ' as they are.
        If stat.IleriTarihli.ExTrue OrElse stat.Status.IntValue >= EntStatus.Hazirlandi.IntValue Then
            Return
        End If
        ' When the stored status carries a change delay, the method waits and re-reads the status.
        ' It then skips the post if another path has already set Hazirlandi or a later status.
        If stat.HasChangeAtt Then
            Bekle(stat)
            stat = GetStatus(orderId)
            If stat.Status.IntValue >= EntStatus.Hazirlandi.IntValue Then
                Return
            End If
        End If
        Await Execute(orderId, EntStatus.Hazirlandi, Nothing)
    End Function

    ''' <summary>
    ''' Runs Prepare, then sends the final delivery step. Because this is an Async Sub, callers
    ''' cannot await it or catch its exceptions.
    ''' </summary>
    Public Async Sub Delivery(ByVal orderId As String)
        Await Prepare(orderId)
        Dim stat As OrderStatus = GetStatus(orderId)
        ' Stops here when the preparing step is not recorded locally.
        If IsNothing(stat) OrElse stat.Status.IntValue < EntStatus.Hazirlaniyor.IntValue Then
            Return
        End If
        If stat.HasChangeAtt Then
            Bekle(stat)
            stat = GetStatus(orderId)
            If stat.Status.IntValue >= EntStatus.Yoldaki.IntValue Then
                Return
            End If
        End If
        ' With the MagazaGetirsin delivery type, the order goes to Yoldaki. With any other type,
        ' it goes straight to Teslim_edildi.
        If stat.DeliveryType = ManageGetir.MagazaGetirsin Then
            Await Execute(orderId, EntStatus.Yoldaki, Nothing)
        Else
            Await Execute(orderId, EntStatus.Teslim_edildi, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns True without a remote call if the order is already at Iptal_edildi or beyond. If
    ''' there is no local status, the cancel is posted at once. The Boolean result is Execute's
    ''' result whenever a post is made.
    ''' </summary>
    Public Async Function Cancel(ByVal orderId As String, ByVal cancelBody As CancelBody) As Task(Of Boolean)
        Dim stat As OrderStatus = GetStatus(orderId)
        If Not IsNothing(stat) AndAlso stat.Status.IntValue >= EntStatus.Iptal_edildi.IntValue Then
            Return True
        Else
            ' The delay wait only happens when a status row exists. After the re-read, the status
            ' is checked again so that a cancel already recorded is not sent twice.
            If Not IsNothing(stat) AndAlso stat.HasChangeAtt Then
                Bekle(stat)
                stat = GetStatus(orderId)
                If stat.Status.IntValue >= EntStatus.Iptal_edildi.IntValue Then
                    Return True
                End If
            End If
            Return Await Execute(orderId, EntStatus.Iptal_edildi, cancelBody)
        End If
    End Function

    ''' <summary>
    ''' Maps the dto's Id to cancelReasonId and its Ad to cancelNote, then uses the CancelBody
    ''' overload.
    ''' </summary>
    Public Async Function Cancel(ByVal orderId As String, ByVal cancelDto As CancelDto) As Task(Of Boolean)
        Dim cancelBody As New CancelBody With {.cancelReasonId = cancelDto.Id,
                                          .cancelNote = cancelDto.Ad}
        Return Await Cancel(orderId, cancelBody)
    End Function

    ''' <summary>
    ''' Mirrors Ac, but sends the PUT to the close path instead of the open path.
    ''' </summary>
    Public Async Function Kapat() As Task(Of Boolean)
        Return Await ExecuteOpenClose(GetirPath.GetGetirPath() & "/restaurants/status/close")
    End Function
End Class
