' Wraps ZipFile's directory-to-archive and archive-to-directory operations behind a single shared
' instance that is created on first use.
Imports System.IO.Compression

Public Class ZipFileManeger
    Private Shared _instance As ZipFileManeger
    Private Shared ReadOnly Lock As New Object

    Public Shared ReadOnly Property GetInstance As ZipFileManeger
        Get
            ' The lock makes concurrent first calls create only one instance.
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New ZipFileManeger
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Being private, the constructor forces callers to use GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Sub CreateFromDirectory(startPath As String, zipPath As String)
        ZipFile.CreateFromDirectory(startPath, zipPath)
    End Sub

    Public Sub ExtractToDirectory(zipPath As String, extractPath As String)
        ZipFile.ExtractToDirectory(zipPath, extractPath)
    End Sub
End Class
