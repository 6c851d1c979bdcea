Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>Jobs whose own SQL numbers rows in a common table expression or marks rows from a VALUES table.</summary>
Public Class SorguTests
    <Fact>
    Public Sub EfisSeri_GivesThePcTheSeriesOfItsRankOnTheServer()
        OturumAc()
        ' This PC (code '' under Mono) is the first PC_AD row of the server: rank 1, so each series is the code list's
        ' entry 1, 11251, 17001 or 19001 followed by the year.
        Call New EfisSeri().AddPcAdEbelgeSerino(Sabitler.PcId)

        Dim yil = Date.Now.Year.ToString()
        Using dt = Sabitler.DblServer.GetDataTable("SELECT POS_E_FATURA_SERI, POS_E_ARSIV_SERI, POS_E_IRSALIYE_SERI, POS_ADISYON_SERI FROM PC_AD WHERE ID = " & Sabitler.PcId)
            Assert.True(dt.NotNothing, dt.ErrorMessage)
            Assert.Equal({"A01" & yil, "KZJ" & yil, "SJ9" & yil, "UHR" & yil}, dt.Value.Rows(0).ItemArray)
        End Using
        Assert.True(Sabitler.DblLocal.HasResult("SELECT name FROM sys.sequences WHERE name = 'UHR" & yil & "'").Value)
    End Sub

    <Fact>
    Public Sub ResimStokEkran_WritesTheImageAndMarksItReceivedForThisPc()
        OturumAc()
        Dim id = Sabitler.DblLocal.GetLong("INSERT INTO RESIM (AD, RESIM, IKINCI_EKRAN) OUTPUT INSERTED.ID VALUES (N'std-resim', 0x0102, 0)")
        ' AnaFrm's Load makes the folder before it downloads the images.
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "URUN_RESIM"))

        Dim dosya = IO.Path.Combine(Application.StartupPath, "URUN_RESIM", id & ".jpg")
        Try
            Call New LocalDataLayer().ResimStokEkran()

            Assert.Equal(New Byte() {1, 2}, IO.File.ReadAllBytes(dosya))
            Assert.Equal("1", Sabitler.DblLocal.GetString("SELECT COUNT(*) FROM RESIM_POS_SONALIS WHERE IDX = " & id & " AND PC_ID = " & Sabitler.PcId & " AND SON_ALMA_POS IS NOT NULL"))
        Finally
            ' The two bytes are no picture: a customer of the same id would show this file on the sale screen (its
            ' picture is URUN_RESIM\<id>.jpg too), and GDI+ fails on it.
            IO.File.Delete(dosya)
        End Try
    End Sub

    <Fact>
    Public Sub LocalDataLayer_TwoSavesAfterAddSql_RunTheQueuedStatementOnce()
        OturumAc()
        ' A voucher of 0, and a statement queued to add 1 to it with the next save of its row.
        Dim cek = YeniId()
        Sql("INSERT INTO POS_HEDIYE_CEKI (ID, ACIKLAMA, TUTAR) VALUES (@p0, N'std-cek', 0)", cek)
        Using db As New LocalDataLayer()
            db.AddSql("UPDATE POS_HEDIYE_CEKI SET TUTAR = TUTAR + 1 WHERE ID = " & cek)
            For Each aciklama In {"std-cek-1", "std-cek-2"}
                db.Save(New ArrayList From {New Hashtable From {{"ID", cek}, {"ACIKLAMA", aciklama}, {"TABLO", "POS_HEDIYE_CEKI"}, {"IS", "S"}}}, "std", Nothing)
                Assert.False(db.KayitDurumu.Hatavarmi)
            Next
        End Using
        Assert.Equal("std-cek-2|1", CStr(Sql("SELECT ACIKLAMA + '|' + CAST(CAST(TUTAR AS INT) AS NVARCHAR(10)) FROM POS_HEDIYE_CEKI WHERE ID = @p0", cek)))
    End Sub
End Class
