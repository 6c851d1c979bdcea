''' <summary>
''' Holds a status string, empty by default, and a string list. Dispose drops the list reference on
''' the first explicit call, and the flag makes later Dispose calls do nothing.
''' </summary>
Public Class ServerdanAlDurum
    Implements IDisposable
    Public Durum As String = String.Empty
    Public FiyatiDegisenler As List(Of String)
    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                If Not IsNothing(FiyatiDegisenler) Then

                    FiyatiDegisenler = Nothing
                End If

            End If
            _disposed = True
        End If
    End Sub
End Class
