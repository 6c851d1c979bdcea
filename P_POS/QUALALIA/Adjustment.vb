' Holds one fee or discount, given as an amount or a percentage, and defaults to a zero Discount.
Imports P_POS
Namespace Global.QUALALIA
Public Class Adjustment
    Public Enum AdjustmentType As SByte
        Fee
        PercentFee
        Discount
        PercentDiscount
    End Enum

    Public Type As AdjustmentType = AdjustmentType.Discount
    Public Amount As Decimal = 0D
    Public percentage As Integer = 0
End Class
End Namespace
