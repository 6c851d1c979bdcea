' Wraps a remote REST API for packages and restaurants. The constructor builds a Basic credential
' and a base URL once from the login model. Every public call then goes through GetValueAsync for
' GETs or ExecuteAsync for PUTs, each appending a relative path to that base. Reads return the
' deserialized object, or Nothing on a non-OK status or an exception; writes return True only on
' HTTP 200. Restaurant info is fetched lazily and cached on the first working-status query, and
' cancellation reads the package first to collect its item ids.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Entegrasyon
Imports Newtonsoft.Json
Imports Utility

Public Class EntTrendYolExecute
    ReadOnly _loginModel As Trendyol.TrendyolLoginModel
    ''' <summary>
    ''' Stays Nothing until a load succeeds, so a failed load is retried on the next
    ''' GetStatusRestoranAsync call.
    ''' </summary>
    Private _restorantInfo As Trendyol.RestorantInfo

    ReadOnly _auth As String
    ReadOnly _pathBase As String

    Public Sub New(ByVal loginModel As Trendyol.TrendyolLoginModel)
        Me._loginModel = loginModel
        ' Key and secret are joined by a colon, ASCII-encoded and Base64-encoded once, then reused
        ' for every request; ASCII encoding turns any non-ASCII character into '?'.
        Me._auth = Convert.ToBase64String(Encoding.ASCII.GetBytes($"{Me._loginModel.LoginInfo.ApiKey}:{Me._loginModel.LoginInfo.ApiSecret}"))
        ' Path and Id are joined with no separator, and each request path starts with "/", giving
        ' for example base + "/packages/42".
        Me._pathBase = $"{Me._loginModel.LoginInfo.Path}{Me._loginModel.LoginInfo.Id}"
    End Sub
    
    Public ReadOnly Property RestoranId As Integer
        Get
            Return Me._loginModel.LoginInfo.RestoranId
        End Get
    End Property


    Public Async Function Hazirlandi(id As String) As Task(Of Boolean)
        Dim status As New Trendyol.PackageStatusHazirlandi With {.packageId = id}
        Return Await ExecuteAsync("/packages/invoiced", status)
    End Function

    Public Async Function Yolda(id As String) As Task(Of Boolean)
        ' Casting Nothing to a concrete type lets the generic ExecuteAsync infer T; a Nothing body
        ' makes the PUT carry an empty string.
        Return Await ExecuteAsync("/packages/" & id & "/manual-shipped", CType(Nothing, Trendyol.PackageStatusHazirlandi))
    End Function

    Public Async Function TeslimEdildi(id As String) As Task(Of Boolean)
        ' Same empty-body PUT as Yolda; only the endpoint differs.
        Return Await ExecuteAsync("/packages/" & id & "/manual-delivered", CType(Nothing, Trendyol.PackageStatusHazirlandi))
    End Function

    Public Async Function Iptal(id As String, iptalSebebi As TrendYolIptalSebebi) As Task(Of Boolean)

        ' GetPackage returns Nothing on any fetch failure. In that case no cancel request is sent
        ' and False is returned.
        Dim content = Await GetPackage(id)
        If Not IsNothing(content) Then
            ' Every item of every line is added, so the whole package is reported as unsupplied.
            Dim items As List(Of String) = New List(Of String)
            For Each line In content.lines
                For Each itm In line.items
                    items.Add(itm.packageItemId)
                Next
            Next

            Dim status As New Trendyol.PackageStatusIptal With {.packageId = id, .reasonId = iptalSebebi.Id, .itemIdList = items}
            Return Await ExecuteAsync("/packages/unsupplied", status)
        End If
        Return False
    End Function

    Public Async Function GetPackages() As Task(Of Trendyol.Package)
        ' Only packages still in the Created state for this store are requested.
        Dim value = Await GetValueAsync(Of Trendyol.Package)("/packages?packageStatuses=Created&storeId=" & RestoranId)
        Return value
    End Function

    Public Async Function GetPackage(id As String) As Task(Of Trendyol.Content)
        Dim value = Await GetValueAsync(Of Trendyol.Content)("/packages/" & id)
        Return value
    End Function

    Public Async Function GetProducts() As Task(Of Trendyol.TrendYolProduct)
        Dim value = Await GetValueAsync(Of Trendyol.TrendYolProduct)("/restaurants/" & Me._loginModel.LoginInfo.RestoranId & "/products")
        Return value
    End Function

    Private Async Function GetRestoranInfoAsync() As Task
        _restorantInfo = Await GetValueAsync(Of Trendyol.RestorantInfo)("/restaurants")
    End Function

    ''' <summary>
    ''' Logs the response body on a non-200 status and the exception message on failure; both paths
    ''' return Nothing, which for a value-type T is its default, such as 0.
    ''' </summary>
    Private Async Function GetValueAsync(Of T)(ByVal addPath As String) As Task(Of T)
        Dim jsonString As String = String.Empty
        Try
            Dim path As String = $"{Me._pathBase}{addPath}"

            Using client = New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                ' Headers are set on a fresh client for each call, so no state carries between
                ' requests.
                client.DefaultRequestHeaders.Add("Authorization", $"Basic {Me._auth}")
                client.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                client.DefaultRequestHeaders.Add("x-executor-user", "api.user@pos-vendor.example")
                Dim response = Await client.GetAsync(path)
                Dim resultString = Await response.Content.ReadAsStringAsync()

                jsonString = resultString

                ' Only an exact 200 counts; any other status, including other 2xx codes, is logged
                ' and yields Nothing.
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    Dim results = JsonConvert.DeserializeObject(Of T)(jsonString)
                    Return results
                Else
                    Utility.Log.GetInstance.Log($"TrendYol GetValue : {If(IsNothing(jsonString), "", jsonString)}", "")
                End If
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, $"TrendYol GetValue : {If(IsNothing(jsonString), "", jsonString)}")
            Return Nothing
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Serializes obj as the JSON body, PUTs it to base plus path and reports success as a Boolean
    ''' instead of returning data.
    ''' </summary>
    Private Async Function ExecuteAsync(Of T)(ByVal addPath As String, ByVal obj As T) As Task(Of Boolean)
        Dim jsonString As String = String.Empty
        Try
            Dim path As String = $"{Me._pathBase}{addPath}"

            Dim content = New StringContent(If(Not IsNothing(obj), JsonConvert.SerializeObject(obj), ""), Encoding.UTF8, "application/json")
            Using client = New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("Authorization", $"Basic {Me._auth}")
                client.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                client.DefaultRequestHeaders.Add("x-executor-user", "api.user@pos-vendor.example")
                Dim response = Await client.PutAsync(path, content)
                Dim resultString = Await response.Content.ReadAsStringAsync()

                jsonString = resultString

                ' A non-200 response is logged with its body and reported as False; exceptions
                ' also end in False.
                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    Utility.Log.GetInstance.Log($"Trendyol Status : {If(IsNothing(jsonString), "", jsonString)}", "")
                    Return False
                End If
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, $"TrendYol Status : {If(IsNothing(jsonString), "", jsonString)}")
            Return False
        End Try

        ' Reached only when the status was exactly 200.
        Return True
    End Function

    Public Async Function GetStatusRestoranAsync() As Task(Of String)
        ' The first call loads the restaurant list; later calls reuse the cached result.
        If IsNothing(_restorantInfo) Then
            Await GetRestoranInfoAsync()
        End If

        If IsNothing(_restorantInfo) Then
            Return Nothing
        Else
            ' The list is scanned for the restaurant whose id equals the configured RestoranId,
            ' and its workingStatus is returned; if none match, the result is Nothing.
            For Each restorant In _restorantInfo.restaurants
                If restorant.id = _loginModel.LoginInfo.RestoranId Then
                    Return restorant.workingStatus
                End If
            Next
            Return Nothing
        End If
    End Function

    Public Async Function SetStatusAsync(isOpen As Boolean) As Task(Of Boolean)
        Dim setStatu As New Trendyol.Status()
        ' True sends "OPEN" and False sends "CLOSED" in the status body.
        If isOpen = True Then
            setStatu.status = "OPEN"
        Else
            setStatu.status = "CLOSED"
        End If

        Return Await ExecuteAsync("/restaurants/" & _loginModel.LoginInfo.RestoranId & "/status", setStatu)
    End Function

    Public Async Function Kabul(id As String, Optional time As Integer = 30) As Task(Of Boolean)
        ' The time argument, 30 when omitted, is sent as preparationTime together with the package
        ' id.
        Dim status As New Trendyol.PackageStatusKabul() With {.packageId = id, .preparationTime = time}

        Return Await ExecuteAsync("/packages/picked", status)
    End Function
End Class
