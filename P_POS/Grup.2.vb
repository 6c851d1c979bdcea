''' <summary>
''' Data holder for one group row, filled from the ID, AD, SIRA and RENK columns.
''' </summary>
Public Class Grup
    Public Id As Long
    Public Ad As String
    Public Sira As Integer
    Public Renk As String
End Class
