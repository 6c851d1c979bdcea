' Loads login settings from configuration, holds an order's header data, and fetches that order's
' product lines. LoginModel is a lazily created single instance, guarded by a lock, that parses a
' JSON app setting into LooginInfo once and records in Tanimli whether that parse threw.
' BurdanbiOrderInfo builds a one-line delivery address from its fields. Its GetRows asks BiLogin
' to initialize, sends BiLogin's token as a cookie with a serialized GetOrder as the filter, and
' stores the parsed OrderRow list in Products. Await GetRows before reading Products.
Imports Newtonsoft.Json
Imports IntegrationCore.BaseObjects
Imports System.Configuration
Imports Newtonsoft.Json.Linq
Imports Ortak
Imports Ortak.Helper

Public Class LoginModel
    Public LoginInfo As LooginInfo
    ''' <summary>
    ''' The constructor's catch is the only place that sets this to False, so a missing key or
    ''' malformed JSON gives False. A setting that fails IsNotNullAndEmpty leaves it True with
    ''' LoginInfo Nothing.
    ''' </summary>
    Public Tanimli As Boolean = True

    Private Shared _instance As LoginModel
    Private Shared ReadOnly Lock As New Object()
    ''' <summary>
    ''' The constructor is private so instances come only from GetInstance, and it runs only once.
    ''' Configuration changes made after the first access are not picked up.
    ''' </summary>
    Private Sub New()
        Try
            ' A missing key returns Nothing, so ToString throws here and the catch runs.
            Dim _loginprop As String = ConfigurationManager.AppSettings("burdanbi").ToString
            If _loginprop.IsNotNullAndEmpty Then
                LoginInfo = JsonConvert.DeserializeObject(Of LooginInfo)(_loginprop)
            End If
        Catch ex As Exception
            LoginInfo = Nothing
            Tanimli = False
        End Try

    End Sub
    Public Shared ReadOnly Property GetInstance As LoginModel
        Get
            ' Every access takes the shared lock, so threads racing on the first call cannot each
            ' build an instance and read the configuration twice.
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New LoginModel()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
End Class
Public Class GetOrder
    Public Property tn As Int32 = 15
    Public Property siparisId As Int64
    ''' <summary>
    ''' The id becomes siparisId in the serialized filter. For example, New GetOrder(42) serializes
    ''' as {"tn":15,"siparisId":42}.
    ''' </summary>
    Public Sub New(id As Int64)
        siparisId = id
    End Sub
End Class
Public Class LoginResult
    Public Property api As String
    Public Property type As Int32
    Public Property changedAt As DateTime
    Public Property company As String
    Public Property store As String
    Public Property qr As String
    Public Property until As DateTime
    Public Property token As String

End Class
Public Class BurdanbiOrderInfo


    Public Property orderId As Long
    Public Property tenantId As Int32
    Public Property storeId As Int32
    Public Property restaurantName As String
    Public Property paymentType As Int32
    Public Property paymentName As String
    Public Property orderTotal As Decimal
    Public Property missingTotal As Decimal
    Public Property customerName As String
    Public Property customerId As Int32
    Public Property customerPhone As String
    Public Property city As String
    Public Property region As String
    Public Property address As String
    Public Property addressId As Int32
    Public Property addressDescription As String
    Public Property addressBuildingNumberName As String
    Public Property addressFloorNumber As Int32
    Public Property addressDoorNumber As String
    Public Property deliveryTimeRangeBegin As DateTime
    Public Property deliveryTimeRangeEnd As Date
    Public Property deliveryType As Int32
    Public Property status As Int32
    Public Property statusName As String
    Public Property updatedAt As DateTime
    Public Property actions As List(Of Int32)
    Public Property orderNote As String
    Public Property tableCode As Int64
    Public Property cargoFee As Decimal
    Public Property bagFee As Decimal
    Public Property deliveryFee As Decimal
    Public Property invoiceAddress As String
    Public Property invoiceCity As String
    Public Property invoiceDistrict As String
    Public Property invoiceTitle As String
    Public Property invoiceTaxOffice As String
    Public Property invoiceTaxNr As String
    Public Property customerEMail As String
    Public Property Products As List(Of OrderRow)
    ''' <summary>
    ''' Appends each labelled part only when it is present, in a fixed order. For example, address
    ''' "Main St", building "5", floor 2 (accepted by ExNotEmpty), door "3", region "Center" and
    ''' city "Town" give "Main St No :5 Kat :2 Daire :3 Center / Town".
    ''' </summary>
    Public Function GetAddres() As String
        Dim _address = address
        If addressBuildingNumberName.IsNotNullAndEmpty Then
            _address += " No :" & addressBuildingNumberName
        End If
        If addressFloorNumber.ExNotEmpty Then
            _address += " Kat :" & addressFloorNumber
        End If
        If addressDoorNumber.IsNotNullAndEmpty Then
            _address += " Daire :" & addressDoorNumber
        End If
        If addressDescription.IsNotNullAndEmpty Then
            _address += " Tarif :" & addressDescription
        End If

        If region.IsNotNullAndEmpty Then
            _address += " " & region
        End If

        If city.IsNotNullAndEmpty Then
            _address += " / " & city
        End If


        Return _address

    End Function
    ''' <summary>
    ''' Returns True once a product list has been fetched and parsed. Every other path logs through
    ''' Sabitler and returns False rather than throwing.
    ''' </summary>
    Public Async Function GetRows() As Task(Of Boolean)
        Dim _respnse As String
        Try
            Dim result As Boolean
            ' Init must complete first, because the checks below read the IsError, Login and token
            ' state it leaves behind.
            Await BiLogin.GetInstance.Init()

            If String.IsNullOrEmpty(BiLogin.GetInstance.IsError) Then
                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If BiLogin.GetInstance.Login.token.IsNotNullAndEmpty Then

                        Dim _send = JsonConvert.SerializeObject(New GetOrder(orderId))

                        ' UseCookies is turned off so the handler sends the hand-built Cookie
                        ' header below instead of using its own cookie container.
                        Dim handler = New Net.Http.HttpClientHandler With {.UseCookies = False}
                        Using client As New Net.Http.HttpClient(handler)

                            client.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            ' With a single element, the join yields just the token as the whole
                            ' cookie value.
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", New String() {BiLogin.GetInstance.Login.token}))
                            ' The GetOrder JSON is appended to the query string as the filters
                            ' parameter.
                            Dim response As Net.Http.HttpResponseMessage = Await client.GetAsync("https://mars.burdanbi.com:33103/api/siparis/urunler" & "?filters=" & _send)

                            _respnse = Await response.Content.ReadAsStringAsync()
                            ' A body that does not parse as a list of rows throws here and lands
                            ' in the catch, which logs that body.
                            Products = JsonConvert.DeserializeObject(Of List(Of OrderRow))(_respnse)
                        End Using

                        result = True

                    Else
                        Sabitler.GetLog(GetType(BurdanbiOrderInfo).ToString).WriteError($"IS Null BiLogin.GetInstance.Login.token")
                        result = False
                    End If
                Else
                    Sabitler.GetLog(GetType(BurdanbiOrderInfo).ToString).WriteError($"IS Null BiLogin.GetInstance.Login")
                    result = False
                End If
            Else
                Sabitler.GetLog(GetType(BurdanbiOrderInfo).ToString).WriteError(BiLogin.GetInstance.IsError)
                result = False
            End If


            Return result
        Catch ex As Exception
            ' _respnse is set only after a body has been read, so an exception thrown before that
            ' logs an empty string.
            Sabitler.GetLog(GetType(BurdanbiOrderInfo).ToString).WriteError($"BurdanbiOrderModel : {If(Not IsNothing(_respnse), _respnse, "")}", ex)

            Return False
        End Try
    End Function
End Class
