' Code-behind for the sale screen form that decides, at setup, which buttons show and how its
' payment bar is laid out. RestoranIseEkran and PosIseEkran pick the button set from the Yetki
' permissions and from whether the screen runs in restaurant or plain POS mode. To hide a button
' they turn it off and shrink its TableLayoutPanel row or column to zero. TahsilYerlesim splits
' the visible buttons of TAHSILAT_PANEL into a default set and a secondary set, which menuButton
' swaps through TahsilatMenuDegis, and TahsilatMenuYerlestir sizes them from their Tag weights.
' The rest keeps screen state in step with data: the printed-adisyon lock, the swap between the
' rows of the left panel, promotion flags, recovery of an unfinished record when Id is 0, and the
' colour of the waiting button.
Imports Devexpress.cip
Imports Devexpress.cip.objects
Imports Devexpress.cip.DbOperations
Imports Devexpress.cip.Data.Operations
Imports Devexpress.cip.Data.TABLES
Imports Devexpress.cip.Data
Imports Devexpress.cip.tools.Other
Imports Devexpress.cip.cip2.Objects
Imports Devexpress.cip.Cip2.Objects.Logistic.Isemri.business
Imports log4net
Imports DevExpress.XtraEditors


Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

 
#Region "Sub & FUNCTION"

    ''' <summary>
    ''' Sets up the restaurant-mode screen, turning off each feature whose Yetki permission is
    ''' False. It also turns BEKLET and BEKLEYEN into the MALI_ADISYON and MUTFAK_NOT buttons when
    ''' those permissions are granted.
    ''' </summary>
    Private Sub RestoranIseEkran()
        If Yetki.Masalar = False Then
            MasaSecBtn.Visible = False
            ' Column 1 holds the table button; shrinking it to zero and dropping the left margin
            ' lets CariSecBtn sit flush against the edge.
            CARI_MASA_PANEL.ColumnStyles(1).Width = 0
            CariSecBtn.Margin = New Padding(0, 1, 1, 1)
        End If

        'Restoranda Fişten Fişe Özelliği Yok
        FK_DEGISIM_FISI.Enabled = False
        FK_DEGISIM_FISI.Visible = False
        SolAltPanel.RowStyles(12) = New RowStyle(SizeType.Absolute, 0S)


        If Yetki.Adisyon = False Then
            ' Each hidden button also gets its row set to an absolute height of 0; otherwise the
            ' empty row would keep its share of the panel.
            ADISYON.Enabled = False
            ADISYON.Visible = False
            SolUstPanel.RowStyles(4) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!)
        End If

        If Yetki.Mutfak = False Then
            MUTFAK.Enabled = False
            MUTFAK.Visible = False
            SolUstPanel.RowStyles(5) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!)
        End If

        If Yetki.Adisyon = False Then
            FK_ADISYON.Enabled = False
            FK_ADISYON.Visible = False
            SolAltPanel.RowStyles(10) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0S)
        End If

        If Yetki.Mutfak = False Then
            FK_MUTFAK.Enabled = False
            FK_MUTFAK.Visible = False
            SolAltPanel.RowStyles(11) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0S)
        End If

        If Yetki.FiyatSecim = False Then
            FIYAT_SEC.Enabled = False
            FIYAT_SEC.Visible = False
            SolUstPanel.RowStyles(6) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.MasaBolme = False Then
            BOL.Enabled = False
            BOL.Visible = False
            SolAltPanel.RowStyles(8) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.FiyatDegistirme = False Then
            SATIR_FIYAT_DEGIS.Enabled = False
            SATIR_FIYAT_DEGIS.Visible = False
            SolAltPanel.RowStyles(6) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.GarsoniyeDegistirme = False OrElse GarsoniyeVarmi = False Then
            GARSONIYE_UYGULA.Enabled = False
            GARSONIYE_UYGULA.Visible = False
            SolUstPanel.RowStyles(10) = New RowStyle(SizeType.Absolute, 0S)
        End If

        ' The block below runs only when the TAHSILAT setting exists and is not EVET; a missing
        ' setting leaves PERSONEL, CEKMECE, IKRAM and INDIRIM as they are.
        If IsNothing(Configuration.ConfigurationManager.AppSettings("TAHSILAT")) = False Then
            If Configuration.ConfigurationManager.AppSettings("TAHSILAT").ToString.Trim <> "EVET" Then
#Region "Tahsilati dusurme secenegi ile TAHSİLAT kisminda degilsem"
                If Yetki.SaticiSec = False Then
                    PERSONEL.Enabled = False
                    PERSONEL.Visible = False
                    SolUstPanel.RowStyles(9) = New RowStyle(SizeType.Absolute, 0S)
                End If

                CEKMECE.Enabled = False
                CEKMECE.Visible = False
                SolUstPanel.RowStyles(11) = New RowStyle(SizeType.Absolute, 0S)


                If Yetki.Ikram = False Then
                    IKRAM.Enabled = False
                    IKRAM.Visible = False
                    SolAltPanel.RowStyles(4) = New RowStyle(SizeType.Absolute, 0S)
                End If

                If Yetki.Indirim = False Then
                    INDIRIM.Enabled = False
                    INDIRIM.Visible = False
                    SolAltPanel.RowStyles(7) = New RowStyle(SizeType.Absolute, 0S)
                End If
#End Region
            End If
        End If


        ' When granted, BEKLET takes ADISYON's look and the design context menu and is renamed, so
        ' later code sees it as MALI_ADISYON, not BEKLET.
        If Yetki.MaliAdisyon = True Then
            BEKLET.BackgroundImage = ADISYON.BackgroundImage
            BEKLET.Image = ADISYON.Image
            BEKLET.TextAlign = ADISYON.TextAlign
            BEKLET.ContextMenuStrip = DIZAYN_MENU
            BEKLET.Name = "MALI_ADISYON"
        Else
            BEKLET.Enabled = False
            BEKLET.Visible = False
            SolUstPanel.RowStyles(7) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.MutfakNot = True Then
            BEKLEYEN.BackgroundImage = MUTFAK.BackgroundImage
            BEKLEYEN.Image = MUTFAK.Image
            BEKLEYEN.TextAlign = MUTFAK.TextAlign
            BEKLEYEN.ContextMenuStrip = DIZAYN_MENU
            BEKLEYEN.Name = "MUTFAK_NOT"
        Else
            BEKLEYEN.Enabled = False
            BEKLEYEN.Visible = False
            SolUstPanel.RowStyles(8) = New RowStyle(SizeType.Absolute, 0S)
        End If

        'Rapor yetkim Yoksa
        If Yetki.Rapor = False Then
            ' This runs after the DIZAYN_MENU assignments above, so without the Rapor permission
            ' the repurposed buttons lose their menus too.
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
            BEKLET.ContextMenuStrip = Nothing
            BEKLEYEN.ContextMenuStrip = Nothing
        End If


        ' Either every multiplier button is hidden and the multiplier row collapsed, or only the
        ' custom multipliers 5 to 7 that are not above zero are dropped.
        If RetoranttaBirimcarpanlariniGosterme Then
            FiyatCarpani05.Enabled = False
            FiyatCarpani05.Visible = False
            FiyatCarpani1.Enabled = False
            FiyatCarpani1.Visible = False
            FiyatCarpani15.Enabled = False
            FiyatCarpani15.Visible = False
            FiyatCarpani2.Enabled = False
            FiyatCarpani2.Visible = False
            FiyatCarpani0200.Enabled = False
            FiyatCarpani0200.Visible = False
            FiyatCarpani0350.Enabled = False
            FiyatCarpani0350.Visible = False
            FiyatCarpani0750.Enabled = False
            FiyatCarpani0750.Visible = False
            RAKAMLAR_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0S)
            SATIS_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 120S)
            AcilanFormTop = 220
        Else
            ' A positive PosCarpan value becomes the button caption. For example, PosCarpan5 = 3
            ' shows "3", while 0 hides the button and zeroes column 4 of PANEL_CARPAN.
            If PosCarpan5 > 0 Then
                FiyatCarpani0200.Text = PosCarpan5.ToString
            Else
                FiyatCarpani0200.Enabled = False
                FiyatCarpani0200.Visible = False
                PANEL_CARPAN.ColumnStyles(4).Width = 0
            End If

            If PosCarpan6 > 0 Then
                FiyatCarpani0350.Text = PosCarpan6.ToString
            Else
                FiyatCarpani0350.Enabled = False
                FiyatCarpani0350.Visible = False
                PANEL_CARPAN.ColumnStyles(5).Width = 0
            End If

            If PosCarpan7 > 0 Then
                FiyatCarpani0750.Text = PosCarpan7.ToString
            Else
                FiyatCarpani0750.Enabled = False
                FiyatCarpani0750.Visible = False
                PANEL_CARPAN.ColumnStyles(6).Width = 0
            End If
            ' AcilanFormTop is 275 when the multiplier row stays and 220 when it is collapsed.
            AcilanFormTop = 275
        End If
    End Sub

    ''' <summary>
    ''' Sets up the plain POS screen. Table, kitchen, split, service-charge, seat and multiplier
    ''' controls are hidden whatever the permissions; price selection, price change and
    ''' waiting-receipt buttons still follow Yetki.
    ''' </summary>
    Private Sub PosIseEkran()
        AcilanFormTop = 220

        KISI_SAYISI.Enabled = False
        KISI_SAYISI.Visible = False
        SolUstPanel.RowStyles(1) = New RowStyle(SizeType.Absolute, 0S)

        MUTFAK.Enabled = False
        MUTFAK.Visible = False
        SolUstPanel.RowStyles(5) = New RowStyle(SizeType.Absolute, 0S)

        If Yetki.Adisyon = False Then
            ADISYON.Enabled = False
            ADISYON.Visible = False
            SolUstPanel.RowStyles(4) = New RowStyle(SizeType.Absolute, 0S)
        End If


        BOL.Enabled = False
        BOL.Visible = False
        SolAltPanel.RowStyles(8) = New RowStyle(SizeType.Absolute, 0S)

        PARCALA.Enabled = False
        PARCALA.Visible = False
        SolAltPanel.RowStyles(9) = New RowStyle(SizeType.Absolute, 0S)

        ' FK_ADISYON stays visible but is renamed ETIKET, so code that checks the button name
        ' treats it as that button in POS mode.
        FK_ADISYON.Name = "ETIKET"

        FK_MUTFAK.Enabled = False
        FK_MUTFAK.Visible = False
        SolAltPanel.RowStyles(11) = New RowStyle(SizeType.Absolute, 0S)

        GARSONIYE_UYGULA.Enabled = False
        GARSONIYE_UYGULA.Visible = False
        SolUstPanel.RowStyles(10) = New RowStyle(SizeType.Absolute, 0S)

        If Yetki.FiyatSecim = False Then
            ' Inside this branch the permission is False, so assigning it both disables and hides
            ' the button.
            FIYAT_SEC.Enabled = Yetki.FiyatSecim
            FIYAT_SEC.Visible = Yetki.FiyatSecim
            SolUstPanel.RowStyles(6) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.FiyatDegistirme = False Then
            SATIR_FIYAT_DEGIS.Enabled = Yetki.FiyatDegistirme
            SATIR_FIYAT_DEGIS.Visible = Yetki.FiyatDegistirme
            SolAltPanel.RowStyles(6) = New RowStyle(SizeType.Absolute, 0S)
        End If

        If Yetki.Bekletme = False Then
            BEKLET.Enabled = False
            BEKLET.Visible = False
            SolUstPanel.RowStyles(7) = New RowStyle(SizeType.Absolute, 0S)


            BEKLEYEN.Enabled = False
            BEKLEYEN.Visible = False
            SolUstPanel.RowStyles(8) = New RowStyle(SizeType.Absolute, 0S)
        End If

        ' Only the button is hidden here, with no row change; being invisible also keeps it out of
        ' both button sets that TahsilYerlesim builds.
        FIS_IKRAM.Enabled = False
        FIS_IKRAM.Visible = False

        MasaSecBtn.Visible = False
        CARI_MASA_PANEL.ColumnStyles(1).Width = 0
        ' Only a column that is still open is resized, to a third of the panel width; for example,
        ' a 600-wide panel gives column 2 a width of 200.
        If CARI_MASA_PANEL.ColumnStyles(2).Width > 0 Then CARI_MASA_PANEL.ColumnStyles(2).Width = CDec_(CARI_MASA_PANEL.Width, 0) / 3
        CariSecBtn.Margin = New Padding(0, 1, 1, 1)

        FiyatCarpani05.Enabled = False
        FiyatCarpani05.Visible = False
        FiyatCarpani1.Enabled = False
        FiyatCarpani1.Visible = False
        FiyatCarpani15.Enabled = False
        FiyatCarpani15.Visible = False
        FiyatCarpani2.Enabled = False
        FiyatCarpani2.Visible = False
        FiyatCarpani0200.Enabled = False
        FiyatCarpani0200.Visible = False
        FiyatCarpani0350.Enabled = False
        FiyatCarpani0350.Visible = False
        FiyatCarpani0750.Enabled = False
        FiyatCarpani0750.Visible = False

        RAKAMLAR_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0S)

        SATIS_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 120S)

        FIYAT_CARPANI.Enabled = False
        FIYAT_CARPANI.Visible = False

        ' Columns 1 and 2 of SATIS_UST_PANEL collapse together with the FIYAT_CARPANI and
        ' SANDALYE_X buttons they hold.
        SATIS_UST_PANEL.ColumnStyles(1) = New ColumnStyle(SizeType.Absolute, 0S)


        SANDALYE_X.Enabled = False
        SANDALYE_X.Visible = False

        SATIS_UST_PANEL.ColumnStyles(2) = New ColumnStyle(SizeType.Absolute, 0S)
    End Sub

    ''' <summary>
    ''' Hides the correction button and its row when Yetki.Duzelt is False.
    ''' </summary>
    Private Sub DuzeltButonuKotrol()
        If Yetki.Duzelt = False Then
            DUZELT.Enabled = False
            DUZELT.Visible = False

            SolUstPanel.RowStyles(3) = New RowStyle(SizeType.Absolute, 0S)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the drawer button only for YazarkasaMarkasi values 1, 2 and 5, or when FindYazici("1")
    ''' finds a match; in every other case the button and its row go.
    ''' </summary>
    Private Sub CekmeceKotrol()
        'Yazar kasa 1 acik  baska bir cekmece ise yok.
        If YazarkasaMarkasi <> 1 AndAlso YazarkasaMarkasi <> 2 AndAlso YazarkasaMarkasi <> 5 AndAlso Not FindYazici("1") Then
            CEKMECE.Enabled = False
            CEKMECE.Visible = False

            SolUstPanel.RowStyles(11) = New RowStyle(SizeType.Absolute, 0S)
        End If
    End Sub

    ''' <summary>
    ''' With GarsoniyeVarmi, DUZELT is hidden and its row collapsed. Without it, PAKET is only
    ''' disabled and stays visible.
    ''' </summary>
    Private Sub PaketButonuKontrol()
        'Garsoniye yetkisi  varsa
        If GarsoniyeVarmi Then
            DUZELT.Enabled = False
            DUZELT.Visible = False

            SolUstPanel.RowStyles(3) = New RowStyle(SizeType.Absolute, 0S)
        Else
            'Yoksa
            PAKET.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Decides which payment-bar buttons show, sorts the visible ones into a default set and a
    ''' secondary set, and lays out the default set first. TahsilatMenuDegis only works after this
    ''' has filled the two lists.
    ''' </summary>
    Private Sub TahsilYerlesim()
