Imports Entegrasyon
Imports System.Collections.Generic
Imports FastReport
Imports DevExpress.XtraBars.Docking2010.Views
Imports P_POS.Sabitler.SabitText

Imports DevExpress.XtraTreeList
Imports P_POS.Enums
Imports Extensions
Imports ImpProSim
Imports P_POS.YemekSepetiFiscalModul

Imports System.Net.Http.Headers
Imports System.Net.Http

Imports P_POS.OrtakJson
Imports ErgosisReader.Extensions
Imports System.Data.SqlClient
Imports ImpProESC
Imports System.Linq
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the form is shown; exceptions are swallowed, and the Finally block makes sure
    ''' the form ends up visible and that the guest count prompt always runs last.
    ''' </summary>
    Private Sub PosEkraniShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' FormClosing hides the form by setting Opacity to 0, so any value below 1 is raised
            ' to fully visible before messages are pumped and the form paints.
            If Math.Abs(Opacity - 0) < 1 Then Opacity = 1
            Application.DoEvents()
            ' The collection menu is switched only for a receipt that was not just opened and when
            ' the collection menu button is not already visible.
            If Not YenimiAcildi AndAlso Not _isVisibleMenuButonmuTahsilat Then
                TahsilatMenuDegis()
            End If
        Catch ex As Exception
        Finally
            If Math.Abs(Opacity - 0) < 1 Then Opacity = 1
            KisiSayisiSorShown()
        End Try

    End Sub
    Private Sub Pos_ekrani_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only plain Ctrl is matched by this equality; Ctrl+Shift or Ctrl+Alt combinations fail it
        ' and fall through to KeyDownControl as ordinary keys.
        If Control.ModifierKeys = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.Delete
                    ' KeyPreview is off while the click handler runs, so key events raised
                    ' meanwhile are not first routed through this form's KeyDown; it is turned
                    ' back on afterwards.
                    Me.KeyPreview = False
                    If SATIR_IPTAL.Enabled Then SATIR_IPTAL.PerformClick()
                    Me.KeyPreview = True
                Case Keys.F9
                    ' Ctrl+F9 enters layout editing with a hand cursor, and Ctrl+F10 saves the
                    ' positions and restores the default cursor; the layout helper receives the
                    ' cursor each time.
                    Me.Cursor = Cursors.Hand
                    GrupUrunYerlesim.GetInstance.PosEkraniCursor = Me.Cursor
                    GrupUrunYerlesim.GetInstance.InitalPosition()
                Case Keys.F10
                    Me.Cursor = Cursors.Default
                    GrupUrunYerlesim.GetInstance.PosEkraniCursor = Me.Cursor
                    GrupUrunYerlesim.GetInstance.SavePosition()
                Case Keys.F11
                    Me.Cursor = Cursors.Default
                    ' After confirmation, Ctrl+F11 resets group and product order to name order,
                    ' saves it, and restarts the application so the new layout is loaded.
                    If SorSoru("GRUP_VE_URUN_SIRALAMASI_ADA_GORE_YAPSINMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) = True Then
                        GrupUrunYerlesim.GetInstance.ResetPositionAndSave()
                        Application.Restart()
                    End If
                Case Keys.F
                    ' The price change needs the permanent price change permission, but the search
                    ' box is cleared and the selection removed either way.
                    If Yetki.FiyatiKaliciDegistirme = True Then FiyatiKaliciDegistir()
                    BarkodTemizle(True)
                    SecimiKaldir()

            End Select

        Else
            KeyDownControl(e)

        End If

    End Sub

    ''' <summary>
    ''' Reads a new price for the selected product, writes it to the server and, if sync is enabled,
    ''' also to the local database, then updates the line, totals and caches. The dialog is
    ''' prefilled with the current price at Yuvarlamasayisi decimals; for example 12.5 with 2
    ''' decimals shows 12.50.
    ''' </summary>
    Private Sub FiyatiKaliciDegistir()
        Dim deger As Decimal
        Dim SeciliUrun = urunlerPanel.SeciliUrun
        If IsNothing(SeciliUrun) Then Exit Sub
        Using frm As New SayiGirisiFrm
            frm.girilenDeger.ToolTipTitle = "MASK_SATIR"
            frm.BASLIK_LBL.Name = "FIYATI_KALICI_DEGISTIRME"
            frm.Barkod = SeciliUrun.Barkod
            frm.ACIKLAMA_LBL.Text = SeciliUrun.Ad
            frm.girilenDeger.Text = SeciliUrun.Fiyat.ToString("N" & Sabitler.Yuvarlamasayisi)
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                ' Text that cannot be converted becomes 0, which the next check rejects together
                ' with negative values, so no change is made.
                deger = Sabitler.CDec_(frm.girilenDeger.Text, 0D)


                If deger > 0 Then
                    ' Single quotes in the barcode are doubled so the value stays inside the
                    ' string literal; the user's KullaniciFiyatId is sent, not the temporary
                    ' GeciciFiyatId.
                    Dim cmd = "EXEC POS_FIYAT_DEGIS @BARKOD='" & Replace(SeciliUrun.Barkod, "'", "''") & "',@STOK_FIYAT_AD=" & KullaniciFiyatId & ",@YENI_FIYAT=" & deger.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",@KULLANICI=" & Sabitler.Kullanici & ",@PC_AD=" & PcId
                    Dim result = Sabitler.DblServer.SaveRow(cmd, True)
                    If result Then
                        If Sabitler.HasEszamanlama Then
                            ' The local copy is written only after the server accepted the change,
                            ' so a failed server save leaves both databases and the screen
                            ' unchanged.
                            Sabitler.DblLocal.SaveRow(cmd, True)
                        End If
                        SeciliUrun.Fiyat = deger
                        SeciliUrun.Degisti(False)
                        AltToplamAlGoster(True, True, 1, True)
                        ' The stock search cache is dropped so the next search reads the new
                        ' price.
                        Utility.Cache.RemoveIn("POS_STOK_ARAMA")
                        ' The group price display is refreshed only when the open product group
                        ' contains this barcode.
                        If Not IsNothing(GrupUrunYerlesim.GetInstance.AktifGrup) AndAlso GrupUrunYerlesim.GetInstance.AktifGrup.Urunler.Any(Function(x) x.Barkod = SeciliUrun.Barkod) Then
                            StateProductPrice.GetInstance.PriceControl()
                        End If
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Maps plain function keys to buttons, each only when the target is enabled (visible for F1).
    ''' F4 and F6 call the collection routines directly instead of clicking the buttons, and F5
    ''' calls the credit collection with no enabled check.
    ''' </summary>
    Private Sub KeyDownControl(e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F1
                Me.KeyPreview = False
                If CEKMECE.Visible Then
                    CEKMECE.PerformClick()
                End If
                Me.KeyPreview = True
            Case Keys.F2
                Me.KeyPreview = False
                If FIS_IPTAL.Enabled Then FIS_IPTAL.PerformClick()
                Me.KeyPreview = True
            Case Keys.F3
                Me.KeyPreview = False
                If FIS_IKRAM.Enabled Then FIS_IKRAM.PerformClick()

                Me.KeyPreview = True
            Case Keys.F4
                Me.KeyPreview = False
                If KT_TAHSILAT.Enabled Then
                    TahsilatIslemi(KT_TAHSILAT, 0, 0)

                End If
                Me.KeyPreview = True
            Case Keys.F6
                Me.KeyPreview = False
                If KT_NAKIT.Enabled Then
                    NakitIslemiTahsilatIslemi()

                End If
                Me.KeyPreview = True
            Case Keys.F7
                Me.KeyPreview = False
                If DUZELT.Enabled Then DUZELT.PerformClick()
                Me.KeyPreview = True
            Case Keys.F8
                Me.KeyPreview = False
                If ADISYON.Enabled Then ADISYON.PerformClick()
                Me.KeyPreview = True
            Case Keys.F9
                Me.KeyPreview = False
                If MUTFAK.Enabled Then MUTFAK.PerformClick()

                Me.KeyPreview = True
            Case Keys.F10
                Me.KeyPreview = False
                If CIKIS.Enabled Then CIKIS.PerformClick()

                Me.KeyPreview = True
            Case Keys.F11
                Me.KeyPreview = False
                If CariSecBtn.Enabled Then CariSecBtn.PerformClick()
                Me.KeyPreview = True
            Case Keys.F5
                Me.KeyPreview = False
                VeresiyeTahsilatIslemi()
                Me.KeyPreview = True
            Case Keys.Escape
                ' The third argument tells the exit routine whether the receipt still has lines.
                CikisIslemi(True, False, urunlerPanel.Controls.Count > 0)
            Case Keys.Down ' aşağı
                ' Down moves the product selection down one row and Up moves it up.
                Urun_Secim_Asagi(True)
            Case Keys.Up ' yukarı
                Urun_Secim_Asagi(False)
        End Select

    End Sub


    ''' <summary>
    ''' When the search box is not focused and is empty, the typed character starts a new search
    ''' there. '*' is swallowed, Backspace only moves focus, and when the box already has text
    ''' nothing is redirected.
    ''' </summary>
    Private Sub Pos_ekrani_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If Not Aranan.Focused AndAlso String.IsNullOrWhiteSpace(Aranan.Text) Then
            Aranan.Focus()
            Select Case e.KeyChar
                Case "*"c
                    e.Handled = True
                Case ControlChars.Back ' silme tusu girisi Key.Back

                Case Else
                    Aranan.Text = e.KeyChar.ToString()
                    ' The caret goes after the character so the next keystroke, which then arrives
                    ' in the focused box, appends to it.
                    Aranan.SelectionStart = Aranan.Text.Length + 1
                    ' Herhangi bir tuşa basılmışsa ve arama metin kutusu boş ise
                    ' karakteri arama metin kutusunun text değişkenine aktar.
                    e.Handled = True

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Closing is refused and logged while any line is on the panel, and also while Alt is held.
    ''' Otherwise the form resets its state, closes helper forms, clears the second screen and hides
    ''' itself instead of being destroyed.
    ''' </summary>
    Private Sub Pos_ekrani_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If urunlerPanel.Controls.Count > 0 Then
                GetLog("Pos_Ekrani").WriteError("EKRANDA URUN VARKEN KATILMAYA CALISILDI")
                e.Cancel = True
                Exit Sub
            End If

            If Control.ModifierKeys = Keys.Alt OrElse Control.ModifierKeys = Keys.F4 Then
                e.Cancel = True
                Exit Sub
            End If

            IsDizayn = False
            KaydetPosAcik(True)
            If IsOpenedForm("BagliUrun") Then BagliUrun.Close()
            If IsOpenedForm("MutfagaNotGonder") Then MutfagaNotGonder.Close()
            XIkinciEkranAltToplamlariBosalt()
            Gosterge.GetInstance.Bekleme()
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty
            ' The scale is stopped only when it runs without its own screen.
            If TeraziyiEkransizKullan AndAlso Not IsNothing(Terazi) Then Terazi.Stops()
            ' Opacity 0 together with Id 0 leaves the form blank for reuse; PosEkraniShown
            ' restores the opacity on the next show.
            Me.Opacity = 0
            Me.Id = 0

            CloseKartOkuyucu()
        Catch ex As Exception
            GetLog("Pos_ekrani").WriteError("FormClosing", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Notes exist only for a saved receipt (Id &gt; 0); the staff check runs only if the dialog
    ''' made a change, but the note display is refreshed in every case.
    ''' </summary>
    Private Sub BelgeNotu_Click(sender As Object, e As EventArgs) Handles BELGE_NOTU.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Id > 0 Then
            Using frm As New BelgeNotuFrm
                frm.PosId = Id
                frm.ShowDialog()
                If frm.IslemYapildi Then PersonelDegisimKotrol()
                BelgeNotuGuncelle()
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Sets the guest count from the search box; empty, non-numeric, zero or negative input leaves
    ''' it unchanged. Typing 4 and pressing the button shows 4 and recalculates totals when the
    ''' service charge comes from the guest count, or, when it does not, a guest count barcode is
    ''' set.
    ''' </summary>
    Private Sub KisiSayisi_Click(sender As Object, e As EventArgs) Handles KISI_SAYISI.Click
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If Sabitler.CInt_(Aranan.Text, 0) > 0 Then
            KISI_SAYISI.Text = (Sabitler.CInt_(Aranan.Text, 0)).ToString
            If Sabitler.GarsoniyeVarmi AndAlso GarsoniyeKisiSayisindan Then
                AltToplamAlGoster(False, True, 1, True)
            ElseIf Not GarsoniyeKisiSayisindan AndAlso GarsoniyeKisiSayisiBarkodu.ExNotEmpty Then
                AltToplamAlGoster(False, True, 1, True)
            End If
            PersonelDegisimKotrol()

        End If
        BarkodTemizle(True)
    End Sub

#Region "Ipatal"
    ''' <summary>
    ''' With line cancel permission, possibly granted by an extra password, the quantity button is
    ''' switched to negative so the next product entered reduces the receipt instead of adding to
    ''' it.
    ''' </summary>
    Private Sub Ipatal_Click(sender As Object, e As EventArgs) Handles FK_IPTAL.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        If KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", False, Yetki.SatirIptal, "") Then
            ADET.SetNegative()
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' When something has already been collected, refuses a correction whose removed amount exceeds
    ''' what is still unpaid. The loop exits after its first pass, so only the last row's amount is
    ''' used; for example, a total of 100 with 30 collected leaves 70, so a last row of 80 is
    ''' refused.
    ''' </summary>
    Private Function KontrolDuzelt() As Boolean
        Dim kalanToplam = Toplamlar.GetTahsilatTotal
        Dim dusulecekTutar As Decimal
        If kalanToplam > 0 Then
            For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim satir As Satir = TryCast(urunlerPanel.Controls(i), Satir)
                dusulecekTutar += satir.Tutar
                Exit For
            Next
            If dusulecekTutar > Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                BarkodTemizle(True)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Removes the last line, together with a trailing service charge line. Retail always asks for
    ''' line cancel permission; restaurant asks only when the last line was already printed to the
    ''' kitchen.
    ''' </summary>
    Private Sub Duzelt_Click(sender As Object, e As EventArgs) Handles DUZELT.Click

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Not KontrolDuzelt() Then Exit Sub
        Dim success As Boolean
        If Not IsRestorant Then
            success = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
        Else
            If urunlerPanel.SonUrunYazdirilmisMi Then
                success = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
            Else
                success = True
            End If
        End If
        If Not success Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SON_SATIR_IPTAL_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Else
            ' A receipt with a single line cannot be corrected this way; that case shows the last
            ' product cancel message.
            If urunlerPanel.Controls.Count > 1 Then
                Dim liste As New ArrayList
                For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                    Dim satir = TryCast(urunlerPanel.Controls(i), Satir)
                    Dim garsoniyemi = ExGarsoniyeUrunu(satir.Barkod)
                    ' Checked on every pass before deleting: a single remaining row, or a service
                    ' charge row when only two remain, is never removed and the whole correction
                    ' stops.
                    If urunlerPanel.Controls.Count = 1 Then ' garsoniye olup olmadığına bakmadan
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Exit Sub
                    ElseIf urunlerPanel.Controls.Count = 2 AndAlso garsoniyemi Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Exit Sub
                    End If
                    ' Rows already collected are skipped, and only rows whose Sil call succeeds
                    ' contribute a cancel record to the list.
                    If IsNothing(satir) = False AndAlso satir.TahsilEdildi = False Then


                        If satir.Sil(New DeleteInfo("Duzelt", "Duzelt")) Then
                            liste.Add(satir.KayitSetiVerIptal)
                            UrunDispose(satir)
                        End If
                    End If

                    ' The walk continues to the previous row only after a service charge row, so
                    ' for rows A, B and a service charge, both the service charge and B are
                    ' removed and A stays.
                    If Not garsoniyemi Then Exit For
                Next


                AltToplamAlGoster(True, True, 1, True)
                urunlerPanel.SeciliUrunSayisi = 0
                SolButonPaneliniDuzenle(1, 0)


                ' The cancel records gathered above are saved as a last line cancel after totals
                ' and the left button panel are refreshed.
                Kaydetiptal(SabitText.SonsatirIptal, liste, True, 0D, Nothing, False, False)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub


    Private Sub Adisyon_Click(sender As Object, e As EventArgs) Handles ADISYON.Click

        YazAdisyon()
    End Sub


    ''' <summary>
    ''' Returns the chosen bill printer, or 0 when asking is not permitted, no printer is chosen, or
    ''' the printer list exists but is empty.
    ''' </summary>
    Private Function AdisyonYazicisiSor() As Integer
        If Yetki.AdisyonYazicisiSor Then
            If Not IsNothing(PosYaziciAdlari) AndAlso PosYaziciAdlari.Count = 0 Then Return Nothing
            YaziciSecimiMutfak.ShowDialog()


            Dim secilenYazici = YaziciSecimiMutfak.SecilenYazici
            If secilenYazici > 0 Then
                Return secilenYazici
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the panel from the stored lines when the saved receipt was changed on another
    ''' terminal. The procedure receives the receipt id and current total, and a non-empty result
    ''' replaces every line; a table-less receipt of the default customer is skipped unless the flag
    ''' is set.
    ''' </summary>
    Private Sub MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
        If (Sabitler.IsRestorant OrElse masaIceriginiBaskasiDegistirdiKoroluBekleyenYap) AndAlso Not Id = 0 Then
            If masaIceriginiBaskasiDegistirdiKoroluBekleyenYap OrElse Not (_masa.GetId = 0 AndAlso Carii.Id = VarsayilanCari) Then
                Dim posSatirs = DataDapper.GetList(Of PosSatir)("EXEC PosSatirBaskasiDegismis @POS_GECICI=" & Id & ",@TUTAR=" & Convert.ToString(Toplamlar.Tutar, System.Globalization.CultureInfo.InvariantCulture))

                If Not IsNothing(posSatirs) AndAlso posSatirs.Count > 0 Then
                    Dim garsoniye = posSatirs(0).GeciciGarsoniye
                    If garsoniye > 0 Then _geciciGarsoniye = garsoniye 'Garsoniye fiyat degismis ise
                    _urunlerRemove = False
                    _urunlerAdd = False
                    SatirlariTemizle()

                    urunlerPanel.SeciliUrunSayisi = 0
                    Dim urunleriAktar As New List(Of Satir)
                    _bulDanGeldi = True
                    Try
                        ' Extras for all rows are loaded in one batch and handed to each row, and
                        ' the rows are added to the panel with a single AddRange.
                        Dim satirEkleri = Satir.EkleriTopluYukle(Id, posSatirs)
                        For Each posSatir In posSatirs
                            Dim urun = New Satir
                            urun.DatadanOkuSatir(posSatir, satirEkleri)
                            urunleriAktar.Add(urun)
                            UrunEvent(urun)

                        Next
                        urunlerPanel.Controls.AddRange(urunleriAktar.ToArray)
                    Finally
                        _bulDanGeldi = False
                    End Try
                    ' The second screen is filled again because the panel was cleared.
                    XIkinciEkranaTumUrunleriEkle()
                    _urunlerRemove = True
                    _urunlerAdd = True
                    AltToplamAlGoster(True, True, 1, True)
                End If
            End If
        End If
    End Sub


    Private Sub Mutfak_Click(sender As Object, e As EventArgs) Handles MUTFAK.Click
        YazMutfak(False, True)

    End Sub
    ''' <summary>
    ''' With no list, every row re-evaluates its own printed state; otherwise only rows sent to one
    ''' of the listed printers are marked printed, and each row is redrawn.
    ''' </summary>
    Private Sub YazildiOlarakIsaretle(yazilanlar As List(Of Integer))
        If IsNothing(yazilanlar) OrElse yazilanlar.Count = 0 Then
            For Each kontrol As Satir In urunlerPanel.Controls
                kontrol.YazilmisMi()
                kontrol.Ekran()
            Next
        Else
            For Each kontrol As Satir In urunlerPanel.Controls
                If YaziciVarmi(yazilanlar, kontrol) Then
                    kontrol.Yazildi = True
                    kontrol.Ekran()
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A row matches when any of its three printers is in the list; for example, list {3} and
    ''' printers 1, 3, 0 give True.
    ''' </summary>
    Private Function YaziciVarmi(yazilanlar As List(Of Integer), urun As Satir) As Boolean
        Return (yazilanlar.Contains(urun.Yazici) OrElse yazilanlar.Contains(urun.Yazici2)) OrElse yazilanlar.Contains(urun.Yazici3)

    End Function

    ''' <summary>
    ''' Requires the feature and a table with a positive id; a receipt with no table never counts.
    ''' </summary>
    Private Function IsMars() As Boolean
        Return MarsVar AndAlso Not IsNothing(_masa) AndAlso _masa.GetId > 0
    End Function

    ''' <summary>
    ''' Sends every unprinted row that has a kitchen printer to the chosen printer; rows with
    ''' printer 0 keep it, and choosing nothing leaves all rows as they were.
    ''' </summary>
    Private Sub MutfakYazicisiSor()
        If Yetki.SecimliMutfakYazicisiSor Then
            If IsNothing(PosYaziciAdlari) OrElse PosYaziciAdlari.Count = 0 Then Exit Sub
            YaziciSecimiMutfak.ShowDialog()


            Dim secilenYazici = YaziciSecimiMutfak.SecilenYazici
            If secilenYazici > 0 Then
                For Each item As Satir In urunlerPanel.Controls
                    If item.Yazici > 0 AndAlso Not item.Yazildi AndAlso item.Yazici <> secilenYazici Then
                        item.YaziciDegisti(secilenYazici)
                    End If
                Next

            End If
        End If
    End Sub

    ''' <summary>
    ''' Customers with a prepaid card cannot change the price list, and this check runs before the
    ''' receipt closed check.
    ''' </summary>
    Private Sub FiyatSec_Click(sender As Object, e As EventArgs) Handles FIYAT_SEC.Click
        If Carii.OnOdemeliKart Then
            FiyatDegisikligiOnODemeliKartUyarisi()
            Exit Sub
        End If
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        Using frm As New FiyatSecFrm
            frm.ShowDialog()

            ' A GeciciFiyatId of 0 after the dialog skips re-pricing entirely.
            If Me.GeciciFiyatId <> 0 Then
                For Each item As Satir In urunlerPanel.Controls

                    ' Collected rows, service charge rows and rows whose unit asks for a price
                    ' keep their price.
                    If Not IsNothing(item) AndAlso Not item.TahsilEdildi AndAlso Not ExGarsoniyeUrunu(item.Barkod) AndAlso Not FiyatSorulacakBirim.Contains(item.StokBirimId) Then
                        ' Rows with a nonzero IkramOncesiFiyat get the new list through
                        ' IkramOncesiFiyatiUygula; all others get it through FiyatiUygula.
                        If item.IkramOncesiFiyat = 0 Then
                            item.FiyatiUygula = Me.GeciciFiyatId
                        Else
                            item.IkramOncesiFiyatiUygula = Me.GeciciFiyatId
                        End If
                        item.Degisti(False)
                    End If

                Next

                AltToplamAlGoster(True, True, 1, True)
            End If

        End Using
        BarkodTemizle(True)
    End Sub


    Private Sub FIYAT_SEC_TextChanged(sender As Object, e As EventArgs) Handles FIYAT_SEC.TextChanged
        If GeciciFiyatId = 0 OrElse GeciciFiyatId = VarsayilanFiyatId Then
            FIYAT_SEC.Image = PosResimleri.FiyatCB
        Else
            FIYAT_SEC.Image = PosResimleri.FiyatC
        End If
    End Sub

    ''' <summary>
    ''' Prints the fiscal bill only with permission and when there are lines; it stops if the stored
    ''' status shows the table closed, takes in changes made elsewhere, and prints only after a
    ''' successful save.
    ''' </summary>
    Private Sub MaliAdisyonYaz(dizayn As Boolean)
        If Yetki.MaliAdisyon Then
            If urunlerPanel.Controls.Count > 0 Then
                If KontrolMasaKapandi() Then
                    Exit Sub
                End If
                MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
                If Kaydet(0, Nothing, "MALI_ADISYON_Click", Nothing, DateTime.MinValue, False) Then
                    If _masa.GetId = 0 Then
                        ' The last argument is True only when the receipt has no table.
                        PrintFastReport.AdisyonYazMali(Id, _masa.GetId, dizayn, True)
                    Else
                        PrintFastReport.AdisyonYazMali(Id, _masa.GetId, dizayn, False)
                    End If
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' An unsaved receipt (Id 0) shows an empty note without a database read.
    ''' </summary>
    Sub BelgeNotuGuncelle()
        If Id > 0 Then
            SetBelgeNotu(Notlar.GetNots(Id))
        Else
            SetBelgeNotu("")
        End If
    End Sub

#Region "MutfaktamiDusuruluyorAscSubPanel"

    Private Sub OrderKodSave(kod As String)
        ' Written only to the local database; quotes in the code are doubled.
        DblLocal.SaveRow("UPDATE POS_GECICI SET ORDER_KOD='" & Replace(kod, "'", "''") & "' WHERE ID = " & _id, True)
    End Sub

    ''' <summary>
    ''' Opens the kitchen note form without blocking, and only when kitchen printers exist; it is
    ''' owned by this form and closed by FormClosing.
    ''' </summary>
    Private Sub MutfagaNotYaz(isDizayn As Boolean)
        If MutfakYazicilariListesi.Count > 0 Then
            MutfagaNotGonder.Dizayn = isDizayn
            MutfagaNotGonder.Cari = Carii.Ad
            MutfagaNotGonder.Masa = MasaSecBtn.Text
            AddOwnedForm(MutfagaNotGonder)
            MutfagaNotGonder.Show()
        End If
    End Sub
#End Region


    Private Sub Personel_Click(sender As Object, e As EventArgs) Handles PERSONEL.Click
        PersonelSec()

    End Sub
    ''' <summary>
    ''' When PersonelTur is 6, the logged-in user becomes the staff member with no permission check
    ''' or picker. Otherwise waiters of the location are read from the local database, and the
    ''' button text and Tag take whatever the picker reports.
    ''' </summary>
    Private Sub PersonelSec()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Sabitler.PersonelTur = 6 Then
            PERSONEL.Text = Sabitler.KullaniciAd
            PERSONEL.Tag = Sabitler.Kullanici
            Exit Sub
        End If
        If Not KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Yetki.SaticiSec, "") Then Exit Sub
        Dim garsonList = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_GARSONLAR @LOKASYON=" & Sabitler.Lokasyon, True, 2, "LOCAL", False)
        If Not IsNothing(garsonList) AndAlso garsonList.Count > 0 Then
            Using personelSecimiFrm As New PersonelSecimiFrm(garsonList, False)
                personelSecimiFrm.ShowDialog()
                PERSONEL.Text = personelSecimiFrm.Ad
                PERSONEL.Tag = personelSecimiFrm.Id
            End Using
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Needs a saved receipt and numeric input. The amount is accepted only while the remaining
    ''' amount equals the total, meaning nothing has been collected; it is stored locally and totals
    ''' are recalculated with the typed number.
    ''' </summary>
    Private Sub GarsoniyeUygula_Click(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.Click
        If Id > 0 AndAlso IsNumeric(Aranan.Text) Then

            If LabelKalan.NumericValue = LabelToplam.NumericValue Then
                _geciciGarsoniye = ArananDecimal
                DblLocal.SaveRow("UPDATE POS_GECICI SET GECICI_GARSONIYE=" & Convert.ToString(_geciciGarsoniye, System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & Id.ToString, True)
                AltToplamAlGoster(False, True, Sabitler.CInt_(Aranan.Text, 0), True)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PARCALI_TAHSILAT_VAR_GARSONIYE_DEGISTIRILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
        BarkodTemizle(True)
    End Sub

    Private Sub GARSONIYE_UYGULA_TextChanged(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.TextChanged
        If _geciciGarsoniye = 0 Then
            GARSONIYE_UYGULA.Image = PosResimleri.GarsoniyeCB
        Else
            GARSONIYE_UYGULA.Image = PosResimleri.GarsoniyeC
        End If
    End Sub


    ''' <summary>
    ''' Records a drawer opening in the local database with the receipt id, user, PC and location.
    ''' </summary>
    Private Sub CekmeceAcildi()

        DblLocal.SaveRow("EXEC POS_CEKMECE_ACILDI @ID=" & Id & ",@KULLANICI=" & Sabitler.Kullanici & ",@PC_AD=" & PcId & ",@LOKASYON=" & Sabitler.Lokasyon, True)
    End Sub

    ''' <summary>
    ''' Acts only on the first selected row and deselects it afterwards. In restaurant mode, a row
    ''' not marked printed refreshes its flag from the stored YAZILDI value, and printed rows skip
    ''' the linked products dialog.
    ''' </summary>
    Private Sub UrunNotu_Click(sender As Object, e As EventArgs) Handles URUN_NOTU.Click

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        'Son secilen urun
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Secilimi Then
                If Sabitler.IsRestorant AndAlso Not urun.Yazildi Then
                    urun.Yazildi = DblLocal.GetBoolean("SELECT YAZILDI FROM POS_GECICI_DETAY WHERE ID = " & urun.Id)
                    If urun.Yazildi Then urun.Degisti(False)
                End If
                If Not Sabitler.IsRestorant OrElse Not urun.Yazildi Then


                    ' The dialog opens only when the product has products sold with it; the row
                    ' and totals are refreshed afterwards.
                    If BirlikteSatilanlarVarmiBtn(urun.Stok) Then
                        BirlikteSatilanlariAc(urun, urun.MiktarInt, True)
                        urun.Degisti(False)
                        AltToplamAlGoster(True, True, 1, True)
                    End If
                End If
                urun.Secilimi = False
                Exit For
            End If

        Next

    End Sub
    ''' <summary>
    ''' Passes the row, its quantity before the change and the origin flag; on OK a name label is
    ''' printed if one was entered, and the panel scrolls to the end.
    ''' </summary>
    Private Sub BirlikteSatilanlariAc(urun As Satir, satirDegismedenOncekiMiktar As Int32, Optional butodanMiGeldi As Boolean = False)
        Using frm As New BirlikteSatilanUrunlerFrm
            frm.Urun = urun
            frm.SatirDegismedenOncekiMiktar = satirDegismedenOncekiMiktar
            frm.ButodanMiGeldi = butodanMiGeldi
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK Then
                Dim adEtiketi = frm.ETKET_AD.Text
                With frm
                    AdEtiketYazUrunNotundan(urun, adEtiketi)
                    SonaKonumlan()
                End With
            End If
        End Using
    End Sub
    Private Sub AdEtiketYazUrunNotundan(urun As Satir, adEtiketi As String)
        ' An empty label text prints nothing.
        If adEtiketi.ExNotEmpty Then
            PrintFastReport.AddEtiketiYaz(Id, urun.Id.ToString, False, adEtiketi)
        End If

    End Sub

    Private Sub Arttir_Click(sender As Object, e As EventArgs) Handles ARTIR.Click
        Miktar_Arttir()
    End Sub

End Class
