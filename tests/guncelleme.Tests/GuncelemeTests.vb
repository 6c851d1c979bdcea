Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports guncelleme
Imports Microsoft.Win32
Imports Xunit

Public Class GuncelemeTests
    Private Shared Function Liste(f As Gunceleme) As String()
        Return f.DATA.Properties.Items.Cast(Of Object).Select(Function(x) x.ToString).ToArray()
    End Function

    ''' <summary>Runs the commands on a catalog of the SQL Server stand-in (127.0.0.1,1433) and gives the last one's value.</summary>
    Private Shared Function Sorgu(katalog As String, ParamArray komutlar As String()) As Object
        Dim sonuc As Object = Nothing
        Using c As New SqlConnection("Data Source=127.0.0.1,1433;Initial Catalog=" & katalog & ";User ID=sa;Password=Erp.12345")
            c.Open()
            For Each k In komutlar
                Using cmd As New SqlCommand(k, c)
                    sonuc = cmd.ExecuteScalar()
                End Using
            Next
        End Using
        Return sonuc
    End Function

    <Fact>
    Public Sub GuncelleYeni_RunsTheDownloadedScriptOnTheChosenDatabase_AndUnpacksTheUpdate()
        ' The updater finds WinRAR through the registry: the stand-in beside the tests.
        Using k = Registry.ClassesRoot.CreateSubKey("WinRAR\Shell\Open\Command")
            k.SetValue("", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WinRAR.exe") & """ ""%1""")
        End Using
        ' The update server's folder: the shipped script and a program update.
        Dim klasor = Path.Combine(Path.GetTempPath(), "guncelleme-tests-sunucu")
        Directory.CreateDirectory(klasor)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Erp12", "script.txt"), Path.Combine(klasor, "script.txt"), True)
        File.Delete(Path.Combine(klasor, "guncel.rar"))
        Using z = ZipFile.Open(Path.Combine(klasor, "guncel.rar"), ZipArchiveMode.Create), w As New StreamWriter(z.CreateEntry("GUNCELLEME_TESTI.txt").Open())
            w.Write("1010.7")
        End Using
        Dim acilan = Path.Combine(Application.StartupPath, "GUNCELLEME_TESTI.txt")
        File.Delete(acilan)
        ' The P_POS config's LOCAL names this machine: the update runs its script only on the main machine's databases.
        Dim config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "P_POS.exe.config")
        Dim asil = File.ReadAllText(config)
        File.WriteAllText(config, asil.Replace("Data Source=127.0.0.1,1433;Initial Catalog=P_POS;", "Data Source=" & Environment.MachineName & ";Initial Catalog=P_POS;"))
        ' A layout of the user's and an old one of the maker's (RAPOR 1), in the P_POS catalog.
        Sorgu("P_POS", "DELETE FROM RAPOR_BELGE WHERE ID IN (1, 930001)", "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (1, N'ESKI', 1), (930001, N'KULLANICI', 0)",
              "UPDATE VERSION SET VERSION = 1010.6")
        Try
            Using sunucu As New UpdateServer.FileServer(klasor), f As New Gunceleme()
                ' The process's first web request starts Mono's HTTP stack, which on a busy machine outlasts the program's 500 ms.
                Using w As New Net.WebClient()
                    w.DownloadData("http://127.0.0.1/Erp12/script.txt")
                End Using
                MesajlariKapat(Sub() f.Show())
                Assert.Equal({"ERP12"}, Liste(f))
                Assert.False(f.GNC.Enabled)
                f.GNC_POS.PerformClick()
                Assert.Equal({"LOCAL", "SERVER"}, Liste(f))
                f.erp12.PerformClick()
                Assert.Equal({"ERP12"}, Liste(f))
                f.GNC_POS.PerformClick()
                f.DATA.EditValue = "LOCAL"
                Assert.True(f.GNC.Enabled)

                MesajlariKapat(Sub() f.GNC.PerformClick())
            End Using
        Finally
            File.WriteAllText(config, asil)
        End Try
        Assert.Equal("KULLANICI", Sorgu("P_POS", "SELECT DOSYA FROM RAPOR_BELGE WHERE ID = 930001"))
        Assert.StartsWith("<?xml", CStr(Sorgu("P_POS", "SELECT DOSYA FROM RAPOR_BELGE WHERE ID = 1 AND RAPOR = 1")))
        Assert.Equal(1010.7, CDbl(Sorgu("P_POS", "SELECT VERSION FROM VERSION")), 4)
        Assert.Equal("1010.7", File.ReadAllText(acilan))
        File.Delete(acilan)
    End Sub

    <Fact>
    Public Sub ScriptRunner_RunsEachGoPiece_SkipsAFailingOne_AndKeepsRaporBelge()
        ' The P_POS catalog of P_POS.exe.config (the shipped schema), with two layouts of the maker's (RAPOR 1) and one of the user's.
        Sorgu("P_POS", "DELETE FROM RAPOR_BELGE WHERE ID BETWEEN 930010 AND 930019",
              "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (930010, N'ESKI', 1), (930011, N'ESKI', 1), (930012, N'KULLANICI', 0)")
        Using f As New Gunceleme()
            f.Show()
            f.GNC_POS.PerformClick()
            Dim script As String = Path.Combine(Application.StartupPath, "script.txt")
            File.WriteAllText(script, "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (930013, N'1', 0)" & vbLf & "GO" & vbLf & "  go  " & vbLf &
                              "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (930014, N'2', 0)" & vbLf & "GO" & vbLf & "INSERT INTO YOK_TABLO VALUES (1)" & vbLf & "GO" & vbLf &
                              "DROP TABLE [dbo].[RAPOR_BELGE]" & vbLf & "GO" & vbLf & "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (930015, N'CATEGORY GO', 0)")
            Try
                f.AZURE.Checked = True
                f.DATA.EditValue = "LOCAL"
                MesajlariKapat(Sub() f.DATA_GUNCELLE_OLD())
                ' Six pieces, one of them blank: five are sent, the failing one too, and the rest still run.
                Assert.Equal(6, f.PB.Maximum)
                Assert.Equal(5, f.PB.Value)
            Finally
                File.Delete(script)
            End Try
        End Using
        Assert.Equal(3, Sorgu("P_POS", "SELECT COUNT(*) FROM RAPOR_BELGE WHERE ID IN (930013, 930014, 930015)"))
        ' Dropping the report table becomes deleting the maker's layouts.
        Assert.Equal(930012L + 930013L + 930014L + 930015L, Sorgu("P_POS", "SELECT SUM(ID) FROM RAPOR_BELGE WHERE ID BETWEEN 930010 AND 930019"))
    End Sub

    <Fact>
    Public Sub GuncelleYeni_WithTheCloudOption_RunsTheScriptOnADatabaseOfAnotherMachine()
        Sorgu("P_POS", "DELETE FROM RAPOR_BELGE WHERE ID = 930020")
        Using f As New Gunceleme()
            f.Show()
            ' The P_POS config's LOCAL is on 127.0.0.1, not on this machine by its name.
            f.GNC_POS.PerformClick()
            Dim script As String = Path.Combine(Application.StartupPath, "script.txt")
            File.WriteAllText(script, "INSERT INTO RAPOR_BELGE (ID, DOSYA, RAPOR) VALUES (930020, N'BULUT', 0)")
            Try
                f.AZURE.Checked = True
                f.DATA.EditValue = "LOCAL"
                MesajlariKapat(Sub() f.DATA_GUNCELLE())
            Finally
                File.Delete(script)
            End Try
        End Using
        Assert.Equal("BULUT", Sorgu("P_POS", "SELECT DOSYA FROM RAPOR_BELGE WHERE ID = 930020"))
    End Sub

    ''' <summary>Runs the job, closing each message box it opens.</summary>
    Friend Shared Sub MesajlariKapat(is_ As Action)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       k.Close()
                                   Next
                               End Sub
            t.Start()
            is_()
        End Using
    End Sub
End Class
