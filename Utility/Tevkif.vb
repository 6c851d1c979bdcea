''' <summary>
''' Plain data holder with no constructor logic or checks.
''' </summary>
Public Class Tevkif
    Public KdvTutar As Decimal
    Public TevkifTutar As Decimal
    Public Ad As String
    Public Kod As String
    Public Oran As Integer
End Class