#Region "Tahsilati dusurme secenegi ile TAHSİLAT kisminda degilsem"
        ' Unlike RestoranIseEkran, a missing TAHSILAT setting falls to the Else branch here, so
        ' KT_NAKIT then follows Yetki.NakitPosEkraninda.
        If IsNothing(Configuration.ConfigurationManager.AppSettings("TAHSILAT")) = False AndAlso Configuration.ConfigurationManager.AppSettings("TAHSILAT").ToString.Trim <> "EVET" Then
            KT_TAHSILAT.Visible = False
            KT_TAHSILAT.Enabled = False

            KT_NAKIT.Visible = False
            KT_NAKIT.Enabled = False

            FIS_IKRAM.Visible = False
            FIS_IKRAM.Enabled = False

            GIDER_PUSULASI.Visible = False
            GIDER_PUSULASI.Enabled = False
        Else
            KT_NAKIT.Visible = Yetki.NakitPosEkraninda
            KT_NAKIT.Enabled = Yetki.NakitPosEkraninda
        End If
#End Region


#Region "Ikram"
        ' FIS_IKRAM is kept only when YazarkasaMarkasi is 0.
        If YazarkasaMarkasi <> 0 Then
            FIS_IKRAM.Visible = False
            FIS_IKRAM.Enabled = False
        End If
