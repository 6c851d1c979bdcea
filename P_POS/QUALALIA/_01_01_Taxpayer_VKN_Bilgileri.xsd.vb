' Holds one price adjustment: a fee or discount kind, fixed or percent, with an amount and
' percentage, defaulting to a zero discount.
Imports P_POS
Namespace Global.QUALALIA
Public Class Adjustment
    ''' <summary>
    ''' Backed by SByte, so any added member value must stay within -128 to 127.
    ''' </summary>
    Public Enum AdjustmentType As SByte
        Fee = 0
        PercentFee = 1
        Discount = 2
        PercentDiscount = 3
    End Enum

    Public Type As AdjustmentType = AdjustmentType.Discount
    Public Amount As Decimal = 0D
    Public percentage As Integer = 0

End Class
End Namespace
