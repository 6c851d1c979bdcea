' Reads the getir appSetting once, when the shared instance is first created, and exposes it as
' LoginInfo. Tanimli tells GetirLogin.Init whether the configuration was readable.
Imports System.Configuration
Public Class GetirLoginModel
    Public LoginInfo As GetirLooginInfo
    Public Tanimli As Boolean = True
    Private Shared _instance As GetirLoginModel
    Private Shared ReadOnly Lock As New Object
    Private Sub New()
        Try
            ' A missing getir setting makes ToString throw on Nothing, and the Catch turns that
            ' into Tanimli = False.
            Dim key = ConfigurationManager.AppSettings("getir").ToString
            If key.NotEmpty Then
                LoginInfo = New GetirLooginInfo
                LoginInfo.restaurantSecretKey = key
            End If
        Catch ex As Exception
            LoginInfo = Nothing
            Tanimli = False
        End Try
    End Sub

    Public Shared ReadOnly Property GetInstance As GetirLoginModel
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New GetirLoginModel
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
End Class
