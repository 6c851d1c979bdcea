' Sets up the point-of-sale form's layout and hides every control the current user or mode does
' not allow. It sizes the dock panels from a saved layout file or from the screen width.
' Permission-driven hiding goes through SagPanelYetkiKotrol, which hides a button, collapses its
' table-layout row and keeps the row's original style in panelDictionary, so a later call with
' permission granted can restore it. RestoranIseEkran and PosIseEkran are two setup paths;
' PosIseEkran renames FK_ADISYON to "ETIKET", and GetKey maps that name back so the saved style
' stays under one key. TahsilYerlesim splits the visible payment buttons into a default list and a
' second list, and TahsilatMenuDegis switches between them through TahsilatMenuYerlestir, which
' sizes them proportionally.
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports P_POS.ForDevExpressTheme
Imports P_POS.GarsoniyeComp
Imports DevExpress.XtraGrid.Views.Grid
Imports OrtakTanımlamalar.Extentions
Imports OrtakTanımlamalar
Imports System.IO
Imports DevExpress.XtraGrid
Imports P_POS.OtomasyonURetimFinansVeriTabaniIslemleri
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles price-view mode only for users with the FiyatGor permission, and the back colour
    ''' shows the state: Crimson means on and Black means off. Without the permission the flag is
    ''' forced off and a restriction message is shown at the top for 2000 ms.
    ''' </summary>
    Private Sub SonSatir_Click(sender As Object, e As EventArgs) Handles SON_SATIR.Click
        If Yetki.FiyatGor Then
            If _fiyatGor Then
                _fiyatGor = False
                SON_SATIR.BackColor = Color.Black
            Else
                _fiyatGor = True
                SON_SATIR.BackColor = Color.Crimson
            End If
        Else
            _fiyatGor = False
            SON_SATIR.BackColor = Color.Black
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIYAT_GOR_YETKISI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Each text change is first passed to XIkinciEkranaSonSatiriGonder. Text equal to the FiyatGor
    ''' placeholder is drawn silver and right-aligned. Any other text gets white with default
    ''' alignment, but only when the colour is not already white, so ordinary edits do not reassign
    ''' the same values.
    ''' </summary>
    Private Sub SonSatir_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged
        XIkinciEkranaSonSatiriGonder()
        If SON_SATIR.Text.Trim = SabitText.FiyatGor.Trim Then
            SON_SATIR.ForeColor = Color.Silver
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far

        ElseIf SON_SATIR.ForeColor <> Color.White Then
            SON_SATIR.ForeColor = Color.White
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
        End If
    End Sub

#Region "Docking Ayarlar"

    ''' <summary>
    ''' DockIslem.ShowCaption stands in for the state of all five panels, so the early return relies
    ''' on all five being switched together, as this method does.
    ''' </summary>
    Private Sub DuzenlemeModu(status As Boolean)
        If DockIslem.ShowCaption = status Then Return
        DockIslem.ShowCaption = status
        DockIslem.ShowBorder = status
        DockSatis.ShowCaption = status
        DockSatis.ShowBorder = status
        DockTahsilat.ShowCaption = status
        DockTahsilat.ShowBorder = status
        DockGrup.ShowCaption = status
        DockGrup.ShowBorder = status
        DockUrun.ShowCaption = status
        DockUrun.ShowBorder = status
    End Sub

    ''' <summary>
    ''' A saved ekran.xml wins over computed sizes, except when no product groups exist. In that
    ''' case the product and group panels are hidden and the sales panel takes the rest of the
    ''' screen width.
    ''' </summary>
    Private Sub DockYerlesim()
        If File.Exists(Application.StartupPath & "\ekran.xml") Then
            EkranXmlVarmi = True
            DockManager.RestoreLayoutFromXml(Application.StartupPath & "\ekran.xml")
            If Gruplar.GetInstance.Grups.Count = 0 Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                If DockTahsilat.Dock = DockingStyle.Right OrElse DockTahsilat.Dock = DockingStyle.Left Then
                    ' With the payment panel docked left or right its saved width is kept, and the
                    ' sales panel gets the remainder: for ScreenW 1366 with side panels of 110 and
                    ' 150, that is 1366 - 110 - 150 = 1106.
                    DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
                Else
                    ' In any other dock style, both side panels are forced to 110 and the payment
                    ' panel is then moved to the right. For ScreenW 1366 this leaves 1366 - 220 =
                    ' 1146 for sales.
                    If DockIslem.Width <> 110 Then DockIslem.Width = 110
                    If DockTahsilat.Width <> 110 Then DockTahsilat.Width = 110
                    If DockSatis.Width <> ScreenW - DockIslem.Width - DockTahsilat.Width Then
                        DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
                    End If

                    If DockTahsilat.Dock <> DockingStyle.Right Then DockTahsilat.Dock = DockingStyle.Right
                End If
            End If
        Else

            If Gruplar.GetInstance.Grups.Count = 0 Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                If DockTahsilat.Dock <> DockingStyle.Right Then DockTahsilat.Dock = DockingStyle.Right
                If DockIslem.Width <> 110 Then DockIslem.Width = 110
                If DockTahsilat.Width <> 110 Then DockTahsilat.Width = 110
                DockSatis.Width = ScreenW - DockIslem.Width - DockTahsilat.Width
            Else
                ' With groups and no saved layout, only the product panel is sized: it gets the
                ' screen width minus 385 and minus the total width of the group buttons.
                DockUrun.Width = ScreenW - 385 - GrupUrunYerlesim.GetInstance.GruplarinWidth()
            End If
        End If
        ' The row width and the product panel width are derived from the final sales panel width,
        ' so they must be set after all the branches above. SatirYatay is only ever set to True
        ' here and is never cleared.
        SatirWidth = DockSatis.Width - 45
        urunlerPanel.Location = Point.Empty
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.Width = DockSatis.Width - 26
        If DockSatis.Width >= 800 Then SatirYatay = True
    End Sub

