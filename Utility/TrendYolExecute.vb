' Wraps a delivery platform's REST API for restaurant status and package (order) status changes as
' a single shared instance. Each public method builds a relative path and hands it to one of two
' private helpers. GetValueAsync sends a GET request and turns the JSON reply into the requested
' type. ExecuteAsync sends a PUT request with an optional JSON body and reports success as a
' Boolean. Neither helper throws to callers: on failure reads return Nothing and updates return
' False.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json
Imports Utility.Trendyol

Public Class TrendYolExecute
    ''' <summary>
    ''' Field initializers run in declaration order, so this field must stay above _auth and
    ''' _pathBase, which both read from it.
    ''' </summary>
    Private ReadOnly _loginModel As TrendyolLoginModel = TrendyolLoginModel.GetInstance
    Private _restorantInfo As RestorantInfo
    ''' <summary>
    ''' The Basic credential (key:secret, ASCII, Base64) is built once when the single instance is
    ''' created, so later changes to the login model do not reach it.
    ''' </summary>
    Private ReadOnly _auth As String = Convert.ToBase64String(Encoding.ASCII.GetBytes(_loginModel.LoginInfo.ApiKey & ":" & _loginModel.LoginInfo.ApiSecret))
    ''' <summary>
    ''' Path and Id are joined with no separator, and every relative path passed to the helpers
    ''' starts with "/" to supply the next one.
    ''' </summary>
    Private ReadOnly _pathBase As String = _loginModel.LoginInfo.Path & _loginModel.LoginInfo.Id
    ''' <summary>
    ''' The constructor is private, so GetInstance is the only way to obtain an instance.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The property has no As clause, so it is typed Object.
    ''' </summary>
    Public Readonly Property RestoranId
        Get
            Return _loginModel.LoginInfo.RestoranId
        End Get
    End Property
    ''' <summary>
    ''' Lazy(Of T) with a factory uses its default thread-safe mode, so the instance is built only
    ''' once, on the first GetInstance call.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of TrendYolExecute) = New Lazy(Of TrendYolExecute)(Function() New TrendYolExecute())
    Public Shared ReadOnly Property GetInstance() As TrendYolExecute
        Get
            Return Lazy.Value
        End Get
    End Property
    ''' <summary>
    ''' The restaurant list is read again on every call, so the working status is current. If
    ''' that read fails, the field becomes Nothing and Nothing is returned.
    ''' </summary>
    Public Async Function GetStatusRestoranAsync() As Task(Of String)
        ' This overwrites the shared _restorantInfo field, which concurrent callers also read and
        ' write.
        Await GetRestoranInfoAsync()

        If IsNothing(_restorantInfo) Then
            Return Nothing
        End If

        For Each itemRestaurants In _restorantInfo.restaurants
            If itemRestaurants.id = _loginModel.LoginInfo.RestoranId Then
                Return itemRestaurants.workingStatus
            End If
        Next
        ' This is reached when no listed restaurant has the configured RestoranId.
        Return Nothing
    End Function
    Public Async Function SetStatusAsync(isOpen As Boolean) As Task(Of Boolean)
        Dim o As Status = New Status()
        If isOpen Then
            o.status = "OPEN"
        Else
            o.status = "CLOSED"
        End If
        Return Await ExecuteAsync("/restaurants/" & _loginModel.LoginInfo.RestoranId & "/status", o)
    End Function
    ''' <summary>
    ''' The id and the preparation time (30 unless given) are sent together in the body.
    ''' </summary>
    Public Async Function SetStatusOnaylandi(id As String, Optional time As Integer = 30) As Task(Of Boolean)
        Dim o As PackageStatusKabul = New PackageStatusKabul() With {.packageId = id, .preparationTime = time}
        Return Await ExecuteAsync("/packages/picked", o)
    End Function

    Public Async Function SetStatusHazirlandi(id As String) As Task(Of Boolean)
        Dim o As PackageStatusHazirlandi = New PackageStatusHazirlandi() With {.packageId = id}
        Return Await ExecuteAsync("/packages/invoiced", o)
    End Function
    Public Async Function SetStatusYolacikti(id As String) As Task(Of Boolean)
        ' The type argument only fixes T. Because the body is Nothing, ExecuteAsync sends an empty
        ' body, and the package id goes in the path instead.
        Return Await ExecuteAsync(Of PackageStatusHazirlandi)("/packages/" + id + "/manual-shipped", Nothing)
    End Function
    Public Async Function SetStatusTeslimEdildi(id As String) As Task(Of Boolean)
        Return Await ExecuteAsync(Of PackageStatusHazirlandi)("/packages/" + id + "/manual-delivered", Nothing)
    End Function

    ''' <summary>
    ''' When the package cannot be read, no cancel request is sent and False is returned.
    ''' </summary>
    Public Async Function SetStatusIptal(id As String, iptalSebebi As TrendYolIptalSebebi) As Task(Of Boolean)
        Dim c As Content = Await GetPackage(id)
        If IsNothing(c) Then
            Return False
        End If

        ' Item ids from every line of the package are gathered, so the request covers all of its
        ' items.
        Dim itemList = New List(Of String)
        For Each lineItem In c.lines
            For Each itemItem In lineItem.items
                itemList.Add(itemItem.packageItemId)
            Next
        Next

        Dim o As PackageStatusIptal = New PackageStatusIptal() With {.packageId = id, .reasonId = iptalSebebi.Id, .itemIdList = itemList}
        Return Await ExecuteAsync(Of PackageStatusIptal)("/packages/unsupplied", o)
    End Function
    Public Async Function GetPackages() As Task(Of Package)
        ' Only packages whose status is Created are requested.
        Return Await GetValueAsync(Of Package)("/packages?packageStatuses=Created")
    End Function
    Public Async Function GetPackage(id As String) As Task(Of Content)
        Return Await GetValueAsync(Of Content)("/packages/" & id)
    End Function
    Public Async Function GetProduct() As Task(Of TrendYolProduct)
        Return Await GetValueAsync(Of TrendYolProduct)("/restaurants/" & _loginModel.LoginInfo.RestoranId & "/products")
    End Function
    Private Async Function GetRestoranInfoAsync() As Task
        _restorantInfo = Await GetValueAsync(Of RestorantInfo)("/restaurants")

    End Function
    ''' <summary>
    ''' On a non-OK status or an exception, the result is Nothing, which is the default of T.
    ''' </summary>
    Private Async Function GetValueAsync(Of T)(addPath As String) As Task(Of T)
        Dim data As String = String.Empty
        Try
            Dim _path As String = _pathBase & addPath
            Using httpClient As New HttpClient()
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                httpClient.DefaultRequestHeaders.Add("Authorization", "Basic " & _auth)
                httpClient.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                httpClient.DefaultRequestHeaders.Add("x-executor-user", "integration.user@vendor.example")
                Dim response = Await httpClient.GetAsync(_path)
                Dim responseContent = response.Content
                data = Await responseContent.ReadAsStringAsync()
                ' Only an exact 200 is decoded. Any other code, including other 2xx codes, goes to
                ' the else branch and ends at the final Return Nothing.
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of T)(data)
                Else
                    Log.GetInstance.cv("TrendYol GetValue : " + If(Not IsNothing(data), data, ""), "")
                End If
            End Using
        Catch ex As Exception
            ' If the exception happens before the body is read, data is still the empty string.
            Log.GetInstance.cv(ex.Message, "TrendYol GetValue : " & If(Not IsNothing(data), data, ""))
            Return Nothing
        End Try
        Return Nothing
    End Function
    Private Async Function ExecuteAsync(Of T)(addPath As String, obj As T) As Task(Of Boolean)
        Dim data As String = String.Empty
        Try
            Dim _path As String = _pathBase & addPath
            ' The body is serialized before the client is created. A Nothing obj becomes an empty
            ' string with a JSON content type.
            Dim _stringContent = New StringContent(If(Not IsNothing(obj), JsonConvert.SerializeObject(obj), ""), Encoding.UTF8, "application/json")
            Using httpClient As New HttpClient()
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                httpClient.DefaultRequestHeaders.Add("Authorization", "Basic " & _auth)
                httpClient.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                httpClient.DefaultRequestHeaders.Add("x-executor-user", "integration.user@vendor.example")
                ' Every update method uses PUT, including the ones that carry no body.
                Dim response = Await httpClient.PutAsync(_path, _stringContent)
                Dim responseContent = response.Content
                data = Await responseContent.ReadAsStringAsync()
                ' Success means exactly 200, so a 201 or 204 reply also returns False.
                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    Log.GetInstance.cv("Trendyol Status : " + If(Not IsNothing(data), data, ""), "")
                    Return False
                End If
            End Using
            Return True
        Catch ex As Exception
            Log.GetInstance.cv(ex.Message, "TrendYol Status : " & If(Not IsNothing(data), data, ""))
            Return False
        End Try

    End Function

End Class
