Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.IO
Imports System.Configuration

''' <summary>
''' A form that updates installed programs from an update address. It points ConfigurationManager at
''' Erp12.exe.config or P_POS.exe.config and lists that file's connection strings. For the chosen
''' database, or for every listed one, it runs a downloaded SQL script batch by batch, then
''' downloads an archive and extracts it with WinRAR into the startup folder. HST, filled on load
''' and on each program switch, maps each connection name to its server machine name. ANA_MAKINAMI,
''' set when the selection changes, records whether that server is this computer, and together with
''' AZURE it decides whether the script runs. ResetConfiguration must run before BindConfiguration,
''' or the cached configuration would still be read.
''' </summary>
Public Class Gunceleme
    ''' <summary>
    ''' True only when the selected connection's server part equals this computer's name; a name
    ''' typed by hand that is not in HST leaves it False.
    ''' </summary>
    Dim ANA_MAKINAMI As Boolean = False
    ''' <summary>
    ''' Connection name to the machine part of its Data Source; it is cleared before each refill
    ''' because Hashtable.Add throws on a key that already exists.
    ''' </summary>
    Dim HST As New Hashtable
    Private Sub Gunceleme_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The cached configuration is dropped first, so the ConnectionStrings read below comes
            ' from the newly bound file and not from this program's own config.
            ResetConfiguration()
            BindConfiguration("Erp12.exe.config")

            ' Both update methods download the script only when no script.txt is present, so a
            ' leftover file would otherwise be run instead of a fresh download.
            If File.Exists(Application.StartupPath & "/script.txt") = True Then
                File.Delete(Application.StartupPath & "/script.txt")
            End If

            For Each connStrElem As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                ' LocalSqlServer usually comes from machine.config rather than the program's own
                ' file, so it is left out of the list.
                If connStrElem.Name <> "LocalSqlServer" Then
                    DATA.Properties.Items.Add(connStrElem.Name)
                    Dim connectionString As String = connStrElem.ToString
                    Dim sb As New SqlClient.SqlConnectionStringBuilder(connectionString)
                    ' Appending "\" guarantees at least two parts: "SRV01\SQLEXPRESS\" gives
                    ' "SRV01", and "SRV01\" gives "SRV01" and "", so mkn(0) always exists.
                    Dim mkn = Split(sb.DataSource & "\", "\")
                    HST.Add(connStrElem.Name, mkn(0))
                End If
            Next
        Catch exc As Exception
            MsgBox(exc.Source)
        End Try
    End Sub
    Public Shared Sub BindConfiguration(ByVal KIM As String)
        ' Only the file name changes: for a current config at C:\App\Gunceleme.exe.config and KIM
        ' "Erp12.exe.config", the new path is C:\App\Erp12.exe.config.
        Dim dosyayolu As String = System.IO.Path.GetDirectoryName(AppDomain.CurrentDomain.GetData("APP_CONFIG_FILE").ToString)
        AppDomain.CurrentDomain.SetData("APP_CONFIG_FILE", Path.Combine(dosyayolu, KIM))
        ' Mono reads the file named in the domain's own setup, not APP_CONFIG_FILE.
        Dim monoKurulum = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If monoKurulum IsNot Nothing Then CType(monoKurulum.GetValue(AppDomain.CurrentDomain), AppDomainSetup).ConfigurationFile = Path.Combine(dosyayolu, KIM)
    End Sub
    ''' <summary>
    ''' Clears ConfigurationManager's private cached state by reflection, so its next access
    ''' initializes again from whatever APP_CONFIG_FILE then names.
    ''' </summary>
    Private Shared Sub ResetConfiguration()
        ' Mono has none of the fields below: its configuration system is "configSystem", and a new one reads the file again.
        Dim monoSistem = GetType(System.Configuration.ConfigurationManager).GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If monoSistem IsNot Nothing Then
            monoSistem.SetValue(Nothing, Activator.CreateInstance(monoSistem.GetValue(Nothing).GetType(), True))
            Return
        End If
        ' With the init state set back to 0 and the config system set to Nothing, the next
        ' ConfigurationManager call builds a new one; a missing field throws here and the caller's
        ' Catch handles it.
        GetType(System.Configuration.ConfigurationManager).GetField("s_initState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, 0)
        GetType(System.Configuration.ConfigurationManager).GetField("s_configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        ' ClientConfigPaths holds the resolved config file paths; clearing its current instance
        ' makes them recomputed from the new APP_CONFIG_FILE. First throws if the type is not
        ' found.
        GetType(System.Configuration.ConfigurationManager).Assembly.GetTypes().Where(Function(x) x.FullName = "System.Configuration.ClientConfigPaths").First().GetField("s_current", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Both update buttons are enabled only while a non-blank name is selected.
    ''' </summary>
    Private Sub DATA_EditValueChanged(sender As Object, e As EventArgs) Handles DATA.EditValueChanged
        If DATA.Text.Trim <> "" Then
            If HST.Item(DATA.Text) = SystemInformation.ComputerName Then
                ANA_MAKINAMI = True
            Else
                ANA_MAKINAMI = False
            End If
            GNC.Enabled = True
            GNCOLD.Enabled = True
        Else
            GNC.Enabled = False
            GNCOLD.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same flow as DATA_GUNCELLE, but the script and archive come from the "old/" folder of the
    ''' update address. In a 64-bit process, extracted "-64" executables then replace Erp12.exe and
    ''' P_POS.exe.
    ''' </summary>
    Sub DATA_GUNCELLE_OLD()

        ' Offline, nothing is killed or changed.
        If internet_baglantisi_varmi() = True Then
            Dim durum = True
            Dim KORUMA = True
            ' Every running Erp12 and P_POS process is ended before any file is replaced.
            program_kapat("Erp12")
            program_kapat("P_POS")
            ' The script runs only when the selected server is this machine or AZURE is ticked;
            ' otherwise only the files are updated.
            If ANA_MAKINAMI = True Or AZURE.Checked = True Then
                If IO.File.Exists(Application.StartupPath & "/script.txt") = False Then
                    Try
                        ' Arguments are user name, password, show progress UI, a 500 ms connection
                        ' timeout, and overwrite.
                        My.Computer.Network.DownloadFile(My.Settings.GuncellemeAdresi & "old/script.txt", Application.StartupPath & "/script.txt", "", "", True, 500, True)
                    Catch ex As Exception
                        durum = False
                    End Try
                End If
                If IO.File.Exists(Application.StartupPath & "/script.txt") = True Then
                    Try
                        ' Multiline makes ^ and $ match at each line, so only lines holding
                        ' nothing but GO (any case, spaces allowed) split batches; "\s*" also
                        ' takes the "\r" before "$".
                        Dim komutlar() As String = System.Text.RegularExpressions.Regex.Split(File.ReadAllText(Application.StartupPath & "/script.txt"),
                                  "^\s*GO\s*$",
                                  System.Text.RegularExpressions.RegexOptions.IgnoreCase Or
                                  System.Text.RegularExpressions.RegexOptions.Multiline)
                        ' Empty pieces are counted here but skipped below without a step, so the
                        ' bar can stop short of the end.
                        PB.Maximum = komutlar.Count
                        For Each line As String In komutlar
                            If line.Trim <> "" Then
                                Try
                                    ' InStr compares case-sensitively, and the pattern matches
                                    ' "DROP TABLE [dbo].[RAPOR_BELGE...". The whole batch,
                                    ' including any other statements in it, is replaced by a
                                    ' delete of the RAPOR=1 rows.
                                    If InStr(line, "ROP TABLE [dbo].[RAPOR_BELGE") > 0 Then
                                        line = "DELETE FROM [dbo].[RAPOR_BELGE] WHERE RAPOR=1"
                                    End If
                                    ' With tumu ticked, each batch is run on every listed
                                    ' connection before the next batch starts, so the order is
                                    ' batch by batch and not database by database.
                                    If tumu.Checked = False Then
                                        guncelle(line, DATA.Text)
                                    Else
                                        For sayac = 0 To DATA.Properties.Items.Count - 1
                                            guncelle(line, DATA.Properties.Items.Item(sayac).ToString)
                                        Next
                                    End If
                                    ' The inner Catch drops any error from this batch, including a
                                    ' missing connection name from guncelle, so the loop goes on
                                    ' with the next batch.
                                    PB.Value += 1
                                    Application.DoEvents()
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    Catch ex As Exception
                        ' Only a failure to read the script file stops the run here; failing
                        ' batches never do.
                        durum = False
                    End Try
                End If
            End If
            Try
                If durum = True Then
                    If My.Computer.FileSystem.DirectoryExists("C:\GUNCEL") = False Then
                        My.Computer.FileSystem.CreateDirectory("C:\GUNCEL")
                    End If
                    ' Any older archive is removed first so that the new download lands on a fixed
                    ' path.
                    If File.Exists("C:\GUNCEL\guncel.rar") = True Then
                        File.Delete("C:\GUNCEL\guncel.rar")
                    End If
                    My.Computer.Network.DownloadFile(My.Settings.GuncellemeAdresi & "old/guncel.rar", "C:\GUNCEL\guncel.rar", "", "", True, 500, True)
                    ' The archive is extracted over the startup folder, which is why the programs
                    ' were ended first.
                    UnRar(Application.StartupPath & "\", "C:\GUNCEL\guncel.rar")
                    If Environment.Is64BitProcess = True Then
                        If File.Exists(Application.StartupPath & "/Erp12-64.exe") Then
                            File.Copy(Application.StartupPath & "/Erp12-64.exe", Application.StartupPath & "/Erp12.exe", True)
                            File.Delete(Application.StartupPath & "/Erp12-64.exe")
                        End If
                        If File.Exists(Application.StartupPath & "/P_POS-64.exe") Then
                            File.Copy(Application.StartupPath & "/P_POS-64.exe", Application.StartupPath & "/P_POS.exe", True)
                            File.Delete(Application.StartupPath & "/P_POS-64.exe")
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any download, extraction or copy failure clears KORUMA, and "Complete" then is
                ' not shown.
                KORUMA = False
            End Try
            If durum = True Then
                If KORUMA = True Then
                    MsgBox("Complete")
                    ' ExitThread ends this thread's message loop, closing the form after a full
                    ' success.
                    Application.ExitThread()
                Else
                    MsgBox("Error")
                End If
            Else
                MsgBox("Error")
            End If
        Else
            MsgBox("No internet connection")
        End If
    End Sub
    ''' <summary>
    ''' Current variant: the files come from the update address root, with no 64-bit executable
    ''' swap.
    ''' </summary>
    Sub DATA_GUNCELLE()

        If internet_baglantisi_varmi() = True Then
            Dim durum = True
            Dim KORUMA = True
            program_kapat("Erp12")
            program_kapat("P_POS")
            If ANA_MAKINAMI = True Or AZURE.Checked = True Then
                If IO.File.Exists(Application.StartupPath & "/script.txt") = False Then
                    Try
                        My.Computer.Network.DownloadFile(My.Settings.GuncellemeAdresi & "script.txt", Application.StartupPath & "/script.txt", "", "", True, 500, True)
                    Catch ex As Exception
                        durum = False
                    End Try
                End If
                If IO.File.Exists(Application.StartupPath & "/script.txt") = True Then
                    Try
                        Dim komutlar() As String = System.Text.RegularExpressions.Regex.Split(File.ReadAllText(Application.StartupPath & "/script.txt"),
                                  "^\s*GO\s*$",
                                  System.Text.RegularExpressions.RegexOptions.IgnoreCase Or
                                  System.Text.RegularExpressions.RegexOptions.Multiline)
                        PB.Maximum = komutlar.Count
                        For Each line As String In komutlar
                            If line.Trim <> "" Then
                                Try
                                    If InStr(line, "ROP TABLE [dbo].[RAPOR_BELGE") > 0 Then
                                        line = "DELETE FROM [dbo].[RAPOR_BELGE] WHERE RAPOR=1"
                                    End If
                                    If tumu.Checked = False Then
                                        guncelle(line, DATA.Text)
                                    Else
                                        For sayac = 0 To DATA.Properties.Items.Count - 1
                                            guncelle(line, DATA.Properties.Items.Item(sayac).ToString)
                                        Next
                                    End If
                                    PB.Value += 1
                                    Application.DoEvents()
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    Catch ex As Exception
                        durum = False
                    End Try
                End If
            End If
            Try
                If durum = True Then
                    If My.Computer.FileSystem.DirectoryExists("C:\GUNCEL") = False Then
                        My.Computer.FileSystem.CreateDirectory("C:\GUNCEL")
                    End If
                    If File.Exists("C:\GUNCEL\guncel.rar") = True Then
                        File.Delete("C:\GUNCEL\guncel.rar")
                    End If
                    My.Computer.Network.DownloadFile(My.Settings.GuncellemeAdresi & "guncel.rar", "C:\GUNCEL\guncel.rar", "", "", True, 500, True)
                    UnRar(Application.StartupPath & "\", "C:\GUNCEL\guncel.rar")
                End If
            Catch ex As Exception
                KORUMA = False
            End Try
            If durum = True Then
                If KORUMA = True Then
                    MsgBox("Complete")
                    Application.ExitThread()
                Else
                    MsgBox("Error")
                End If
            Else
                MsgBox("Error")
            End If
        Else
            MsgBox("No internet connection")
        End If
    End Sub
    ''' <summary>
    ''' Runs one batch on the named connection. An unknown name makes ConnectionStrings(FIRMA)
    ''' Nothing and throws before the Try, so the caller sees it; any failure inside the Try is
    ''' dropped silently.
    ''' </summary>
    Sub guncelle(ByVal sql As String, ByVal FIRMA As String)
        Application.DoEvents()
        Using baglanti As New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings(FIRMA).ConnectionString)

            Try
                Dim sb As New SqlClient.SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings(FIRMA).ConnectionString)
                Dim mkn = Split(sb.DataSource & "\", "\")
                Dim sunucu = mkn(0)
                ' Each connection is checked again on its own: with tumu ticked, databases on
                ' other machines are skipped unless AZURE is ticked.
                If sunucu.Trim = SystemInformation.ComputerName.Trim Or AZURE.Checked = True Then
                    baglanti.Open()
                    Using kmt As New SqlClient.SqlCommand(sql, baglanti)
                        ' A timeout of 0 lets a long batch run without limit.
                        kmt.CommandTimeout = 0
                        kmt.ExecuteNonQuery()
                    End Using
                End If
            Catch ex As Exception
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Ends every process with this name, given without ".exe". Resume Next lets a Kill that fails,
    ''' for example on a process that has already exited, move on to the next one.
    ''' </summary>
    Sub program_kapat(ByVal programAdi As String)
        ' get process that matches
        On Error Resume Next
        For Each surec As Process In Process.GetProcessesByName(programAdi)
            surec.Kill()
        Next
        Err.Clear()
    End Sub
    Function internet_baglantisi_varmi() As Boolean
        Try
            If My.Computer.Network.IsAvailable Then
                ' Success needs both a network adapter that is available and a reply from
                ' PingAdresi; any exception counts as offline.
                Return My.Computer.Network.Ping(My.Settings.PingAdresi)
            End If
            Return False
        Catch
            Return False
        End Try
    End Function

    Private Sub GNC_DATA_Click(sender As Object, e As EventArgs) Handles GNC.Click
        DATA_GUNCELLE()
    End Sub

    ''' <summary>
    ''' Switches the list to P_POS's config: the selection, list and HST are cleared, and the stale
    ''' script is removed just as on load. Any error is ignored, which can leave the list partly
    ''' filled.
    ''' </summary>
    Private Sub GNC_POS_Click(sender As Object, e As EventArgs) Handles GNC_POS.Click
        Try
            DATA.Text = ""
            DATA.Properties.Items.Clear()
            HST.Clear()
            ResetConfiguration()
            BindConfiguration("P_POS.exe.config")

            If File.Exists(Application.StartupPath & "/script.txt") = True Then
                File.Delete(Application.StartupPath & "/script.txt")
            End If

            For Each connStrElem As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                If connStrElem.Name <> "LocalSqlServer" Then
                    DATA.Properties.Items.Add(connStrElem.Name)
                    Dim connectionString As String = connStrElem.ToString
                    Dim sb As New SqlClient.SqlConnectionStringBuilder(connectionString)
                    Dim mkn = Split(sb.DataSource & "\", "\")
                    HST.Add(connStrElem.Name, mkn(0))
                End If
            Next
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as the P_POS switch, but it binds back to Erp12.exe.config.
    ''' </summary>
    Private Sub erp12_Click(sender As Object, e As EventArgs) Handles erp12.Click
        Try
            DATA.Text = ""
            DATA.Properties.Items.Clear()
            HST.Clear()
            ResetConfiguration()
            BindConfiguration("Erp12.exe.config")

            If File.Exists(Application.StartupPath & "/script.txt") = True Then
                File.Delete(Application.StartupPath & "/script.txt")
            End If

            For Each connStrElem As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                If connStrElem.Name <> "LocalSqlServer" Then
                    DATA.Properties.Items.Add(connStrElem.Name)
                    Dim connectionString As String = connStrElem.ToString
                    Dim sb As New SqlClient.SqlConnectionStringBuilder(connectionString)
                    Dim mkn = Split(sb.DataSource & "\", "\")
                    HST.Add(connStrElem.Name, mkn(0))
                End If
            Next
        Catch exc As Exception

        End Try
    End Sub

    Private Sub GNCOLD_Click(sender As Object, e As EventArgs) Handles GNCOLD.Click
        DATA_GUNCELLE_OLD()
    End Sub


    ''' <summary>
    ''' The WinRAR path comes from its registered open command; if that key is absent, c is Nothing
    ''' and the next line throws, which the update methods catch as a failure.
    ''' </summary>
    Private Shared Sub UnRar(WorkingDirectory As String, filepath As String)
        Dim c As RegistryKey
        Dim exe As String
        c = Registry.ClassesRoot.OpenSubKey("WinRAR\Shell\Open\Command")
        exe = c.GetValue("").ToString
        ' For a value of the form "C:\P\WinRAR.exe" "%1", this drops the leading quote and the six
        ' trailing characters (quote, space, quote, %, 1, quote), leaving C:\P\WinRAR.exe.
        exe = exe.Substring(1, (exe.Length - 7))
        c.Close()

        ' Mono on Unix: "/" separates folders, and the arguments are split as a shell splits them (a backslash escapes).
        If Path.DirectorySeparatorChar = "/"c Then WorkingDirectory = WorkingDirectory.Replace("\", "/") : filepath = Path.GetFullPath(filepath.Replace("\", "/"))
        ' X extracts with full paths: first the archive, then the destination folder.
        Dim s = " X  " & filepath & "  " & WorkingDirectory
        Dim oInfo As New ProcessStartInfo()
        oInfo.UseShellExecute = False
        oInfo.FileName = exe
        oInfo.Arguments = s
        oInfo.CreateNoWindow = True
        oInfo.WindowStyle = ProcessWindowStyle.Hidden
        oInfo.WorkingDirectory = WorkingDirectory + "\"
        If Path.DirectorySeparatorChar = "/"c Then oInfo.WorkingDirectory = WorkingDirectory

        Dim proc As New Process()
        proc.StartInfo = oInfo
        proc.Start()
        ' The archive is deleted only after WinRAR has exited; its exit code is not checked.
        proc.WaitForExit()

        Try
            Dim fileToDelete As New FileInfo(filepath)
            fileToDelete.Delete()
        Catch ex As System.IO.FileNotFoundException
            Throw ex
        End Try

    End Sub
End Class
