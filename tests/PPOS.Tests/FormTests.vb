Imports System.Windows.Forms
Imports P_POS
Imports Xunit

''' <summary>The screens open under Xvfb with their controls on them, and their buttons reach their handlers.</summary>
Public Class FormTests
    Private Shared Function Yeni(ad As String) As Form
        Return CType(Activator.CreateInstance(GetType(AnaFrm).Assembly.GetType("P_POS." & ad, True)), Form)
    End Function

    <Theory>
    <InlineData("FinasFrm", "ISLEM_TIPI,KartIdTxt,TUTAR_TXT,ACIKLAMA_TXT,KAYDET", "IPTAL")>
    <InlineData("ArayanlarFrm", "ARAYANLAR_GRID,YENILE", "KAPAT")>
    <InlineData("MerkezdenGelenPaketFrm", "PAKET_GRID,PAKETI_AL", "KAPAT")>
    <InlineData("BirlikteSatilanUrunlerFrm", "BIRLIKTE_SATILANLAR,URUNLER,TAMAM", "IPTAL")>
    <InlineData("EntSeting", "ENT_GRID,ENT_AC,ENT_YOGUN,ENT_KAPAT,URUNLERI_GONDER", "KAPAT")>
    <InlineData("SifreSorFrm", "YETKI_LBL,SIFRE_TXT,TAMAM", "IPTAL")>
    <InlineData("InternetKontrolFrm", "DURUM_LBL,TEKRAR_DENE", "KAPAT")>
    <InlineData("KisiSayisiFrm", "sayi,TAMAM", "IPTAL")>
    <InlineData("ParcalaSorarakFrm", "B1,B2,TAMAM", "IPTAL")>
    <InlineData("SayiGirisiFrm", "BASLIK_LBL,ACIKLAMA_LBL,girilenDeger,TAMAM", "IPTAL")>
    <InlineData("SorulanFiyat", "ACIKLAMA_LBL,girilenDeger,Doviz,TAMAM", "IPTAL")>
    <InlineData("IndirimFrm", "MATRAH_LBL,tutar,ALINAN_TUTAR,TAMAM", "IPTAL")>
    <InlineData("TeraziTartimFormu", "URUN_LBL,txtAgirlik,txtKapSayisi,txtDara,ETIKET_YAZ,TAMAM", "IPTAL")>
    <InlineData("PaketServisFrm", "AksiyonPanel,KURYE_CAGIR", "KAPAT")>
    Public Sub Opens_WithItsControls_AndItsCloseButtonAnswers(ad As String, kontroller As String, kapat As String)
        Using f = Yeni(ad)
            Goster(f)
            Assert.True(f.Visible)
            For Each k In kontroller.Split(","c)
                Assert.True(Uzerinde(f, k).Visible, ad & "." & k & " is hidden")
            Next
            ' Cancel answers Cancel, or the form closes.
            MesajlariKapat(Sub() Tikla(Uzerinde(f, kapat)), f)
            Assert.True(f.IsDisposed OrElse f.DialogResult = DialogResult.Cancel, ad & "." & kapat)
        End Using
    End Sub

    <Fact>
    Public Sub PaketServis_ContextMenuHoldsThePrintItems()
        Using f As New PaketServisFrm()
            Dim menu = f.SAG_MENU.Items.Cast(Of ToolStripItem).ToList()
            For Each k In {f.KASAYA_NAKIT_YAZDIR, f.KASAYA_NAKIT_YAZDIR_TIRE, f.SECILENLERE_ADISYON_YAZDIR, f.SECILENLERE_ADISYON_YAZDIR_TT}
                Assert.Contains(k, menu)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub IkinciEkran_TheOnlyAdvert_ComesBackAfterAProductPicture()
        ' The shop's one advert is REKLAM0.jpg; a product with a picture replaces it for a while.
        Dim reklam = IO.Path.Combine(Application.StartupPath, "REKLAM_RESIM", "REKLAM0.jpg")
        Dim urun = IO.Path.Combine(Application.StartupPath, "URUN_RESIM", "999000045.jpg")
        For Each dosya In {reklam, urun}
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(dosya))
            Using b As New Drawing.Bitmap(4, 4)
                b.Save(dosya, Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        Next
        Try
            Using f As New IkinciEkranFrm()
                Dim tik = Sub() GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.Zamanyayici, {EventArgs.Empty})
                ' A pass of the advert timer (REKLAM0, REKLAM-1 ... REKLAM-12) shows it.
                For i = 1 To 13 : tik() : Next
                Assert.NotNull(f.resim.BackgroundImage)
                ' The product's picture, then a product without one: the picture area is cleared and the adverts start again.
                f.ActivSatirResmi(999000045)
                f.ActivSatirResmi(999000046)
                Assert.Null(f.resim.BackgroundImage)
                For i = 1 To 13 : tik() : Next
                Assert.NotNull(f.resim.BackgroundImage)
            End Using
        Finally
            IO.File.Delete(reklam)
            IO.File.Delete(urun)
        End Try
    End Sub

    <Fact>
    Public Sub CancelledNumberDialogs_ReadAsNoEntry()
        ' The callers read an empty box after ShowDialog as "nothing entered".
        Using f As New SayiGirisiFrm()
            Goster(f)
            f.girilenDeger.Text = "12"
            f.IPTAL.PerformClick()
            Assert.Equal(String.Empty, f.girilenDeger.Text)
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub KisiSayisi_RefusesNoGuests_AcceptsACount()
        Using f As New KisiSayisiFrm()
            Goster(f)
            f.sayi.Text = "0"
            MesajlariKapat(Sub() f.TAMAM.PerformClick(), f)
            Assert.Equal(DialogResult.None, f.DialogResult)
            Assert.True(f.Visible)
            f.sayi.Text = "3"
            f.TAMAM.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Parcala_SplitsTheQuantityInTwo()
        Using f As New ParcalaSorarakFrm With {.GelenAdet = 5D}
            Goster(f)
            f.B1.Text = "2"
            Assert.Equal(3D, CDec(f.B2.Text))
            f.TAMAM.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Indirim_StopsAtTheUsersDiscountLimit()
        Using f As New IndirimFrm With {.YerelMatrah = 100D, .PosIskontoUstLimit = 10D}
            Goster(f)
            ' 80 to pay out of 100 is 20 % off: over the limit of 10 %.
            f.tutar.Text = "80"
            MesajlariKapat(Sub() f.TAMAM.PerformClick(), f)
            Assert.Equal(DialogResult.None, f.DialogResult)
            f.tutar.Text = "95"
            f.TAMAM.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub AnaFrm_OpensAfterLogin_AndItsReportTileOpensTheReports()
        OturumAc()
        ' The program starts the default instance (My.Forms.AnaFrm): the password dialog shows that one's tiles.
        Dim f = AnaEkran()
        Dim rapor As Rapor = Nothing
        ' Its Load asks for the password (123456 of 01_POS.sql); the report screen is closed by its own button.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.OfType(Of QUALALIA.SifreGirisFrm).ToList()
                                       k.KullaniciBilgileriniVer("123456")
                                   Next
                                   For Each k In Application.OpenForms.OfType(Of Rapor).Where(Function(x) x.Visible).ToList()
                                       rapor = k
                                       Tikla(k.CIKIS, True)
                                   Next
                               End Sub
            t.Start()
            AnaEkraniGoster(f)
            Try
                Assert.True(f.Visible)
                Assert.True(f.Tile_Control.Visible)
                Tikla(f.Tile_Control.Controls.Cast(Of Control).First(Function(c) c.Text = f.RAPORLAR.Text), True)
            Finally
                t.Stop()
                ' Disposed, not closed: its FormClosing ends the application. Its sending worker is not left running beside the next one's.
                GonderimiDurdur()
                f.Dispose()
            End Try
        End Using
        Assert.NotNull(rapor)
        Assert.True(rapor.IsDisposed)
    End Sub

    <Fact>
    Public Sub PosEkrani_OpensWithAnEmptySale_AndItsKeypadWritesIntoTheSearchBox()
        OturumAc()
        ' Hidden, not disposed: its first opening lays the program's one set of group buttons out on it.
        Dim f As New Pos_ekrani()
        Try
            ' As the sale tile opens it: a new receipt, then the screen.
            f.Yeni(Nothing, 0, 0, -1, "", "")
            Goster(f)
            ' A receipt another job left open is taken up at the first opening (power-cut recovery): the cashier starts a new one.
            If f.Id <> 0 Then f.Yeni(Nothing, 0, 0, -1, "", "")
            Assert.True(f.Visible)
            For Each k In {"DockSatis", "Aranan", "KT_NAKIT", "KT_TAHSILAT", "FIS_IPTAL", "LabelToplam", "urunlerPanel", "REnter"}
                Uzerinde(f, k)
            Next
            Assert.Equal(0, f.urunlerPanel.Controls.Count)
            f.Aranan.Text = String.Empty
            MesajlariKapat(Sub()
                               f.r1.PerformClick()
                               f.r2.PerformClick()
                           End Sub, f)
            Assert.Equal("12", f.Aranan.Text)
            f.RClear.PerformClick()
            Assert.Equal("1", f.Aranan.Text)
        Finally
            f.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub TahsilatFrm_Opens_AndItsCashButtonsAddUpTheTenderedAmount()
        OturumAc()
        ' As the sale screen opens it: a new payment, the amount due, the default customer.
        Using f As New TahsilatFrm()
            f.Yeni()
            f.txtTahsilatTutari.Text = "100"
            f.Carii = New Cari With {.Id = 0}
            Goster(f)
            Assert.True(f.Visible)
            For Each k In {"txtTahsilatTutari", "txtParaTutari", "TAHSILAT_INDIRIMI", "FisTipiTxt", "TahsilatDoviz"}
                Uzerinde(f, k)
            Next
            f.txtParaTutari.Text = String.Empty
            MesajlariKapat(Sub()
                               f.bn20.PerformClick()
                               f.bn50.PerformClick()
                           End Sub, f)
            Assert.Equal(CDec(f.bn20.Text) + CDec(f.bn50.Text), CDec(f.txtParaTutari.Text))
        End Using
    End Sub
End Class
