''' <summary>
''' Pairs of POS_GECICI ids and document UIDs for one status query. CheckList gives the UIDs in the
''' order they were added.
''' </summary>
Public Class StatusList
    Public Class Status
        Public PosGecici As Long
        Public Uid As String
    End Class
    Public ReadOnly Values As New List(Of Status)
    Public ReadOnly Property CheckList As List(Of String)
        Get
            Return Values.Select(Function(item) item.Uid).ToList()
        End Get
    End Property

    Public Sub Add(pos As Long, uid As String)
        Values.Add(New Status With {.PosGecici = pos, .Uid = uid})
    End Sub

    Public Sub AddRange(value As List(Of Status))
        Values.AddRange(value)
    End Sub

    ''' <summary>
    ''' Uses an ordinal, case-sensitive match and returns the first matching id. It returns -1 when
    ''' no UID matches.
    ''' </summary>
    Public Function GetPosGecici(value As String) As Long
        For Each item As Status In Values
            If item.Uid.Equals(value) Then
                Return item.PosGecici
            End If
        Next
        Return -1
    End Function
End Class
