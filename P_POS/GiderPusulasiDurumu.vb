''' <summary>
''' Negative codes kept apart from integrator status codes. The private constructor leaves only the
''' constants usable.
''' </summary>
Public NotInheritable Class GiderPusulasiHataKodlari
    Public Const Hata As Integer = -1
    Public Const SonucBilinmiyor As Integer = -2
    Private Sub New()
    End Sub
End Class
Public Class GiderPusulasiKodSonucu
    Public Property Basarili As Boolean
    Public Property HataMesaji As String = String.Empty
    Public Property SaglayiciAdi As String = String.Empty
    Public Property SaglayiciVkn As String = String.Empty
End Class

''' <summary>
''' A new instance reads as unresolved: unknown status, code Hata (-1) and empty strings until
''' filled.
''' </summary>
Public Class GiderPusulasiDurum
    Public Property Durum As GiderPusulasiDurumKodu = GiderPusulasiDurumKodu.Bilinmiyor
    Public Property EntegratorDurumKodu As Integer = GiderPusulasiHataKodlari.Hata
    Public Property BelgeNo As String = String.Empty
    Public Property HataMesaji As String = String.Empty
End Class
