Imports System.IO
Imports System.Windows.Forms
Imports servis
Imports Xunit

Public Class DevirTests
    <Fact>
    Public Sub Load_FindsBothConnectionStrings_AndEnablesStart()
        Using f As New DEVIR()
            f.Show()
            Assert.Equal("ESKI", f.ESKI.Text)
            Assert.Equal("YENI", f.YENI.Text)
            Assert.True(f.BASLA.Enabled)
            Assert.Equal(Date.Today, CDate(f.TRH.EditValue))
        End Using
    End Sub

    ''' <summary>Shows DEVIR in its own domain, whose config file is the one given, and tells what its Load left.</summary>
    Public Class AyriAlan
        Inherits MarshalByRefObject
        Public Function Goster() As String
            Using f As New DEVIR()
                f.Show()
                Return f.YENI.Text & "|" & f.BASLA.Enabled
            End Using
        End Function
    End Class

    <Fact>
    Public Sub Load_WithoutTheYeniConnectionString_SaysSo_AndLeavesStartOff()
        Dim config = Path.Combine(Path.GetTempPath(), "servis-yeni-yok.config")
        File.WriteAllLines(config, File.ReadAllLines(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile).Where(Function(l) Not l.Contains("name=""YENI""")))
        Dim alan = AppDomain.CreateDomain("YeniYok", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = config})
        Try
            Dim a = CType(alan.CreateInstanceAndUnwrap(GetType(AyriAlan).Assembly.FullName, GetType(AyriAlan).FullName), AyriAlan)
            Assert.Equal("YENI isimli con.str yok|False", a.Goster())
        Finally
            AppDomain.Unload(alan)
            File.Delete(config)
        End Try
    End Sub

    <Fact>
    Public Sub StockBalanceOptions_ExcludeEachOther()
        Using f As New DEVIR()
            f.STOK_BAKIYE_AL_SUAN.Checked = True
            f.STOK_BAKIYE_AL_tarih.Checked = True
            Assert.False(f.STOK_BAKIYE_AL_SUAN.Checked)
            f.STOK_BAKIYE_AL_SUAN.Checked = True
            Assert.False(f.STOK_BAKIYE_AL_tarih.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub BolgeselSayi_TurnsTheMachinesNumberIntoInvariantText()
        ' A balance as this machine writes it ("1,234.5" or "1.234,5") is sent as "1234.5".
        Dim tutar As Decimal = 1234.5D
        Assert.Equal("1234.5", New DataLayer().BolgeselSayi(tutar.ToString("N1")))
    End Sub

    ''' <summary>Runs the job, answering Yes to each message box it opens.</summary>
    Private Shared Sub EvetDe(is_ As Action)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       Dim evet = k.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                       If evet IsNot Nothing Then evet.PerformClick() Else k.Close()
                                   Next
                               End Sub
            t.Start()
            is_()
        End Using
    End Sub

    <Fact>
    Public Sub Basla_CarriesTheClosingYearIntoTheNewOne()
        CarryOverTests.SemaHazir()
        Dim Eski = CarryOverTests.Baglanti("ESKI"), Yeni = CarryOverTests.Baglanti("YENI")
        Dim Oku = Function(sql As String) CarryOverTests.Oku("YENI", sql)
        ' The new year's database starts as a copy of the old one: the cards and settings are in both.
        For Each b In {Eski, Yeni}
            CarryOverTests.Calistir(b,
                "INSERT INTO CARI (ID, KOD, AD) VALUES (920001, 'D1', N'DEVIR MUSTERI'), (920002, 'D2', N'DEVIR KARSI')",
                "INSERT INTO KASA_AD (ID, AD) VALUES (920010, N'DEVIR KASA')",
                "INSERT INTO LOKASYON (ID, AD, FIZIKI_MI) VALUES (920020, N'DEVIR DEPO 1', 1), (920021, N'DEVIR DEPO 2', 1)",
                "INSERT INTO PROJE (ID, AD) VALUES (920030, N'DEVIR PROJE')",
                "UPDATE FIRMASABITLERI SET DEVIR_MASRAF_KARTI = 920002")
        Next
        ' The closing year (carry-over day 2030-01-01): the customer owes 1500, paid with two open cheques (500.25, 300) and a
        ' note (200) into the cash box, and 100 in cash after the day; stock came in at both locations and one sale after the day.
        CarryOverTests.Calistir(Eski,
            "INSERT INTO FINANS (ID, BELGENO, TARIH) VALUES (920100, N'F-2029', '2029-06-01'), (920210, N'F-2030', '2030-01-05')",
            "INSERT INTO FINANS_DETAY (ID, FINANS, DOVIZ_AD, KART_BORCLU, KART_ALACAKLI, TUTAR) VALUES (920105, 920100, 1, 920001, NULL, 1500), " &
                "(920101, 920100, 1, 920010, 920001, 500.25), (920102, 920100, 1, 920010, 920001, 300), (920104, 920100, 1, 920010, 920001, 200), (920211, 920210, 1, 920010, 920001, 100)",
            "INSERT INTO FINANS_CEK (ID, CEK_NO, TARIH, DOVIZ_AD, TUTAR, FINANS_CEK_TURU, KASA_AD, CARI_ID) VALUES " &
                "(920101, N'C-1', '2030-03-01', 1, 500.25, 17, 920010, 920001), (920102, N'C-2', '2030-04-01', 1, 300, 21, 920010, 920001)",
            "INSERT INTO FINANS_SENET (ID, SAHIBI, TARIH, DOVIZ_AD, TUTAR, FINANS_SENET_TURU, KASA_AD, CARI_ID) VALUES (920104, N'DEVIR MUSTERI', '2030-05-01', 1, 200, 31, 920010, 920001)",
            "INSERT INTO FIS (ID, BELGENO, FIS_TARIHI) VALUES (920300, N'R-2029', '2029-03-01'), (920200, N'R-2030', '2030-01-05')",
            "INSERT INTO FIS_DETAY (ID, FIS, LOKASYON, STOK, STOK_BIRIM, CARPAN, MIKTAR_GIRIS, MIKTAR_CIKIS) VALUES " &
                "(920301, 920300, 920020, 920040, 1, 1, 10, 0), (920302, 920300, 920021, 920040, 1, 1, 4, 0), (920201, 920200, 920020, 920040, 1, 1, 0, 2)")
        ' What the new database held before: emptied as demo data.
        CarryOverTests.Calistir(Yeni, "INSERT INTO FIS (ID, BELGENO, FIS_TARIHI) VALUES (920400, N'DEMO', '2029-02-01')")

        Using sunucu As New UpdateServer.FileServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Erp12"), New Uri(Configuration.ConfigurationManager.AppSettings("IndirmeAdresi")).Port), f As New DEVIR()
            ' The process's first web request starts Mono's HTTP stack, which on a busy machine outlasts the program's 500 ms.
            Using w As New Net.WebClient()
                w.DownloadData(Configuration.ConfigurationManager.AppSettings("IndirmeAdresi") & "INDEX481.txt")
            End Using
            f.Show()
            f.TRH.EditValue = New Date(2030, 1, 1)
            f.PROJE.EditValue = 920030L
            f.LOKASYON.EditValue = 920020L
            f.CEKLERI_AL.Checked = True
            f.SENETLERI_AL.Checked = True
            f.CARI_BAKIYE_AL.Checked = True
            f.STOK_BAKIYE_AL_SUAN.Checked = True

            EvetDe(Sub() f.BASLA.PerformClick())

            Dim bilgi = f.BILGI.Items.Cast(Of Object).Select(Function(x) x.ToString).ToArray()
            Assert.DoesNotContain(bilgi, Function(m) m.Contains("ALINAMADI") OrElse m.StartsWith("???"))
            Assert.Equal("****** C O M P L A T E ******", bilgi.Last())
        End Using

        Assert.Equal({"920200|R-2030"}, Oku("SELECT ID, BELGENO FROM FIS WHERE ID >= 920000"))
        Assert.Equal({"920201|920200"}, Oku("SELECT ID, FIS FROM FIS_DETAY WHERE ID >= 920000"))
        Assert.Equal({"920101|C-1", "920102|C-2"}, Oku("SELECT ID, CEK_NO FROM FINANS_CEK ORDER BY ID"))
        Assert.Equal({"920104|31"}, Oku("SELECT ID, FINANS_SENET_TURU FROM FINANS_SENET"))
        ' The cheques' and the note's lines stand under the carry-over's finance documents of their cash box; the line of
        ' the new year's payment under its own document.
        Assert.Equal({"920101|920010|920030|920020", "920102|920010|920030|920020", "920104|920010|920030|920020", "920211|||"},
                     Oku("SELECT D.ID, F.KASA_AD, F.PROJE, F.LOKASYON FROM FINANS_DETAY D INNER JOIN FINANS F ON F.ID = D.FINANS WHERE D.ID >= 920000 ORDER BY D.ID"))
        ' The customer's opening balance against the carry-over card: its old balance less exactly what stands for it in the
        ' new year already (the open cheques and note, the new year's payment), so that its balance is the old year's (399.75).
        Assert.Equal({"920001|920002|62|1500.0000"}, Oku("SELECT KART_BORCLU, KART_ALACAKLI, FINANS_ISLEM_TURU, TUTAR FROM FINANS_DETAY WHERE ACIKLAMA = 'Devir'"))
        Assert.Equal({"920001|399.7500", "920010|1100.2500"}, Oku("SELECT KART, SUM(BORC) - SUM(ALACAK) FROM FINANS_DETAY_W WHERE KART IN (920001, 920010) GROUP BY KART ORDER BY KART"))
        Assert.Equal({"920020|920040|8.0000", "920021|920040|4.0000"}, Oku("SELECT S.LOKASYON, D.STOK, D.MIKTAR FROM SAYIM S INNER JOIN SAYIM_DETAY D ON D.SAYIM = S.ID ORDER BY S.LOKASYON"))
        Assert.Equal({"920200|FIS", "920201|FIS_DETAY", "920211|FINANS_DETAY"}, Oku("SELECT ID, TABLO FROM SEQUNCES WHERE ID IN (920200, 920201, 920211) ORDER BY ID"))
        Assert.Equal({"IX_FIS_FIS_TARIHI"}, Oku("SELECT name FROM sys.indexes WHERE name = 'IX_FIS_FIS_TARIHI'"))
    End Sub
End Class
