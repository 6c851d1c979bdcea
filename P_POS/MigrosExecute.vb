Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Entegrasyon
Imports Extensions
Imports MigrosYemek
Imports Newtonsoft.Json
Imports Utility

''' <summary>
''' Wraps the remote order API. Every request DTO is serialized to JSON, encrypted with the secret
''' from _info, sent as {"value": "&lt;Base64&gt;"} in a POST body and answered with JSON. That JSON
''' is deserialized into the caller's chosen type, or the result is Nothing if anything goes wrong.
''' </summary>
Public Class MigrosExecute
    ''' <summary>
    ''' Assigned only in the constructor. Path, ApiKey, ApiSecret, StoreId and StoreGroupId are all
    ''' read from it on every call.
    ''' </summary>
    Private _info As EntFirmaInfo

    Sub New(info As EntFirmaInfo)
        _info = info
    End Sub


    ''' <summary>
    ''' The key is the UTF-8 encoding of ApiSecret, used as is, so its byte length must be a valid
    ''' AES size (16, 24 or 32) or the Key assignment throws. ECB mode needs no IV, and PKCS7 adds 1
    ''' to 16 bytes: 16 bytes of input become 32 bytes, shown as 44 Base64 characters. Null, empty
    ''' or whitespace input returns "" and skips encryption.
    ''' </summary>
    Private Function AESEncrypt(ByVal toEncrypt As String) As String
        If String.IsNullOrWhiteSpace(toEncrypt) Then
            Return ""
        End If

        Dim keyArray As Byte() = System.Text.Encoding.UTF8.GetBytes(_info.ApiSecret)
        Dim toEncryptArray As Byte() = System.Text.Encoding.UTF8.GetBytes(toEncrypt)

        Dim rDel As New System.Security.Cryptography.RijndaelManaged()
        rDel.Key = keyArray
        rDel.Mode = System.Security.Cryptography.CipherMode.ECB
        rDel.Padding = System.Security.Cryptography.PaddingMode.PKCS7

        Dim cTransform As System.Security.Cryptography.ICryptoTransform = rDel.CreateEncryptor
        Dim resultArray As Byte() = cTransform.TransformFinalBlock(toEncryptArray, 0, toEncryptArray.Length)

        Return Convert.ToBase64String(resultArray, 0, resultArray.Length)
    End Function

    ''' <summary>
    ''' Outer body shape for every encrypted request: one field named value holding the Base64 text.
    ''' </summary>
    Class GetResultCrypt
        Public value As String
    End Class

    ''' <summary>
    ''' Public fields become the JSON properties, so store "7" serializes as
    ''' {"storeIds":["7"],"offset":"0","limit":"20"}. There is one id slot, and offset and limit are
    ''' strings.
    ''' </summary>
    Class GetDto
        Public storeIds(0) As String
        Public offset As String = "0"
        Public limit As String = "20"
        Sub New(storeId As String)
            storeIds(0) = storeId
        End Sub
    End Class

    ''' <summary>
    ''' Default serializer settings: no indentation, and a Nothing StoreId would be written as null
    ''' instead of being dropped.
    ''' </summary>
    Private Function GetOrdersJson() As String

        Dim plainJson = JsonConvert.SerializeObject(New GetDto(_info.StoreId))
        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function
    ''' <summary>
    ''' Nothing for storeOffDateOption is omitted by NullValueHandling.Ignore, so view and reopen
    ''' requests carry only the two ids. The close request adds "NEXT_WORK_HOUR".
    ''' </summary>
    Private Function GetStatusRestoranJson(Optional storeOffDateOption As String = Nothing) As String


        Dim storeStatus As New StroreStatus With {
        .storeId = _info.StoreId.ToLong(0L),
         .storeGroupId = _info.StoreGroupId.ToLong(0L),
        .storeOffDateOption = storeOffDateOption
        }
        Dim plainJson = JsonConvert.SerializeObject(storeStatus,
                                                 Newtonsoft.Json.Formatting.Indented,
                                                  New JsonSerializerSettings() With {
              .NullValueHandling = NullValueHandling.Ignore
                                                            })
        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function
    ''' <summary>
    ''' Sends the enum's member name as orderStatus. StoreId is converted through
    ''' Sabitler.Conv.Clng_ with 0L as its second argument, and a Nothing cancelReason is left out
    ''' of the JSON.
    ''' </summary>
    Private Function GetStatusJson(orderStatus As StatusEnum, orderId As Long,
                                   Optional cancelReason As String = Nothing) As String

        Dim dto = New Status With {
        .orderStatus = orderStatus.ToString(),
        .orderId = orderId,
            .storeId = Sabitler.Conv.Clng_(_info.StoreId, 0L),
            .cancelReason = cancelReason
        }

        Dim plainJson = JsonConvert.SerializeObject(dto,
                                                 Newtonsoft.Json.Formatting.Indented,
                                                  New JsonSerializerSettings() With {
              .NullValueHandling = NullValueHandling.Ignore
                                                            })
        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function

    ''' <summary>
    ''' notifyUser is hard-set to True for every cancellation built here.
    ''' </summary>
    Private Function GetStatusCancelJson(userId As Long, orderId As Long,
                                         Optional cancelReason As String = Nothing) As String

        Dim dto = New StatusCancel With {
            .orderId = orderId,
            .userId = userId,
            .notifyUser = True,
            .cancelReason = cancelReason
        }

        Dim plainJson = JsonConvert.SerializeObject(dto,
                                                 Newtonsoft.Json.Formatting.Indented,
                                                  New JsonSerializerSettings() With {
              .NullValueHandling = NullValueHandling.Ignore
                                                            })
        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function

    ''' <summary>
    ''' Store id converted with ToLong(0L); its reply supplies the menu id that GetProductsAsync
    ''' uses.
    ''' </summary>
    Private Function GetStoreMenusByStoreIdsJson() As String

        Dim dto = New ListClass(_info.StoreId.ToLong(0L))

        Dim plainJson = JsonConvert.SerializeObject(dto,
                                                 Newtonsoft.Json.Formatting.Indented,
                                                  New JsonSerializerSettings() With {
              .NullValueHandling = NullValueHandling.Ignore
                                                            })


        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function
    ''' <summary>
    ''' Asks for the items of the single menu id passed in.
    ''' </summary>
    Private Function GetMenusProductJson(menuid As Long) As String

        Dim dto = New ResponseMenu(menuid)
        Dim plainJson = JsonConvert.SerializeObject(dto,
                                                 Newtonsoft.Json.Formatting.Indented,
                                                  New JsonSerializerSettings() With {
              .NullValueHandling = NullValueHandling.Ignore
                                                            })


        Dim encryptedJson = AESEncrypt(plainJson)
        Dim obj As New GetResultCrypt With {
            .value = encryptedJson
        }
        Return JsonConvert.SerializeObject(obj)
    End Function

    ''' <summary>
    ''' The body, including encryption, is computed before ExecuteAsync is entered. An encryption
    ''' error is not caught by its handler and surfaces when this task is awaited.
    ''' </summary>
    Public Async Function ExecuteStatusSyncAsync(status As StatusEnum, orderId As Long, Optional cancelReason As String = Nothing) As Task(Of Response)
        Return Await ExecuteAsync(Of Response)("/Order/UpdateOrderStatus", GetStatusJson(status, orderId, cancelReason))
    End Function

    Public Async Function ExecuteStatusRestoranAsync() As Task(Of StatusRestoran)
        Return Await ExecuteAsync(Of StatusRestoran)("/Store/GetStoreViewStatus", GetStatusRestoranJson)
    End Function
    Public Async Function ExecuteCloseStatusRestoranAsync() As Task(Of Response)
        ' The same builder serves close and reopen; only the close call passes an off-date option.
        Return Await ExecuteAsync(Of Response)("/Store/AddStoreOffDate", GetStatusRestoranJson("NEXT_WORK_HOUR"))
    End Function

    Public Async Function ExecuteOpenStatusRestoranAsync() As Task(Of Response)
        Return Await ExecuteAsync(Of Response)("/Store/RemoveStoreOffDate", GetStatusRestoranJson)
    End Function

    ''' <summary>
    ''' siparisId is split by ExToArrayList and re-split for each access. Element 0 becomes orderId
    ''' and element 1 becomes shipmentPackage, which is passed as the userId argument. A Nothing
    ''' element keeps the 0L initial value.
    ''' </summary>
    Public Async Function ExecuteStatusCancelSyncAsync(siparisId As String, Optional cancelReason As String = Nothing) As Task(Of Response)
        Dim shipmentPackage = 0L
        Dim orderId = 0L
        If Not IsNothing(siparisId.ExToArrayList()(1)) Then
            shipmentPackage = siparisId.ExToArrayList()(1).ToLong(0L)

        End If
        If Not IsNothing(siparisId.ExToArrayList()(0)) Then
            orderId = siparisId.ExToArrayList()(0).ToLong(0L)

        End If

        Return Await ExecuteAsync(Of Response)("/Order/CancelOrder", GetStatusCancelJson(shipmentPackage, orderId, cancelReason))
    End Function

    ''' <summary>
    ''' Nothing here means the request failed, not that there are no pending orders.
    ''' </summary>
    Public Async Function GetPackages() As Task(Of MigrosRoot)

        Dim migrosDal As MigrosRoot = Await ExecuteAsync(Of MigrosRoot)("/Order/PendingOrdersWithStores",
                                                                  GetOrdersJson())


        Return migrosDal
    End Function


    ''' <summary>
    ''' A fresh HttpClient is created per call and disposed by Using. It sends a JSON Accept header
    ''' plus XApiKey, and POSTs the body as UTF-8 application/json. Only status 200 is deserialized;
    ''' any other status, including other success codes, is logged with its body and returns
    ''' Nothing.
    ''' </summary>
    Public Async Function ExecuteAsync(Of T)(addPath As String, obj As String) As Task(Of T)

        Dim responseText As String = String.Empty
        Try
            Dim url = $"{_info.Path}{addPath}"
            Dim content As HttpContent = New StringContent(obj, System.Text.Encoding.UTF8, "application/json")
            Using client As New System.Net.Http.HttpClient()

                ' Adding accept header
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("XApiKey", _info.ApiKey)

                Dim httpResponse = Await client.PostAsync(url, content)

                ' Read before checking the status so the error log can include the server's reply.
                responseText = Await httpResponse.Content.ReadAsStringAsync()
                If httpResponse.StatusCode <> System.Net.HttpStatusCode.OK Then
                    Log.GetInstance.Log($"MigrosExecute/ExecuteAsync : {If(IsNothing(responseText), "", responseText)}", "")
                    Return Nothing
                End If
                Return JsonConvert.DeserializeObject(Of T)(responseText)
            End Using
        Catch ex As Exception

            ' Exceptions from the send, the read or deserialization are logged here with any
            ' response text already read. Execution then falls through to the Return Nothing
            ' below.
            Log.GetInstance.Log(ex.Message, $"MigrosExecute/ExecuteAsync : {If(IsNothing(responseText), "", responseText)}")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' GET counterpart of ExecuteAsync with the same headers, the same 200-only rule and the same
    ''' logging. It has no request body, so nothing is encrypted.
    ''' </summary>
    Public Async Function GetAsync(Of T)(addPath As String) As Task(Of T)
        Dim responseText As String = String.Empty
        Try


            Dim url = $"{_info.Path}{addPath}"
            Using client As New System.Net.Http.HttpClient()

                ' Adding accept header
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                client.DefaultRequestHeaders.Add("XApiKey", _info.ApiKey)

                Dim httpResponse = Await client.GetAsync(url)

                responseText = Await httpResponse.Content.ReadAsStringAsync()
                If httpResponse.StatusCode <> System.Net.HttpStatusCode.OK Then
                    Log.GetInstance.Log($"MigrosExecute/GetAsync : {If(IsNothing(responseText), "", responseText)}", "")
                    Return Nothing
                End If
                Return JsonConvert.DeserializeObject(Of T)(responseText)
            End Using
        Catch ex As Exception

            Log.GetInstance.Log(ex.Message, $"MigrosExecute/GetAsync : {If(IsNothing(responseText), "", responseText)}")
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Fetches the cancel reasons with a plain GET, since the request has no encrypted body.
    ''' </summary>
    Public Async Function GetCancelReasonsAsync() As Task(Of ResponseCancelDatum)
        Return Await GetAsync(Of ResponseCancelDatum)("/Mapping/GetCancelReasons")

    End Function

    ''' <summary>
    ''' Two calls in sequence: list the store's menus, then fetch items for the first menu only. If
    ''' the menu call fails, reports no success or returns no data, the If is skipped and End
    ''' Function is reached, so the task's result is Nothing.
    ''' </summary>
    Public Async Function GetProductsAsync() As Task(Of ResponseMenuProuct)

        Dim menuStore = Await ExecuteStoreMenusByStoreIdsAsync()
        If Not IsNothing(menuStore) AndAlso menuStore.success AndAlso menuStore.data.ExNotEmptyList Then
            Dim menuid = menuStore.data(0).menuId
            Dim products = Await ExecuteAsync(Of ResponseMenuProuct)("/Menu/GetMenuItems",
                                                                  GetMenusProductJson(menuid))
            Return products
        End If

    End Function
    ''' <summary>
    ''' Yields Nothing on any failure, which GetProductsAsync checks before indexing data.
    ''' </summary>
    Private Async Function ExecuteStoreMenusByStoreIdsAsync() As Task(Of ResponseStoreMenu)
        Dim tahsilatRoot As ResponseStoreMenu = Await ExecuteAsync(Of ResponseStoreMenu)("/Menu/GetStoreMenusByStoreIds",
                                                                                        GetStoreMenusByStoreIdsJson)
        Return tahsilatRoot
    End Function

End Class
