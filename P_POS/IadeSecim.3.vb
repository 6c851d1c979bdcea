''' <summary>
''' Carries a barcode, price and quantity as plain public fields, with no behaviour of its own.
''' </summary>
Public Class IadeSecim
    Public Barkod As String
    Public Fiyat As Decimal
    Public Miktar As Decimal
End Class
