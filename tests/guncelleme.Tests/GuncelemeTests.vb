Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms
Imports guncelleme
Imports Xunit

Public Class GuncelemeTests
    Private Shared Function Liste(f As Gunceleme) As String()
        Return f.DATA.Properties.Items.Cast(Of Object).Select(Function(x) x.ToString).ToArray()
    End Function

    <Fact>
    Public Sub Load_ListsErp12Databases_AndButtonsSwitchConfigFile()
        Using f As New Gunceleme()
            MesajlariKapat(Sub() f.Show())
            Assert.Equal({"ERP12"}, Liste(f))
            Assert.False(f.GNC.Enabled)
            f.DATA.EditValue = "ERP12"
            Assert.True(f.GNC.Enabled)

            f.GNC_POS.PerformClick()
            Assert.Equal({"LOCAL", "SERVER"}, Liste(f))
            Assert.False(f.GNC.Enabled)

            f.erp12.PerformClick()
            Assert.Equal({"ERP12"}, Liste(f))
        End Using
    End Sub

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
    Public Sub ScriptRunner_RunsEachGoPiece_SkipsAFailingOne_AndKeepsRaporBelge()
        ' ERP12 of Erp12.exe.config, made fresh from master.
        Sorgu("master", "IF DB_ID('ERP12') IS NOT NULL DROP DATABASE ERP12", "CREATE DATABASE ERP12")
        Sorgu("ERP12", "CREATE TABLE RAPOR_BELGE (RAPOR INT)", "INSERT INTO RAPOR_BELGE VALUES (1), (2)")
        Using f As New Gunceleme()
            f.Show()
            Dim script As String = Path.Combine(Application.StartupPath, "script.txt")
            File.WriteAllText(script, "CREATE TABLE A (X NVARCHAR(20))" & vbLf & "GO" & vbLf & "  go  " & vbLf &
                              "INSERT INTO A VALUES ('1')" & vbLf & "GO" & vbLf & "INSERT INTO YOK_TABLO VALUES (1)" & vbLf & "GO" & vbLf &
                              "DROP TABLE [dbo].[RAPOR_BELGE]" & vbLf & "GO" & vbLf & "INSERT INTO A VALUES ('CATEGORY GO')")
            Try
                f.AZURE.Checked = True
                f.DATA.EditValue = "ERP12"
                MesajlariKapat(Sub() f.DATA_GUNCELLE_OLD())
                ' Six pieces, one of them blank: five are sent, the failing one too, and the rest still run.
                Assert.Equal(6, f.PB.Maximum)
                Assert.Equal(5, f.PB.Value)
            Finally
                File.Delete(script)
            End Try
        End Using
        Assert.Equal(2, Sorgu("ERP12", "SELECT COUNT(*) FROM A WHERE X IN ('1', 'CATEGORY GO')"))
        ' Dropping the report table becomes deleting its first report.
        Assert.Equal(2, Sorgu("ERP12", "SELECT SUM(RAPOR) FROM RAPOR_BELGE"))
    End Sub

    ''' <summary>Runs the job, closing each message box it opens.</summary>
    Friend Shared Sub MesajlariKapat(is_ As Action)
        Dim ana = Application.OpenForms.Cast(Of Form).ToList()
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) Not ana.Contains(x)).ToList()
                                       k.Close()
                                   Next
                               End Sub
            t.Start()
            is_()
        End Using
    End Sub
End Class
