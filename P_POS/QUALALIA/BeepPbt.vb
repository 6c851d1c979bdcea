Imports P_POS
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Namespace Global.QUALALIA
''' <summary>
''' Sounds a handheld device's buzzer through native AsrCore.dll calls, on a background thread so
''' the caller is not held up.
''' </summary>
Public Class BeepPbt
    Implements IDisposable

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' If AsrCore.dll cannot be loaded, the call throws. Work catches that and returns False.
    ''' </summary>
    <DllImport("AsrCore.dll")>
    Public Shared Function AsrLibBuzzer(active As Boolean) As Boolean
    End Function


    <DllImport("AsrCore.dll")>
    Public Shared Function AsrLibDllInit() As Boolean
    End Function


    ''' <summary>
    ''' A BackgroundWorker runs the beep, so the one-second sleep in Work does not block the calling
    ''' thread.
    ''' </summary>
    Public Sub Buzzer()
        Dim bw As New BackgroundWorker()
        AddHandler bw.DoWork, AddressOf Workercalis
        AddHandler bw.RunWorkerCompleted, AddressOf Completed

        bw.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Work(True) beeps for one second and switches off, then Work(False) sends off once more. Any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub Workercalis(sender As Object, e As DoWorkEventArgs)

        Try
            Work(True)
            Work(False)
        Catch ex As Exception
            Return
        End Try

    End Sub

    Private Sub Completed(sender As Object, e As RunWorkerCompletedEventArgs)
        Dim bw As BackgroundWorker = TryCast(sender, BackgroundWorker)
        bw.Dispose()
    End Sub

    ''' <summary>
    ''' Calls AsrLibDllInit on every call. For True, it switches the buzzer on, sleeps 1000 ms,
    ''' switches it off, and returns the result of the off call. For False, it only switches it off.
    ''' It returns False if any call throws.
    ''' </summary>
    Public Shared Function Work(active As Boolean) As Boolean

        Dim result As Boolean
        Const asrcorelib As String = "AsrCore.dll"

        Try

            Dim init As Boolean = AsrLibDllInit()

            If active Then
                result = AsrLibBuzzer(active)
                Threading.Thread.Sleep(1000)
                result = AsrLibBuzzer(Not active)
            Else
                result = AsrLibBuzzer(active)
            End If

        Catch ex As Exception
            Return False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Only sets _disposed, and later calls return at once.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        'disposing true olunca içerdeki tüm Disposable objelerin dispose yapılmalı

        If _disposed Then Return
        If disposing Then
            'burada managed objelerin Dispose'ları çağrılmalı
        End If

        'burada unmanaged objeler release edilmeli

        _disposed = True
    End Sub
End Class
End Namespace
