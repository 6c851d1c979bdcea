' Part of the Pos_ekrani form. It recovers an unfinished receipt for this PC at startup and
' switches the left button panel between its two rows, locking the panel when the adisyon is
' marked written. It also manages row selection and manual scrolling of urunlerPanel, runs the
' discount and surcharge dialogs, sends cancelled items to COM11, and closes a receipt through
' IkramKapat and the end-of-receipt printing chain. Shared state is Me.Id (0 until a POS_GECICI
' record exists), _masa, Carii, Toplamlar and the one-shot _geciciPos* limits. Each pricing change
' is followed by AltToplamAlGoster so the total labels stay current.
Imports Newtonsoft.Json
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports Utility
Imports System.Windows
Imports DevExpress.XtraPrinting
Imports Extensions.Extensions
Imports Yazarkasa
Imports IntegrationCore
Imports DevExpress.Office.Utils
Imports IntegrationCore.TaxPayer
Imports ErgosisReader

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only while no receipt is loaded. It picks one of three stored procedures by restaurant
    ''' mode and the PaketServis permission, then asks the local database for an id. A nonzero
    ''' result becomes the current Id, so the form continues that record instead of starting a new
    ''' one.
    ''' </summary>
    Private Sub ElektirikKesintisiKontrol()
        If Me.Id = 0 Then
            Dim Sqll As String

            If Sabitler.IsRestorant Then
                Sqll = "EXEC POS_RETS_ELEKTIRIK_KESINTISI @PC_ID = " & Sabitler.PcId & ",@VARSAYILAN_CARI=" & Sabitler.VarsayilanCari

            Else
                If Sabitler.Yetki.PaketServis Then
                    Sqll = "EXEC POS_POS_PAKET_ELEKTIRIK_KESINTISI @PC_ID = " & Sabitler.PcId & ",@VARSAYILAN_CARI=" & Sabitler.VarsayilanCari

                Else
                    Sqll = "EXEC POS_POS_ELEKTIRIK_KESINTISI @PC_ID = " & Sabitler.PcId

                End If
            End If

            ' When GetId returns 0, the method changes nothing else and the form stays on a new,
            ' unsaved receipt.
            Me.Id = Sabitler.DblLocal.GetId(Sqll)

            If Me.Id <> 0 Then
                ' Table and customer are replaced with fresh instances, so the log line below
                ' records the new empty _masa rather than any previous one.
                _masa = New masaBtn()
                Carii = New Cari()
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "OLAGAN_DISI_PC_KAPAMA", "", True, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)

                GetLog(Me.GetType.Name).WriteLog("POS_GECICI : " & Me.Id.ToString & " - İşlem:  ElektirkKesintisiIcinFisKontrol - Masa id : " & _masa.GetId.ToString & " - Ad : " & _masa.ToString)
            End If
        End If
    End Sub

    Private Sub BekleyenBotunuRenkKotrolu()
        Try

            ' The default text and colour are applied first, so a zero count or a failed query
            ' leaves the button in its normal state. Only a positive count switches it to Crimson
            ' and shows the number. Errors are logged and not rethrown.
            With BEKLEYEN

                .Text = Sabitler.Dil.Cevir(BEKLEYEN.Name, False)
                .BackColor = Color.CornflowerBlue


                Dim sonuc = DataDapper.GetResultLocal(Of Integer)("EXEC POS_BEKLEYENLER_SAYI @PC_ID=" & Sabitler.PcId)

                If Not sonuc.IsError AndAlso sonuc.Value > 0 Then
                    If Not sonuc.IsError AndAlso sonuc.Value > 0 Then
                        .BackColor = Color.Crimson
                        .Text = sonuc.Value.ToString
                    End If
                End If

            End With

        Catch ex As Exception
            GetLog("Pos_Ekrani / BekleyenBotunuRenkKotrolu").WriteError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Gives row acilacak of SolPanel 100 percent height and collapses row gizlenecek to 0. If the
    ''' row to hide is already 0 high, it returns at once, so repeating a call with the same
    ''' arguments also skips the ARTIR/AZALT logic below. For example, SecimiKaldir calls (1, 0):
    ''' row 1 is hidden and row 0 is shown.
    ''' </summary>
    Private Sub SolButonPaneliniDuzenle(ByVal gizlenecek As Integer, ByVal acilacak As Integer)
        If Me.SolPanel.RowStyles(gizlenecek).Height.Equals(0.0F) Then
            Exit Sub
        End If
        Me.SolPanel.RowStyles(gizlenecek) = New RowStyle(SizeType.Absolute, 0)
        Me.SolPanel.Height = Me.Height
        Me.SolPanel.RowStyles(acilacak) = New RowStyle(SizeType.Percent, 100)

        ' ARTIR/AZALT are only reconsidered when row 1 is opened. In restaurant mode, if
        ' KontrolAdisyonYazdirildi returns True, both buttons keep whatever state they already
        ' had.
        If acilacak = 1 Then
            If Sabitler.IsRestorant Then
                If Not urunlerPanel.Secilenlerden_Yazicisi_Olmaya_Veya_Yazdirimlmamis_Varmi() Then
                    ARTIR.Enabled = False
                    AZALT.Enabled = False
                Else
                    If Not KontrolAdisyonYazdirildi() Then
                        ARTIR.Enabled = True
                        If urunlerPanel.Miktari_1_OlanVarMi() Then
                            AZALT.Enabled = False
                        Else
                            AZALT.Enabled = True
                        End If
                    End If
                End If
            Else
                ' Outside restaurant mode, AZALT is disabled whenever Miktari_1_OlanVarMi reports
                ' true; ARTIR is left untouched.
                If urunlerPanel.Miktari_1_OlanVarMi() Then
                    AZALT.Enabled = False
                Else
                    AZALT.Enabled = True
                End If
            End If
        End If

        SolAltPanel.Refresh()
    End Sub

    Private Sub AdisyonYazildiEkraniAyarla()
        ' Does nothing when the AdisyonYazildigindaKitleme permission is on and the table is not
        ' yet flagged. In every other case it saves the flag, shows the lock image and disables
        ' the left panel.
        If Not Sabitler.Yetki.AdisyonYazildigindaKitleme OrElse _masa.AdisyonYazildi Then
            KaydetAdisyonYazildi()
            _masa.AdisyonYazildi = True
            FIYAT_CARPANI.Image = My.Resources.lock
            ' After the image is set, FiyatCarpaniText only empties this control, so the
            ' multiplier stays blank for as long as the lock is shown.
            FIYAT_CARPANI.SetEmpty()
            ADISYON.Image = My.Resources.adisyonC
            SolPaneliAyrla(False)
        End If
    End Sub
    Private Sub AdisyonYazilMadiEkraniAyarla()
        If Sabitler.Yetki.MasaKilidiAcabilir Then
            AdisyonKilidiniAc()
        End If
    End Sub

    ''' <summary>
    ''' The image must be cleared before FiyatCarpaniText("1") runs; otherwise that call would empty
    ''' the control instead of writing "1".
    ''' </summary>
    Private Sub AdisyonKilidiniAc()
        KaydetAdisyonYazilmedi()
        _masa.AdisyonYazildi = False
        FIYAT_CARPANI.Image = Nothing
        ADISYON.Image = My.Resources.adisyonCB
        FiyatCarpaniText("1")
        SolPaneliAyrla(True)
    End Sub
    ''' <summary>
    ''' Clears the row selection and then returns the left panel to row 0, hiding the row of
    ''' selection-specific buttons.
    ''' </summary>
    Private Sub SecimiKaldir()
        urunlerPanel.SecimiKaldir()
        SolButonPaneliniDuzenle(1, 0)
    End Sub

    ''' <summary>
    ''' Enables or disables the editing buttons as one group. It sets ARTIR and AZALT directly,
    ''' overriding any per-selection state from SolButonPaneliniDuzenle. Layout is suspended so the
    ''' many Enabled changes cause a single layout pass.
    ''' </summary>
    Private Sub SolPaneliAyrla(ByVal d As Boolean)
        Me.SuspendLayout()

        MasaSecBtn.Enabled = d
        BELGE_NOTU.Enabled = d
        KISI_SAYISI.Enabled = d
        FK_IPTAL.Enabled = d
        MUTFAK.Enabled = d

        FIYAT_SEC.Enabled = d
        PERSONEL.Enabled = d
        DUZELT.Enabled = d
        GARSONIYE_UYGULA.Enabled = d
        URUN_NOTU.Enabled = d
        ARTIR.Enabled = d
        MIKTAR_DUZELT.Enabled = d
        AZALT.Enabled = d
        IKRAM.Enabled = d
        SATIR_IPTAL.Enabled = d
        SATIR_FIYAT_DEGIS.Enabled = d

        INDIRIM.Enabled = d
        BOL.Enabled = d
        PARCALA.Enabled = d
        FK_INDIRIM.Enabled = d
        ARTTIRIM.Enabled = d

        CariSecBtn.Enabled = d
        Me.ResumeLayout()

    End Sub
    Private Sub UrunleriTemizle()
        Try
            ' _urunlerRemove is false only while clearing runs. Finally restores it even when an
            ' exception is logged, so the flag is not left false.
            _urunlerRemove = False
            SatirlariTemizle()
            urunlerPanel.SeciliUrunSayisi = 0
            XIkinciEkrandanUrunleriTemizle()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            _urunlerRemove = True
        End Try
    End Sub
    Private Sub FiyatCarpaniText(ByVal gelen As String)
        ' The text is only written when no lock image is shown; while the lock is shown, the
        ' control is kept empty.
        If IsNothing(FIYAT_CARPANI.Image) Then
            FIYAT_CARPANI.SetText = gelen
        Else
            FIYAT_CARPANI.SetEmpty()
        End If
    End Sub
    Private Sub BarkodTemizle(Optional ByVal arananTextiniTemizle As Boolean = True)
        ' Resets quantity and multiplier to one and returns focus to the search box. With False,
        ' the typed search text is kept.
        ADET.SetOne()
        FiyatCarpaniText("1")

        If arananTextiniTemizle Then
            Aranan.Text = String.Empty
        End If
        Aranan.Focus()
    End Sub

    Private Sub ScrolBasaKonumlan_Click(sender As System.Object, e As System.EventArgs) Handles SCROL_BASA_KONUMLAN.Click
        urunlerPanel.ResumeLayout(True)
        ' The AutoScrollPosition getter returns negative offsets while the setter takes positive
        ' ones, hence Math.Abs. Y = 0 scrolls to the top. ResumeLayout(True) applies pending
        ' layout first.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
        AltUstOrta()
    End Sub

    ''' <summary>
    ''' Counts rows hidden above, visible, and hidden below, and shows each count on its scroll
    ''' button, or blank when it is 0. Every control in urunlerPanel must be a Satir or the loop
    ''' cast fails.
    ''' </summary>
    Private Sub AltUstOrta()
        Dim ustGizlenAdet = 0
        Dim ustOrtaAdet = 0
        Dim altGizlenAdet = 0
        Dim ustOrtaAlt = 0

        For Each ksm As Satir In urunlerPanel.Controls
            ustOrtaAlt += 1
            ' A row counts as hidden above only before any visible row has been counted. A row
            ' counts as hidden below only after more than one visible row and when it is not the
            ' last control. Example with 5 rows: first Bottom -10, three in view, last past
            ' Height. The last row equals Count, so it falls to the middle, giving top 1, middle
            ' 4, bottom 0.
            If ustOrtaAdet = 0 AndAlso ksm.Bottom < 0 Then
                ustGizlenAdet += 1
            ElseIf ustOrtaAlt <> urunlerPanel.Controls.Count AndAlso ustOrtaAdet > 1 AndAlso ksm.Bottom > urunlerPanel.Height Then
                altGizlenAdet += 1
            Else
                ustOrtaAdet += 1
            End If
        Next
        If ustGizlenAdet > 0 Then
            SCROL_BASA_KONUMLAN.Text = ustGizlenAdet.ToString
        Else
            SCROL_BASA_KONUMLAN.Text = String.Empty
        End If
        If altGizlenAdet > 0 Then
            SCROL_SONA_KONUMLAN.Text = altGizlenAdet.ToString
        Else
            SCROL_SONA_KONUMLAN.Text = String.Empty
        End If
        If ustOrtaAdet > 0 Then
            SCROL_ORTAYA_KONUMLAN.Text = ustOrtaAdet.ToString
        Else
            SCROL_ORTAYA_KONUMLAN.Text = String.Empty
        End If
    End Sub

    Private Sub ScrolYukari_Click(sender As System.Object, e As System.EventArgs) Handles SCROL_YUKARI.Click
        urunlerPanel.ResumeLayout(True)
        ' Moves up 50 pixels from the current offset. For example, a getter value of -120 becomes
        ' 120 - 50 = 70.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) - 50)
        AltUstOrta()
    End Sub

    ''' <summary>
    ''' Restaurant only. Selects every unpaid row that has the double-clicked row's Sandalye and is
    ''' not a garsoniye product, then shows that Sandalye number. The sender must be a Satir, since
    ''' the TryCast result is used unchecked.
    ''' </summary>
    Private Sub SatirDoubleClickEvent(sender As System.Object, e As System.EventArgs)
        If Sabitler.IsRestorant = False Then
            Exit Sub
        End If
        Dim sender2 = TryCast(sender, Satir)

        SecimiKaldir()

        For Each item As Satir In urunlerPanel.Controls
            If item.TahsilEdildi Then
                Continue For
            End If

            If item.Sandalye = sender2.Sandalye AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(item.Barkod) Then
                item.Secilimi = True
            End If
        Next
        SANDALYE_X.Text = sender2.Sandalye.ToString
    End Sub

    Private Sub TumunuSec_Click(sender As System.Object, e As System.EventArgs) Handles TUMUNU_SEC.Click
        If Sabitler.IsRestorant AndAlso IsMars() Then
            MarslanacaklariSec()
        Else
            TumnuVeyaGurubuSec()
        End If
    End Sub

    ''' <summary>
    ''' Selects every row whose Mars is not CikartilacaklaraEkle, excluding garsoniye products.
    ''' Unlike the other selectors, it does not skip TahsilEdildi rows.
    ''' </summary>
    Private Sub MarslanacaklariSec()
        SecimiKaldir()
        For Each item As Satir In urunlerPanel.Controls
            If item.Mars <> MarsType.CikartilacaklaraEkle AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(item.Barkod) Then
                item.Secilimi = True
            End If
        Next
    End Sub

    Private Sub TumnuVeyaGurubuSec()
        ' Distinct Stok values of the current selection are gathered before SecimiKaldir wipes
        ' Secilimi; the order matters. Example: selected stocks 7, 7, 9 give {7, 9}, then
        ' GrubuSec(7) and GrubuSec(9). An empty selection selects all unpaid rows instead.
        Dim aynistoklar As New List(Of Long)
        For Each item As Satir In urunlerPanel.Controls
            If item.Secilimi Then
                If Not aynistoklar.Contains(item.Stok) Then
                    aynistoklar.Add(item.Stok)
                End If
            End If
        Next
        SecimiKaldir()
        If aynistoklar.Count = 0 Then
            TumunuSec()
        Else
            For i As Integer = 0 To aynistoklar.Count - 1
                Dim stok = aynistoklar.Item(i)
                GrubuSec(stok)
            Next
        End If
    End Sub

    Private Sub GrubuSec(ByVal stok As Long)
        Dim arr As New ArrayList
        ' The stored procedure fills arr with stock ids related to this receipt and stock.
        ' ArrayList.Contains uses Equals, so a value only matches when it is boxed as the same
        ' type as Stok. Selection is additive; rows chosen by earlier calls stay selected.
        Sabitler.DblLocal.SetControlData(arr, "POS_AYNIGRUPTAN_URUNLERI_VER", New Hashtable From {{"POS_GECICI", Id}, {"STOK", stok}})
        For Each item As Satir In urunlerPanel.Controls
            If item.TahsilEdildi Then
                Continue For
            End If

            If arr.Contains(item.Stok) Then
                item.Secilimi = True
            End If

        Next
    End Sub

    Private Sub TumunuSec()
        ' Selects every row except those already collected.
        For Each item As Satir In urunlerPanel.Controls
            If item.TahsilEdildi Then
                Continue For
            End If

            item.Secilimi = True
        Next
    End Sub

    Private Sub SecimiKaldirBtnKaldirBtnClick(sender As System.Object, e As System.EventArgs) Handles secimiKaldirBtn.Click
        SecimiKaldir()
    End Sub

    Private Sub ScrolOrtayaKonumlan_Click(sender As System.Object, e As System.EventArgs) Handles SCROL_ORTAYA_KONUMLAN.Click
        urunlerPanel.ResumeLayout(True)
        ' Scrolls to half of the scrollable range using integer division. For example, Maximum 900
        ' and Height 300 give 300.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum - urunlerPanel.Height) \ 2)
        AltUstOrta()
    End Sub

    Private Sub ScrolAsagi_Click(sender As System.Object, e As System.EventArgs) Handles SCROL_ASAGI.Click
        urunlerPanel.ResumeLayout(True)
        ' Moves down 50 pixels from the current offset, using the same sign conversion as the
        ' other scroll handlers.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) + 50)
        AltUstOrta()
    End Sub

    Private Sub ScrolSonaKonumlan_Click(sender As System.Object, e As System.EventArgs) Handles SCROL_SONA_KONUMLAN.Click
        SonaKonumlan()
    End Sub

    Private Sub SonaKonumlan()
        urunlerPanel.ResumeLayout(True)
        ' Scrolls to VerticalScroll.Maximum, the bottom of the list, then refreshes the hidden-row
        ' counters.
        urunlerPanel.AutoScrollPosition = New Drawing.Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum))
        AltUstOrta()
    End Sub

    Private Sub FkIndirim_Click(sender As System.Object, e As System.EventArgs) Handles FK_INDIRIM.Click
        ' A positive temporary price id takes precedence over the user's default. A restricted
        ' price stops here before the document and table checks run.
        Dim fiyattid = If(GeciciFiyatId > 0, GeciciFiyatId, Sabitler.KullaniciFiyatId)

        If Sabitler.IndirimYapilamazFiyatlar.Contains(fiyattid) Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            TahsilatMenuDegis()
            Exit Sub
        End If

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Sabitler.IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 Then
            If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then
                Exit Sub
            End If
        End If

        ' The customer's temporary discount is first reset to 0 and totals are recalculated, so
        ' IndirimAlanlarinTutari is measured without the old discount.
        If KontrolIndirimYapabilir(False) Then
            SecimiKaldir()

            CariGeciciIndirimiUygulaOran(0)

            AltToplamAlGoster(True, True, 1, True)
            Dim indirimAlanTotali = urunlerPanel.IndirimAlanlarinTutari
            If indirimAlanTotali.Alan > 0 Then
                Using frm As New IndirimFrm
                    frm.YerelMatrah = indirimAlanTotali.Toplam
                    frm.indirimAlanAlmayan = indirimAlanTotali
                    frm.PosIskontoUstLimit = _geciciPosIskontoUstLimit
                    frm.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim
                    frm.ShowDialog()

                    ' A blank, non-numeric or zero amount leaves the discount at the 0 set above.
                    ' The entered amount is treated as the payable target: yuzde = 100 -
                    ' amount*100/base. For example, base 200 and amount 150 give 25.
                    If IsNumeric(frm.tutar.Text) AndAlso Sabitler.CDec_(frm.tutar.Text, 0D) > 0 Then
                        Dim yuzde = 100 - ((Sabitler.CDec_(frm.tutar.Text, 0D) * 100) / If(frm.indirimAlamlar.Checked, indirimAlanTotali.Alan, indirimAlanTotali.Toplam))
                        ' When checked, the base is the discountable amount and every row gets the
                        ' percentage as Iskonto, collected rows included. Otherwise the
                        ' whole-document base is used and the rate goes to the customer's
                        ' temporary discount.
                        If frm.indirimAlamlar.Checked Then
                            For Each item As Satir In urunlerPanel.Controls
                                item.Iskonto = CStr(yuzde)
                                item.Degisti(False)
                            Next
                        Else
                            CariGeciciIndirimiUygulaOran(yuzde)
                        End If

                    End If

                    AltToplamAlGoster(True, True, 1, True)
                End Using
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGEDE_INDIRIM_ALAN_URUN_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
        ' The one-shot limits are cleared after the dialog and after a refused
        ' KontrolIndirimYapabilir, but not on the Exit Sub returns above.
        _geciciPosIskontoUstLimit = 0
        _geciciPosArtirimUstLimit = 0
        _geciciPosTanimdisiIndirim = False
        TahsilatMenuDegis()
    End Sub

    Private Sub CariGeciciIndirimiUygulaOran(indirimOran As Decimal)
        Carii.SetGeciciIskonto(indirimOran)
    End Sub

    Private Sub Arttirim_Click(sender As System.Object, e As System.EventArgs) Handles ARTTIRIM.Click
        ' Mirrors the discount handler. The surcharge is zeroed and totals recalculated before the
        ' dialog, so BelgeToplami (total label plus the applied discount) reflects the document
        ' without any surcharge.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Sabitler.IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 Then
            If Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then
                Exit Sub
            End If
        End If
        Dim yuzde As Decimal
        If KontrolArttirimYapabilir() Then
            SecimiKaldir()
            ArttirimUygula(0)

            Using frm As New ArtttirimFrm
                frm.Carii = Carii
                frm.GeciciPosArtirimUstLimit = _geciciPosArtirimUstLimit
                frm.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim
                frm.BelgeToplami = LabelToplam.NumericValue + Sabitler.CDec_(LabelYapilanIskonto.Text, 0D)
                frm.ShowDialog()
                yuzde = frm.Yuzde
            End Using

            ' A negative percentage from the dialog is clamped to 0, which leaves no surcharge
            ' applied.
            If yuzde < 0 Then yuzde = 0

            ArttirimUygula(yuzde)
        End If
        _geciciPosArtirimUstLimit = 0
        _geciciPosIskontoUstLimit = 0
        _geciciPosTanimdisiIndirim = False
        TahsilatMenuDegis()
    End Sub

    ''' <summary>
    ''' Writes the rate to every unpaid row, marks each row changed, and recalculates totals once
    ''' after the loop. Controls must be Satir, since TryCast is not checked.
    ''' </summary>
    Private Sub ArttirimUygula(ByVal yuzde As Decimal)
        For Each prd As Control In urunlerPanel.Controls
            Dim sender2 = TryCast(prd, Satir)
            If sender2.TahsilEdildi Then
                Continue For
            End If
            sender2.Arttirim = yuzde
            sender2.Degisti(False)
        Next
        AltToplamAlGoster(True, True, 1, True)
    End Sub

    Private Sub FisIptal_Click(sender As System.Object, e As System.EventArgs) Handles FIS_IPTAL.Click
        FisiEptalEt(FIS_IPTAL)
    End Sub

    ''' <summary>
    ''' Returns True without sending unless all four conditions hold: NoKasa for the brand, no EFis,
    ''' the IptalFisiComaGonder setting, and COM11 in the port list. Sending stops at the first
    ''' failure and shows a message.
    ''' </summary>
    Private Function SendIptalToCom() As Boolean
        Dim sonuc = True
        If NoKasa(YazarKasaUtil.Marka) AndAlso Not FactoryFatura.GetInstance.Gonderici.EFis AndAlso Sabitler.IptalFisiComaGonder AndAlso Sabitler.Portlar.Contains("COM11") Then
            For Each item As Satir In urunlerPanel.Controls
                Dim barcod As String = Mid(item.Barkod, 1, 2)
                ' For scale barcodes, identified by the first two characters, the quantity times
                ' 1000 is cut to five characters, zero-padded, appended and given a check digit to
                ' 13 characters. For example, Miktar 2 with no decimal places gives 2000, then
                ' "02000".
                If Sabitler.TeraziTartimBayragi.Contains(barcod) OrElse Sabitler.TeraziTutarBayragi.Contains(barcod) Then
                    Dim miktar As Decimal = item.Miktar * 1000
                    Dim miktar2 As String = Mid(miktar.ToString, 1, 5).PadLeft(5, "0"c)
                    Dim barkod2 As String = Sabitler.SetCheckDigitBarkod(item.Barkod & miktar2, 13)
                    sonuc = SendToPort.GetInstance.Send(barkod2)
                Else
                    Dim i As Decimal = 1
                    Dim miktar As Decimal = item.Miktar
                    ' Other rows send the barcode once per whole unit. For example, 2.5 sends it
                    ' twice and 0.5 sends nothing.
                    While i <= miktar
                        sonuc = SendToPort.GetInstance.Send(item.Barkod)
                        If Not sonuc Then
                            Exit While
                        Else
                            i += 1
                        End If
                    End While
                End If
                If Not sonuc Then
                    Exit For
                End If
            Next
            If Not sonuc Then
                Using frm As New BilgilendirFrm
                    frm.metinLabel.Text = "COM11'e gönderilemedi"
                    frm.ShowDialog()
                End Using
            End If
        End If
        Return sonuc
    End Function

    Private Sub IkramKapat(Optional yazarkasaisedeKapat As Boolean = False)
        Dim sonuc As Boolean
        Dim pluskayit As Boolean
        ' Runs only when forced or NoKasa holds; otherwise it returns without saving.
        If yazarkasaisedeKapat OrElse NoKasa(YazarKasaUtil.Marka) Then
            Dim kalan = LabelKalan.NumericValue
            ' The remaining amount is capped at Toplamlar.Tutar and booked as one cash collection
            ' at rate 1 to the user's register. For example, kalan 120 with Tutar 100 books 100.
            If kalan > Toplamlar.Tutar Then
                kalan = Toplamlar.Tutar
            End If
            If kalan <> 0 Then
                Dim Tahsilatim As New Tahsilat With {.Id = 0,
                .KartId = Sabitler.KullaniciKasasi,
                .Ad = Sabitler.SabitText.Nakit,
                .DovizAdAlacak = Sabitler.DovizAdId,
                .KurAlacak = 1,
                .DovizAdBorc = Sabitler.DovizAdId,
                .KurBorc = 1,
                .Alacak = kalan,
                .Borc = 0,
                .Indirim = 0,
                .ParaUstu = 0}
                Toplamlar.SetTahsilat = Tahsilatim
            End If
            AltToplamAlGoster(True, False, 1, True)
            kalan = LabelKalan.NumericValue
            sonuc = True
            ' An unsaved receipt is saved first with 0, and pluskayit then skips the second save
            ' with 1. If kalan is still above 0 after saving, the method ends without closing or
            ' showing a message.
            If Me.Id = 0 Then
                sonuc = Kaydet(0, Nothing, "IkramKapat-1", Nothing)
                pluskayit = True
            End If
            If sonuc Then
                If kalan <= 0 Then
                    If Not Carii.Id = Sabitler.VarsayilanCari Then
                        KaydetPuan(1D)
                    End If
                    If Not pluskayit Then
                        sonuc = Kaydet(1, Nothing, "IkramKapat-2", Nothing)
                    End If

                    If sonuc Then
                        Dim bilgiEslesti As New BelgeTipi()
                        YazFisBitiminde(bilgiEslesti, False, True)

                        If Sabitler.Yetki.TahsilattaMasayiKapat Then
                            UrunleriTemizle()
                            ' Yeni runs before Close in both branches, so the form is reset to a
                            ' new receipt whether or not it stays open.
                            Yeni(Nothing, 0, 0, -1, "", "")
                            Close()
                        Else
                            Yeni(Nothing, 0, 0, -1, "", "")
                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Runs in order: optional kitchen print, veresiye SMS, coupon for GIDER_PUSULASI, then
    ''' document printing. IkramKapat passes yazarkasami False, so the Select alone decides there.
    ''' </summary>
    Private Sub YazFisBitiminde(belgeBilgi As BelgeTipi, yazarkasami As Boolean, yazarkasaDepartmanli As Boolean)

        If Sabitler.TahsilattanSonraKasayaYaz Then
            YazMutfagaTahsilatSonrasi()
        End If

        SmsSendVeresiye()
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            KuponYaz()
        End If

        If yazarkasami AndAlso Sabitler.TanimliYazicilar.Count > 0 AndAlso (yazarkasaDepartmanli OrElse belgeBilgi.Tipi.In(BelgeTipi.Tip.FATURA, BelgeTipi.Tip.E_FATURA, BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, BelgeTipi.Tip.IRSALIYE, BelgeTipi.Tip.E_IRSALIYE, BelgeTipi.Tip.E_IRSALIYE_ARSIV)) Then
            BelgeYaz(belgeBilgi, False, True, True)
            Exit Sub
        End If


        ' PosFisBitimindeAdisyon 2 prints directly and 3 asks first, printing only on OK with the
        ' chosen design flag. Both need HasYazici("1"); any other value prints nothing.
        Select Case Sabitler.Yetki.PosFisBitimindeAdisyon
            Case 2
                If Not Sabitler.HasYazici("1") Then
                    Exit Sub
                End If
                BelgeYaz(belgeBilgi, False, yazarkasaDepartmanli, yazarkasami)
            Case 3
                If Not Sabitler.HasYazici("1") Then
                    Exit Sub
                End If
                Using frm As New YaziciSorFrm
                    If frm.ShowDialog() = DialogResult.OK Then
                        BelgeYaz(belgeBilgi, frm.IsDizayn, yazarkasaDepartmanli, yazarkasami)
                    End If
                End Using
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub SmsSendVeresiye()
        Try
            ' Sends only to customers who accept SMS and have a mobile number, and only when a
            ' veresiye amount exists. The amount is read from the saved POS_GECICI record and
            ' filled into VeresiyeMesaj as {2}, with the name as {0} and the date as {1}. Any
            ' exception is ignored, so the end-of-receipt flow continues.
            If Sabitler.VeresiyeSms AndAlso Not Carii.SmsAlmaz AndAlso Carii.TelefonSms.ExIsTelefonMobil AndAlso Toplamlar.Ozet.Veresiye > 0 Then
                Dim tut = Sabitler.Yuvarla(Sabitler.DblLocal.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID=" & Id))
                Dim smsMetni = String.Format(Sabitler.VeresiyeMesaj, Carii.Ad, Date.Now.ToShortDateString, tut)
                SmsClass.GetInstance.Send(Carii.TelefonSms, smsMetni)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub KuponYaz()
        If Toplamlar.HasKupon Then
            Sabitler.PrintFastReport.Kupon(Id, False)
        End If
    End Sub

    Private Sub BelgeYaz(belgeBilgi As BelgeTipi, ByVal isDizayn As Boolean, ByVal yazarkasaDepartmanli As Boolean, Optional yazarkasaMi As Boolean = False)
        ' Nothing is printed when the panel has no rows. Electronic types print only when the
        ' sender settings allow it. Any unmatched type falls to the receipt branch, including
        ' GIDER_PUSULASI without its flag.
        If urunlerPanel.Controls.Count > 0 Then
            Dim photoBarYazilacak As Boolean = False
            If belgeBilgi.Tipi = BelgeTipi.Tip.FATURA Then
                Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_ARSIV_KAGIT Then
                Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_YOLCU_BERABERINDE Then
                Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI AndAlso belgeBilgi.GiderPusulasiYazilacacMi Then
                Yaz.GetInstance.GiderPusulasi(Id, Carii.Id, False)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.IRSALIYE OrElse belgeBilgi.Tipi = BelgeTipi.Tip.E_IRSALIYE OrElse belgeBilgi.Tipi = BelgeTipi.Tip.E_IRSALIYE_ARSIV Then
                Yaz.GetInstance.Irsaliye(Id, Carii.Id, False)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_ARSIV_ELEKTRONIK AndAlso (FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.PostaElektornikArsivGonderilir) Then
                Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
            ElseIf belgeBilgi.Tipi = BelgeTipi.Tip.E_FATURA AndAlso (FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.PosFaturaGonderir) Then
                Yaz.GetInstance.Fatura(Id, Carii.Id, isDizayn)
            Else
                If Sabitler.TanimliYazicilar.Count > 0 Then
                    If yazarkasaDepartmanli Then
                        ' photoBarYazilacak records that the receipt was printed here, which
                        ' blocks the second receipt print below.
                        photoBarYazilacak = True
                        If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Toplamlar.HasYemekCeki Then
                            Sabitler.PrintFastReport.YemekCeki(Id, isDizayn, Carii.Id, False, 0)
                        Else
                            Sabitler.PrintFastReport.FisYaz(Id, isDizayn, Carii.Id, False, 0)
                        End If

                        If Sabitler.Yetki.PosFisBitimindeMutfagaOtomatikYazdir Then
                            Sabitler.PrintFastReport.MutfagaYaz(Id, isDizayn, 1)
                        End If
                    End If
                End If

            End If

            ' Fallback receipt print for cash-register callers when no receipt was printed above,
            ' printers exist, and PosFisBitimindeAdisyon is 2 or 3.
            If yazarkasaMi AndAlso Not photoBarYazilacak AndAlso Sabitler.TanimliYazicilar.Count > 0 AndAlso Sabitler.Yetki.PosFisBitimindeAdisyon.In(2L, 3L) Then
                _fisiYaz(isDizayn)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints the receipt for the current Id and, when the PosFisBitimindeMutfagaOtomatikYazdir
    ''' permission is on, the kitchen copy as well.
    ''' </summary>
    Private Sub _fisiYaz(ByVal isDizayn As Boolean)
        Sabitler.PrintFastReport.FisYaz(Id, isDizayn, Carii.Id, False, 0)
        If Sabitler.Yetki.PosFisBitimindeMutfagaOtomatikYazdir Then
            Sabitler.PrintFastReport.MutfagaYaz(Id, isDizayn, 1)
        End If
    End Sub

End Class
