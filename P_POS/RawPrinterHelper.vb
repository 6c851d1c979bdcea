Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

''' <summary>
''' Sends raw bytes (ESC/POS commands, plain text pages) to a printer, one job per
''' OpenPrint ... ClosePrint. The text is collected while the job is open and handed over at
''' ClosePrint: to a port or device file when the name is one (LPT1, COM1, PRN, a path), otherwise
''' to the installed printer of that name through the print spooler's raw queue (lpr -o raw).
''' </summary>
Public Class RawPrinterHelper
    Private _job As MemoryStream
    Private _printerName As String

    ''' <summary>True from a successful OpenPrint until ClosePrint.</summary>
    Public ReadOnly Property PrinterIsOpen As Boolean
        Get
            Return _job IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Opens a job when the name is a port/file or an installed printer; else nothing opens.
    ''' </summary>
    Public Function OpenPrint(printerName As String) As Boolean
        ClosePrint()
        If String.IsNullOrWhiteSpace(printerName) Then Return False
        If Not IsPort(printerName) AndAlso Not IsInstalled(printerName) Then Return False
        _printerName = printerName
        _job = New MemoryStream
        Return True
    End Function

    ''' <summary>Adds the text to the open job (opening one for this printer if none is).</summary>
    Public Function SendStringToPrinter(printerName As String, text As String) As Boolean
        If _job Is Nothing AndAlso Not OpenPrint(printerName) Then Return False
        If String.IsNullOrEmpty(text) Then Return True
        Dim bytes = Kodlama.GetBytes(text)
        _job.Write(bytes, 0, bytes.Length)
        Return True
    End Function

    ''' <summary>Sends the collected job to the printer and closes it.</summary>
    Public Sub ClosePrint()
        If _job Is Nothing Then Exit Sub
        Dim data = _job.ToArray()
        Dim name = _printerName
        _job = Nothing
        _printerName = Nothing
        If data.Length = 0 Then Exit Sub
        If IsPort(name) Then
            Using f As New FileStream(name, FileMode.OpenOrCreate, FileAccess.Write)
                f.Write(data, 0, data.Length)
            End Using
        Else
            Dim psi As New ProcessStartInfo("lpr", "-P """ & name.Replace("""", "") & """ -o raw") With {
                .UseShellExecute = False, .RedirectStandardInput = True, .CreateNoWindow = True}
            Using p = Process.Start(psi)
                p.StandardInput.BaseStream.Write(data, 0, data.Length)
                p.StandardInput.Close()
                p.WaitForExit(30000)
            End Using
        End If
    End Sub

    Private Shared ReadOnly Property Kodlama As Encoding
        Get
            Try
                Return Encoding.GetEncoding(857)
            Catch
                Return Encoding.GetEncoding(28591)
            End Try
        End Get
    End Property

    Private Shared Function IsPort(name As String) As Boolean
        Dim n = name.Trim.TrimEnd(":"c).ToUpperInvariant
        If n = "PRN" OrElse System.Text.RegularExpressions.Regex.IsMatch(n, "^(LPT|COM)\d+$") Then Return True
        Return name.Contains("/") OrElse name.Contains("\") OrElse File.Exists(name)
    End Function

    Private Shared Function IsInstalled(name As String) As Boolean
        Try
            For Each p As String In PrinterSettings.InstalledPrinters
                If String.Equals(p, name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Catch
        End Try
        Return False
    End Function
End Class
