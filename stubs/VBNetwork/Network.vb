' Stand-in for Microsoft.VisualBasic.Devices.Network.DownloadFile(address, destinationFileName, userName, password,
' showUI, connectionTimeout, overwrite): Mono's own throws NullReferenceException when showUI is True (its progress
' window never builds its label). This one downloads the file itself with the request timeout given, into a temporary
' file that becomes the destination only when complete; with showUI a small window shows its progress, and closing that
' window cancels the download (OperationCanceledException), as the real window's Cancel does. Every other member
' (IsAvailable, Ping ...) is Mono's.
Imports System.IO
Imports System.Net
Imports System.Windows.Forms

Public Class Network
    Inherits Microsoft.VisualBasic.Devices.Network

    Public Overloads Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String,
                                      showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
        If File.Exists(destinationFileName) AndAlso Not overwrite Then
            Throw New IOException("The destination file already exists: " & destinationFileName)
        End If
        Dim istek = WebRequest.Create(address)
        istek.Timeout = connectionTimeout
        If userName <> "" Then istek.Credentials = New NetworkCredential(userName, password)

        Dim pencere As Form = Nothing, cubuk As New ProgressBar With {.Dock = DockStyle.Bottom}, iptal As Boolean
        If showUI Then
            pencere = New Form With {.Text = "Downloading", .Width = 460, .Height = 120, .FormBorderStyle = FormBorderStyle.FixedDialog,
                                     .StartPosition = FormStartPosition.CenterScreen, .MaximizeBox = False, .MinimizeBox = False}
            pencere.Controls.Add(New Label With {.Text = address & vbCrLf & destinationFileName, .Dock = DockStyle.Fill})
            pencere.Controls.Add(cubuk)
            AddHandler pencere.FormClosing, Sub() iptal = True
            pencere.Show()
            Application.DoEvents()
        End If
        Dim gecici = Path.GetTempFileName()
        Try
            Using yanit = istek.GetResponse(), kaynak = yanit.GetResponseStream(), hedef = File.Create(gecici)
                Dim toplam = yanit.ContentLength, okunan As Long, tampon(8191) As Byte
                Do
                    Dim n = kaynak.Read(tampon, 0, tampon.Length)
                    If n = 0 Then Exit Do
                    hedef.Write(tampon, 0, n)
                    okunan += n
                    If pencere IsNot Nothing Then
                        If toplam > 0 Then cubuk.Value = CInt(Math.Min(100, okunan * 100 \ toplam))
                        Application.DoEvents()
                        If iptal Then Throw New OperationCanceledException()
                    End If
                Loop
            End Using
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(destinationFileName)))
            File.Copy(gecici, destinationFileName, True)
        Finally
            File.Delete(gecici)
            If pencere IsNot Nothing Then pencere.Dispose()
        End Try
    End Sub
End Class
