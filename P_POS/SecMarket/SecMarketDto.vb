Namespace Global.SecMarket

    ''' <summary>
    ''' The SecMarket settings, read by SecMarketManage from the "secmarket" appSettings value as
    ''' JSON, e.g. {"dealerCode":"...","url":"http://127.0.0.1:.../api/v1/generalcashtransfer"}.
    ''' </summary>
    Public Class ServiceUser
        Public Property dealerCode As String
        Public Property url As String

        ''' <summary>
        ''' The dealer code, so that a config without one reads as empty (ExEmpty) and leaves the
        ''' integration off.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return If(dealerCode, String.Empty)
        End Function
    End Class

    ''' <summary>
    ''' One sale or cancelled sale as SecMarketManage.Json stores it in the SEC_MARKET column and
    ''' Send reads it back. receiptType: 0 sale, 1 cancel.
    ''' </summary>
    Public Class Receipt
        Public Sub New()
        End Sub

        Public Sub New(dealerCode As String)
            Me.dealerCode = dealerCode
        End Sub

        Public Property dealerCode As String
        Public Property receiptNo As String
        Public Property receiptType As Integer
        Public Property ettn As String
        Public Property [date] As Date
        Public Property generalTotal As Decimal
        Public Property totalDiscount As Decimal
        Public Property receiptDetails As New List(Of ReceiptDetail)
        Public Property receiptPayments As New List(Of ReceiptPayment)
    End Class

    ''' <summary>One item line; discount is per unit, totalDiscount for the whole line.</summary>
    Public Class ReceiptDetail
        Public Property barcode As String
        Public Property productCode As String
        Public Property quantity As Decimal
        Public Property vatRate As Integer
        Public Property amount As Decimal
        Public Property discount As Decimal
        Public Property totalAmount As Decimal
        Public Property totalDiscount As Decimal
    End Class

    ''' <summary>One payment; paymentType: 0 cash, 1 credit or debit card, 2 any other.</summary>
    Public Class ReceiptPayment
        Public Property paymentType As Integer
        Public Property paymentTotal As Decimal
    End Class

    ''' <summary>The body SecMarketManage.Send posts: the dealer and all receipts of one Z.</summary>
    Public Class Root
        Public Sub New()
        End Sub

        Public Sub New(config As ServiceUser)
            dealerCode = config.dealerCode
        End Sub

        Public Property dealerCode As String
        Public Property receipts As New List(Of Receipt)
    End Class

End Namespace
