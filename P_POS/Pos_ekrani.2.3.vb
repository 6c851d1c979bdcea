' Resets and drives the sales form for one receipt: it clears state for a new receipt, runs
' load-time layout and permission setup, and routes keyboard input. Yeni sets the customer first,
' then the table, then many labels and fields, and derives the order type from the table and
' customer it just set. MeLoad runs the heavy layout work only while _yenimiAcildi is True, and
' clears that flag at once so later loads redo only the per-receipt steps. FormClosing hides the
' form by setting Opacity to 0, and PosEkraniShown brings it back to 1 on the next show. Shared
' settings live on Sabitler and are read and written throughout.
Imports System.Drawing.Imaging
Imports System.IO
Imports DevExpress.Utils
Imports P_POS.Sabitler.TabloAdlari
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports System.Linq
Imports System.Windows.Forms
Imports System.Threading

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a fresh receipt. YeniCari and YeniMasa must run before the order-type check further
    ''' down, because that check reads _masa and Carii, which they set. geciciSandale is stored only
    ''' at the end, after pending scale files are handled.
    ''' </summary>
    Public Sub Yeni(Optional masalardanSecilenMasa As masaBtn = Nothing, Optional cariId As Int64 = 0, Optional adresId As Int64 = 0, Optional geciciSandale As Int32 = -1, Optional yenicariAd As String = "")
        Id = 0
        GeciciFiyatId = 0

        YeniCari(cariId, adresId, yenicariAd)
        YeniMasa(masalardanSecilenMasa)
        ToplamLlb.Text = "0.00".ToString()
        KalanLbl.Text = "0.00".ToString()
        KISI_SAYISI.Text = "1".ToString()
        SANDALYE_X.Text = "1".ToString()

        Refnumber = 0

        Me.Toplamlar = Nothing
        Me.Toplamlar = New Toplamlar
        FisLimitiAsmaOnayi = False
        SON_SATIR.Text = Sabitler.SabitText.FiyatGor
        FIYAT_CARPANI.Image = Nothing
        ADISYON.Image = My.Resources.adisyonCB
        FiyatCarpaniText("1")
        MasaSecBtn.Enabled = True
        BOL.Enabled = True
        _mutfagaYazildi = False
        ADET.Text = "1".ToString()
        SetBelgeNotu(String.Empty)
        SolButonPaneliniDuzenle(1, 0)
        _birlestirilenMasalar = Nothing
        MerkezId = 0
        _posPaketDurumu = 1
        _redSebebi = String.Empty
        UrunleriTemizle()
        YAPILAN_ISKONTO.Text = String.Empty
        ISKONTO_ONCESI_TOPLAM.Text = String.Empty
        ' Row 1 of the totals panel is collapsed to zero height for the new receipt.
        TOPLAMLAR_PANEL.RowStyles(1) = New Windows.Forms.RowStyle(SizeType.Absolute, 0)
        bilgi.Text = String.Empty
        PERSONEL.Text = Sabitler.SabitText.Personel
        PERSONEL.Tag = String.Empty

        Sabitler.Dara = 0
        SCROL_BASA_KONUMLAN.Text = String.Empty
        SCROL_ORTAYA_KONUMLAN.Text = String.Empty
        SCROL_SONA_KONUMLAN.Text = String.Empty
        PuanPara = 0
        CariIndirimTutari = 0
        _fiyatGor = False 'Fiyat Gör Bekliyormu?
        PakettenGelenCari = 0
        PakettenGelenAdres = 0
        _geciciGarsoniye = 0
        GARSONIYE_UYGULA.Text = Sabitler.SabitText.Garsoniye
        Sabitler.GostergeBekleme()
        SolPaneliAyrla(True)



        OzelKod1 = 0L
        ' Order type: a table with id above 0 gives 2. With no table, package-service permission
        ' and a customer that is neither 0 nor the default gives 3. Anything else gives 1.
        ' Example: no table, permission on, customer id 42 that is not the default, so the type is
        ' 3.
        If _masa.GetId > 0 Then
            PosSiparisTipi = 2
        Else
            If Sabitler.Yetki.PaketServis AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                PosSiparisTipi = 3
            Else
                PosSiparisTipi = 1
            End If
        End If
        ' A 1 ms interval makes the main form's sender timer tick almost at once after the reset.
        AnaFrm.GONDER_TIMMER.Interval = 1
        AnaFrm.GONDER_TIMMER.Start()

        Aranan.Text = String.Empty
        _geciciBelgeTipiGiderPusulasimi = False
        UrunlerPanelZeminRengi()
        ParkEnable()
        _downTusuIleKimSecilmis = -1

        YeniDigiBizerbaDosyalar()
        _geciciSandalye = geciciSandale

        ' Lets queued window messages run before focus moves to the search box, so the refreshed
        ' controls are drawn first.
        Windows.Forms.Application.DoEvents()
        Aranan.Focus()


    End Sub

#Region "BelgeNotu"

    ''' <summary>
    ''' Trimmed, so a note of only spaces reads back as empty.
    ''' </summary>
    Private Function GetBelgeNotu() As String
        Return BELGE_NOTU_LABEL.Text.Trim
    End Function

    Private Sub SetBelgeNotu(ByVal gelen As String)
        BELGE_NOTU_LABEL.Text = gelen
    End Sub

