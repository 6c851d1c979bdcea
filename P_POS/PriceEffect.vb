''' <summary>
''' Pairs an integer type code with a decimal rate; no logic.
''' </summary>
Public Class PriceEffect
    Public Property Type As Integer
    Public Property Rate As Decimal
End Class
