''' <summary>
''' Return selection record holding a barcode, a price and a quantity.
''' </summary>
Public Class IadeSecim
    Public Barkod As String
    Public Fiyat As Decimal
    Public Miktar As Decimal
End Class
