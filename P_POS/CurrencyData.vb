Imports Newtonsoft.Json
''' <summary>
''' Holds one currency's shift totals as Newtonsoft.Json fills them in. Each JsonProperty string
''' must match the incoming camelCase key exactly, so a property can be renamed freely but the
''' attribute text cannot. Keys absent from the JSON leave counts and sums at zero and the lists at
''' Nothing.
''' </summary>
Public Class CurrencyData

    <JsonProperty("currency")>
    Public Property CurrencyCode As String

    ''' <summary>
    ''' From here on, each operation group has the same shape: a receipt count, a total, and sums by
    ''' payment type (cash, cashless, prepayment, credit, bonus). Deposit and withdraw are the
    ''' exceptions, with only a count and a sum.
    ''' </summary>
    <JsonProperty("saleCount")>
    Public Property SaleCount As Integer

    <JsonProperty("saleSum")>
    Public Property SaleSum As Decimal
    <JsonProperty("saleCashSum")>
    Public Property SaleCashSum As Decimal

    <JsonProperty("saleCashlessSum")>
    Public Property SaleCashlessSum As Decimal

    <JsonProperty("salePrepaymentSum")>
    Public Property SalePrepaymentSum As Decimal

    <JsonProperty("saleCreditSum")>
    Public Property SaleCreditSum As Decimal

    <JsonProperty("saleBonusSum")>
    Public Property SaleBonusSum As Decimal

    ''' <summary>
    ''' This is Nothing when the key is missing or null in the JSON, so code that loops over any of
    ''' the VAT lists has to check it first.
    ''' </summary>
    <JsonProperty("saleVatAmounts")>
    Public Property SaleVatAmounts As List(Of VatAmount)

    ''' <summary>
    ''' Deposits carry no split by payment type. Dovriye adds DepositSum whole, as cash.
    ''' </summary>
    <JsonProperty("depositCount")>
    Public Property DepositCount As Integer

    <JsonProperty("depositSum")>
    Public Property DepositSum As Decimal

    <JsonProperty("withdrawCount")>
    Public Property WithdrawCount As Integer

    <JsonProperty("withdrawSum")>
    Public Property WithdrawSum As Decimal

    ''' <summary>
    ''' Among the money-back fields, only MoneyBackCashSum is read inside this class, where Dovriye
    ''' subtracts it.
    ''' </summary>
    <JsonProperty("moneyBackCount")>
    Public Property MoneyBackCount As Integer

    <JsonProperty("moneyBackSum")>
    Public Property MoneyBackSum As Decimal
    <JsonProperty("moneyBackCashSum")>
    Public Property MoneyBackCashSum As Decimal

    <JsonProperty("moneyBackCashlessSum")>
    Public Property MoneyBackCashlessSum As Decimal

    <JsonProperty("moneyBackPrepaymentSum")>
    Public Property MoneyBackPrepaymentSum As Decimal

    <JsonProperty("moneyBackCreditSum")>
    Public Property MoneyBackCreditSum As Decimal

    <JsonProperty("moneyBackBonusSum")>
    Public Property MoneyBackBonusSum As Decimal

    <JsonProperty("moneyBackVatAmounts")>
    Public Property MoneyBackVatAmounts As List(Of VatAmount)

    ''' <summary>
    ''' Dovriye subtracts RollbackCashSum, the same way as money back.
    ''' </summary>
    <JsonProperty("rollbackCount")>
    Public Property RollbackCount As Integer

    <JsonProperty("rollbackSum")>
    Public Property RollbackSum As Decimal
    <JsonProperty("rollbackCashSum")>
    Public Property RollbackCashSum As Decimal

    <JsonProperty("rollbackCashlessSum")>
    Public Property RollbackCashlessSum As Decimal

    <JsonProperty("rollbackPrepaymentSum")>
    Public Property RollbackPrepaymentSum As Decimal

    <JsonProperty("rollbackCreditSum")>
    Public Property RollbackCreditSum As Decimal

    <JsonProperty("rollbackBonusSum")>
    Public Property RollbackBonusSum As Decimal

    <JsonProperty("rollbackVatAmounts")>
    Public Property RollbackVatAmounts As List(Of VatAmount)

    ''' <summary>
    ''' Dovriye adds CorrectionCashSum, so its sign in the JSON decides whether a correction raises
    ''' or lowers the result.
    ''' </summary>
    <JsonProperty("correctionCount")>
    Public Property CorrectionCount As Integer

    <JsonProperty("correctionSum")>
    Public Property CorrectionSum As Decimal
    <JsonProperty("correctionCashSum")>
    Public Property CorrectionCashSum As Decimal

    <JsonProperty("correctionCashlessSum")>
    Public Property CorrectionCashlessSum As Decimal

    <JsonProperty("correctionPrepaymentSum")>
    Public Property CorrectionPrepaymentSum As Decimal

    <JsonProperty("correctionCreditSum")>
    Public Property CorrectionCreditSum As Decimal

    <JsonProperty("correctionBonusSum")>
    Public Property CorrectionBonusSum As Decimal

    <JsonProperty("correctionVatAmounts")>
    Public Property CorrectionVatAmounts As List(Of VatAmount)

    <JsonProperty("prepayCount")>
    Public Property PrepayCount As Integer

    <JsonProperty("prepaySum")>
    Public Property PrepaySum As Decimal
    <JsonProperty("prepayCashSum")>
    Public Property PrepayCashSum As Decimal

    <JsonProperty("prepayCashlessSum")>
    Public Property PrepayCashlessSum As Decimal

    <JsonProperty("prepayPrepaymentSum")>
    Public Property PrepayPrepaymentSum As Decimal

    <JsonProperty("prepayCreditSum")>
    Public Property PrepayCreditSum As Decimal

    <JsonProperty("prepayBonusSum")>
    Public Property PrepayBonusSum As Decimal

    <JsonProperty("prepayVatAmounts")>
    Public Property PrepayVatAmounts As List(Of VatAmount)

    <JsonProperty("creditpayCount")>
    Public Property CreditpayCount As Integer

    <JsonProperty("creditpaySum")>
    Public Property CreditpaySum As Decimal
    <JsonProperty("creditpayCashSum")>
    Public Property CreditpayCashSum As Decimal

    <JsonProperty("creditpayCashlessSum")>
    Public Property CreditpayCashlessSum As Decimal

    <JsonProperty("creditpayPrepaymentSum")>
    Public Property CreditpayPrepaymentSum As Decimal

    <JsonProperty("creditpayCreditSum")>
    Public Property CreditpayCreditSum As Decimal

    <JsonProperty("creditpayBonusSum")>
    Public Property CreditpayBonusSum As Decimal

    ''' <summary>
    ''' Unlike the other VAT lists, this one is read into VatAmountX, which is defined below with
    ''' only vatSum and vatPercent.
    ''' </summary>
    <JsonProperty("creditpayVatAmounts")>
    Public Property CreditpayVatAmounts As List(Of VatAmountX)

    ''' <summary>
    ''' Combines only the cash sums: sale, prepay, creditpay and correction are added, money back
    ''' and rollback are subtracted, then deposits minus withdrawals are added. Cashless,
    ''' prepayment, credit and bonus sums never affect it. For example, sale cash 500, money back
    ''' 40, rollback 10, correction 5, prepay 20, creditpay 15, deposit 100 and withdraw 30 gives
    ''' 500-40-10+5+20+15+70 = 560. The arithmetic is Decimal with no rounding, and the result goes
    ''' negative when outflows exceed inflows.
    ''' </summary>
    Public Function Dovriye() As Decimal

        Return SaleCashSum - MoneyBackCashSum - RollbackCashSum + CorrectionCashSum + PrepayCashSum + CreditpayCashSum + (DepositSum - WithdrawSum)

    End Function


End Class

''' <summary>
''' Holds a VAT pair keyed vatSum and vatPercent, both Decimal. The percent is stored exactly as
''' sent, with no conversion to a fraction.
''' </summary>
Public Class VatAmountX

    <JsonProperty("vatSum")>
    Public Property VatSum As Decimal

    <JsonProperty("vatPercent")>
    Public Property VatPercent As Decimal

End Class
