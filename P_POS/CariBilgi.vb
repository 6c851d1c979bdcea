''' <summary>
''' Holds an Id, an Adres number and an Ad string, with zero and empty defaults.
''' </summary>
Public Class CariBilgi
    Public Id As Int64 = 0
    Public Adres As Int64 = 0
    Public Ad As String = String.Empty
End Class
