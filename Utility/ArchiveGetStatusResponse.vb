''' <summary>
''' Holds a uuid string list; the constructor stores the caller's list reference without copying it.
''' </summary>
Public Class ArchiveGetStatusResponse
    Property uuidList As List(Of String)
    Public Sub New(uuid As List(Of String))
        uuidList = uuid
    End Sub
End Class
