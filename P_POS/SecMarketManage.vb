' Builds receipt JSON for the SecMarket service and later posts a batch of stored receipts for a Z
' number. Json maps a BelgeTipi through MapperPosSatirToCashRegister into a ReceiptModel, copies
' its items and payments into a Receipt, and stores the serialized text in the given Hashtable.
' Send reads string rows from the SEC_Z procedure, wraps them in one Root and posts it through
' Executex. A single lazily created instance loads _config once in its constructor, and both
' public methods skip their work when that config is empty.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Threading.Tasks
Imports Extensions
Imports Newtonsoft.Json
Imports Utility
Imports CashRegister
Imports SecMarket

Public Class SecMarketManage
    Private _config As ServiceUser
    ''' <summary>
    ''' Lazy(Of T) defaults to thread-safe creation, so concurrent first calls still run the
    ''' constructor and ReadConfig once.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of SecMarketManage) = New Lazy(Of SecMarketManage)(Function() New SecMarketManage)
    Public Shared ReadOnly Property GetInstance() As SecMarketManage
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        ReadConfig()
    End Sub

    Public Sub Json(belge As BelgeTipi, row As Hashtable)
        ' Without secmarket settings the row gets no SEC_MARKET entry at all.
        If _config.ExEmpty Then Return
        Dim model = New ReceiptModel(ReceiptType.Receipt, Nothing, Nothing)
        MapperPosSatirToCashRegister.MapBelge(belge, model, True, False)
        If IsNothing(model) Then Return
        Dim receipt = New Receipt(_config.dealerCode) With {
            .receiptNo = belge.GunNo,
            .generalTotal = model.Total,
            .totalDiscount = model.TotalDiscount,
            .ettn = belge.FisNumarasi,
            .date = Now
        }
        ' Cancelled documents are sent as type 1, normal sales as type 0.
        If belge.Iptal Then
            receipt.receiptType = 1
        Else
            receipt.receiptType = 0
        End If

        For Each item In model.Items
            Dim detail As New ReceiptDetail
            detail.barcode = item.Barcode
            detail.productCode = item.Barcode
            detail.quantity = item.Quantity
            detail.vatRate = Sabitler.CInt_(item.Vat, 0)
            detail.amount = item.Price
            ' Per-unit discount, e.g. a total discount of 6 over quantity 3 gives 2.
            detail.discount = item.DiscountTotal / item.Quantity
            detail.totalAmount = item.Total
            detail.totalDiscount = item.DiscountTotal
            receipt.receiptDetails.Add(detail)
        Next

        For Each ode In model.Payments
            Dim pay = New ReceiptPayment
            ' Cash maps to 0, credit card or bank to 1, and every other payment type to 2.
            If ode.PaymentType = PaymentType.Nakit Then
                pay.paymentType = 0
            ElseIf ode.PaymentType.In(PaymentType.KrediKarti, PaymentType.Banka) Then
                pay.paymentType = 1
            Else
                pay.paymentType = 2
            End If

            pay.paymentTotal = ode.Amount
            receipt.receiptPayments.Add(pay)
        Next

        ' Null properties are left out of the JSON instead of being written as null.
        Dim jsonStr = JsonConvert.SerializeObject(receipt, Formatting.None, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})

        ' Hashtable.Add throws if SEC_MARKET is already present, so each row can take this call
        ' only once.
        row.Add("SEC_MARKET", jsonStr)
    End Sub

    Private Sub ReadConfig()
        Try
            If Not IsNothing(_config) Then Return
            ' A missing key, an empty value, JSON that yields Nothing, or any exception all leave
            ' a default ServiceUser, so _config is never Nothing after this method.
            If System.Configuration.ConfigurationManager.AppSettings.AllKeys.Contains("secmarket") Then
                Dim config = System.Configuration.ConfigurationManager.AppSettings("secmarket").ToString()
                If config.ExNotEmpty Then _config = JsonConvert.DeserializeObject(Of ServiceUser)(config)
            End If
            If IsNothing(_config) Then _config = New ServiceUser
        Catch ex As Exception
            _config = New ServiceUser
        End Try
    End Sub

    Public Async Function Send(zno As Long) As Task(Of ResulBoolen)
        Try
            ' No configuration counts as success, so callers can go on as if nothing needed
            ' sending.
            If _config.ExEmpty Then Return New ResulBoolen With {.Value = True, .IsError = False}
            Dim satirlar = DataLayer.GetInstance.GetList(Of String)("EXEC SEC_Z @LOKASYON=" & Sabitler.LokasyonGiris & ",@Z_NO=" & zno & ",@PC_ID=" & Sabitler.PcId)
            If satirlar.ExNotEmptyList Then
                Dim root As New SecMarket.Root(_config)
                ' Each string row is deserialized into a Receipt, and all of them go out together
                ' in one request.
                For Each satr In satirlar
                    Dim receipt = JsonConvert.DeserializeObject(Of Receipt)(satr)
                    root.receipts.Add(receipt)
                Next
                Dim json = JsonConvert.SerializeObject(root, Formatting.None, New JsonSerializerSettings() With {.NullValueHandling = NullValueHandling.Ignore})
                Return Await Executex(_config.url, json)
            End If
        Catch ex As Exception
            ' Query or deserialization failures become an error result instead of an exception.
            Return New ResulBoolen With {.Value = False, .ErrorMessage = ex.Message, .IsError = True}
        End Try
        ' Reached when the query returns no rows: nothing is posted and success is reported.
        Return New ResulBoolen With {.Value = True, .IsError = False}
    End Function

    Private Async Function Executex(url As String, jsonText As String) As Task(Of ResulBoolen)

        Try

            ' The SecMarketUrl setting is used when the config gives no url.
            If url.ExEmpty Then url = System.Configuration.ConfigurationManager.AppSettings("SecMarketUrl")
            Dim content As HttpContent = New StringContent(jsonText, System.Text.Encoding.UTF8, "application/json")
            Dim handler As HttpClientHandler = New HttpClientHandler
            ' Turning cookies off means no cookie container is kept or sent with the request.
            handler.UseCookies = False
            ' A new client is created per call and disposed, together with its handler, when the
            ' Using block ends.
            Using client As HttpClient = New HttpClient(handler)
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim response As HttpResponseMessage = Await client.PostAsync(url, content)
                ' Only status 200 counts as success; any other code, even another 2xx, returns the
                ' response body as the error message.
                If response.StatusCode = Net.HttpStatusCode.OK Then
                    Return New ResulBoolen With {.Value = True}
                Else
                    Dim hata = Await response.Content.ReadAsStringAsync()
                    Return New ResulBoolen With {.Value = False, .ErrorMessage = hata, .IsError = True}
                End If
            End Using
        Catch ex As Exception
            ' Network failures or an invalid url end here as an error result.
            Return New ResulBoolen With {.Value = False, .ErrorMessage = ex.Message, .IsError = True}
        End Try

    End Function

End Class
