Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports FastReport
Imports P_POS.BekleyenSiparisfrm
Imports P_POS.PosIslemleri
Imports P_POS.Sabitler
Imports P_POS.Utilities
Imports Utility

Partial Public Class Pos_ekrani
    Inherits Form

    ''' <summary>
    ''' Shows only the buttons in gosterilecekler and sizes them to fill the payment panel. When the
    ''' cached width exceeds the cached height they sit side by side, each as wide as its share of
    ''' the BoyOran total. Otherwise they stack top-down at equal heights. In both layouts the last
    ''' button takes whatever space remains, so integer rounding never leaves a gap at the end.
    ''' </summary>
    Private Sub TahsilatMenuYerlestir(gosterilecekler As List(Of MyPosTahsilatButon))
        ' The panel is hidden and its layout suspended while every button is resized, then shown
        ' and resumed at the end, so it redraws once rather than after each change.
        TAHSILAT_PANEL.SuspendLayout()
        TAHSILAT_PANEL.Visible = False
        Dim toplam = 0
        Dim w = 0
        Dim location = 0
        ' Every child of TAHSILAT_PANEL is cast to MyPosTahsilatButon here. Any other kind of
        ' control in the panel raises an InvalidCastException. GorunurMu is kept in step with
        ' Visible for each button.
        For Each btn As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            If gosterilecekler.Contains(btn) Then
                btn.Visible = True
                btn.GorunurMu = True
            Else
                btn.Visible = False
                btn.GorunurMu = False
            End If
        Next

        toplam += gosterilecekler.Sum(Function(btn) btn.BoyOran)

        ' The panel size is measured on the first call only and kept in the fields. Later calls
        ' use that size for as long as the fields stay nonzero, not the panel's current size.
        If _tahsilatWidth = 0 Then _tahsilatWidth = TAHSILAT_PANEL.Width
        If _tahsilatHeight = 0 Then _tahsilatHeight = TAHSILAT_PANEL.Height

        If _tahsilatWidth > _tahsilatHeight Then
            ' Integer division gives the width of one ratio unit. Example: width 600 with ratios
            ' 1, 2 and 1 gives toplam 4 and birim 150.
            Dim birim = _tahsilatWidth \ toplam
            For Each btn In gosterilecekler
                btn.Height = _tahsilatHeight - 1
                w += 1
                ' The first button gets two pixels of spacing and middle buttons one, and location
                ' tracks the width used so far. Continuing the example: 150 (location 152), then
                ' 300 (location 453), then the last button gets 600 - 453 - 1 = 146. A single
                ' button matches w = 1 first, so it gets birim * BoyOran instead of the remainder.
                If w = 1 Then
                    btn.Width = birim * btn.BoyOran
                    btn.Margin = New Padding(0, 0, 1, 1)
                    location += btn.Width + 2
                ElseIf w = gosterilecekler.Count Then
                    btn.Width = _tahsilatWidth - location - 1
                    btn.Margin = New Padding(0, 0, 1, 0)
                Else
                    btn.Width = birim * btn.BoyOran
                    btn.Margin = New Padding(0, 0, 1, 1)
                    location += btn.Width + 1
                End If
                ' Reorders the child collection by Sira, so the flow panel draws the buttons in
                ' Sira order rather than their original add order.
                TAHSILAT_PANEL.Controls.SetChildIndex(btn, btn.Sira)
            Next

        Else
            TAHSILAT_PANEL.FlowDirection = FlowDirection.TopDown
            ' The integer division runs before the subtraction, so birim is (height \ count) - 2,
            ' and BoyOran is ignored in this layout. Example: height 400 with 4 buttons gives 98
            ' per button. After three buttons location is 297, so the last button is 400 - 297 - 2
            ' = 101 high.
            Dim birim = _tahsilatHeight \ gosterilecekler.Count - 2
            For Each btn In gosterilecekler
                btn.Width = _tahsilatWidth - 1
                w += 1
                If w = gosterilecekler.Count Then
                    btn.Height = _tahsilatHeight - location - 2
                    btn.Margin = New Padding(0, 1, 1, 1)
                Else
                    btn.Height = birim
                    btn.Margin = New Padding(0, 1, 1, 0)
                    location += btn.Height + 1
                End If
                TAHSILAT_PANEL.Controls.SetChildIndex(btn, btn.Sira)
            Next
        End If

        ' Fonts are applied after the sizes are final, because TahsilatButtonSetFont works on the
        ' resized buttons.
        AltButonlarininFontAyari()

        TAHSILAT_PANEL.Visible = True
        TAHSILAT_PANEL.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Applies the same SatirYatay setting to a fixed set of nine buttons. Any other button in the
    ''' payment panel keeps its own font.
    ''' </summary>
    Private Sub AltButonlarininFontAyari()
        TahsilatButtonSetFont(ARTTIRIM, SatirYatay)
        TahsilatButtonSetFont(FK_INDIRIM, SatirYatay)
        TahsilatButtonSetFont(FIS_IPTAL, SatirYatay)
        TahsilatButtonSetFont(FIS_IKRAM, SatirYatay)
        TahsilatButtonSetFont(GIDER_PUSULASI, SatirYatay)
        TahsilatButtonSetFont(KT_TAHSILAT, SatirYatay)
        TahsilatButtonSetFont(PARK, SatirYatay)
        TahsilatButtonSetFont(KT_NAKIT, SatirYatay)
        TahsilatButtonSetFont(DEPO_SEVK, SatirYatay)
    End Sub

    ''' <summary>
    ''' Hides and disables the select-all, clear-selection and centre-scroll buttons, and collapses
    ''' rows 2, 4 and 6 of OK_PANEL to zero height so the remaining rows take their space.
    ''' </summary>
    Private Sub EkranBoyutu768DenKucuk()
        TUMUNU_SEC.Enabled = False
        TUMUNU_SEC.Visible = False
        secimiKaldirBtn.Enabled = False
        secimiKaldirBtn.Visible = False
        SCROL_ORTAYA_KONUMLAN.Enabled = False
        SCROL_ORTAYA_KONUMLAN.Visible = False
        OK_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 0)
        OK_PANEL.RowStyles(4) = New RowStyle(SizeType.Absolute, 0)
        OK_PANEL.RowStyles(6) = New RowStyle(SizeType.Absolute, 0)
    End Sub

    ''' <summary>
    ''' Runs only when no ticket is loaded (Id = 0). The stored procedure is chosen by mode:
    ''' restaurant, package service permission, or plain. The first two also pass the default
    ''' customer. A nonzero result is a ticket left open on this PC, and the form takes it over as
    ''' its current ticket.
    ''' </summary>
    Private Sub ElektirikKesintisiKontrol()
        If Me.Id = 0 Then
            Dim sql As String
            If IsRestorant Then
                sql = "EXEC POS_RETS_ELEKTIRIK_KESINTISI @PC_ID = " & PcId & ",@VARSAYILAN_CARI=" & VarsayilanCari
            Else
                If Yetki.PaketServis Then
                    sql = "EXEC POS_POS_PAKET_ELEKTIRIK_KESINTISI @PC_ID = " & PcId & ",@VARSAYILAN_CARI=" & VarsayilanCari
                Else
                    sql = "EXEC POS_POS_ELEKTIRIK_KESINTISI @PC_ID = " & PcId
                End If

            End If
            Me.Id = DblLocal.GetId(sql)
            If Me.Id <> 0 Then
                ' _masa and Carii are replaced with fresh objects before logging, so the log line
                ' records the id and name of the new empty table object, not the one the ticket
                ' was on.
                _masa = New masaBtn
                Carii = New Cari
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "OLAGAN_DISI_PC_KAPAMA", "", True, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                Sabitler.GetLog(Me.GetType().Name).WriteLog("POS_GECICI : " + Me.Id.ToString() + " - İşlem:  ElektirkKesintisiIcinFisKontrol - Masa id : " + _masa.GetId().ToString() + " - Ad : " + _masa.ToString())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets BEKLEYEN to its translated name and blue colour first. It turns crimson and shows the
    ''' count only when the query succeeds with a positive value. On a query error or an exception
    ''' the button stays in its default state, and the exception is logged.
    ''' </summary>
    Private Sub BekleyenBotunuRenkKotrolu()
        Try
            With BEKLEYEN
                .Text = Dil.Cevir(BEKLEYEN.Name, False)
                .BackColor = Color.CornflowerBlue
                Dim res = DataDapper.GetResultLocal(Of Integer)("EXEC POS_BEKLEYENLER_SAYI @PC_ID=" & PcId)
                If Not res.IsError AndAlso res.Value > 0 Then
                    'butonun rengini ve üzerindeki yazı değiştirildi
                    If Not res.IsError AndAlso res.Value > 0 Then
                        .BackColor = Color.Crimson
                        .Text = res.Value.ToString()
                    End If
                End If
            End With
        Catch ex As Exception
            GetLog("Pos_Ekrani / BekleyenBotunuRenkKotrolu").WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Collapses row gizlenecek and gives row acilacak the full height. If the row to hide is
    ''' already at zero it returns before anything else, so row acilacak is not resized and the
    ''' button states are not recomputed.
    ''' </summary>
    Private Sub SolButonPaneliniDuzenle(gizlenecek As Integer, acilacak As Integer)
        If SolPanel.RowStyles(gizlenecek).Height.Equals(0) Then Exit Sub
        SolPanel.RowStyles(gizlenecek) = New RowStyle(SizeType.Absolute, 0)
        SolPanel.Height = Me.Height
        SolPanel.RowStyles(acilacak) = New RowStyle(SizeType.Percent, 100)
        ' Row 1 holds the line-editing buttons, so ARTIR and AZALT are re-evaluated when it opens.
        ' In restaurant mode both are disabled when
        ' Secilenlerden_Yazicisi_Olmaya_Veya_Yazdirimlmamis_Varmi is false. When it is true and
        ' KontrolAdisyonYazdirildi returns True, they keep their previous state.
        If acilacak = 1 Then
            If IsRestorant Then
                If Not urunlerPanel.Secilenlerden_Yazicisi_Olmaya_Veya_Yazdirimlmamis_Varmi Then
                    ARTIR.Enabled = False
                    AZALT.Enabled = False
                Else
                    If Not KontrolAdisyonYazdirildi(Nothing) Then
                        ARTIR.Enabled = True
                        If urunlerPanel.Miktari_1_OlanVarMi Then
                            AZALT.Enabled = False
                        Else
                            AZALT.Enabled = True
                        End If
                    End If
                End If
            Else
                If urunlerPanel.Miktari_1_OlanVarMi Then
                    AZALT.Enabled = False
                Else
                    AZALT.Enabled = True
                End If
            End If
        End If
        SolAltPanel.Refresh()
    End Sub

    ''' <summary>
    ''' When _masa is not yet marked printed, AdisyonYazildigindaKitleme or an InposMobilInfo with
    ''' AdisyondaKitlemez = 1 stops the lock. A table already marked printed is always locked again.
    ''' Locking saves the flag, shows the lock image on FIYAT_CARPANI, and disables the editing
    ''' buttons.
    ''' </summary>
    Private Sub AdisyonYazildiEkraniAyarla()
        If Not _masa.AdisyonYazildi Then
            If Yetki.AdisyonYazildigindaKitleme Then Exit Sub
            If Not IsNothing(InposMobilInfo) AndAlso InposMobilInfo.AdisyondaKitlemez = 1 Then
                Exit Sub
            End If
        End If
        ' The printed state is saved before the form changes, so the stored flag and the screen
        ' agree even if a later UI step fails.
        KaydetAdisyonYazildi()
        _masa.AdisyonYazildi = True
        FIYAT_CARPANI.Image = PosResimleri.Kilit
        FIYAT_CARPANI.SetEmpty()
        ADISYON.Image = PosResimleri.AdisyonC
        SolPaneliAyrla(False)
    End Sub

    ''' <summary>
    ''' Unlocking needs the MasaKilidiAcabilir permission. Without it the call does nothing and the
    ''' lock stays.
    ''' </summary>
    Private Sub AdisyonYazilMadiEkraniAyarla()
        If Not Yetki.MasaKilidiAcabilir Then Exit Sub
        AdisyonKilidiniAc()
    End Sub

    Private Sub AdisyonKilidiniAc()
        KaydetAdisyonYazilmedi()
        _masa.AdisyonYazildi = False
        ' The image must be cleared before FiyatCarpaniText runs, because that method writes "1"
        ' only when FIYAT_CARPANI has no image. Otherwise it would blank the field.
        FIYAT_CARPANI.Image = Nothing
        ADISYON.Image = PosResimleri.AdisyonCB
        FiyatCarpaniText("1")
        SolPaneliAyrla(True)
    End Sub

    ''' <summary>
    ''' Clears the line selection, then collapses row 1 and reopens row 0, so the line-editing
    ''' buttons disappear along with the selection.
    ''' </summary>
    Private Sub SecimiKaldir()
        urunlerPanel.SecimiKaldir()
        SolButonPaneliniDuzenle(1, 0)
    End Sub

    ''' <summary>
    ''' Enables (True) or disables (False) every ticket-editing button together.
    ''' AdisyonYazildiEkraniAyarla passes False to lock the bill, and AdisyonKilidiniAc passes True
    ''' to unlock it.
    ''' </summary>
    Private Sub SolPaneliAyrla(d As Boolean)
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
            ' _urunlerRemove is held False while the lines are removed. The Finally block sets it
            ' back to True even if clearing throws.
            _urunlerRemove = False
            SatirlariTemizle()
            urunlerPanel.SeciliUrunSayisi = 0
            XIkinciEkrandanUrunleriTemizle()
        Catch ex As Exception
            GetLog(Me.GetType().Name).WriteError(ex)
        Finally
            _urunlerRemove = True
        End Try
    End Sub

    Private Sub FiyatCarpaniText(ByVal gelen As String)
        ' While the lock image is shown, any text is replaced with an empty field, so the
        ' multiplier is never displayed on a locked bill.
        If IsNothing(FIYAT_CARPANI.Image) Then FIYAT_CARPANI.SetText = gelen Else FIYAT_CARPANI.SetEmpty()
    End Sub

    ''' <summary>
    ''' Resets the quantity to one and the multiplier to "1", and can keep the search text. Focus
    ''' goes back to Aranan so the next scan lands in the search box.
    ''' </summary>
    Private Sub BarkodTemizle(Optional arananTextiniTemizle As Boolean = True)
        ADET.SetOne()
        FiyatCarpaniText("1")
        If arananTextiniTemizle Then Aranan.Text = String.Empty
        Aranan.Focus()
    End Sub


    Private Sub ScrolBasaKonumlan_Click(sender As Object, e As EventArgs) Handles SCROL_BASA_KONUMLAN.Click
        urunlerPanel.ResumeLayout(True)
        ' Reading AutoScrollPosition returns negative offsets while setting it takes positive
        ' ones, hence Math.Abs. Only the vertical position changes, to the top.
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
        AltUstOrta()
    End Sub

    Private Sub AltUstOrta()
        Dim yukari As Integer
        Dim ayniSatirOlan As Integer

        Dim asagi As Integer
        Dim aynnisatir As Integer
        For Each satir As Satir In urunlerPanel.Controls
            aynnisatir += 1
            If ayniSatirOlan = 0 AndAlso satir.Bottom < 0 Then
                yukari += 1
            ElseIf aynnisatir <> urunlerPanel.Controls.Count AndAlso ayniSatirOlan > 1 AndAlso satir.Bottom > urunlerPanel.Height Then
                asagi += 1
            Else
                ayniSatirOlan += 1
            End If
        Next
        If yukari > 0 Then
            SCROL_BASA_KONUMLAN.Text = yukari.ToString()
        Else
            SCROL_BASA_KONUMLAN.Text = String.Empty
        End If
        If asagi > 0 Then
            SCROL_SONA_KONUMLAN.Text = asagi.ToString()
        Else
            SCROL_SONA_KONUMLAN.Text = String.Empty
        End If
        If ayniSatirOlan > 0 Then
            SCROL_ORTAYA_KONUMLAN.Text = ayniSatirOlan.ToString()
        Else
            SCROL_ORTAYA_KONUMLAN.Text = String.Empty
        End If
    End Sub

    Private Sub ScrolYukari_Click(sender As Object, e As EventArgs) Handles SCROL_YUKARI.Click
        urunlerPanel.ResumeLayout(True)
        ' Scrolls up by 50 pixels from the current position. The same Math.Abs conversion is used
        ' as in the top-scroll handler.
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) - 50)
        AltUstOrta()
    End Sub

    ''' <summary>
    ''' Restaurant mode only. Clears the selection, then selects every unpaid line on the clicked
    ''' line's Sandalye that ExGarsoniyeUrunuDegil accepts, and shows that seat number in
    ''' SANDALYE_X.
    ''' </summary>
    Private Sub SatirDoubleClickEvent(sender As Object, e As EventArgs)
        If Not IsRestorant Then Exit Sub
        Dim satir As Satir = TryCast(sender, Satir)
        SecimiKaldir()
        For Each yemek As Satir In urunlerPanel.Controls
            If Not yemek.TahsilEdildi AndAlso yemek.Sandalye = satir.Sandalye Then
                If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(yemek.Barkod) Then
                    yemek.Secilimi = True
                End If
            End If
        Next
        SANDALYE_X.Text = satir.Sandalye.ToString()
    End Sub

    Private Sub TumunuSec_Click(sender As Object, e As EventArgs) Handles TUMUNU_SEC.Click

        ' In restaurant mode with IsMars true, the button selects lines by their Mars value.
        ' Otherwise it extends the current selection to whole stock groups.
        If IsRestorant AndAlso IsMars() Then
            MarslanacaklariSec()
        Else
            TumnuVeyaGurubuSec()
        End If
    End Sub

    ''' <summary>
    ''' Selects every line whose Mars is not 2 and that ExGarsoniyeUrunuDegil accepts. Unlike the
    ''' other selection routines, it does not check TahsilEdildi.
    ''' </summary>
    Private Sub MarslanacaklariSec()
        SecimiKaldir()
        For Each satır As Satir In urunlerPanel.Controls
            If satır.Mars <> 2 AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(satır.Barkod) Then
                satır.Secilimi = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' The distinct Stok values of the selected lines must be collected before SecimiKaldir clears
    ''' Secilimi. Example: selected lines with Stok 5, 5 and 9 give {5, 9} and two GrubuSec calls.
    ''' With nothing selected, every unpaid line is selected instead.
    ''' </summary>
    Private Sub TumnuVeyaGurubuSec()
        Dim Gruplar As New List(Of Long)
        For Each satır As Satir In urunlerPanel.Controls
            If satır.Secilimi Then
                If Not Gruplar.Contains(satır.Stok) Then
                    Gruplar.Add(satır.Stok)
                End If
            End If
        Next
        SecimiKaldir()
        If Gruplar.Count = 0 Then
            TumunuSec()
            Exit Sub
        End If
        For i = 0 To Gruplar.Count - 1
            Dim grp = Gruplar.Item(i)
            GrubuSec(grp)
        Next
    End Sub

    Private Sub GrubuSec(stok As Long)
        Dim ozelGecici = New ArrayList
        ' The stored procedure fills ozelGecici with the stock values grouped with stok on this
        ' ticket. Unpaid lines whose Stok is in that list are then selected on top of any existing
        ' selection.
        DblLocal.SetControlData(ozelGecici, "POS_AYNIGRUPTAN_URUNLERI_VER", New Hashtable From {{"POS_GECICI", Me.Id}, {"STOK", stok}})
        For Each satır As Satir In urunlerPanel.Controls
            If satır.TahsilEdildi Then Continue For
            If ozelGecici.Contains(satır.Stok) Then
                satır.Secilimi = True
            End If
        Next
    End Sub

    Private Sub TumunuSec()
        For Each satır As Satir In urunlerPanel.Controls
            If Not satır.TahsilEdildi Then
                satır.Secilimi = True
            End If
        Next
    End Sub

    Private Sub SecimiKaldirBtnKaldirBtnClick(sender As Object, e As EventArgs) Handles secimiKaldirBtn.Click
        SecimiKaldir()
    End Sub

    Private Sub ScrolOrtayaKonumlan_Click(sender As Object, e As EventArgs) Handles SCROL_ORTAYA_KONUMLAN.Click
        urunlerPanel.ResumeLayout(True)
        ' Scrolls to half of (scroll maximum minus panel height), which puts the middle of the
        ' ticket lines in view.
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum - urunlerPanel.Height) \ 2)
        AltUstOrta()
    End Sub

    Private Sub ScrolAsagi_Click(sender As Object, e As EventArgs) Handles SCROL_ASAGI.Click
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.AutoScrollPosition.Y) + 50)
        AltUstOrta()
    End Sub

    Private Sub ScrolSonaKonumlan_Click(sender As Object, e As EventArgs) Handles SCROL_SONA_KONUMLAN.Click
        SonaKonumlan()
    End Sub

    ''' <summary>
    ''' While _barkodAskiDerinligi is positive, the request to scroll to the end is recorded in
    ''' _sonaKonumlanBekliyor instead of scrolling now.
    ''' </summary>
    Private Sub SonaKonumlan()
        If _barkodAskiDerinligi > 0 Then
            _sonaKonumlanBekliyor = True
            Exit Sub
        End If
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urunlerPanel.VerticalScroll.Maximum))
        AltUstOrta()
    End Sub

    Private Sub FkIndirim_Click(sender As Object, e As EventArgs) Handles FK_INDIRIM.Click
        ' A temporary price list id overrides the user's own. Discounts are refused for any id in
        ' IndirimYapilamazFiyatlar.
        Dim fiyatId = If(GeciciFiyatId > 0, GeciciFiyatId, KullaniciFiyatId)
        If IndirimYapilamazFiyatlar.Contains(fiyatId) Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            TahsilatMenuDegis()
            Exit Sub
        End If
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId() > 0 Then
            If KontrolMasaAcikVeDolu(_masa.GetId(), _masa.ToString(), "") Then Exit Sub
        End If
        If KontrolIndirimYapabilir(False) Then
            SecimiKaldir()
            ' The customer's temporary discount is reset to 0 and the totals recomputed first, so
            ' the dialog is given undiscounted amounts.
            CariGeciciIndirimiUygulaOran(0)
            AltToplamAlGoster(True, True, 1, True)
            Dim indirimAlanAlmayan = urunlerPanel.IndirimAlanlarinTutari
            If indirimAlanAlmayan.Alan > 0 Then
                Using frm As New IndirimFrm
                    frm.YerelMatrah = indirimAlanAlmayan.Toplam
                    frm.indirimAlanAlmayan = indirimAlanAlmayan
                    frm.PosIskontoUstLimit = _geciciPosIskontoUstLimit
                    frm.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim
                    frm.ShowDialog()

                    If IsNumeric(frm.tutar.Text) AndAlso CDec_(frm.tutar.Text, 0) > 0 Then
                        ' The dialog returns a target amount, which is turned into a percentage of
                        ' the chosen base. Example: base 200 and target 150 give 100 - 150 * 100 /
                        ' 200 = 25. When indirimAlanlar is checked, the base is the discountable
                        ' amount (Alan) and the rate goes on every line's Iskonto. Otherwise the
                        ' base is the full total and the rate goes through the customer's
                        ' temporary discount.
                        Dim indirimOran = 100 - CDec_(frm.tutar.Text, 0) * 100 / If(frm.indirimAlanlar.Checked, indirimAlanAlmayan.Alan, indirimAlanAlmayan.Toplam)

                        If frm.indirimAlanlar.Checked Then
                            For Each sat As Satir In urunlerPanel.Controls
                                sat.Iskonto = indirimOran
                                sat.Degisti(False)
                            Next
                        Else
                            CariGeciciIndirimiUygulaOran(indirimOran)
                        End If
                    End If
                    AltToplamAlGoster(True, True, 1, True)
                End Using
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGEDE_INDIRIM_ALAN_URUN_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
        ' The one-off limits are cleared on every path that reaches here. The early exits above
        ' leave them as they were.
        _geciciPosIskontoUstLimit = 0
        _geciciPosArtirimUstLimit = 0
        _geciciPosTanimdisiIndirim = False
        TahsilatMenuDegis()
    End Sub

    Private Sub CariGeciciIndirimiUygulaOran(indirimOran As Decimal)
        Carii.SetGeciciIskonto(indirimOran)
    End Sub

    Private Sub Arttirim_Click(sender As Object, e As EventArgs) Handles ARTTIRIM.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If IsRestorant AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId() > 0 Then
            If KontrolMasaAcikVeDolu(_masa.GetId(), _masa.ToString(), "") Then Exit Sub
        End If
        ' Any existing surcharge is set to 0 first, so the dialog's BelgeToplami (the shown total
        ' plus the shown discount) is computed without it.
        If KontrolArttirimYapabilir() Then
            SecimiKaldir()
            ArttirimUygula(0)
            Dim yuzde As Decimal
            Using arttirTabDesignFrm As New ArtttirimFrm
                arttirTabDesignFrm.Carii = Carii
                arttirTabDesignFrm.GeciciPosArtirimUstLimit = _geciciPosArtirimUstLimit
                arttirTabDesignFrm.PosTanimdisiIndirim = _geciciPosTanimdisiIndirim
                arttirTabDesignFrm.BelgeToplami = LabelToplam.NumericValue + CDec_(LabelYapilanIskonto.Text, 0)
                arttirTabDesignFrm.ShowDialog()
                yuzde = arttirTabDesignFrm.Yuzde
            End Using
            ' A negative percentage from the dialog is treated as 0, which removes the surcharge
            ' instead of applying a reduction.
            If yuzde < 0 Then
                yuzde = 0
            End If
            ArttirimUygula(yuzde)
        End If
        _geciciPosArtirimUstLimit = 0
        _geciciPosIskontoUstLimit = 0
        _geciciPosTanimdisiIndirim = False
        TahsilatMenuDegis()
    End Sub

    ''' <summary>
    ''' Sets the surcharge percentage on unpaid lines only and marks each one changed. Totals are
    ''' recalculated once at the end rather than per line.
    ''' </summary>
    Private Sub ArttirimUygula(yuzde As Decimal)
        For Each sat As Satir In urunlerPanel.Controls
            If Not sat.TahsilEdildi Then
                sat.Arttirim = yuzde
                sat.Degisti(False)
            End If
        Next
        AltToplamAlGoster(True, True, 1, True)
    End Sub

    Private Sub FisIptal_Click(sender As Object, e As EventArgs) Handles FIS_IPTAL.Click
        FisiEptalEt(FIS_IPTAL)
    End Sub

    ''' <summary>
    ''' Returns True without sending unless there is no fiscal register, the e-receipt sender is
    ''' off, IptalFisiComaGonder is set and COM11 is among the ports. Each line's barcode is sent to
    ''' the port, and the first failed send stops all sending and shows a notice.
    ''' </summary>
    Private Function SendIptalToCom() As Boolean
        Dim result As Boolean = True
        If YazarKasaUtil.Marka.NoKasa() AndAlso Not FactoryFatura.GetInstance.Gonderici.EFis Then
            If IptalFisiComaGonder AndAlso Portlar.Contains("COM11") Then
                For Each satır As Satir In urunlerPanel.Controls
                    Dim barkodBasi2Char As String = Mid(satır.Barkod, 1, 2)
                    If TeraziTartimBayragi.Contains(barkodBasi2Char) OrElse TeraziTutarBayragi.Contains(barkodBasi2Char) Then
                        ' For a scale barcode the quantity is written in thousandths, cut to its
                        ' first five characters and left-padded with zeros. Example: 1.25 becomes
                        ' 1250, then "01250", and is appended before a check digit makes the
                        ' barcode 13 characters long.
                        Dim kilogram As String = Mid(CLng(satır.Miktar * 1000).ToString(), 1, 5).PadLeft(5, "0"c)
                        Dim yeniBarkod As String = SetCheckDigitBarkod(
                            satır.Barkod + kilogram, 13)
                        result = SendToPort.GetInstance.Send(yeniBarkod)
                    Else
                        Dim adet As Decimal = satır.Miktar
                        ' Any other line is sent once per unit of quantity, so a quantity of 3
                        ' sends the barcode three times and 0 sends nothing.
                        For i = 1 To adet
                            result = SendToPort.GetInstance.Send(satır.Barkod)

                            If Not result Then
                                Exit For
                            End If
                        Next
                    End If

                    If Not result Then
                        Exit For
                    End If
                Next
                If Not result Then
                    Using frm As New BilgilendirFrm
                        frm.metinLabel.Text = "COM11'e gönderilemedi"
                        frm.ShowDialog()
                    End Using
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs only when the caller forces it or there is no fiscal register. The remaining amount,
    ''' capped at the ticket total, is posted as a cash payment to the user's cash account at rate
    ''' 1. Example: 120 remaining on a total of 100 posts 100. An unsaved ticket is saved first. The
    ''' ticket is then closed, printed and replaced with a new one only if the recomputed remainder
    ''' is zero or less.
    ''' </summary>
    Private Sub IkramKapat(Optional yazarkasaisedeKapat As Boolean = False)
        Dim isYeni As Boolean
        If yazarkasaisedeKapat OrElse YazarKasaUtil.Marka.NoKasa() Then
            Dim kalan = LabelKalan.NumericValue
            If kalan > Toplamlar.Tutar Then kalan = Toplamlar.Tutar
            If kalan <> 0 Then
                Dim tahsilat As New Tahsilat With {.Id = 0, .KartId = KullaniciKasasi, .Ad = SabitText.Nakit, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .DovizAdBorc = DovizAdId, .KurBorc = 1, .Alacak = kalan, .Borc = 0, .Indirim = 0, .ParaUstu = 0}
                Toplamlar.SetTahsilat = tahsilat
            End If

            AltToplamAlGoster(True, False, 1, True)
            kalan = LabelKalan.NumericValue

            Dim result As Boolean = True

            If Me.Id = 0 Then
                ' Save mode 0 creates the ticket. isYeni stops the closing save (mode 1) from
                ' running a second time for a ticket created here.
                result = Kaydet(0, Nothing, "IkramKapat-1", Nothing, DateTime.MinValue, False)
                isYeni = True
            End If
            If result Then
                If kalan <= 0 Then
                    ' Points are recorded only for a customer other than the default one.
                    If Not Carii.Id = Sabitler.VarsayilanCari Then
                        KaydetPuan(1)
                    End If
                    If Not isYeni Then
                        result = Kaydet(1, Nothing, "IkramKapat-2", Nothing, DateTime.MinValue, False)
                    End If
                    If result Then
                        Dim belgeTipi As New BelgeTipi
                        YazFisBitiminde(belgeTipi, False, True)
                        ' With TahsilattaMasayiKapat, the lines are cleared and the form closes
                        ' after the new ticket is started. Otherwise the form stays open on the
                        ' empty ticket.
                        If Yetki.TahsilattaMasayiKapat Then
                            UrunleriTemizle()
                            Yeni(Nothing, 0, 0, -1, "", "", False)
                            Me.Close()
                        Else
                            Yeni(Nothing, 0, 0, -1, "", "", False)
                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub

End Class
