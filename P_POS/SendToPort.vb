Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Sole owner of the COM11 serial port. The port is opened once, in the constructor, and only when
''' Sabitler.Portlar lists COM11; otherwise _comPort stays Nothing and every Send returns False.
''' </summary>
Public Class SendToPort
    Private ReadOnly _comPort As SerialPort
    Private Shared _instance As SendToPort
    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance() As SendToPort
        Get
            ' The lock makes concurrent first calls build one instance, so the port is opened at
            ' most once.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New SendToPort()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()
        If Sabitler.Portlar.Contains("COM11") Then
            Try
                _comPort = New SerialPort()
                _comPort.PortName = "COM11"
                ' Only PortName is set, so baud rate and the other settings are SerialPort's
                ' defaults. If Open fails, the user sees a dialog and the port stays closed, which
                ' Send's IsOpen check turns into False.
                _comPort.Open()
            Catch ex As Exception
                SendMessageNotOpened(ex)
            End Try
        End If
    End Sub

    Private Sub SendMessageNotOpened(ex As Exception)
        Using frm As New BilgilendirFrm
            frm.metinLabel.Text = "COM11 Açılamadı"
            frm.EkAcikalama = ex.Message
            frm.ShowDialog()
        End Using
    End Sub

    Public Function Send(value As String) As Boolean
        Try
            If Not IsNothing(_comPort) AndAlso _comPort.IsOpen Then
                ' Each call blocks the calling thread for 750 ms before writing. WriteLine also
                ' appends SerialPort.NewLine, so the text is followed by CR LF and then that
                ' terminator.
                Thread.Sleep(750)
                _comPort.WriteLine(value + vbCrLf)
                Return True
            End If
        Catch ex As Exception

        End Try

        ' Write errors are swallowed and reported only as False.
        Return False
    End Function
End Class
