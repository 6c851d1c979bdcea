''' <summary>
''' Writes each message through LogFile's single instance and, when the text mentions a token or
''' expiry, clears GetirLogin's current login; one shared instance is created lazily.
''' </summary>
Public Class GetirLog

#Region "Singleton"
    Private Shared _instance As GetirLog
    Private Shared ReadOnly Lock As Object = New Object

    Public Shared ReadOnly Property GetInstance As GetirLog
        Get
            ' The lock ensures that simultaneous first calls create only one instance.
            SyncLock Lock
                If IsNothing(_instance) Then  'I'm not sure that I really need this, but just write it
                    _instance = New GetirLog
                End If
                Return _instance
            End SyncLock
        End Get
    End Property

    Private Sub New()
    End Sub
#End Region

    Public Function Log(ByRef hatan As String, Optional nerden As String = "") As Boolean

        Try
            Call LogFile.GetInstance.Log(hatan, nerden)
            ' The match ignores case, so "Token Expired" and "refresh token" both clear the login.
            If hatan.ToLower.Contains("token") OrElse hatan.ToLower.Contains("expired") Then
                'token veya expired falanda oturumu kapat
                If Not IsNothing(GetirLogin.GetInstance.Login) Then
                    GetirLogin.GetInstance.Login = Nothing
                End If
            End If

        Catch ex As Exception
        End Try
        ' Returns False on every path, and any exception from logging or clearing the login is
        ' ignored.
        Return False
    End Function

End Class
