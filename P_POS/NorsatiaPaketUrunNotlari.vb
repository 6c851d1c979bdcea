''' <summary>
''' One entry in NorsatiaPaketUrun.notlar, filled by name from the order JSON.
''' </summary>
Public Class NorsatiaPaketUrunNotlari
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
End Class
