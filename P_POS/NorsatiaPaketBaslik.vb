''' <summary>
''' Plain data holder whose string fields start as String.Empty instead of Nothing, and whose
''' Urunler list is created with each instance so NorsatiaPaketUrun items can be added at once.
''' </summary>
Public Class NorsatiaPaketBaslik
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
    Public Urunler As New List(Of NorsatiaPaketUrun)
End Class
