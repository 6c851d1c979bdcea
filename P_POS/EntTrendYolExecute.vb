Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports Utility
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Net
Imports System.Text
''' <summary>
''' Wraps the marketplace's REST API for one supplier store. The constructor builds every endpoint
''' URL and a Basic credential from the login model. Public methods either read JSON through
''' GetValueAsync (GET) or change state through ExecuteAsync (PUT). Both helpers open a fresh
''' HttpClient with the same headers, and on a non-200 reply or an exception they log the body and
''' return Nothing or False instead of throwing. Store status reads go through a restaurant-info
''' cache filled on first use, and cancelling an order first loads the package to collect its item
''' ids, so it makes two calls.
''' </summary>
Public Class EntTrendYolExecute
    Private ReadOnly SetStatusAsyncPath As String
    Private ReadOnly GetProductsPath As String
    Private ReadOnly GetRestoranInfoAsyncPath As String
    Private ReadOnly GetPackagesPath As String
    Private ReadOnly GetPackagePath As String
    Private ReadOnly KabulPath As String
    Private ReadOnly HazirlandiPath As String
    Private ReadOnly YoldaPath As String
    Private ReadOnly TeslimEdildiPath As String
    Private ReadOnly IptalPath As String
    Private ReadOnly _loginModel As Trendyol.TrendyolLoginModel
    ''' <summary>
    ''' Filled only by GetRestoranInfoAsync and cleared after a successful SetStatusAsync, so
    ''' status reads reuse the cached response until the status is changed.
    ''' </summary>
    Private _restorantInfo As Trendyol.RestorantInfo
    Private ReadOnly _auth As String

    Sub New(loginModel As Trendyol.TrendyolLoginModel)
        _loginModel = loginModel
        ' Basic credential is base64 of "key:secret"; for key "k" and secret "s" the text "k:s"
        ' encodes to "azpz", sent as "Basic azpz".
        _auth = Convert.ToBase64String(Encoding.ASCII.GetBytes(_loginModel.LoginInfo.ApiKey & ":" & _loginModel.LoginInfo.ApiSecret))
        GetRestoranInfoAsyncPath = $"{_loginModel.LoginInfo.Path}/store/meal/suppliers/{_loginModel.LoginInfo.Id}/stores"
        SetStatusAsyncPath = $"{_loginModel.LoginInfo.Path}/store/meal/suppliers/{_loginModel.LoginInfo.Id}/stores/{_loginModel.LoginInfo.RestoranId}/status"
        GetProductsPath = $"{_loginModel.LoginInfo.Path}/product/meal/suppliers/{_loginModel.LoginInfo.Id}/stores/{_loginModel.LoginInfo.RestoranId}/products"
        GetPackagesPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages?packageStatuses=Created&storeId={_loginModel.LoginInfo.RestoranId}"
        ' The literal segment "packageId" is a placeholder that GetPackage swaps for the real id
        ' with Replace; YoldaPath and TeslimEdildiPath use the same scheme.
        GetPackagePath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/packageId"
        KabulPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/picked"
        HazirlandiPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/invoiced"
        YoldaPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/packageId/manual-shipped"
        TeslimEdildiPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/packageId/manual-delivered"
        IptalPath = $"{_loginModel.LoginInfo.Path}/order/meal/suppliers/{_loginModel.LoginInfo.Id}/packages/unsupplied"
    End Sub
    ''' <summary>
    ''' Read from the login model on every call, whereas the URLs above were fixed at construction,
    ''' so changing RestoranId later affects this value but not the paths.
    ''' </summary>
    Public ReadOnly Property RestoranId As Integer
        Get
            Return _loginModel.LoginInfo.RestoranId
        End Get
    End Property
    ''' <summary>
    ''' Returns the matching store's workingStatus, or Nothing when the info fetch failed or no
    ''' store has this RestoranId; a failed fetch leaves the cache empty, so the next call tries
    ''' again.
    ''' </summary>
    Public Async Function GetStatusRestoranAsync() As Task(Of String)
        If IsNothing(_restorantInfo) Then
            Await GetRestoranInfoAsync()
        End If
        If IsNothing(_restorantInfo) Then Return Nothing
        For Each item In _restorantInfo.restaurants
            If item.id = _loginModel.LoginInfo.RestoranId Then
                Return item.workingStatus
            End If
        Next
        Return Nothing

    End Function

    Public Async Function SetStatusAsync(isOpen As Boolean) As Task(Of Boolean)
        Dim obj As New Trendyol.Status
        ' The API takes the text values "OPEN" and "CLOSED", not a boolean.
        If isOpen Then obj.status = "OPEN" Else obj.status = "CLOSED"

        Dim result = Await ExecuteAsync(SetStatusAsyncPath, obj)
        If result Then _restorantInfo = Nothing

        Return result
    End Function
    ''' <summary>
    ''' The time argument is sent as preparationTime and defaults to 30 when omitted.
    ''' </summary>
    Public Async Function Kabul(id As String, Optional time As Integer = 30) As Task(Of Boolean)
        Dim obj As Trendyol.PackageStatusKabul = New Trendyol.PackageStatusKabul With {.packageId = id, .preparationTime = time}
        Return Await ExecuteAsync(KabulPath, obj)
    End Function
    Public Async Function Hazirlandi(id As String) As Task(Of Boolean)
        Dim obj As Trendyol.PackageStatusHazirlandi = New Trendyol.PackageStatusHazirlandi With {.packageId = id}
        Return Await ExecuteAsync(HazirlandiPath, obj)
    End Function
    Public Async Function Yolda(id As String) As Task(Of Boolean)
        ' The type argument is given explicitly because Nothing offers no type to infer; with a
        ' Nothing object ExecuteAsync sends an empty body.
        Return Await ExecuteAsync(Of Trendyol.PackageStatusHazirlandi)(YoldaPath.Replace("packageId", id), Nothing)
    End Function
    Public Async Function TeslimEdildi(id As String) As Task(Of Boolean)
        Return Await ExecuteAsync(Of Trendyol.PackageStatusHazirlandi)(TeslimEdildiPath.Replace("packageId", id), Nothing)
    End Function
    ''' <summary>
    ''' Cancels the whole package: every packageItemId from every line is listed, with the reason id
    ''' taken from iptalSebebi.
    ''' </summary>
    Public Async Function Iptal(id As String, iptalSebebi As TrendYolIptalSebebi) As Task(Of Boolean)
        Dim package = Await GetPackage(id)
        ' GetPackage returns Nothing on any failed or non-200 read, so in that case this reports
        ' False without sending a cancel request.
        If IsNothing(package) Then
            Return False
        End If
        Dim itemIdList As New List(Of String)
        For Each line As Trendyol.Line In package.lines
            For Each item In line.items
                itemIdList.Add(item.packageItemId)
            Next
        Next
        Dim obj As New Trendyol.PackageStatusIptal With {
            .packageId = id,
            .reasonId = iptalSebebi.Id,
            .itemIdList = itemIdList
        }
        Return Await ExecuteAsync(IptalPath, obj)
    End Function
    Public Async Function GetPackages() As Task(Of Trendyol.Package)
        ' The path filters to packages in Created status for this store only.
        Return Await GetValueAsync(Of Trendyol.Package)(GetPackagesPath)
    End Function
    Public Async Function GetPackage(id As String) As Task(Of Trendyol.Content)
        Return Await GetValueAsync(Of Trendyol.Content)(GetPackagePath.Replace("packageId", id))
    End Function
    Public Async Function GetProducts() As Task(Of Trendyol.TrendYolProduct)
        Return Await GetValueAsync(Of Trendyol.TrendYolProduct)(GetProductsPath)
    End Function

#Region "PrivateMethods"
    Private Async Function GetRestoranInfoAsync() As Task
        _restorantInfo = Await GetValueAsync(Of Trendyol.RestorantInfo)(GetRestoranInfoAsyncPath)
    End Function
    ''' <summary>
    ''' Returns the deserialized body only for HTTP 200; any other status, and any exception, is
    ''' logged and yields Nothing, which becomes the default of T.
    ''' </summary>
    Private Async Function GetValueAsync(Of T)(path As String) As Task(Of T)
        Dim resultStr As String = String.Empty
        Try
            Using client As HttpClient = New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("Authorization", "Basic " & _auth)
                client.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                client.DefaultRequestHeaders.Add("x-executor-user", "pos.operator@mail.example")

                Dim response As HttpResponseMessage = Await client.GetAsync(path)
                resultStr = Await response.Content.ReadAsStringAsync()
                ' Every response body, successful or not, is echoed to the console before the
                ' status is checked.
                Console.WriteLine(resultStr)
                If response.StatusCode = HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of T)(resultStr)
                End If
                Log.GetInstance.Log($"TrendYol GetValue : {If(Not IsNothing(resultStr), resultStr, "")}")
            End Using
        Catch ex As Exception
            ' resultStr is still empty here if the failure happened before the body was read, so
            ' the log then carries only the exception message.
            Log.GetInstance.Log(ex.Message, $"TrendYol GetValue : {If(Not IsNothing(resultStr), resultStr, "")}")
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Sends obj as JSON with PUT and reports success as True only for HTTP 200; other statuses,
    ''' including other 2xx codes, and exceptions return False after logging the body.
    ''' </summary>
    Private Async Function ExecuteAsync(Of T)(path As String, obj As T) As Task(Of Boolean)
        Dim result As String = String.Empty

        Try

            ' A Nothing object is sent as an empty string, still labelled application/json, which
            ' is how Yolda and TeslimEdildi call the endpoints without a payload.
            Dim data As String = If(Not IsNothing(obj), JsonConvert.SerializeObject(obj), "")

            Dim content As HttpContent = New StringContent(data, Encoding.UTF8, "application/json")


            Using client As HttpClient = New HttpClient()
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("Authorization", "Basic " & _auth)
                client.DefaultRequestHeaders.Add("x-agentname", "Ralvanor")
                client.DefaultRequestHeaders.Add("x-executor-user", "pos.operator@mail.example")
                Dim response As HttpResponseMessage = Await client.PutAsync(path, content)
                result = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log($"Trendyol Status : {If(Not IsNothing(result), result, "")}")
                    Return False
                End If
            End Using


            Return True
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, $"TrendYol Status : {If(Not IsNothing(result), result, "")}")
            Return False
        End Try

    End Function
#End Region
End Class
