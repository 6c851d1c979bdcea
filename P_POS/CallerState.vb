''' <summary>
''' Keeps one shared instance that stores the last id passed to SetState and raises PosEkraniChanged
''' with that id. GetInstance creates the instance inside a SyncLock, so concurrent first calls
''' receive the same object.
''' </summary>
Public Class CallerState

    Public Delegate Sub PosEkraniChangedEventHandler(ByVal id As Long)

    Public Event PosEkraniChanged As PosEkraniChangedEventHandler
    Public PosEkraniChangedId As Long
    Private Shared _instance As CallerState
    Private Shared ReadOnly [Lock] As Object = New Object()
    Public Shared ReadOnly Property GetInstance() As CallerState
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New CallerState()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Public Sub SetState(ByVal id As Long)

        PosEkraniChangedId = id
        RaiseEvent PosEkraniChanged(id)

    End Sub

    Private Sub New()
    End Sub
End Class
