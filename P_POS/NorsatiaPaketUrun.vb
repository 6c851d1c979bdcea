''' <summary>
''' One order line inside NorsatiaPaketInfo.Urunler, filled from the same JSON reply. Its two lists
''' start empty rather than Nothing.
''' </summary>
Public Class NorsatiaPaketUrun
    Public id As Integer
    Public baslik_id As Integer
    Public ad As String = String.Empty
    Public barkod As String = String.Empty
    Public miktar As Decimal
    Public fiyat As Decimal
    Public iskonto As String
    Public notlar As New List(Of NorsatiaPaketUrunNotlari)
    Public birliktesatilanlar As New List(Of NorsatiaPaketBirlikteSatilanlar)
End Class
