Public Class Log

    Private Shared _instance As Log
    Private Shared ReadOnly Lock As New Object

    Public Shared ReadOnly Property GetInstance As Log
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New Log
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()

    End Sub
    ''' <summary>
    ''' Ref hatayı alırsınız Log devreye girer...
    ''' </summary>
    Public Function Log(ByRef hatan As String, Optional nerden As String = "") As Boolean
        ' Any exception raised while logging is swallowed, and the method always returns False.
        Try
            LogFile.GetInstance.Log(hatan, nerden)
            ' The login is cleared when the lowercased message contains "token" or "expired".
            If (hatan.ToLower.Contains("token") OrElse hatan.ToLower.Contains("expired")) AndAlso Not IsNothing(GetirLogin.GetInstance.Login) Then GetirLogin.GetInstance.Login = Nothing
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes the message to the log file, like Log.
    ''' </summary>
    Public Function cv(ByVal hatan As String, Optional nerden As String = "") As Boolean
        Return Log(hatan, nerden)
    End Function

End Class