#End Region

        ' PARK needs the Park permission plus either package service or restaurant mode. For
        ' example, a plain POS without PaketServis hides it even when Park is granted.
        If Not Yetki.Park OrElse (Not Yetki.PaketServis AndAlso Not RestorantMi) Then    'Restoranda veya sadece paket
            PARK.Visible = False
            PARK.Enabled = False
        End If

        ' Discount and surcharge buttons are hidden for lack of permission only when
        ' IndirimArttirimYetkisizseGosterme is set; otherwise they stay in any case.
        If Yetki.IndirimArttirimYetkisizseGosterme Then
            If Yetki.Indirim = False Then
                FK_INDIRIM.Visible = False
                FK_INDIRIM.Enabled = False
            End If

            If Yetki.Arttirim = False Then
                ARTTIRIM.Visible = False
                ARTTIRIM.Enabled = False
            End If
        End If

        ' Both lists are rebuilt on every call, so a repeat call cannot carry buttons over from an
        ' earlier layout.
        _isVisibleDefautButonTahsilat = New List(Of Button)
        _isVisibleMenuButonTahsilat = New List(Of Button)
        ' The loop casts each control in TAHSILAT_PANEL to Button, so the panel must hold only
        ' buttons. Only buttons still visible at this point are sorted.
        For Each btn As Button In TAHSILAT_PANEL.Controls
            If btn.Visible = True Then

                ' The secondary set is used only while URUN_PANEL has controls. Then FK_INDIRIM,
                ' ARTTIRIM, FIS_IKRAM and GIDER_PUSULASI move to it; with an empty URUN_PANEL
                ' every visible button stays in the default set.
                If URUN_PANEL.Controls.Count <> 0 Then
                    If btn.Name <> menuButton.Name Then
                        'Devamli menude olanlar

                        If btn.Name = FK_INDIRIM.Name OrElse btn.Name = ARTTIRIM.Name OrElse btn.Name = FIS_IKRAM.Name OrElse btn.Name = GIDER_PUSULASI.Name Then
                            _isVisibleMenuButonTahsilat.Add(btn)
                        Else
                            _isVisibleDefautButonTahsilat.Add(btn)
                        End If
                    End If
                Else
                    If btn.Name <> menuButton.Name Then
                        _isVisibleDefautButonTahsilat.Add(btn)
                    End If
                End If
            End If
        Next

        ' The menu is only switchable when at least one button moved to the secondary set. That
        ' set also gets CIKIS, when it is visible, so the screen can still be closed from it.
        If _isVisibleMenuButonTahsilat.Count > 0 Then
            _isVisibleMenuButonTahsilat.Add(menuButton)
            If CIKIS.Visible Then _isVisibleMenuButonTahsilat.Add(CIKIS)
            _isVisibleDefautButonTahsilat.Add(menuButton)
        End If
        TahsilatMenuYerlestir(_isVisibleDefautButonTahsilat)
    End Sub

    Private Sub MenuButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuButton.Click
        TahsilatMenuDegis()
    End Sub

    ''' <summary>
    ''' Swaps the payment bar between the two sets. A True flag means the next click shows the
    ''' secondary set. If the target list is Nothing or empty, nothing is laid out and the flag
    ''' stays as it is.
    ''' </summary>
    Private Sub TahsilatMenuDegis()
        If _isVisibleMenuButonmuTahsilat Then
            If Not IsNothing(_isVisibleMenuButonTahsilat) AndAlso _isVisibleMenuButonTahsilat.Count > 0 Then
                TahsilatMenuYerlestir(_isVisibleMenuButonTahsilat)
                _isVisibleMenuButonmuTahsilat = False
            End If
        Else
            If Not IsNothing(_isVisibleDefautButonTahsilat) AndAlso _isVisibleDefautButonTahsilat.Count > 0 Then
                TahsilatMenuYerlestir(_isVisibleDefautButonTahsilat)
                _isVisibleMenuButonmuTahsilat = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows only the given buttons and sizes them to fill TAHSILAT_PANEL. Across a wide panel,
    ''' widths follow each button's Tag weight; down a tall panel, heights are equal.
    ''' </summary>
    Private Sub TahsilatMenuYerlestir(ByVal gosterilecekler As List(Of Button))
        Dim toplamTag As Integer
        Dim widthSabit As Integer
        Dim index As Integer
        Dim toplamCizgi As Integer

        For Each btn As Button In TAHSILAT_PANEL.Controls
            If gosterilecekler.Contains(btn) Then
                btn.Visible = True
            Else
                btn.Visible = False
            End If
        Next

        ' CInt_ turns a missing or non-numeric Tag into 0, so such a button gets no width. The
        ' weights must add up to more than zero for the division below.
        For Each item As Button In gosterilecekler
            toplamTag += CInt_(item.Tag, 0)
            toplamCizgi += 1
        Next

        'Yatay
        If TAHSILAT_PANEL.Width > TAHSILAT_PANEL.Height Then
            ' Worked example: width 1000 and Tags 2, 1, 1 give toplamTag 4 and a unit of 250, so
            ' the widths are 500, 250 and 250 before the last one is adjusted.
            widthSabit = TAHSILAT_PANEL.Width \ toplamTag
            For Each item As Button In gosterilecekler
                item.Width = widthSabit * CInt_(item.Tag, 0)
                item.Height = TAHSILAT_PANEL.Height - 1
                index += 1
                If index = gosterilecekler.Count Then
                    Dim mustele As Integer = toplamTag * widthSabit
                    ' The last button takes whatever the integer division left over, minus one
                    ' pixel per button for the right margins. In the example: 250 + (1000 - 1000)
                    ' - 3 = 247, and 501 + 251 + 247 = 1000.
                    item.Width += (TAHSILAT_PANEL.Width - mustele) - toplamCizgi
                    item.Margin = New Padding(0, 0, 0, 0)
                Else
                    item.Margin = New Padding(0, 0, 1, 1)
                End If

                If item.Enabled Then item.Visible = True
            Next

        Else 'Dikey
            TAHSILAT_PANEL.FlowDirection = FlowDirection.TopDown
            ' Integer division comes before the subtraction: height 400 with 4 buttons gives 400 \
            ' 4 - 2 = 98 per button.
            widthSabit = TAHSILAT_PANEL.Height \ gosterilecekler.Count - 2
            For Each item As Button In gosterilecekler
                item.Height = widthSabit
                item.Width = TAHSILAT_PANEL.Width - 1
                index += 1
                If index = gosterilecekler.Count Then
                    Dim mustele As Integer = gosterilecekler.Count * widthSabit
                    ' The last button absorbs the remainder. In the example: 98 + (400 - 392) - 4
                    ' - 1 = 101, and with the one-pixel margins 3 × 99 + 103 = 400.
                    item.Height += (TAHSILAT_PANEL.Height - mustele) - toplamCizgi - 1
                    item.Margin = New Padding(0, 1, 1, 1)
                Else
                    item.Margin = New Padding(0, 1, 1, 0)
                End If
                If item.Enabled Then item.Visible = True
            Next
        End If

        ' Fonts are reset at the end of every layout pass, both the first layout and each menu
        ' toggle.
        AltButonlarininFontAyari()
    End Sub

    ''' <summary>
    ''' Applies the Sabitler payment-button font with SatirYatay to the eight payment buttons,
    ''' whether or not they are currently shown.
    ''' </summary>
    Private Sub AltButonlarininFontAyari()
        Sabitler.TahsilatButonlariFontYap(ARTTIRIM, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(FK_INDIRIM, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(FIS_IPTAL, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(FIS_IKRAM, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(GIDER_PUSULASI, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(KT_TAHSILAT, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(PARK, Sabitler.SatirYatay)
        Sabitler.TahsilatButonlariFontYap(KT_NAKIT, Sabitler.SatirYatay)
    End Sub

    ''' <summary>
    ''' Hides the select-all, clear-selection and scroll-to-centre buttons and collapses rows 2, 4
    ''' and 6 of OK_PANEL.
    ''' </summary>
    Private Sub EkranBoyutu768DenKucuk()
        TUMUNU_SEC.Enabled = False
        TUMUNU_SEC.Visible = False

        secimiKaldirBtn.Enabled = False
        secimiKaldirBtn.Visible = False

        SCROL_ORTAYA_KONUMLAN.Enabled = False
        SCROL_ORTAYA_KONUMLAN.Visible = False

        OK_PANEL.RowStyles(2) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0S)
        OK_PANEL.RowStyles(4) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0S)
        OK_PANEL.RowStyles(6) = New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0S)
    End Sub

    ''' <summary>
    ''' Checks for promotions on today's date at this Lokasyon, filling the per-line and total
    ''' promotion flags from two lookups with the same parameters.
    ''' </summary>
    Private Sub IsDefinetPromasyon()
        Try
            Dim parameters1 As Hashtable = New Hashtable
            parameters1.Add("TARIH", Date.Now.Date)
            parameters1.Add("LOKASYON", Lokasyon)
            _promasyonVarmi = DblLocal.IsFind("PROMASYON_VARMI", parameters1)
            _promasyonVarmiToplam = DblLocal.IsFind("PROMASYON_VARMI_TOPLAM", parameters1)
            parameters1.Clear()
        Catch ex As Exception
            ' On failure the error is only logged, and both flags keep whatever values they held
            ' before.
            GetLog(GetType(P_POS.Pos_ekrani).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when no record is loaded (Id = 0). A nonzero result from the procedure becomes the
    ''' current Id and starts the screen on a fresh table and customer object.
    ''' </summary>
    Private Sub ElektirikKesintisiKontrol()
        If Id = 0 Then
            Dim cmd As String
            ' The procedure follows the mode: restaurant, package service, or plain POS. Only the
            ' first two are also passed VarsayilanCari.
            If RestorantMi Then
                cmd = "EXEC POS_RETS_ELEKTIRIK_KESINTISI @PC_ID = " & PcId & ",@VARSAYILAN_CARI=" & VarsayilanCari
            Else
                If Yetki.PaketServis Then
                    cmd = "EXEC POS_POS_PAKET_ELEKTIRIK_KESINTISI @PC_ID = " & PcId & ",@VARSAYILAN_CARI=" & VarsayilanCari
                Else
                    cmd = "EXEC POS_POS_ELEKTIRIK_KESINTISI @PC_ID = " & PcId
                End If
            End If

            Id = DblLocal.GetId(cmd)

            ' When a record comes back, the user sees the OLAGAN_DISI_PC_KAPAMA message for 4000
            ' ms and the recovered Id is logged with the table details.
            If Id <> 0 Then
                _masa = New masaBtn
                Carii = New Cari
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, "OLAGAN_DISI_PC_KAPAMA", "", True, 4000, "", "", "", Mesajci.MesajKonumu.Ortada)
                GetLog(GetType(P_POS.Pos_ekrani).ToString).WriteLog("POS_GECICI : " & Id.ToString & " - İşlem: " & " ElektirkKesintisiIcinFisKontrol" & " - Masa id : " & _masa.GetId().ToString & " - Ad : " & _masa.ToString())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours BEKLEYEN crimson when POS_BEKLEYENLER has any row for this PcId, and cornflower blue
    ''' otherwise.
    ''' </summary>
    Private Sub BekleyenBotunuKotrolu()
        If Sabitler.DblLocal.IsFind("SELECT TOP 1 POS_GECICI FROM POS_BEKLEYENLER WHERE PC_ID=" & PcId) Then
            BEKLEYEN.BackColor = Color.Crimson
        Else
            BEKLEYEN.BackColor = Color.CornflowerBlue
        End If
    End Sub

    ''' <summary>
    ''' Swaps the left panel between two rows: one collapses and the other takes 100%. It does
    ''' nothing when the row to hide is already zero height, so a repeated call leaves the buttons
    ''' alone.
    ''' </summary>
    Private Sub SolButonPaneliniDuzenle(ByVal gizlenecek As Integer, ByVal acilacak As Integer)
        If Not SolPanel.RowStyles(gizlenecek).Height.Equals(0S) Then
            SolPanel.RowStyles(gizlenecek) = New RowStyle(SizeType.Absolute, 0S)
            SolPanel.Height = Me.Height
            SolPanel.RowStyles(acilacak) = New RowStyle(SizeType.Percent, 100S)

            ' Opening row 1 refreshes ARTIR and AZALT. AZALT is disabled while any line has a
            ' quantity of 1, and in restaurant mode a true MutfagaYazilmisMi locks both buttons.
            If acilacak = 1 Then
                If RestorantMi Then
                    If urunlerPanel.MutfagaYazilmisMi Then
                        ARTIR.Enabled = False
                        AZALT.Enabled = False
                    ElseIf Not KontrolAdisyonYazdirildi() Then
                        ARTIR.Enabled = True
                        If urunlerPanel.Miktari_1_OlanVarMi Then
                            AZALT.Enabled = False
                        Else
                            AZALT.Enabled = True
                        End If
                    End If
                Else
                    'Market
                    If urunlerPanel.Miktari_1_OlanVarMi Then
                        AZALT.Enabled = False
                    Else
                        AZALT.Enabled = True
                    End If
                End If
            End If
            SolAltPanel.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Marks the table's adisyon as printed: it saves first, then sets the flag, shows the lock and
    ''' printed icons, and disables the editing buttons.
    ''' </summary>
    Private Sub AdisyonYazildiEkraniAyarla()
        KaydetAdisyonYazildi()
        _masa.AdisyonYazildi = True
        FIYAT_CARPANI.Image = My.Resources.lock
        ADISYON.Image = My.Resources.adisyonC
        SolPaneliAyrla(False)

    End Sub

    ''' <summary>
    ''' Reverses the printed state: it saves, clears the flag and lock, and resets the price
    ''' multiplier text to "1" before turning the editing buttons back on.
    ''' </summary>
    Private Sub AdisyonYazildiMadiEkraniAyarla()
        KaydetAdisyonYazilmedi()
        _masa.AdisyonYazildi = False
        FIYAT_CARPANI.Image = Nothing
        ADISYON.Image = My.Resources.adisyonCB
        FiyatCarpaniText((1).ToString)
        SolPaneliAyrla(True)
    End Sub

    ''' <summary>
    ''' Clears the product selection and swaps the left panel back from row 1 to row 0.
    ''' </summary>
    Private Sub SecimiKaldir()
        Me.urunlerPanel.SecimiKaldir()
        SolButonPaneliniDuzenle(1, 0)
    End Sub

    ''' <summary>
    ''' Changes only Enabled on the editing buttons; Visible is left alone, so buttons hidden by the
    ''' setup methods stay hidden.
    ''' </summary>
    Private Sub SolPaneliAyrla(ByVal act As Boolean)
        MasaSecBtn.Enabled = act
        BELGE_NOTU.Enabled = act
        KISI_SAYISI.Enabled = act

        FK_IPTAL.Enabled = act
        MUTFAK.Enabled = act

        FIYAT_SEC.Enabled = act
        PERSONEL.Enabled = act
        DUZELT.Enabled = act
        GARSONIYE_UYGULA.Enabled = act
        URUN_NOTU.Enabled = act

        ARTIR.Enabled = act
        MIKTAR_DUZELT.Enabled = act
        AZALT.Enabled = act

        IKRAM.Enabled = act
        SATIR_IPTAL.Enabled = act
        SATIR_FIYAT_DEGIS.Enabled = act
        INDIRIM.Enabled = act
        BOL.Enabled = act
        PARCALA.Enabled = act

        FK_INDIRIM.Enabled = act
        ARTTIRIM.Enabled = act

        CariSecBtn.Enabled = act
    End Sub

#End Region

End Class
