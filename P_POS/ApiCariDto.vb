''' <summary>
''' Strings start empty and amounts start at zero, so an unfilled instance has no Nothing fields.
''' </summary>
Public Class ApiCariDto
    Public Property UyeNo As String = String.Empty
    Public Property Adi As String = String.Empty
    Public Property Indirim As Decimal = Decimal.Zero
    Public Property AidatBorcu As Decimal = Decimal.Zero
End Class
