''' <summary>
''' Plain data holder: a string, a long starting at 0, and an Int32.
''' </summary>
Public Class AdId

    Public Ad As String
    Public Id As Long = 0
    Public Aq As Int32
End Class
