Public Class PairingResponse
    Public Property HasError As Boolean
    Public Property Message As String
    Public Property TransactionHandle As TransactionHandle
    Public Property Errors As List(Of String)
End Class

Public Class TransactionHandle
    Public Property SerialNumber As String
    Public Property Fingerprint As String = "test_fingerprint"
    Public Property TransactionSequence As Integer
    Public Property TransactionDate As DateTime
End Class

Public Class Sale
    Public Property RefererApp As String = "ERP12"
    ''' <summary>
    ''' Double.ToString uses the current culture, so this gives "61.3" under a period-decimal
    ''' culture but "61,3" where the comma is the decimal separator.
    ''' </summary>
    Public Property RefererAppVersion As String = (61.3).ToString()
    Public Property MainDocumentType As Integer = 1
    Public Property GrossPrice As Double
    Public Property TotalPrice As Double
    Public Property SendPhoneNotification As Boolean = False
    Public Property SendEMailNotification As Boolean = False
    Public Property NotificationPhone As String
    Public Property NotificationEMail As String
    Public Property AddedSaleItems As List(Of AddedSaleItem)
    Public Property CustomerParty As CustomerParty
    Public Property ReceiptInformation As ReceiptInformation
    Public Property PriceEffect As PriceEffect
    Public Property ExternalPayments As List(Of ExternalPayment)
    Public Property PaymentInformations As List(Of PaymentInformation)
End Class

''' <summary>
''' Adds the recorded payments and resulting documents to a sale, plus helpers that split those
''' payments by kind.
''' </summary>
Public Class SaleComplate : Inherits Sale
    Public Property AddedPayments As List(Of AddedPayment)
    Public Property FinancialDocuments As List(Of FinancialDocument)

    ''' <summary>
    ''' Adds up GivenAmount, not PaymentAmount, of every payment that carries cash details;
    ''' ChangeAmount is not subtracted. Cash entries given 50 and 20 yield 70. The result is 0 when
    ''' AddedPayments is Nothing or holds no cash entries.
    ''' </summary>
    Public Function TotalCashPayment() As Decimal
        Dim paidAmount As Decimal = 0

        If AddedPayments IsNot Nothing Then
            For Each item In AddedPayments
                If item.CashPayment IsNot Nothing Then
                    paidAmount += item.CashPayment.GivenAmount
                End If
            Next
        End If
        Return paidAmount
    End Function

    ''' <summary>
    ''' Always returns a list, which is empty when there are no online entries. The list holds the
    ''' same OnlinePayment instances held by AddedPayments, so later changes to either show in both.
    ''' </summary>
    Public Function GetOnlinePayment() As List(Of OnlinePayment)
        Dim paymentLine As New List(Of OnlinePayment)
        If AddedPayments IsNot Nothing Then
            For Each item In AddedPayments
                If item.OnlinePayment IsNot Nothing Then
                    ' Overwrites each online entry's GivenAmount with the amount of its parent
                    ' payment, so every call resets any value set earlier. A payment of 120 gives
                    ' its OnlinePayment a GivenAmount of 120.
                    item.OnlinePayment.GivenAmount = item.PaymentAmount
                    paymentLine.Add(item.OnlinePayment)
                End If
            Next
        End If

        Return paymentLine
    End Function
End Class

Public Class FinancialDocument
    Public Property Id As Integer
    Public Property InvoiceNo As String
    Public Property DocumentNo As String
End Class

''' <summary>
''' CashPayment and OnlinePayment are checked independently by the helpers above, so a payment with
''' both set counts in both results, and one with neither is skipped by both.
''' </summary>
Public Class AddedPayment
    Public Property Id As Integer
    Public Property SaleId As Integer
    Public Property StatusId As Integer
    Public Property MerchantId As Integer
    Public Property PaymentAmount As Decimal
    Public Property PaymentTypeId As Integer
    Public Property PaymentMediatorId As Integer
    Public Property OperationTypeId As Integer
    Public Property IsExternal As Boolean
    Public Property CashPayment As CashPayment
    Public Property ReservedText As String
    Public Property AuthorizationIdResponse As String
    Public Property OnlinePayment As OnlinePayment
End Class

Public Class CashPayment
    Public Property Id As Integer
    Public Property PaymentId As Integer
    Public Property SaleId As Integer
    Public Property GivenAmount As Decimal
    Public Property ChangeAmount As Decimal
End Class

Public Class OnlinePayment
    Public Property Id As Integer
    Public Property PaymentId As Integer
    Public Property SaleId As Integer
    Public Property PaymentMediatorId As Integer
    Public Property CardNo As String
    Public Property TransactionNo As String
    Public Property BatchNo As String
    Public Property AuthorizationCode As String
    Public Property Online As String
    Public Property AcquirerTransaction As String
    Public Property AcquirerName As String
    Public Property AcquirerId As String
    Public Property GivenAmount As Decimal

End Class

Public Class CustomerParty
    Public Property CustomerType As Integer
    ''' <summary>
    ''' Properties declared without an As clause, here and for Phone, EMail, Neighborhood and
    ''' Address, are typed Object and accept values of any type.
    ''' </summary>
    Public Property FirstName
    Public Property MiddleName
    Public Property FamilyName
    Public Property CompanyName As String
    Public Property TaxOfficeCode As String
    Public Property TaxNumber As String
    Public Property Phone
    Public Property EMail
    Public Property Country As String
    Public Property City As String
    Public Property District As String
    Public Property Neighborhood
    Public Property Address
End Class
