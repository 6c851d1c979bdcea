''' <summary>
''' Field-only holder: index, name, decimal price, selection group and barcode.
''' </summary>
Public Class NorsatiaPaketBirlikteSatilanlar
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
    Public secimgrubu As Long
    Public barkod As String
End Class
