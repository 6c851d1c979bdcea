''' <summary>
''' Holds one item attached to an order line, listed in NorsatiaPaketUrun.birliktesatilanlar.
''' </summary>
Public Class NorsatiaPaketBirlikteSatilanlar
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
    Public secimgrubu As Long
    Public barkod As String
End Class
