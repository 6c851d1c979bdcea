''' <summary>
''' Holds an Id, an Adres number and an Ad, defaulting to zero or empty.
''' </summary>
Public Class CariBilgi
    Public Id As Long = 0
    Public Adres As Long = 0
    Public Ad As String = String.Empty
End Class
