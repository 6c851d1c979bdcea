''' <summary>
''' Pairs two string values, stored under the names tr and en.
''' </summary>
Public Class Description
    Public Property tr As String
    Public Property en As String
End Class
