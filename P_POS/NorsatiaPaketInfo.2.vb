''' <summary>
''' Receives the order returned by NorsatiaPaketSync.PaketKotrol, with fields filled by name from
''' the JSON reply and its lines in Urunler. GetAdress joins three parts with single spaces, so an
''' empty adres_tarifi still leaves two spaces between adres and ilce_il_ad.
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
    Public Function GetAdress() As String
        Return adres & " " & adres_tarifi & " " & ilce_il_ad
    End Function
End Class
