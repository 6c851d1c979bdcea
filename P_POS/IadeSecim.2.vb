''' <summary>
''' Holds a barcode, price and quantity as plain public fields.
''' </summary>
Public Class IadeSecim
    Public Barkod As String
    Public Fiyat As Decimal
    Public Miktar As Decimal

    Sub New()
    End Sub

End Class
