''' <summary>
''' Process-wide singleton, created lazily under a lock, that passes a StatusList to GetStatus on
''' the IEfatura that FactoryEFatura returns, but only while InternetConnection reports a
''' connection.
''' </summary>
Public Class CheckStatusAsync

    Private Sub New()
    End Sub

    Private Shared _instance As CheckStatusAsync
    Private Shared ReadOnly [Lock] As New Object

    Public Shared ReadOnly Property GetInstance As CheckStatusAsync
        Get

            SyncLock [Lock]
                If IsNothing(CheckStatusAsync._instance) Then
                    CheckStatusAsync._instance = New CheckStatusAsync
                End If

                Return CheckStatusAsync._instance
            End SyncLock

        End Get
    End Property



    Public Sub Check(ByVal request As StatusList)
        ' Any exception from the factory or GetStatus is swallowed, and GetStatus's return value
        ' is ignored, so callers get no result back.
        Try
            If InternetConnection.GetInstance.IsConnededNet() Then
                Dim instance = New FactoryEFatura().Instance
                If Not IsNothing(instance) Then
                    instance.GetStatus(request)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
