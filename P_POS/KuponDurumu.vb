''' <summary>
''' Pairs a usability flag, Kullanilir, with a warning string, Uyari.
''' </summary>
Public Class KuponDurumu
    Public Kullanilir As Boolean
    Public Uyari As String
End Class
