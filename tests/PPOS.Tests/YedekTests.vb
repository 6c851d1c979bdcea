Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>The backup of the shop's database: the main screen's YEDEK AL tile (area A9).</summary>
Public Class YedekTests
    <Fact>
    Public Sub YedekAl_BacksUpTheLocalCatalogWithItsRows()
        OturumAc()
        Dim ad = "YDK Yedek Masasi " & Guid.NewGuid().ToString("N")
        Assert.True(Sabitler.DblLocal.SaveRow("INSERT INTO POS_MASA (USTID, AD, LOKASYON) VALUES (0, N'" & ad & "', " & Sabitler.Lokasyon & ")", True))
        ' The server writes c:\yedek\<catalog><time>\<catalog><time>.bak; the stand-in names the drive's root as MONO_IOMAP does.
        Dim klasor = "/yedek"
        Dim onceki = If(IO.Directory.Exists(klasor), IO.Directory.GetDirectories(klasor), {})
        ' The tile backs up only a LOCAL on this machine's own server ("."), connecting as the Windows user (integrated
        ' security); the shipped LOCAL names the stand-in 127.0.0.1, so it is named "." while the tile runs.
        Dim yerel = Sabitler.DblLocal.LocalConnectionStringBuilder
        Dim kaynak = yerel.DataSource
        Dim f = AnaEkran()
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.OfType(Of QUALALIA.SifreGirisFrm).ToList()
                                       k.KullaniciBilgileriniVer("123456")
                                   Next
                               End Sub
            t.Start()
            AnaEkraniGoster(f)
            Try
                yerel.DataSource = "."
                Tikla(f.Tile_Control.Controls.Cast(Of Control).First(Function(c) c.Text = f.yedekAl.Text), True)
            Finally
                yerel.DataSource = kaynak
                t.Stop()
                ' Under Mono the program does not see the .bak at its backslash path, so it leaves its waiting message up.
                WaitingMessage.BekleyiciMessageClose()
                GonderimiDurdur()
                f.Dispose()
            End Try
        End Using
        Dim yeni = IO.Directory.GetDirectories(klasor).Except(onceki).ToList()
        Try
            Dim yedek = Assert.Single(yeni.SelectMany(Function(d) IO.Directory.GetFiles(d, "POS*.bak")))
            Assert.Contains(ad, Text.Encoding.UTF8.GetString(IO.File.ReadAllBytes(yedek)))
        Finally
            For Each d In yeni
                IO.Directory.Delete(d, True)
            Next
        End Try
    End Sub
End Class