#End Region



    ''' <summary>
    ''' The alternate background marks the pending expense-voucher mode. Yeni clears that flag
    ''' before calling this, so a new receipt always gets the white panel.
    ''' </summary>
    Private Sub UrunlerPanelZeminRengi()
        If _geciciBelgeTipiGiderPusulasimi Then
            urunlerPanel.BackColor = Color.Thistle
        Else
            urunlerPanel.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Handles files collected in _silinecekDosyalar, with the action chosen by the active group
    ''' text. For "DIGI" the files are deleted and the waiting items are placed. For "BIZERBA" each
    ''' file is renamed in its own folder by adding ".xxx", then the waiting list is reloaded. The
    ''' list is set to Nothing for every group, so a second call does nothing until it is filled
    ''' again.
    ''' </summary>
    Private Sub YeniDigiBizerbaDosyalar()
        Dim dosya As String
        If Not IsNothing(_silinecekDosyalar) Then
            If _silinecekDosyalar.Count > 0 Then
                If Sabitler.AktifGrup.Text = "DIGI".ToString Then
                    For Each dosya In _silinecekDosyalar
                        If File.Exists(dosya) Then File.Delete(dosya)
                    Next
                    _yerlesim.TerazidenGelenleriYerlestir(_yerlesim.DigiBekleyenler, Sabitler.AktifGrup)
                ElseIf Sabitler.AktifGrup.Text = "BIZERBA".ToString Then
                    For Each dosya In _silinecekDosyalar
                        If File.Exists(dosya) Then
                            ' Only the last path segment is kept because RenameFile takes a bare
                            ' new name. Example: "C:\in\a.txt" becomes "a.txt.xxx" in C:\in.
                            Dim s As String() = Split(dosya, "\")
                            Dim fod As String = s(s.Count - 1)
                            My.Computer.FileSystem.RenameFile(dosya, fod & ".xxx")
                        End If
                    Next

                    _yerlesim.BizerbaBekleyenler(Sabitler.AktifGrup)
                End If
            End If
        End If
        _silinecekDosyalar = Nothing
    End Sub

    Private Sub Pos_ekrani_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Aranan.Focus()
        ' Puts the caret after the existing search text so typing appends to it.
        Aranan.SelectionStart = Aranan.Text.Length + 1
    End Sub

    Public Function GeciciBelgeTipiGiderPusulasimi() As Boolean
        Return _geciciBelgeTipiGiderPusulasimi
    End Function

    ''' <summary>
    ''' The first block runs only on the first load. The steps after it run on every load, and
    ''' AlYadaBul runs while TAHSILAT_PANEL is disabled. Any exception re-enables that panel before
    ''' the error is shown, so it is not left locked.
    ''' </summary>
    Private Sub MeLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            DuzenlemeModu(False)
            If _yenimiAcildi Then
                _yenimiAcildi = False

                DockYerlesim()
                Kisayollar()
                If Not Sabitler.Yetki.PaketServis Then
                    PAKET_SERVIS_SEC.Visible = False
                    CARI_MASA_PANEL.ColumnStyles(2).Width = 0
                End If
                If Not Sabitler.RestorantMi Then
                    PosIseEkran()
                Else
                    RestoranIseEkran()
                End If

                DuzeltButonuKotrol()
                KT_TAHSILAT.Enabled = Sabitler.Yetki.Tahsilat
                KT_TAHSILAT.Visible = Sabitler.Yetki.Tahsilat
                CIKIS.Enabled = Sabitler.Yetki.Cikis
                CIKIS.Visible = Sabitler.Yetki.Cikis
                FIYAT_SEC.Text = Sabitler.KullaniciFiyatAd
                GIDER_PUSULASI.Enabled = Sabitler.Yetki.GiderPusulasi
                GIDER_PUSULASI.Visible = Sabitler.Yetki.GiderPusulasi
                CekmeceKotrol()
                PaketButonuKontrol()
                _yerlesim.IlkEkranYerlestir()
                TahsilYerlesim()

                DIZAYN.Text = Sabitler.Dil.Cevir(DIZAYN.Text, False)
                If Sabitler.Yetki.UrunArama Then WB.RunWorkerAsync()

                Sabitler.Dil.Change(Me)

                secilenToplamLbl.ForeColor = Sabitler.SeciliUrunRenk
                ' Screen height sets the height of forms opened later. At 600 the compact layout
                ' is applied and height is screen minus top. At 768 another 55 is taken off, so
                ' with a top of 100 it is 768-100-55=613. Any other height uses 450.
                Select Case Sabitler.ScreenH
                    Case 600
                        EkranBoyutu768DenKucuk()
                        Sabitler.AcilanFormHeight = Sabitler.ScreenH - Sabitler.AcilanFormTop
                    Case 768
                        Sabitler.AcilanFormHeight = Sabitler.ScreenH - Sabitler.AcilanFormTop - 55
                    Case Else
                        Sabitler.AcilanFormHeight = 450
                End Select
                ElektirikKesintisiKontrol()

            End If
            IsDefinetPromasyon()

            TAHSILAT_PANEL.Enabled = False
            _geciciBelgeTipiGiderPusulasimi = False
            AlYadaBul()
            Sabitler.AcilanFormLeft = DockSatis.Left
            If Sabitler.AcilanFormLeft = 0 Then Sabitler.AcilanFormLeft = 80 'HATA oldu 08022021
            TAHSILAT_PANEL.Enabled = True
            URUN_PANEL.Enabled = True
            ' An empty product panel marks the table as new for the later steps.
            If urunlerPanel.Controls.Count = 0 Then
                _masaYenimi = True
            End If
            BekleyenBotunuKotrolu()
            If Sabitler.Yetki.TelefonSiparisiAlir AndAlso Sabitler.Yetki.PaketServis Then
                SAYICI.Enabled = True
            End If
            ParkEnable()

            Aranan.Focus()

        Catch ex As Exception
            TAHSILAT_PANEL.Enabled = True
            MessageBox.Show(Me, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PosEkraniShown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Undoes the Opacity of 0 set in FormClosing, so a reopened form is visible again.
        If Opacity = 0 Then Opacity = 1
        Application.DoEvents()
        ' The payment menu switch is skipped on the first showing and runs only when it is not
        ' already on the payment buttons.
        If Not _yenimiAcildi Then
            If Not _isVisibleMenuButonmuTahsilat Then TahsilatMenuDegis()
        End If
        KisiSayisiSor()

    End Sub

    Private Sub Pos_ekrani_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl combinations only control layout editing, and the Exit Sub stops them from also
        ' firing the plain function-key actions. F9 starts moving items, F10 ends it and saves,
        ' and F11 works only while editing. F11 asks separately about sorting groups and products
        ' by name, and restarts the application if either was applied.
        If Windows.Forms.Control.ModifierKeys = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.F9
                    Cursor = Cursors.Hand
                    Sabitler.SatisEkranindaUrunGrupYeriDegis = True
                    _yerlesim.SiraDegisGrupYeriniKaydet()
                    _yerlesim.SiraDegisUrunYeriniKaydet()
                    _yerlesim.SiraDegisNew()
                Case Keys.F10
                    Sabitler.SatisEkranindaUrunGrupYeriDegis = False
                    Cursor = Cursors.Default
                    _yerlesim.SiraDegisGrupYeriniKaydet()
                    _yerlesim.SiraDegisUrunYeriniKaydet()
                    _yerlesim.SiraDegisNew()
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapildi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Case Keys.F11
                    Dim gerceklestirdinmi As Boolean
                    If Sabitler.SatisEkranindaUrunGrupYeriDegis Then
                        If Sabitler.SorSoru("GRUP_SIRALAMASI_ADA_GORE_YAPSINMI", "DIKKAT", "", False, False, True) Then
                            _yerlesim.SiraDegisSiraAdaGoreGrup()
                            gerceklestirdinmi = True
                        End If
                        If Sabitler.SorSoru("URUN_SIRALAMASI_ADA_GORE_YAPSINMI", "DIKKAT", "", False, False, True) Then
                            _yerlesim.SiraDegisSiraAdaGoreUrun()
                            gerceklestirdinmi = True
                        End If
                        If gerceklestirdinmi Then Windows.Forms.Application.Restart()
                    End If
            End Select
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.F2
                ' Key preview is off while the button action runs, so key presses inside that
                ' action do not come back through this handler. It is turned back on afterwards.
                KeyPreview = False
                If FIS_IPTAL.Enabled Then FIS_IPTAL.PerformClick()
                KeyPreview = True
            Case Keys.F3
                KeyPreview = False
                If FIS_IKRAM.Enabled Then FIS_IKRAM.PerformClick()
                KeyPreview = True
            Case Keys.F4
                KeyPreview = False
                ' F4 and F6 both start payment with the KT_TAHSILAT button. They differ only in
                ' the last argument, False for F4 and True for F6.
                TahsilatIslemi(KT_TAHSILAT, 0, False)
                KeyPreview = True
            Case Keys.F6
                KeyPreview = False
                TahsilatIslemi(KT_TAHSILAT, 0, True)
                KeyPreview = True
            Case Keys.F7
                KeyPreview = False
                If DUZELT.Enabled Then DUZELT.PerformClick()
                KeyPreview = True
            Case Keys.F8
                KeyPreview = False
                If ADISYON.Enabled Then ADISYON.PerformClick()
                KeyPreview = True
            Case Keys.F9
                KeyPreview = False
                If MUTFAK.Enabled Then MUTFAK.PerformClick()
                KeyPreview = True
            Case Keys.F10
                KeyPreview = False
                If CIKIS.Enabled Then CIKIS.PerformClick()
                KeyPreview = True
            Case Keys.F11
                KeyPreview = False
                If CariSecBtn.Enabled Then CariSecBtn.PerformClick()
                KeyPreview = True
            Case Keys.Escape
                CIKIS.PerformClick()
            Case Keys.Down
                Urun_Secim_Asagi(True)
            Case Keys.F5
            Case Keys.Up
                Urun_Secim_Asagi(False)
            Case Else
        End Select
    End Sub


    Private Sub Pos_ekrani_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Typing while focus is elsewhere and the search box is empty sends the input to the
        ' search box. Backspace only moves focus, "*" is swallowed, and any other character
        ' replaces the search text. Example: pressing "7" leaves "7" in the box with the caret
        ' after it.
        If Not Aranan.Focused AndAlso Aranan.Text.Trim = "" Then
            Aranan.Focus()
            Select Case e.KeyChar
                Case Chr(8) 'Backspace tuşu basıldığında Aramaya gidemesin
                Case Chr(42) '*
                    e.Handled = True
                Case Else
                    Aranan.Text = e.KeyChar.ToString
                    Aranan.SelectionStart = Aranan.Text.Length + 1
                    e.Handled = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Leaves layout editing and design mode, saves the item order, and records the open state with
    ''' True. A second-screen form is cleared only when more than one screen exists and that form is
    ''' open. Opacity 0 hides the form until PosEkraniShown restores it.
    ''' </summary>
    Private Sub Pos_ekrani_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Sabitler.DizaynMi = False
        Sabitler.SatisEkranindaUrunGrupYeriDegis = False
        _yerlesim.SiraDegisNew()
        KaydetPosAcik(True)
        If System.Windows.Forms.Screen.AllScreens.Count > 1 AndAlso Sabitler.FormAcikmi(IkinciEkranFrm.Name) Then
            IkinciEkranFrm.URUNLER.Controls.Clear()
            IkinciEkranFrm.ISKONTO_ONCESI_TOPLAM.Text = ""
            IkinciEkranFrm.YAPILAN_ISKONTO.Text = ""
            IkinciEkranFrm.TOPLAM.Text = "0.00".ToString()
            IkinciEkranFrm.KALAN.Text = ""
            IkinciEkranFrm.bilgi.Text = ""
        End If
        Sabitler.GostergeBekleme()
        MasaSecBtn.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        MasaSecBtn.Text = ""
        ' The key lock is released only outside restaurant mode, when the register brand setting
        ' is 1 and the Vera object exists.
        If Not Sabitler.RestorantMi AndAlso Sabitler.YazarkasaMarkasi = 1 AndAlso Not IsNothing(Sabitler.Vera) Then
            Sabitler.Vera.TusKilidiniKapat()
        End If

        Opacity = 0

    End Sub
    Private Sub BelgeNotu_Click(sender As Object, e As EventArgs) Handles BELGE_NOTU.Click
        ' Stops here when the processing check returns True. The note dialog opens only for a
        ' receipt that already has an Id, and the note is refreshed after the dialog closes.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Id > 0 Then
            Using form As New BelgeNotuFrm
                form.PosId = Id
                form.ShowDialog()
                BelgeNotuGuncelle()
            End Using

        End If
    End Sub


End Class
