Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security.Cryptography
Imports System.Text
Imports Entegrasyon
Imports Extensions
Imports Newtonsoft.Json
Imports Utility
Imports Sabitler
''' <summary>
''' Client for a remote order API. Each public call builds a request object and serializes it to
''' JSON. That JSON is AES-encrypted with ApiSecret, and the Base64 ciphertext is wrapped in a
''' {"value": ...} envelope. The envelope is POSTed to _info.Path plus an endpoint path, and the
''' reply is deserialized into the requested type; any failure yields Nothing.
''' </summary>
Public Class MigrosExecute
    ''' <summary>
    ''' Set once in the constructor. It supplies the base URL (Path), the XApiKey header value, the
    ''' encryption key (ApiSecret) and the store identifiers read by every request builder.
    ''' </summary>
    Dim _info As EntFirmaInfo

    ''' <summary>
    ''' Envelope used as every POST body; it serializes to {"value":"&lt;Base64 ciphertext&gt;"}.
    ''' </summary>
    Public Class GetResultCrypt
        Public value As String
    End Class

    ''' <summary>
    ''' Pending-orders query. Json.NET writes the public fields, so store "42" gives
    ''' {"storeIds":["42"],"offset":"0","limit":"20"}: one store, with offset and limit sent as
    ''' strings rather than numbers.
    ''' </summary>
    Public Class GetDto
        Public storeIds(0) As String
        Public offset As String = "0"
        Public limit As String = "20"

        Sub New(ByVal storeId As String)
            storeIds(0) = storeId
        End Sub
    End Class

    Public Sub New(info As EntFirmaInfo)
        _info = info
    End Sub

    ''' <summary>
    ''' Uses AES (Rijndael with its default 128-bit block) in ECB mode, with the raw UTF-8 bytes of
    ''' ApiSecret as the key. The secret must therefore be 16, 24 or 32 bytes long, or setting Key
    ''' throws. ECB takes no IV, so equal input gives equal output. PKCS7 always pads: 20 bytes of
    ''' JSON become 32 bytes of ciphertext, which Base64 turns into 44 characters. Blank input
    ''' returns an empty string without encrypting.
    ''' </summary>
    Private Function AESEncrypt(ByVal toEncrypt As String) As String
        If String.IsNullOrWhiteSpace(toEncrypt) Then Return ""

        Dim keyArray() As Byte = UTF8Encoding.UTF8.GetBytes(_info.ApiSecret)
        Dim toEncryptArray() As Byte = UTF8Encoding.UTF8.GetBytes(toEncrypt)

        Dim tdes As RijndaelManaged = New RijndaelManaged

        tdes.Key = keyArray
        tdes.Mode = CipherMode.ECB
        tdes.Padding = PaddingMode.PKCS7

        Dim cTransform As ICryptoTransform = tdes.CreateEncryptor
        Dim resultArray() As Byte = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length)
        Dim byteResult() As Byte = resultArray
        Return Convert.ToBase64String(byteResult, 0, byteResult.Length)
    End Function

    ''' <summary>
    ''' Serialized compactly, with nulls kept, unlike the other builders, which indent and drop
    ''' nulls; the result is then encrypted and wrapped.
    ''' </summary>
    Private Function GetOrdersJson() As String
        Dim getdto As New GetDto(_info.StoreId)
        Dim strjson = JsonConvert.SerializeObject(getdto)
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' Shared by three endpoints. With no option, NullValueHandling.Ignore drops
    ''' storeOffDateOption, so the body holds only storeId and storeGroupId. Passing
    ''' "NEXT_WORK_HOUR" makes the field appear.
    ''' </summary>
    Private Function GetStatusRestoranJson(ByVal Optional storeOffDateOption As String = Nothing) As String
        Dim obj As New MigrosYemek.StroreStatus()
        obj.storeId = _info.StoreId.ToLong
        obj.storeGroupId = _info.StoreGroupId.ToLong
        obj.storeOffDateOption = storeOffDateOption
        Dim strjson = JsonConvert.SerializeObject(obj, Formatting.Indented, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' status.ToString() sends the enum member's name, not its number. When cancelReason is Nothing
    ''' it is left out of the JSON, so plain status updates carry no cancel field.
    ''' </summary>
    Private Function GetStatusJson(ByVal status As MigrosYemek.StatusEnum, ByVal orderId As Long, ByVal Optional cancelReason As String = Nothing) As String
        Dim obj As New MigrosYemek.Status()
        obj.orderStatus = status.ToString()
        obj.orderId = orderId
        obj.storeId = Conv.Clng_(_info.StoreId, 0)
        obj.cancelReason = cancelReason
        Dim strjson = JsonConvert.SerializeObject(obj, Formatting.Indented, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' notifyUser is always True here. userId and orderId arrive already parsed from
    ''' ExecuteStatusCancelSyncAsync.
    ''' </summary>
    Private Function GetStatusCancelJson(ByVal userId As Long, ByVal orderId As Long, ByVal Optional cancelReason As String = Nothing) As String
        Dim obj As New MigrosYemek.StatusCancel()
        obj.orderId = orderId
        obj.userId = userId
        obj.notifyUser = True
        obj.cancelReason = cancelReason
        Dim strjson = JsonConvert.SerializeObject(obj, Formatting.Indented, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function
    ''' <summary>
    ''' Builds the request for the store's menu list, whose reply GetProductsAsync reads.
    ''' </summary>
    Private Function GetStoreMenusByStoreIdsJson() As String

        Dim listCls As New MigrosYemek.ListClass(_info.StoreId.ToLong)
        Dim strjson = JsonConvert.SerializeObject(listCls, Formatting.Indented, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' Builds the request for the items of one menu; the menu id comes from the first entry of the
    ''' store-menu reply.
    ''' </summary>
    Private Function GetMenusProductJson(ByVal menuid As Long) As String

        Dim listCls As New MigrosYemek.ResponseMenu(menuid)
        Dim strjson = JsonConvert.SerializeObject(listCls, Formatting.Indented, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
        Dim value = AESEncrypt(strjson)
        Dim result As New GetResultCrypt
        result.value = value
        Return JsonConvert.SerializeObject(result)
    End Function

    ''' <summary>
    ''' The encrypted body is built as an argument before ExecuteAsync runs. An exception from
    ''' encryption therefore faults this task instead of being logged by ExecuteAsync.
    ''' </summary>
    Public Async Function ExecuteStatusSyncAsync(ByVal status As MigrosYemek.StatusEnum, ByVal orderId As Long,
                                                 ByVal Optional cancelReason As String = Nothing) As Task(Of MigrosYemek.Response)
        Return Await ExecuteAsync(Of MigrosYemek.Response)("/Order/UpdateOrderStatus", GetStatusJson(status, orderId, cancelReason))
    End Function

    Public Async Function ExecuteStatusRestoranAsync() As Task(Of MigrosYemek.StatusRestoran)
        Return Await ExecuteAsync(Of MigrosYemek.StatusRestoran)("/Store/GetStoreViewStatus", GetStatusRestoranJson)
    End Function

    Public Async Function ExecuteCloseStatusRestoranAsync() As Task(Of MigrosYemek.Response)
        ' Closing sends the off-date option. Opening, below, sends the same store ids without it
        ' to a different endpoint.
        Return Await ExecuteAsync(Of MigrosYemek.Response)("/Store/AddStoreOffDate", GetStatusRestoranJson("NEXT_WORK_HOUR"))
    End Function

    Public Async Function ExecuteOpenStatusRestoranAsync() As Task(Of MigrosYemek.Response)
        Return Await ExecuteAsync(Of MigrosYemek.Response)("/Store/RemoveStoreOffDate", GetStatusRestoranJson)
    End Function

    ''' <summary>
    ''' siparisId is split by ExToArrayList: the first field is parsed as the order id and the
    ''' second as the user id. A Nothing field leaves its Long at 0, so that value is sent as 0.
    ''' </summary>
    Public Async Function ExecuteStatusCancelSyncAsync(ByVal siparisId As String,
                                                   ByVal Optional cancelReason As String = Nothing) As Task(Of MigrosYemek.Response)
        Dim userId As Long
        Dim orderId As Long

        If Not IsNothing(siparisId.ExToArrayList(1)) Then
            userId = siparisId.ExToArrayList(1).ToLong(0)
        End If
        If Not IsNothing(siparisId.ExToArrayList(0)) Then
            orderId = siparisId.ExToArrayList(0).ToLong(0)
        End If

        Return Await ExecuteAsync(Of MigrosYemek.Response)("/Order/CancelOrder", GetStatusCancelJson(userId, orderId, cancelReason))
    End Function

    Public Async Function GetPackages() As Task(Of MigrosYemek.MigrosRoot)
        ' Yields Nothing when the request fails, so callers must check it before reading orders.
        Return Await ExecuteAsync(Of MigrosYemek.MigrosRoot)("/Order/PendingOrdersWithStores", GetOrdersJson)
    End Function

    ''' <summary>
    ''' Posts the envelope to _info.Path &amp; addPath with a new HttpClient per call, disposed by
    ''' Using. The request carries a JSON Accept header and the XApiKey header. Any status other
    ''' than exactly 200, including other 2xx codes, is logged with the response body and yields
    ''' Nothing. Network and deserialization exceptions are logged the same way and also yield
    ''' Nothing, so callers cannot tell the failure kinds apart.
    ''' </summary>
    Public Async Function ExecuteAsync(Of T)(ByVal addPath As String, ByVal obj As String) As Task(Of T)
        Dim response As HttpResponseMessage
        Dim resultstr As String = String.Empty
        Try
            Dim path As String = _info.Path & addPath
            Dim content As HttpContent = New StringContent(obj, Encoding.UTF8, "application/json")
            Using httpClient As New HttpClient()
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                httpClient.DefaultRequestHeaders.Add("XApiKey", _info.ApiKey)

                response = Await httpClient.PostAsync(path, content)
                ' The body is read before the status check so that failed replies can be logged
                ' with the server's text.
                resultstr = Await response.Content.ReadAsStringAsync()

                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("MigrosExecute/ExecuteAsync : " & If(Not IsNothing(resultstr), resultstr, ""))
                    Return Nothing
                End If

                Return JsonConvert.DeserializeObject(Of T)(resultstr)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "MigrosExecute/ExecuteAsync : " & If(Not IsNothing(resultstr), resultstr, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same headers, status rule and error handling as ExecuteAsync, but issues a bodyless GET for
    ''' endpoints that take no encrypted request.
    ''' </summary>
    Public Async Function GetAsync(Of T)(ByVal addPath As String) As Task(Of T)
        Dim response As HttpResponseMessage
        Dim resultstr As String = String.Empty
        Try
            Dim path As String = _info.Path & addPath
            Using httpClient As New HttpClient()
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                httpClient.DefaultRequestHeaders.Add("XApiKey", _info.ApiKey)

                response = Await httpClient.GetAsync(path)
                resultstr = Await response.Content.ReadAsStringAsync()

                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("MigrosExecute/GetAsync : " & If(Not IsNothing(resultstr), resultstr, ""))
                    Return Nothing
                End If

                Return JsonConvert.DeserializeObject(Of T)(resultstr)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "MigrosExecute/GetAsync : " & If(Not IsNothing(resultstr), resultstr, ""))
            Return Nothing
        End Try
    End Function

    Public Async Function GetCancelReasonsAsync() As Task(Of MigrosYemek.ResponseCancelDatum)
        Return Await GetAsync(Of MigrosYemek.ResponseCancelDatum)("/Mapping/GetCancelReasons")
    End Function

    ''' <summary>
    ''' Makes two round trips: fetch the store's menus, then request the items of the first menu
    ''' only, ignoring any further menus. If the first call returns Nothing, reports success = False
    ''' or has an empty data list, the result is Nothing.
    ''' </summary>
    Public Async Function GetProductsAsync() As Task(Of MigrosYemek.ResponseMenuProuct)
        Dim storeMenures As MigrosYemek.ResponseStoreMenu = Await ExecuteStoreMenusByStoreIdsAsync()
        If Not IsNothing(storeMenures) AndAlso storeMenures.success = True AndAlso storeMenures.data.ExNotEmptyList Then
            Dim menuid As Long = storeMenures.data.Item(0).menuId
            Return Await ExecuteAsync(Of MigrosYemek.ResponseMenuProuct)("/Menu/GetMenuItems", GetMenusProductJson(menuid))
        End If
        Return Nothing
    End Function

    Private Async Function ExecuteStoreMenusByStoreIdsAsync() As Task(Of MigrosYemek.ResponseStoreMenu)
        Return Await ExecuteAsync(Of MigrosYemek.ResponseStoreMenu)("/Menu/GetStoreMenusByStoreIds", GetStoreMenusByStoreIdsJson)
    End Function

End Class
