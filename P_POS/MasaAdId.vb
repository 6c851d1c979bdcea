''' <summary>
''' Plain holder of a Long Id and an Ad string, with no logic.
''' </summary>
Public Class MasaAdId
    Public Id As Long
    Public Ad As String
End Class
