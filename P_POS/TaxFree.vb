Imports System.IO

Public Class TaxFree
    Private Shared _instance As TaxFree
    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance() As TaxFree
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New TaxFree()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Looks for TaxFree.exe inside the TaxFree folder under the application's startup path.
    ''' </summary>
    Public Shared Function ExistsExe() As Boolean
        Return System.IO.File.Exists(System.IO.Path.Combine(Application.StartupPath, "TaxFree", "TaxFree.exe"))
    End Function

    Private Sub New()
    End Sub

    Public Sub TaxfreeCalistir(id As Long)
        If ExistsExe() Then
            ' Only the first running process named TaxFree, if any, is killed before the new one
            ' starts.
            Dim localProcesses As Process() = Process.GetProcessesByName("TaxFree")
            For Each proc As Process In localProcesses
                proc.Kill()
                Exit For
            Next
            ' Disposing the Process object after Start only releases its handle; the launched
            ' program keeps running, and its redirected streams are not read here.
            Using p As New Process
                p.StartInfo.UseShellExecute = False
                ' The file actually launched is TaxFree.exe inside a TaxFree folder under the
                ' application's startup path.
                p.StartInfo.FileName = System.IO.Path.Combine(Application.StartupPath, "TaxFree", "TaxFree.exe")
                ' The program receives the server connection string and the id joined by a tilde,
                ' as a single argument string.
                p.StartInfo.Arguments = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString & "~" & id
                p.StartInfo.CreateNoWindow = True
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardError = True
                p.StartInfo.RedirectStandardInput = True
                p.StartInfo.RedirectStandardOutput = True
                p.Start()
            End Using
        Else
            ' When the file is missing, an error message is shown instead and nothing is launched.
            Sabitler.Msg.ShowMessage(
                Mesajci.MesajTuru.HATA,
                "FileNotFound", "TaxFree",
                False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If

    End Sub
End Class
