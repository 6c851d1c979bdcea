''' <summary>
''' Field-only holder with an index, a name and a decimal price.
''' </summary>
Public Class NorsatiaPaketUrunNotlari
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
End Class
