''' <summary>
''' Item sold together with a basket line, filled by Newtonsoft from the basket reply through its
''' public fields.
''' </summary>
Public Class NorsatiaPaketBirlikteSatilanlar
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
    Public secimgrubu As Long
    Public barkod As String
End Class
''' <summary>
''' One approved basket as deserialized from the get_approve_basket reply. Text fields start empty
''' and Urunler starts as an empty list, so they are not Nothing when the JSON omits those keys.
''' </summary>
Public Class NorsatiaPaketInfo
    Public id As Integer
    Public musteri_id As Integer
    Public musteri_ad As String = String.Empty
    Public durum As Integer
    Public Notu As String = String.Empty
    Public adres As String = String.Empty
    Public adres_tarifi As String = String.Empty
    Public telefon As String = String.Empty
    Public ilce As Long
    Public ilce_il_ad As String = String.Empty
    Public tarih As String = String.Empty
    Public masa_id As Long
    Public Urunler As New List(Of NorsatiaPaketUrun)

    ''' <summary>
    ''' Joins address, directions and district with single spaces. Empty parts still keep their
    ''' separators, for example "A", "" and "B" give "A  B" with two spaces.
    ''' </summary>
    Public Function GetAdress() As String
        Return adres + " " + adres_tarifi + " " + ilce_il_ad
    End Function
End Class
''' <summary>
''' Basket line whose notes and companion items start as empty lists and are filled from nested JSON
''' arrays.
''' </summary>
Public Class NorsatiaPaketUrun
    Public id As Integer
    Public baslik_id As Integer
    Public ad As String = String.Empty
    Public barkod As String = String.Empty
    Public miktar As Decimal
    Public fiyat As Decimal
    ''' <summary>
    ''' The discount is held as text, not as a number.
    ''' </summary>
    Public iskonto As String
    Public notlar As New List(Of NorsatiaPaketUrunNotlari)
    Public birliktesatilanlar As New List(Of NorsatiaPaketBirlikteSatilanlar)

End Class
''' <summary>
''' Note attached to a line, carrying its own price.
''' </summary>
Public Class NorsatiaPaketUrunNotlari
    Public IND As Long
    Public ad As String
    Public fiyat As Decimal
End Class
