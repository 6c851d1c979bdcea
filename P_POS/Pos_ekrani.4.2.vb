' Handles the keyboard, buttons and form events of the sales screen for an open receipt, whose
' rows are the Satir controls in urunlerPanel and whose record is identified by Id. Most actions
' check KontrolBelgeIslemeKapadi first, then change rows or receipt fields, then call
' AltToplamAlGoster to recompute the totals, and often end with BarkodTemizle to clear the search
' box. Many inputs are read from the Aranan search text. Changes are written through DblLocal or
' DblServer as SQL strings, and DataDapper reloads rows when the table was changed elsewhere.
' Closing is refused while any row is on screen.
Imports Entegrasyon
Imports System.ServiceModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Threading
Imports System.Threading.Thread
Imports SybenoMobil
Imports P_POS.MyExtensions
Imports ImpProSim
Imports GMPSmartDLL
Imports PCPOSOKC
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Hugin.Common
Imports System.Runtime.Serialization.Formatters.Binary
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports YemekSepetiDto
Imports CashRegister
Imports System.Reflection.MethodBase
Imports Servis = ServicePos.Servis
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports IntegrationCore
Imports IntegrationCore.Order
Imports IntegrationCore.Domain
Imports Newtonsoft.Json
Imports ConnectDll
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "DOUBLE CLICK"

    ''' <summary>
    ''' Blocks repeated taps on the right side of the screen (X above 500) for restaurant receipts
    ''' opened from the table screen, by disabling the product panel and starting DolubeClickTimmer
    ''' to re-enable it. The payment panel is disabled too when the pointer is below
    ''' _tahsilatPanelY. Any exception is swallowed, so the guard can never stop the sale.
    ''' </summary>
    Private Sub DoubleClickEngelle()
        If Yetki.DoubleClickEngelle = True Then
            Try
                If MousePosition.X > 500 Then
                    If IsRestorant = False Then Exit Sub
                    If MasalardanGeldi = False Then Exit Sub
                    DolubeClickTimmer.Enabled = True
                    If MousePosition.Y > _tahsilatPanelY Then
                        TAHSILAT_PANEL.Enabled = False
                    End If
                    URUN_PANEL.MEnabled = False
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Re-enables what DoubleClickEngelle disabled. The Finally block turns the timer off, so each
    ''' guard fires only once. If the setting was switched off in the meantime, the timer is simply
    ''' stopped.
    ''' </summary>
    Private Sub DolubeClickTimmer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DolubeClickTimmer.Tick
        If Yetki.DoubleClickEngelle = False Then
            If DolubeClickTimmer.Enabled = True Then
                DolubeClickTimmer.Enabled = False
            End If
            Exit Sub
        End If
        Try
            URUN_PANEL.MEnabled = True
            If TAHSILAT_PANEL.Enabled = False Then TAHSILAT_PANEL.Enabled = True
        Catch ex As Exception
        Finally
            DolubeClickTimmer.Enabled = False
        End Try
    End Sub

#End Region

    Private Sub PosEkraniShown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Any opacity below 1 is forced to fully visible. The check is repeated in Finally so
            ' the form shows even if the menu switch throws.
            If Math.Abs((Opacity - 0)) < 1 Then Opacity = 1
            Application.DoEvents()
            If YenimiAcildi = False Then
                If _isVisibleMenuButonmuTahsilat = False Then
                    TahsilatMenuDegis()
                End If
            End If
        Catch ex As Exception
        Finally
            If Math.Abs((Opacity - 0)) < 1 Then Opacity = 1
            KisiSayisiSorShown()
        End Try
    End Sub

    Private Sub Pos_ekrani_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl combinations are handled here, and every other key goes to KeyDownControl. Ctrl+F9
        ' starts layout editing of the group and product buttons, Ctrl+F10 saves the layout, and
        ' Ctrl+F11 resets it to name order and restarts the application after confirmation.
        If Control.ModifierKeys = Keys.Control Then
            Select Case e.KeyCode
                Case Keys.Delete
                    ' KeyPreview is turned off while the button action runs so the form does not
                    ' intercept keys during it, and it is turned back on afterwards.
                    KeyPreview = False
                    If SATIR_IPTAL.Enabled Then SATIR_IPTAL.PerformClick()
                    KeyPreview = True
                Case Keys.F9
                    Cursor = Cursors.Hand
                    GrupUrunYerlesim.GetInstance.PosEkraniCursor = Cursor
                    GrupUrunYerlesim.GetInstance.InitalPosition()
                Case Keys.F10
                    Cursor = Cursors.Default
                    GrupUrunYerlesim.GetInstance.PosEkraniCursor = Cursor
                    GrupUrunYerlesim.GetInstance.SavePosition()
                Case Keys.F11
                    Cursor = Cursors.Default
                    If SorSoru("GRUP_VE_URUN_SIRALAMASI_ADA_GORE_YAPSINMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) = True Then
                        GrupUrunYerlesim.GetInstance.ResetPositionAndSave()
                        Application.Restart()
                    End If
                Case Keys.F
                    If Yetki.FiyatiKaliciDegistirme Then FiyatiKaliciDegistir()
                    BarkodTemizle(True)
                    SecimiKaldir()
            End Select
        Else
            KeyDownControl(e)
        End If
    End Sub

    ''' <summary>
    ''' Changes the stored price of the selected row's product for the user's price list. The new
    ''' value goes to the server first, and then to the local database only when HasEszamanlama is
    ''' set. A value of zero or less, including text that CDec_ cannot read (it falls back to 0),
    ''' leaves everything unchanged.
    ''' </summary>
    Private Sub FiyatiKaliciDegistir()
        Dim bul = urunlerPanel.SeciliUrun()
        If IsNothing(bul) = False Then
            Using frm As New SayiGirisiFrm
                frm.girilenDeger.ToolTipTitle = "MASK_SATIR".ToString
                frm.BASLIK_LBL.Name = "FIYATI_KALICI_DEGISTIRME"
                frm.Barkod = bul.Barkod
                frm.ACIKLAMA_LBL.Text = bul.Ad
                frm.girilenDeger.Text = bul.Fiyat.ToString("N" & Yuvarlamasayisi)
                frm.ShowDialog()
                If frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Dim dec = CDec_(frm.girilenDeger.Text, 0)
                    If dec > 0 Then
                        ' Apostrophes in the barcode are doubled so the value stays inside its SQL
                        ' quotes. The price uses the invariant culture so the decimal separator is
                        ' always a dot, whatever the machine's locale.
                        Dim s = "EXEC POS_FIYAT_DEGIS @BARKOD='" & If(bul.Barkod, "").Replace("'", "''") & "',@STOK_FIYAT_AD=" & KullaniciFiyatId & ",@YENI_FIYAT=" & dec.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",@KULLANICI=" & Kullanici & ",@PC_AD=" & PcId
                        If DblServer.SaveRow(s, True) = True Then
                            If HasEszamanlama Then DblLocal.SaveRow(s, True)
                            bul.Fiyat = dec
                            bul.Degisti(False)
                            AltToplamAlGoster(True, True, 1, True)
                            ' The product search cache is cleared so later searches return the new
                            ' price and not the cached one.
                            Utility.Cache.RemoveIn("POS_STOK_ARAMA")
                            ' Button prices are refreshed only when the changed product is shown
                            ' in the active group.
                            If GrupUrunYerlesim.GetInstance.AktifGrup.Urunler.Any(Function(u) u.Barkod = bul.Barkod) Then
                                StateProductPrice.GetInstance.PriceControl()
                            End If
                        End If
                    End If
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Maps function keys to the main buttons. Each action runs only when its button is enabled or
    ''' visible, except F5 and Escape, which always run. Up and Down move the row selection.
    ''' </summary>
    Private Sub KeyDownControl(e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.F1
                KeyPreview = False
                If CEKMECE.Visible = True Then CEKMECE.PerformClick()
                KeyPreview = True
            Case Keys.F2
                KeyPreview = False
                If FIS_IPTAL.Enabled Then FIS_IPTAL.PerformClick()
                KeyPreview = True
            Case Keys.F3
                KeyPreview = False
                If FIS_IKRAM.Enabled Then FIS_IKRAM.PerformClick()
                KeyPreview = True
            Case Keys.F4
                KeyPreview = False
                If KT_TAHSILAT.Enabled Then TahsilatIslemi(KT_TAHSILAT, 0, 0)
                KeyPreview = True
            Case Keys.F6
                KeyPreview = False
                If KT_NAKIT.Enabled Then NakitIslemiTahsilatIslemi()
                KeyPreview = True
            Case Keys.F7
                KeyPreview = False
                If DUZELT.Enabled = True Then DUZELT.PerformClick()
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
            Case Keys.F5
                KeyPreview = False
                VeresiyeTahsilatIslemi()
                KeyPreview = True

            Case Keys.Escape
                CIKIS.PerformClick()
            Case Keys.Down
                Urun_Secim_Asagi(True)
            Case Keys.Up
                Urun_Secim_Asagi(False)

        End Select
    End Sub

    Private Sub Pos_ekrani_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Typing while the search box is empty and unfocused moves focus there. The first typed
        ' character becomes its text with the caret at the end. Backspace passes through
        ' unchanged, and '*' is swallowed.
        If Aranan.Focused = False AndAlso String.IsNullOrWhiteSpace(Aranan.Text) Then
            Aranan.Focus()

            Select Case e.KeyChar
                Case Chr(8) 'Backspace
                Case "*"
                    e.Handled = True
                Case Else
                    Aranan.Text = e.KeyChar.ToString
                    Aranan.SelectionStart = Aranan.Text.Length + 1
                    e.Handled = True
            End Select
        End If
    End Sub

    Private Sub Pos_ekrani_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing is cancelled while the receipt still has rows and is logged as an error. It
            ' is also cancelled when the Alt modifier is held.
            If urunlerPanel.Controls.Count > 0 Then
                GetLog("Pos_Ekrani").WriteError("EKRANDA URUN VARKEN KATILMAYA CALISILDI")
                e.Cancel = True
            ElseIf ModifierKeys = Keys.Alt OrElse ModifierKeys = Keys.F4 Then
                e.Cancel = True
            Else
                IsDizayn = False
                ' The teardown order here resets the design flag, saves the open state, closes
                ' helper forms, empties the second display and sets the indicator to waiting.
                KaydetPosAcik(True)
                If IsOpenedForm("BagliUrun") Then BagliUrun.Close()
                If IsOpenedForm("MutfagaNotGonder") Then MutfagaNotGonder.Close()
                XIkinciEkranAltToplamlariBosalt()
                Gosterge.GetInstance.Bekleme()

                MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
                MasaSecBtn.Text = String.Empty
                If IsRestorant = False Then
                    If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                        VeraMain.GetInstance.TusKilidiniKapat()
                    End If
                End If

                If TeraziyiEkransizKullan AndAlso IsNothing(Terazi) = False Then
                    Terazi.Stops()
                End If

                ' Opacity 0 hides the form. Id 0 detaches it from the receipt, so later code that
                ' checks Id > 0 treats the screen as empty.
                Opacity = 0
                Id = 0
                CloseKartOkuyucu()
            End If
        Catch ex As Exception
            GetLog("Pos_ekrani").WriteError("FormClosing", ex)
        End Try
    End Sub

    Private Sub BelgeNotu_Click(sender As Object, e As EventArgs) Handles BELGE_NOTU.Click
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If
        If Id <= 0 Then Exit Sub
        Using FRM As New BelgeNotuFrm()
            FRM.PosId = Id
            FRM.ShowDialog()
            ' The personnel check runs only when the dialog reports a change, but the displayed
            ' note is refreshed every time.
            If FRM.IslemYapildi = True Then PersonelDegisimKotrol()
            BelgeNotuGuncelle()
        End Using
    End Sub

    Private Sub KisiSayisi_Click(sender As Object, e As EventArgs) Handles KISI_SAYISI.Click
        If KontrolBelgeIslemeKapadi(True) Then
            Exit Sub
        End If

        ' The number typed in the search box becomes the person count, and zero or non-numeric
        ' text is ignored. Totals are recomputed when garsoniye depends on the person count, or
        ' when it does not but GarsoniyeKisiSayisiBarkodu is set.
        If CInt_(Aranan.Text, 0) > 0 Then
            KISI_SAYISI.Text = CInt_(Aranan.Text, 0).ToString
            If GarsoniyeVarmi AndAlso GarsoniyeKisiSayisindan = True Then
                AltToplamAlGoster(False, True, 1, True)
            ElseIf GarsoniyeKisiSayisindan = False AndAlso GarsoniyeKisiSayisiBarkodu.ExNotEmpty Then
                AltToplamAlGoster(False, True, 1, True)
            End If
            PersonelDegisimKotrol()
        End If
        BarkodTemizle(True)
    End Sub

    Private Sub Ipatal_Click(sender As Object, e As EventArgs) Handles FK_IPTAL.Click
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If

        ' Needs the SATIR_IPTAL permission, possibly confirmed by an extra password. With it, the
        ' quantity entry is switched by SetNegative, and without it a restricted message is shown.
        If KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", False, Yetki.SatirIptal, "") Then
            ADET.SetNegative()
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' When part of the receipt is already collected, the last row's amount must not exceed the
    ''' unpaid balance. The loop reads only the last row and exits. Example: a total of 100 with 70
    ''' collected leaves 30, so a last row of 40 is refused and a row of 25 is allowed. With nothing
    ''' collected, it always returns True.
    ''' </summary>
    Private Function KontrolDuzelt() As Boolean
        If Toplamlar.GetTahsilatTotal > 0 Then
            Dim tutar As Decimal
            For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim urun = TryCast(urunlerPanel.Controls.Item(i), Satir)
                tutar += urun.Tutar
                Exit For
            Next

            If tutar > Toplamlar.GenelToplam - Toplamlar.GetTahsilatTotal Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TAHSILAT_TOPLAMI_FIS_TOPLAMINI_GECEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                BarkodTemizle(True)
                Return False
            End If
            Return True
        End If
        Return True
    End Function

    Private Sub Duzelt_Click(sender As Object, e As EventArgs) Handles DUZELT.Click

        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If

        If KontrolDuzelt() = False Then
            Exit Sub
        End If

        Dim kontrolSonSatir As Boolean

        ' Outside restaurants, removing the last row always needs the SATIR_IPTAL permission
        ' check. In restaurants the check applies only when that row has already been printed, and
        ' otherwise removal is allowed.
        If IsRestorant = False Then
            kontrolSonSatir = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
        Else
            If urunlerPanel.SonUrunYazdirilmisMi() Then
                kontrolSonSatir = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Yetki.SatirIptal, "")
            Else
                kontrolSonSatir = True
            End If
        End If

        If kontrolSonSatir = False Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SON_SATIR_IPTAL_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        ' The loop walks rows from the end. It removes the last row and keeps going only while the
        ' removed rows are garsoniye rows, so a trailing garsoniye row is removed together with
        ' the product before it. The row count is re-read on each pass. A receipt of just one
        ' product plus its garsoniye row is refused, so the receipt is never emptied this way.
        If urunlerPanel.Controls.Count > 1 Then
            Dim arr As New ArrayList
            For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim urun = TryCast(urunlerPanel.Controls.Item(i), Satir)
                Dim garson = ExGarsoniyeUrunu(urun.Barkod)

                If urunlerPanel.Controls.Count = 1 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Exit Sub
                ElseIf urunlerPanel.Controls.Count = 2 Then
                    If garson Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Exit Sub
                    End If
                End If

                ' Rows already collected are skipped. Each removed row's cancel record is gathered
                ' into arr, which Kaydetiptal saves as a single last-row cancel after the totals
                ' are recomputed.
                If Not IsNothing(urun) AndAlso urun.TahsilEdildi = False Then
                    If urun.Sil(New DeleteInfo("Duzelt", "Duzelt")) Then
                        arr.Add(urun.KayitSetiVerIptal())
                        UrunDispose(urun)
                    End If
                End If
                If garson = False Then Exit For
            Next

            AltToplamAlGoster(True, True, 1, True)

            urunlerPanel.SeciliUrunSayisi = 0
            SolButonPaneliniDuzenle(1, 0)
            Kaydetiptal(SabitText.SonsatirIptal, arr, True, 0, Nothing)
            Exit Sub
        End If

        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

    End Sub

    Private Sub Adisyon_Click(sender As Object, e As EventArgs) Handles ADISYON.Click
        YazAdisyon()
    End Sub

    ''' <summary>
    ''' Returns the printer the user picks for the bill, or 0 when prompting is off, nothing is
    ''' picked, or the printer-name list exists but is empty (Nothing converts to 0 for Integer).
    ''' </summary>
    Private Function AdisyonYazicisiSor() As Integer
        If Yetki.AdisyonYazicisiSor Then
            If IsNothing(PosYaziciAdlari) = False AndAlso PosYaziciAdlari.Count = 0 Then Return Nothing
            YaziciSecimiMutfak.ShowDialog()
            Dim yaziciGeciciId = YaziciSecimiMutfak.SecilenYazici
            If yaziciGeciciId > 0 Then
                Return yaziciGeciciId
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Reloads the receipt rows from the database when someone else has changed the table. The
    ''' stored procedure gets the receipt Id and the current total, and an empty result leaves the
    ''' screen untouched. Non-forced reloads are skipped for receipts with no table and the default
    ''' customer.
    ''' </summary>
    Private Sub MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()
        If IsRestorant OrElse masaIceriginiBaskasiDegistirdiKoroluBekleyenYap Then
            If Id = 0 Then Exit Sub
            If masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = False AndAlso _masa.GetId() = 0 AndAlso Carii.Id = VarsayilanCari Then Exit Sub
            Dim yeni = DataDapper.GetList(Of PosSatir)("EXEC PosSatirBaskasiDegismis @POS_GECICI=" & Id & ",@TUTAR=" & Convert.ToString(Toplamlar.Tutar, System.Globalization.CultureInfo.InvariantCulture))
            If IsNothing(yeni) OrElse yeni.Count = 0 Then Exit Sub
            Dim t = yeni(0).GeciciGarsoniye
            If t > 0 Then _geciciGarsoniye = t
            ' _urunlerRemove and _urunlerAdd are cleared during the rebuild and restored
            ' afterwards. _bulDanGeldi is set while rows are built from data, so code that checks
            ' these flags can tell a reload from normal editing.
            _urunlerRemove = False
            _urunlerAdd = False
            Dim eskiSatirlar = urunlerPanel.Controls.Cast(Of Control)().ToArray()
            ' Controls.Clear does not dispose the removed controls, so the old rows are kept in an
            ' array and disposed explicitly.
            urunlerPanel.Controls.Clear()
            For Each eski In eskiSatirlar
                eski.Dispose()
            Next
            urunlerPanel.SeciliUrunSayisi = 0
            Dim arr As New List(Of Satir)

            _bulDanGeldi = True
            For Each u In yeni
                Dim nwUrn As New Satir
                nwUrn.DatadanOkuSatir(u)
                arr.Add(nwUrn)
            Next
            ' All rows are added in a single AddRange, then the second display is refilled and the
            ' totals are recomputed once.
            urunlerPanel.Controls.AddRange(arr.ToArray)
            _bulDanGeldi = False
            XIkinciEkranaTumUrunleriEkle()

            _urunlerRemove = True
            _urunlerAdd = True
            AltToplamAlGoster(True, True, 1, True)
        End If
    End Sub

    Private Sub Mutfak_Click(sender As Object, e As EventArgs) Handles MUTFAK.Click
        YazMutfak(False, True)
    End Sub

    ''' <summary>
    ''' With no list, each row works out its printed state itself through YazilmisMi. Otherwise a
    ''' row is marked printed when any of its three printers is in the list.
    ''' </summary>
    Private Sub YazildiOlarakIsaretle(yazilanlar As List(Of Integer))
        If IsNothing(yazilanlar) OrElse yazilanlar.Count = 0 Then
            For Each urun As Satir In urunlerPanel.Controls
                urun.YazilmisMi()
                urun.Ekran()
            Next
            Exit Sub
        End If

        For Each urun As Satir In urunlerPanel.Controls
            If YaziciVarmi(yazilanlar, urun) Then
                urun.Yazildi = True
                urun.Ekran()
            End If
        Next
    End Sub

    Private Function YaziciVarmi(yazilanlar As List(Of Integer), urun As Satir) As Boolean
        Return yazilanlar.Contains(urun.Yazici) OrElse yazilanlar.Contains(urun.Yazici2) OrElse yazilanlar.Contains(urun.Yazici3)
    End Function

    Private Function IsMars() As Boolean
        Return MarsVar AndAlso IsNothing(_masa) = False AndAlso _masa.GetId > 0
    End Function

    ''' <summary>
    ''' Sends every unprinted row that has a kitchen printer to the printer the user picks. Rows
    ''' with no printer, rows already printed, and rows already on that printer are left as they
    ''' are.
    ''' </summary>
    Private Sub MutfakYazicisiSor()
        If Yetki.SecimliMutfakYazicisiSor = False Then Exit Sub
        If IsNothing(PosYaziciAdlari) = False AndAlso PosYaziciAdlari.Count = 0 Then Exit Sub
        YaziciSecimiMutfak.ShowDialog()
        Dim yaziciGeciciId = YaziciSecimiMutfak.SecilenYazici
        If yaziciGeciciId <= 0 Then Exit Sub
        For Each item As Satir In urunlerPanel.Controls
            If item.Yazici <= 0 Then Continue For
            If item.Yazildi Then Continue For
            If item.Yazici = yaziciGeciciId Then Continue For
            item.YaziciDegisti(yaziciGeciciId)
        Next
    End Sub

    Private Sub FiyatSec_Click(sender As Object, e As EventArgs) Handles FIYAT_SEC.Click
        If Carii.OnOdemeliKart Then
            FiyatDegisikligiOnODemeliKartUyarisi()
        Else
            If KontrolBelgeIslemeKapadi(False) Then
                Exit Sub
            End If

            Using FRM As New FiyatSecFrm()
                FRM.ShowDialog()
                ' A GeciciFiyatId of 0 means no list was chosen. Collected rows, garsoniye rows
                ' and units in FiyatSorulacakBirim keep their price. Rows with an IkramOncesiFiyat
                ' get the new list applied to that value and not to the current price.
                If GeciciFiyatId <> 0 Then
                    For Each urun As Satir In urunlerPanel.Controls
                        If IsNothing(urun) Then Continue For
                        If urun.TahsilEdildi Then Continue For
                        If ExGarsoniyeUrunu(urun.Barkod) Then Continue For
                        If FiyatSorulacakBirim.Contains(urun.StokBirimId) Then Continue For
                        If urun.IkramOncesiFiyat = 0 Then
                            urun.FiyatiUygula = GeciciFiyatId
                        Else
                            urun.IkramOncesiFiyatiUygula = GeciciFiyatId
                        End If
                        urun.Degisti(False)
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                End If
            End Using
            BarkodTemizle(True)
        End If
    End Sub

    Private Sub FIYAT_SEC_TextChanged(sender As Object, e As EventArgs) Handles FIYAT_SEC.TextChanged
        ' The button image shows whether a non-default price list is active.
        If GeciciFiyatId = 0 OrElse GeciciFiyatId = VarsayilanFiyatId Then
            FIYAT_SEC.Image = My.Resources.fiyatCB
        Else
            FIYAT_SEC.Image = My.Resources.fiyatC
        End If

    End Sub

    Private Sub MaliAdisyonYaz(dizayn As Boolean)
        If Yetki.MaliAdisyon = False Then Exit Sub
        If urunlerPanel.Controls.Count = 0 Then Exit Sub
        If KontrolMasaKapandi() Then Exit Sub

        MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

        ' The receipt must be saved before printing, and a failed save stops here with a message.
        ' The last argument to AdisyonYazMali is True only when no table is selected.
        If Kaydet(0, Nothing, "MALI_ADISYON_Click", Nothing) = False Then
            Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        If _masa.GetId() = 0 Then
            PrintFastReport.AdisyonYazMali(Id, _masa.GetId(), dizayn, True)
        Else
            PrintFastReport.AdisyonYazMali(Id, _masa.GetId(), dizayn, False)
        End If
    End Sub

    Public Sub BelgeNotuGuncelle()
        If Id > 0 Then
            SetBelgeNotu(Notlar.GetNots(Id))
        Else
            SetBelgeNotu("")
        End If
    End Sub

    Private Sub OrderKodSave(kod As String)
        ' Stores the order code on the local receipt record only.
        DblLocal.SaveRow("UPDATE POS_GECICI SET ORDER_KOD='" & If(kod, "").Replace("'", "''") & "' WHERE ID = " & _id, True)
    End Sub

    Private Sub MutfagaNotYaz(isDizayn As Boolean)
        If MutfakYazicilariListesi.Count > 0 Then
            MutfagaNotGonder.Dizayn = isDizayn
            MutfagaNotGonder.Cari = Carii.Ad
            MutfagaNotGonder.Masa = MasaSecBtn.Text
            ' Making the note form owned keeps it above this screen and lets it minimize and close
            ' with it.
            AddOwnedForm(MutfagaNotGonder)
            MutfagaNotGonder.Show()
        End If
    End Sub

    Private Sub Personel_Click(sender As Object, e As EventArgs) Handles PERSONEL.Click
        PersonelSec()
    End Sub

    Private Sub PersonelSec()

        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If

        ' Personnel type 6 always uses the logged-in user. Otherwise the user needs the SATICI_SEC
        ' permission and picks from the location's waiters, and an empty list shows an error.
        If PersonelTur = 6 Then
            PERSONEL.Text = KullaniciAd
            PERSONEL.Tag = Kullanici
        Else
            If KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Yetki.SaticiSec, "") Then
                Dim liste As List(Of PosPersonelSecim) = DataDapper.GetList(Of PosPersonelSecim)("EXEC POS_GARSONLAR @LOKASYON=" & Lokasyon, True, 2, "LOCAL", False)

                If IsNothing(liste) = False AndAlso liste.Count > 0 Then
                    Using frm As New PersonelSecimiFrm(liste, False)
                        frm.ShowDialog()
                        PERSONEL.Text = frm.Ad
                        PERSONEL.Tag = frm.Id
                    End Using
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If

            End If
        End If
    End Sub

    Private Sub GarsoniyeUygula_Click(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.Click
        ' Sets a receipt-level garsoniye from the typed number. This is allowed only while nothing
        ' is collected, which is when the remaining amount equals the total. The value is stored
        ' on the receipt record with invariant formatting before the totals are recomputed.
        If Id > 0 AndAlso IsNumeric(Aranan.Text) Then

            If LabelKalan.NumericValue = LabelToplam.NumericValue Then
                _geciciGarsoniye = ArananDecimal
                DblLocal.SaveRow("UPDATE POS_GECICI SET GECICI_GARSONIYE=" & Convert.ToString(_geciciGarsoniye, System.Globalization.CultureInfo.InvariantCulture) & " WHERE ID=" & Id.ToString, True)
                AltToplamAlGoster(False, True, CInt_(Aranan.Text, 0), True)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PARCALI_TAHSILAT_VAR_GARSONIYE_DEGISTIRILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
        BarkodTemizle(True)
    End Sub

    Private Sub GARSONIYE_UYGULA_TextChanged(sender As Object, e As EventArgs) Handles GARSONIYE_UYGULA.TextChanged
        ' The button image shows whether a receipt-level garsoniye is in effect.
        If _geciciGarsoniye = 0 Then
            GARSONIYE_UYGULA.Image = My.Resources.garsoniyeCB
        Else
            GARSONIYE_UYGULA.Image = My.Resources.garsoniyeC
        End If
    End Sub

    Private Sub CekmeceAcildi()
        ' Records a drawer opening with the receipt, user, PC and location.
        DblLocal.SaveRow("EXEC POS_CEKMECE_ACILDI @ID=" & Id & ",@KULLANICI=" & Kullanici & ",@PC_AD=" & PcId & ",@LOKASYON=" & Lokasyon, True)
    End Sub

End Class
