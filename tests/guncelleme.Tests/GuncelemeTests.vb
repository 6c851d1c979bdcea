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

    <Fact>
    Public Sub ScriptRunner_SplitsOnLinesHoldingOnlyGo()
        Using f As New Gunceleme()
            f.Show()
            Dim script As String = Path.Combine(Application.StartupPath, "script.txt")
            File.WriteAllText(script, "CREATE TABLE A (X INT)" & vbLf & "GO" & vbLf & "  go  " & vbLf &
                              "INSERT INTO A VALUES (1)" & vbLf & "GO" & vbLf & "SELECT 'CATEGORY GO'")
            Try
                f.AZURE.Checked = True
                f.DATA.EditValue = "ERP12"
                MesajlariKapat(Sub() f.DATA_GUNCELLE_OLD())
                ' Four pieces, one of them blank: three statements are run.
                Assert.Equal(4, f.PB.Maximum)
                Assert.Equal(3, f.PB.Value)
            Finally
                File.Delete(script)
            End Try
        End Using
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
