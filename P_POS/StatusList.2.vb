''' <summary>
''' Collects pairs of a PosGecici row id and a UUID for status queries. Values keeps the pairs in
''' insertion order. CheckList gives the UUIDs in that order. GetPosGecici scans the pairs in order
''' and returns the row id of the first pair with an equal UUID, or -1 when none matches.
''' </summary>
Public Class StatusList
    Public Class Status
        Public PosGecici As Long
        Public Uid As String

    End Class

    Public ReadOnly Values As List(Of Status)

    Public Sub New()
        Me.Values = New List(Of Status)
    End Sub

    Public ReadOnly Property CheckList As List(Of String)
        Get
            Return Me.Values.Select(Function(item) item.Uid).ToList
        End Get
    End Property

    Public Sub Add(pos As Long, uid As String)
        Me.Values.Add(New Status With {
                .PosGecici = pos,
                .Uid = uid
            })
    End Sub
    Public Sub AddRange(value As List(Of Status))
        Me.Values.AddRange(value)
    End Sub

    Public Function GetPosGecici(value As String) As Long
        For Each item In Me.Values
            If item.Uid.Equals(value) Then Return item.PosGecici
        Next
        Return -1
    End Function

End Class
