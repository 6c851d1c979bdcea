' P_POS's own extension for the Inpos register totals (the VB side of CashRegister's
' InposExtensions.Payed), used by InposMain to tell whether the receipt is fully paid.
Imports System.Runtime.CompilerServices

Public Module InposExtensions
    ''' <summary>
    ''' Adds cash, each acquirer up to totalCount, the meal card and every positive other amount
    ''' (all in kuruş) and compares the sum with value exactly.
    ''' </summary>
    <Extension()>
    Public Function ExPayedTotal(ByVal totalsEx As Inpos.InposEcrSaleTotalsExt, ByVal value As Decimal) As Boolean
        Dim odenen As Decimal = CDec(totalsEx.cashPaymentAmount) / 100D
        For i As Integer = 0 To totalsEx.creditCardPayment.totalCount - 1
            odenen += CDec(totalsEx.creditCardPayment.acquires(i).amount) / 100D
        Next
        odenen += CDec(totalsEx.mealCardPayment.totalAmount) / 100D
        For Each other In totalsEx.others
            If other.totalAmount > 0 Then odenen += CDec(other.totalAmount) / 100D
        Next
        Return odenen = value
    End Function
End Module
