' Drives a buzzer through the native AsrCore library. Buzzer starts a BackgroundWorker whose
' handler calls Work, and Work initializes the library on every call, turns the buzzer on for one
' second and then off. The one-second sleep therefore runs on the worker thread, not on the
' caller's thread. When the worker completes, its Completed handler disposes it.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Public Class BeepPbt
    Implements IDisposable

    <DllImport("AsrCore.dll")> _
    Public Shared Function AsrLibBuzzer(ByVal active As Boolean) As Boolean
    End Function

    <DllImport("AsrCore.dll")> _
    Public Shared Function AsrLibDllInit() As Boolean
    End Function

    Private _disposed As Boolean = False

    Public Sub New()

    End Sub
    Public Sub Buzzer()
        Dim workeralert As New BackgroundWorker
        AddHandler workeralert.DoWork, AddressOf Workercalis
        AddHandler workeralert.RunWorkerCompleted, AddressOf Completed
        workeralert.RunWorkerAsync()
    End Sub
    Private Sub Workercalis(sender As Object, e As DoWorkEventArgs)
        Try
            Work(True)
            Work(false)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Completed(sender As Object, e As RunWorkerCompletedEventArgs)
        ' Disposing through sender releases the worker created in Buzzer, which keeps no other
        ' reference to it.
        CType(sender, BackgroundWorker).Dispose()
    End Sub
    Public Shared Function Work(ByVal active As Boolean) As Boolean
        Dim result As Boolean
        ' Any exception, such as AsrCore.dll failing to load, is caught here and returned as
        ' False.
        Try
            AsrLibDllInit()
            If active Then
                result = AsrLibBuzzer(active)
                System.Threading.Thread.Sleep(1000)
                result = AsrLibBuzzer(Not active)
            Else
                result = AsrLibBuzzer(active)
            End If

        Catch ex As Exception
            Return False
        End Try
        Return result
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
