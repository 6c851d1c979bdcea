''' <summary>
''' Id, name and amount record; the barcode form lists these.
''' </summary>
Public Class IdAdTutarDto
    Public Id As Long
    Public Ad As String
    Public Tutar As Decimal
End Class
