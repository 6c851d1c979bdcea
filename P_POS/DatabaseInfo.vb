''' <summary>
''' Pairs a database name with the connection string used to open it.
''' </summary>
Public Class DatabaseInfo
    Public Name As String
    Public ConStr As String
End Class