#End Region

    ''' <summary>
    ''' Only assigns tooltip hints that name each button's key; no key handling is set up here.
    ''' </summary>
    Private Sub Kisayollar()
        Tool_Tip.SetToolTip(CEKMECE, "F1")
        Tool_Tip.SetToolTip(FIS_IPTAL, "F2")
        Tool_Tip.SetToolTip(FIS_IKRAM, "F3")
        Tool_Tip.SetToolTip(KT_TAHSILAT, "F4")
        Tool_Tip.SetToolTip(KT_NAKIT, "F6")
        Tool_Tip.SetToolTip(DUZELT, "F7")
        Tool_Tip.SetToolTip(ADISYON, "F8")
        Tool_Tip.SetToolTip(MUTFAK, "F9")
        Tool_Tip.SetToolTip(CIKIS, "F10")
        Tool_Tip.SetToolTip(CariSecBtn, "F11")
        Tool_Tip.SetToolTip(KT_VERESIYE, "F12")
        Tool_Tip.SetToolTip(Yildiz, "*")
        rN.Text = "."
    End Sub

#Region "Ekran ayarlari"


    ''' <summary>
    ''' Restaurant setup. Without the table permission, the table button's column is zeroed and the
    ''' customer button's left margin is removed, so it fills the row.
    ''' </summary>
    Private Sub RestoranIseEkran()
        If Not Yetki.Masalar Then
            MasaSecBtn.Visible = False
            CARI_MASA_PANEL.ColumnStyles(1).Width = 0
            CariSecBtn.Margin = New Padding(0, 1, 1, 1)
        End If


        AdisyonYetkiKotrol()
        MutfakYetkiKontrol()
        ParcaliAdisyonYektiKotrol()
        MutfakYenidenYetkiKotrol()
        FiyatSecYetkiKotrol()
        BolYetkiKontrol()
        FiyatDegistirYetkiKotrol()
        GarsoniyeYetkiKotrol()
        ' When the app cannot take payments, the drawer row (11) is zeroed directly instead of
        ' through SagPanelYetkiKotrol, so no original height is saved for CEKMECE at this point.
        ' The seller, treat and discount checks run only in this case.
        If Not SabitlerConst.TahsilatYapabilirApp Then
            SaticiSecYetkiKotrol()
            CEKMECE.Enabled = False
            CEKMECE.Visible = False
            SolUstPanel.RowStyles(11) = New RowStyle(SizeType.Absolute, 0)
            IkramYetkiKotrol()
            IndirimYetkiKotrol()
        End If

        SagPanelYetkiKotrol(SolUstPanel, BEKLET, Yetki.Bekletme, 7)
        SagPanelYetkiKotrol(SolUstPanel, BEKLEYEN, Yetki.Bekletme, 8)

        ' Without report permission, the right-click menus on the order and kitchen buttons are
        ' removed.
        If Not Yetki.Rapor Then
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
        End If

        ' Hiding all multiplier buttons collapses their row, fixes SATIS_PANEL row 2 at 120 and
        ' sets AcilanFormTop to 220. When multipliers are shown it is 260, which is 40 higher.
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
            RAKAMLAR_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0)
            SATIS_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 120)
            AcilanFormTop = 220
        Else
            ' The configurable multipliers 5 to 7 show their value as the caption only when it is
            ' positive. Otherwise the button is hidden and its PANEL_CARPAN column (4, 5 or 6) is
            ' zeroed.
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
            AcilanFormTop = 260
        End If

    End Sub

    Private Sub AdisyonYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, ADISYON, Yetki.Adisyon, 4)
    End Sub

    Private Sub IndirimYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, INDIRIM, Yetki.Indirim, 7)
    End Sub

    Private Sub IkramYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, IKRAM, Yetki.Ikram, 4)
    End Sub

    Private Sub SaticiSecYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, PERSONEL, Yetki.SaticiSec, 9)
    End Sub

    Private Sub GarsoniyeYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, GARSONIYE_UYGULA, Yetki.GarsoniyeDegistirme AndAlso GarsoniyeVarmi, 10)
    End Sub

    Private Sub FiyatDegistirYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, SATIR_FIYAT_DEGIS, Yetki.FiyatDegistirme, 6)
    End Sub

    Private Sub BolYetkiKontrol()
        SagPanelYetkiKotrol(SolAltPanel, BOL, Yetki.MasaBolme, 8)
    End Sub

    Private Sub FiyatSecYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, FIYAT_SEC, Yetki.FiyatSecim, 6)
    End Sub

    Private Sub MutfakYenidenYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, FK_MUTFAK, Yetki.Mutfak, 11)
    End Sub

    Private Sub ParcaliAdisyonYektiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, FK_ADISYON, Yetki.Adisyon, 10)
    End Sub

    Private Sub MutfakYetkiKontrol()
        SagPanelYetkiKotrol(SolUstPanel, MUTFAK, Yetki.Mutfak, 5)
    End Sub

    ''' <summary>
    ''' Enabled and Visible both follow the permission. On the first hide, a copy of the row's
    ''' current style is stored under GetKey, and later hides keep that first copy, which is the
    ''' original size; the row then becomes Absolute 0. On grant, the row is restored only if a copy
    ''' exists, and a row that was never hidden is left as it is. Copies are used on both sides so
    ''' the panel and the dictionary never share a RowStyle instance. The key is the button name
    ''' alone, not the panel.
    ''' </summary>
    Private Sub SagPanelYetkiKotrol(panel As MyTableLayoutPanel, buton As Button, yetki As Boolean, row As Integer)
        Try
            buton.Enabled = yetki
            buton.Visible = yetki
            Dim bt_key = GetKey(buton)

            If yetki = False Then
                If Not panelDictionary.ContainsKey(bt_key) Then
                    panelDictionary.Add(bt_key, CopyRowStyle(panel.RowStyles(row)))
                End If

                panel.RowStyles(row) = New RowStyle(SizeType.Absolute, 0)
            ElseIf yetki = True AndAlso panelDictionary.ContainsKey(bt_key) Then
                Dim rowstyle As RowStyle = panelDictionary(bt_key)
                If Not IsNothing(rowstyle) Then
                    panel.RowStyles(row) = CopyRowStyle(rowstyle)
                End If
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' "ETIKET" is the name PosIseEkran gives FK_ADISYON. Mapping it back to "FK_ADISYON" keeps one
    ''' dictionary entry for that button before and after the rename.
    ''' </summary>
    Private Function GetKey(buton As Button) As String
        Dim bt_name = buton.Name
        Select Case bt_name
            Case "ETIKET"
                Return "FK_ADISYON"
            Case Else
                Return bt_name
        End Select
    End Function

    ''' <summary>
    ''' Copies only SizeType and Height into a new instance, which is all that table-layout rows
    ''' use.
    ''' </summary>
    Private Function CopyRowStyle(value As RowStyle) As RowStyle
        Dim rowStyle As New RowStyle()
        rowStyle.SizeType = value.SizeType
        rowStyle.Height = value.Height
        Return rowStyle
    End Function

#End Region

#Region "Posekrani"


    ''' <summary>
    ''' POS setup. The rename must come before the calls below so that every later lookup of this
    ''' button goes through GetKey. Restaurant-only buttons (guest count, kitchen, split, portion,
    ''' kitchen reprint, service charge) are hidden unconditionally. The order, price-select,
    ''' price-change and hold buttons still follow permissions.
    ''' </summary>
    Private Sub PosIseEkran()
        AcilanFormTop = 220
        FK_ADISYON.Name = "ETIKET"
        SagPanelYetkiKotrol(SolUstPanel, KISI_SAYISI, False, 1)
        SagPanelYetkiKotrol(SolUstPanel, MUTFAK, False, 5)
        AdisyonYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, BOL, False, 8)
        SagPanelYetkiKotrol(SolAltPanel, PARCALA, False, 9)
        SagPanelYetkiKotrol(SolAltPanel, FK_MUTFAK, False, 11)
        SagPanelYetkiKotrol(SolUstPanel, GARSONIYE_UYGULA, False, 10)
        FiyatSecYetkiKotrol()
        FiyatDegistirYetkiKotrol()

        SagPanelYetkiKotrol(SolUstPanel, BEKLET, Yetki.Bekletme, 7)
        SagPanelYetkiKotrol(SolUstPanel, BEKLEYEN, Yetki.Bekletme, 8)

        MasaSecBtn.Visible = False
        CARI_MASA_PANEL.ColumnStyles(1).Width = 0
        ' A visible customer column is narrowed to a third of the panel width, for example 100
        ' when the panel is 300 wide. A column already at 0 stays hidden.
        If CARI_MASA_PANEL.ColumnStyles(2).Width > 0 Then
            CARI_MASA_PANEL.ColumnStyles(2).Width = CSng(CDec_(CARI_MASA_PANEL.Width, 0D) / 3)
        End If
        CariSecBtn.Margin = New Padding(0, 1, 1, 1)

        ' Applies the same multiplier collapse as the restaurant case, and also hides the
        ' multiplier field and the chair button by zeroing SATIS_UST_PANEL columns 1 and 2.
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
        RAKAMLAR_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0)
        SATIS_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 120)
        FIYAT_CARPANI.Enabled = False
        FIYAT_CARPANI.Visible = False
        SATIS_UST_PANEL.ColumnStyles(1) = New ColumnStyle(SizeType.Absolute, 0)
        SANDALYE_X.Enabled = False
        SANDALYE_X.Visible = False
        SATIS_UST_PANEL.ColumnStyles(2) = New ColumnStyle(SizeType.Absolute, 0)
    End Sub

#End Region

    ''' <summary>
    ''' The drawer button stays visible when either the cash-register brand has a drawer or printer
    ''' "1" exists; it is hidden only when both are missing.
    ''' </summary>
    Private Sub CekmeceKotrol()
        Dim cekmeceNormal = True
        If Not YazarkasaMarkalariEctensions.HasCekmece(YazarKasaUtil.Marka) AndAlso Not Sabitler.HasYazici("1") Then
            cekmeceNormal = False
        End If
        SagPanelYetkiKotrol(SolUstPanel, CEKMECE, cekmeceNormal, 11)
    End Sub

    ''' <summary>
    ''' Can only hide DUZELT, never show it again. It acts when the service charge is active and the
    ''' button is currently visible.
    ''' </summary>
    Private Sub PaketButonuKontrol()
        If GarsoniyeVarmi AndAlso DUZELT.Visible Then
            SagPanelYetkiKotrol(SolUstPanel, DUZELT, False, 3)
        End If
    End Sub

    Private Sub TahsilYerlesim()
        ' Every control in TAHSILAT_PANEL is cast to MyPosTahsilatButon, so any other control type
        ' there raises an InvalidCastException. Marking every button visible first lets the checks
        ' below switch off only what is not allowed.
        For Each orta As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            orta.GorunurMu = True
        Next

        ' When payments are not allowed, the payment buttons and the extra operations are all
        ' hidden; otherwise each one follows its own permission.
        If Not SabitlerConst.TahsilatYapabilirApp Then
            KT_TAHSILAT.Visible = False
            KT_TAHSILAT.Enabled = False
            KT_TAHSILAT.GorunurMu = False

            KT_NAKIT.Visible = False
            KT_NAKIT.Enabled = False
            KT_NAKIT.GorunurMu = False

            KT_VERESIYE.Visible = False
            KT_VERESIYE.Enabled = False
            KT_VERESIYE.GorunurMu = False

            FIS_IKRAM.Visible = False
            FIS_IKRAM.Enabled = False
            FIS_IKRAM.GorunurMu = False

            GIDER_PUSULASI.Visible = False
            GIDER_PUSULASI.Enabled = False
            GIDER_PUSULASI.GorunurMu = False

            FK_INDIRIM.Visible = False
            FK_INDIRIM.Enabled = False
            FK_INDIRIM.GorunurMu = False

            ARTTIRIM.Visible = False
            ARTTIRIM.Enabled = False
            ARTTIRIM.GorunurMu = False

            DEPO_SEVK.Visible = False
            DEPO_SEVK.Enabled = False
            DEPO_SEVK.GorunurMu = False

        Else
            KT_NAKIT.Visible = Yetki.NakitPosEkraninda
            KT_NAKIT.Enabled = Yetki.NakitPosEkraninda
            KT_NAKIT.GorunurMu = Yetki.NakitPosEkraninda

            KT_VERESIYE.Visible = Yetki.VeresiyePosEkraninda
            KT_VERESIYE.Enabled = Yetki.VeresiyePosEkraninda
            KT_VERESIYE.GorunurMu = Yetki.VeresiyePosEkraninda

            KT_TAHSILAT.Enabled = Yetki.Tahsilat
            KT_TAHSILAT.Visible = Yetki.Tahsilat
            KT_TAHSILAT.GorunurMu = Yetki.Tahsilat

            CIKIS.Enabled = Yetki.Cikis
            CIKIS.Visible = Yetki.Cikis
            CIKIS.GorunurMu = Yetki.Cikis

            GIDER_PUSULASI.Enabled = Yetki.GiderPusulasi
            GIDER_PUSULASI.Visible = Yetki.GiderPusulasi
            GIDER_PUSULASI.GorunurMu = Yetki.GiderPusulasi


            ' Cash-register brands never show the whole-receipt treat button, whatever the user's
            ' permissions.
            If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                FIS_IKRAM.Visible = False
                FIS_IKRAM.Enabled = False
                FIS_IKRAM.GorunurMu = False
            End If

            DEPO_SEVK.Visible = Yetki.DepoSefk
            DEPO_SEVK.Enabled = Yetki.DepoSefk
            DEPO_SEVK.GorunurMu = Yetki.DepoSefk

            ' Discount and surcharge buttons are hidden for users without those rights only when
            ' the hide-if-unauthorised setting is on; otherwise they stay visible.
            If Yetki.IndirimArttirimYetkisizseGosterme Then
                If Not Yetki.Indirim Then
                    FK_INDIRIM.Visible = False
                    FK_INDIRIM.Enabled = False
                    FK_INDIRIM.GorunurMu = False
                End If

                If Not Yetki.Arttirim Then
                    ARTTIRIM.Visible = False
                    ARTTIRIM.Enabled = False
                    ARTTIRIM.GorunurMu = False
                End If
            End If

        End If

        ' PARK is hidden without the Park permission, and also outside restaurant mode when the
        ' user lacks the delivery permission.
        If Not Yetki.Park OrElse (Not Yetki.PaketServis AndAlso Not IsRestorant) Then
            PARK.Visible = False
            PARK.Enabled = False
            PARK.GorunurMu = False
        End If

        ' With products present in URUN_PANEL, discount, surcharge, treat, expense and transfer go
        ' to the second menu and the rest go to the default menu. With no products, every visible
        ' button goes to the default menu. menuButton is kept out of both here and is added below.
        _isVisibleDefautButonTahsilat = New List(Of MyPosTahsilatButon)
        _isVisibleMenuButonTahsilat = New List(Of MyPosTahsilatButon)

        For Each button As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            If button.GorunurMu Then
                If URUN_PANEL.Controls.Count <> 0 Then
                    If button.Name <> menuButton.Name Then

                        If button.Name = FK_INDIRIM.Name OrElse
                           button.Name = ARTTIRIM.Name OrElse
                           button.Name = FIS_IKRAM.Name OrElse
                           button.Name = GIDER_PUSULASI.Name OrElse
                           button.Name = DEPO_SEVK.Name Then
                            _isVisibleMenuButonTahsilat.Add(button)
                        Else
                            _isVisibleDefautButonTahsilat.Add(button)
                        End If

                    End If
                Else
                    If button.Name <> menuButton.Name Then
                        _isVisibleDefautButonTahsilat.Add(button)
                    End If
                End If
            End If
        Next

        ' menuButton is added to both lists only when a second menu exists, so each menu can
        ' switch to the other. CIKIS is also put on the second menu when it is visible.
        If _isVisibleMenuButonTahsilat.Count > 0 Then
            _isVisibleMenuButonTahsilat.Add(menuButton)
            If CIKIS.GorunurMu Then _isVisibleMenuButonTahsilat.Add(CIKIS)
            _isVisibleDefautButonTahsilat.Add(menuButton)
        End If

        ' The default menu is laid out first. The flag used by TahsilatMenuDegis is not set here.
        TahsilatMenuYerlestir(_isVisibleDefautButonTahsilat)

    End Sub

    Private Sub MenuButton_Click(sender As Object, e As EventArgs) Handles menuButton.Click
        TahsilatMenuDegis()
    End Sub

    ''' <summary>
    ''' A true flag means the default list was the last one shown by this method, so the next click
    ''' shows the second list and clears the flag. A missing or empty target list does nothing and
    ''' leaves the flag unchanged.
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
    ''' The panel is hidden and its layout suspended while sizes change, and it is shown again at
    ''' the end. Buttons not in the list are hidden and marked as not visible.
    ''' </summary>
    Private Sub TahsilatMenuYerlestir(gosterilecekler As List(Of MyPosTahsilatButon))
        TAHSILAT_PANEL.SuspendLayout()
        TAHSILAT_PANEL.Visible = False

        Dim BoyOran = 0
        Dim i = 0
        Dim w As Integer
        Dim Total As Integer

        For Each button As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            If gosterilecekler.Contains(button) Then
                button.Visible = True
                button.GorunurMu = True
            Else
                button.Visible = False
                button.GorunurMu = False
            End If
        Next

        BoyOran += gosterilecekler.Sum(Function(btn) btn.BoyOran)


        ' A zero value means the size has not been measured yet. After the first call the cached
        ' size is reused even if the panel is later resized.
        If _tahsilatWidth = 0 Then _tahsilatWidth = TAHSILAT_PANEL.Width
        If _tahsilatHeight = 0 Then _tahsilatHeight = TAHSILAT_PANEL.Height

        ' For a wide panel, widths follow the BoyOran weights, and the sum must be above 0 or the
        ' integer division fails. The first button counts 2 px toward Total, each middle button 1
        ' px, and the last button takes the remainder. Example: width 1000, weights 1,2,1: w=250,
        ' first 250 (Total 252), second 500 (Total 753), last 1000-753-1=246.
        If _tahsilatWidth > _tahsilatHeight Then
            w = _tahsilatWidth \ BoyOran

            For Each b As MyPosTahsilatButon In gosterilecekler
                b.Height = _tahsilatHeight - 1
                i += 1
                If i = 1 Then
                    b.Width = (w * b.BoyOran)
                    b.Margin = New Padding(0, 0, 1, 1)
                    Total += b.Width + 2
                ElseIf i = gosterilecekler.Count Then
                    b.Width = _tahsilatWidth - Total - 1
                    b.Margin = New Padding(0, 0, 1, 0)
                Else
                    b.Width = (w * b.BoyOran)
                    b.Margin = New Padding(0, 0, 1, 1)
                    Total += b.Width + 1
                End If
                ' Reorders children by Sira, so the flow order follows Sira and not the list
                ' order.
                TAHSILAT_PANEL.Controls.SetChildIndex(b, b.Sira)
            Next
        Else
            ' For a tall panel, heights are equal and ignore BoyOran, and the last button takes
            ' the remainder. Example: height 300 with 4 buttons: w=73, three of 73 (Total 222),
            ' last 300-222-2=76. An empty list would divide by zero. The wide branch above does
            ' not reset FlowDirection.
            TAHSILAT_PANEL.FlowDirection = FlowDirection.TopDown

            w = (_tahsilatHeight \ gosterilecekler.Count) - 2

            For Each z As MyPosTahsilatButon In gosterilecekler
                z.Width = _tahsilatWidth - 1
                i += 1
                If i = gosterilecekler.Count Then
                    z.Height = _tahsilatHeight - Total - 2
                    z.Margin = New Padding(0, 1, 1, 1)
                Else
                    z.Height = w
                    z.Margin = New Padding(0, 1, 1, 0)
                    Total += z.Height + 1
                End If
                TAHSILAT_PANEL.Controls.SetChildIndex(z, z.Sira)
            Next

        End If

        AltButonlarininFontAyari()

        TAHSILAT_PANEL.Visible = True
        TAHSILAT_PANEL.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Applies the SatirYatay-dependent font to these payment buttons whether they are visible or
    ''' not.
    ''' </summary>
    Private Sub AltButonlarininFontAyari()
        FontModule.TahsilatButtonSetFont(ARTTIRIM, SatirYatay)
        FontModule.TahsilatButtonSetFont(FK_INDIRIM, SatirYatay)
        FontModule.TahsilatButtonSetFont(FIS_IPTAL, SatirYatay)
        FontModule.TahsilatButtonSetFont(FIS_IKRAM, SatirYatay)
        FontModule.TahsilatButtonSetFont(GIDER_PUSULASI, SatirYatay)
        FontModule.TahsilatButtonSetFont(KT_TAHSILAT, SatirYatay)
        FontModule.TahsilatButtonSetFont(PARK, SatirYatay)
        FontModule.TahsilatButtonSetFont(KT_NAKIT, SatirYatay)
        FontModule.TahsilatButtonSetFont(DEPO_SEVK, SatirYatay)

    End Sub

#Region "Ekran Boyutu 768"

    ''' <summary>
    ''' Hides the select-all, clear-selection and scroll-to-middle buttons and collapses their
    ''' OK_PANEL rows 2, 4 and 6 to zero height.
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

#End Region


End Class
