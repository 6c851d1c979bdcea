Imports System.IO.Ports

''' <summary>
''' The screenless scale reader that Pos_ekrani.SetTeraziEkransiz starts (no file of the repository
''' defined it): one shared reader on the scale's serial port (Sabitler.PosTeraziPortu) that raises
''' DataReceived with each reading the scale sends.
''' </summary>
Public Class GetTeraziValue
    Private Shared _instance As GetTeraziValue
    Private ReadOnly _port As SerialPort

    Public Event DataReceived(value As String)

    Private Sub New(portAdi As String)
        _port = New SerialPort(portAdi)
        AddHandler _port.DataReceived, AddressOf PortDataReceived
    End Sub

    ''' <summary>The one reader of the configured port; Nothing when no port is configured.</summary>
    Public Shared Function GetInstance() As GetTeraziValue
        If IsNothing(_instance) AndAlso Not String.IsNullOrWhiteSpace(Sabitler.PosTeraziPortu) Then
            _instance = New GetTeraziValue(Sabitler.PosTeraziPortu.Trim)
        End If
        Return _instance
    End Function

    ''' <summary>Opens the port; a port that cannot be opened is logged and leaves the reader idle.</summary>
    Public Sub Start()
        Try
            If Not _port.IsOpen Then _port.Open()
        Catch ex As Exception
            Sabitler.GetLog(GetType(GetTeraziValue).ToString()).WriteLog(ex.Message)
        End Try
    End Sub

    ''' <summary>Closes the port; Start opens it again.</summary>
    Public Sub Stops()
        Try
            If _port.IsOpen Then _port.Close()
        Catch ex As Exception
            Sabitler.GetLog(GetType(GetTeraziValue).ToString()).WriteLog(ex.Message)
        End Try
    End Sub

    Private Sub PortDataReceived(sender As Object, e As SerialDataReceivedEventArgs)
        Dim okunan As String = _port.ReadExisting().Trim
        If okunan <> "" Then RaiseEvent DataReceived(okunan)
    End Sub
End Class
