Imports System.IO
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits Form

#Region "Load Screen"

    Private Sub REnter_Click(sender As Object, e As EventArgs) Handles REnter.Click
        If Aranan.Text.ExNotEmpty Then
            ' Numeric input below the fixed threshold is treated as a barcode, and numeric input
            ' above it as an old receipt number. For example, "8690000000001" gives a negative
            ' difference, so it takes this branch. A value exactly equal to the threshold matches
            ' neither numeric branch and falls through to the final barcode lookup.
            If IsNumeric(Aranan.Text.Trim) AndAlso Sabitler.Clng_(Aranan.Text.Trim, 0L) - 8000000000000000000 < 0 Then
                ' This one fixed input runs WbKontrol and then closes the sales screen instead of
                ' doing any barcode lookup.
                If Aranan.Text = "880203033".ToString Then
                    WbKontrol()
                    Me.Close()
                Else
                    BarkoddanAra(Aranan.Text.Trim, False, Decimal.Zero, Decimal.Zero, False, True, "")
                End If
            ElseIf IsNumeric(Aranan.Text.Trim) AndAlso Sabitler.Clng_(Aranan.Text.Trim, 0L) - 8000000000000000000 > 0 Then 'belge no ile arayacagiz
                ' The full text is converted again without Trim. The receipt number is captured
                ' before the box is cleared, so the lookup does not depend on the control's text
                ' afterwards.
                Dim belgeNo As Long = Sabitler.Clng_(Aranan.Text, 0L)
                Aranan.Text = String.Empty
                'Malum eski islemden iade yapilacakkutu arayalim
                IadeIcinEskiFisiBul(belgeNo)

            ElseIf Mid(Aranan.Text.Trim, 1, 4) = "PRI:" Or Mid(Aranan.Text.Trim, 1, 4) = ",,,," Or Mid(Aranan.Text.Trim, 1, 4) = "...." Then 'belge no ile arayacagiz
                ' Both four-character prefixes are normalised to "PRI:", and any remaining commas
                ' or dots become dashes. For example, ",,,,12.5" becomes "PRI:12-5". The order
                ' matters: replacing single commas first would break the prefix match.
                Dim belgeNo As String = Aranan.Text.Replace(",,,,", "PRI:").Replace("....", "PRI:").Replace(",", "-").Replace(".", "-")
                Aranan.Text = String.Empty
                'Malum eski islemden iade yapilacakkutu arayalim
                If Sabitler.DblServer.HasConnectDatabase Then
                    ' Only this branch needs the server, so the connection is checked first and a
                    ' connection-problem message is shown otherwise. The table is disposed when
                    ' the Using block ends.
                    Using dt = Sabitler.DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI", New Hashtable From {{"BELGE_NO", belgeNo}})
                        If dt.NotNothing Then
                            ' The selection dialog gets both the receipt rows and the normalised
                            ' number. Items are added only when the user confirms with OK.
                            Using form As New IadeSecimiFrm
                                form.Dt = dt.Value
                                form.BelgeNo = belgeNo
                                form.ShowDialog()
                                If form.DialogResult = DialogResult.OK Then
                                    For Each item As IadeSecim In form.Arr
                                        ' Each chosen line is added through the normal barcode
                                        ' path, but with the price from the old receipt, so the
                                        ' return uses the original selling price.
                                        BarkoddanAra(item.Barkod.Trim, False, item.Fiyat, Decimal.Zero, False, True, "")
                                        ' This runs inside the loop, so the document note is
                                        ' written and refreshed once per selected item, each time
                                        ' with the same receipt number.
                                        Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, belgeNo)
                                        BelgeNotuGuncelle()
                                    Next

                                End If
                            End Using
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End Using
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If

            Else
                BarkoddanAra(Aranan.Text.Trim, False, Decimal.Zero, Decimal.Zero, False, True, "")
            End If

        End If


    End Sub

    Private Sub SonSatir_Click(sender As Object, e As EventArgs) Handles SON_SATIR.Click
        If Sabitler.Yetki.FiyatGor Then
            ' The mode can only be switched on with the price-view right. A red back colour is the
            ' visible marker that price-check mode is on, and SonSatir_TextChanged relies on it.
            If _fiyatGor Then
                _fiyatGor = False
                SON_SATIR.BackColor = Color.Black
            Else
                _fiyatGor = True
                SON_SATIR.BackColor = Color.Red
            End If
        Else
            ' Without the right, the mode is forced off and the colour is reset even if it was
            ' somehow on, then a restricted-action message is shown.
            _fiyatGor = False
            SON_SATIR.BackColor = Color.Black
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIYAT_GOR_YETKISI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    Private Sub SonSatir_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged
        ' The last-line text is sent to the second screen on every change, before any styling.
        XIkinciEkranaSonSatiriGonder()
        ' When the box shows the price-check placeholder text, the text is greyed out. Any other
        ' text is shown in white.
        If SON_SATIR.Text.Trim = Sabitler.SabitText.FiyatGor.Trim Then
            SON_SATIR.ForeColor = Color.Gray
        Else
            If SON_SATIR.ForeColor <> Color.White Then
                SON_SATIR.ForeColor = Color.White
            End If
        End If

        ' While price-check mode is on (red background), the text is right-aligned. Otherwise it
        ' returns to the default alignment. The property is only assigned when it differs, to
        ' avoid needless repaints.
        If SON_SATIR.BackColor = Color.Red Then
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Else
            If SON_SATIR.Appearance.TextOptions.HAlignment <> DevExpress.Utils.HorzAlignment.Default Then
                SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
            End If
        End If
    End Sub

    Private Sub DuzenlemeModu(status As Boolean)
        ' DockIslem's caption state is used as the indicator for all five panels. The block runs
        ' only when that state differs, so the panels are assumed to be kept in sync.
        If Not DockIslem.ShowCaption = status Then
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
        End If
    End Sub

    Private Sub DockYerlesim()
        ' A saved layout file next to the executable takes priority and its presence is recorded
        ' globally. The adjustments below only correct the restored layout when there are no
        ' product groups.
        If File.Exists(Application.StartupPath & "\ekran.xml") Then
            Sabitler.EkranXmlVarmi = True
            DockManager.RestoreLayoutFromXml(Application.StartupPath & "\ekran.xml")
            ' With no groups, the group and product panels are useless and hidden. The sales panel
            ' then takes the space left beside the two 110-wide columns, so on a 1366 screen it is
            ' 1366-110-110=1146.
            If Gruplar.GetInstance.Grups.Count = 0 Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                ' If the payment panel was restored docked to a side, only the sales width is
                ' recomputed. Otherwise the standard right-docked, 110-wide arrangement is forced.
                If Not (DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right OrElse DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left) Then
                    If DockIslem.Width <> 110 Then DockIslem.Width = 110
                    If DockTahsilat.Width <> 110 Then DockTahsilat.Width = 110
                    If DockSatis.Width <> Sabitler.ScreenW - DockIslem.Width - DockTahsilat.Width Then DockSatis.Width = Sabitler.ScreenW - DockIslem.Width - DockTahsilat.Width
                    If DockTahsilat.Dock <> DevExpress.XtraBars.Docking.DockingStyle.Right Then DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                Else
                    DockSatis.Width = Sabitler.ScreenW - DockIslem.Width - DockTahsilat.Width
                End If
            End If
        Else
            If Gruplar.GetInstance.Grups.Count = 0 Then
                DockUrun.Visible = False
                DockGrup.Visible = False
                If DockTahsilat.Dock <> DevExpress.XtraBars.Docking.DockingStyle.Right Then DockTahsilat.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
                If DockIslem.Width <> 110 Then DockIslem.Width = 110
                If DockTahsilat.Width <> 110 Then DockTahsilat.Width = 110
                DockSatis.Width = Sabitler.ScreenW - DockIslem.Width - DockTahsilat.Width
            Else
                ' With groups and no saved layout, the product panel takes the screen width minus
                ' a fixed 385 and the groups' width. For example, 1366-385-200=781 when the groups
                ' need 200.
                DockUrun.Width = Sabitler.ScreenW - 385 - GrupUrunYerlesim.GetInstance.GruplarinWidth()
            End If

        End If

        ' The row width is derived from the final sales panel width, so it must run after all
        ' width changes above. For example, 1146 gives 1101.
        Sabitler.SatirWidth = DockSatis.Width - 45

        urunlerPanel.Location = Point.Empty
        ' Pending layout is applied before the width is set, and the panel is pinned to the
        ' top-left corner. A 1146-wide sales panel gives 1120 here.
        urunlerPanel.ResumeLayout(True)
        urunlerPanel.Width = DockSatis.Width - 26
        ' Horizontal rows are switched on from 800 upwards. This method never switches them off.
        If DockSatis.Width >= 800 Then Sabitler.SatirYatay = True
    End Sub

    Private Sub Kisayollar()
        ' The tooltips only display the key names. The key handling itself lives elsewhere.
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
        Tool_Tip.SetToolTip(KT_VERESIYE, "F5")
        Tool_Tip.SetToolTip(Yildiz, "*")
        rN.Text = ".".ToString
    End Sub

    Private Sub RestoranIseEkran()
        If Sabitler.Yetki.Masalar Then
        Else
            MasaSecBtn.Visible = False
            ' Hiding the table button alone would leave an empty cell, so its column is collapsed
            ' to zero. The customer button's left margin is removed so it sits flush.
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

        ' When the app cannot take payments, the drawer button and its row 11 are removed. Seller,
        ' treat and discount rights are applied only in this case.
        If SabitlerConst.TahsilatYapabilirApp = False Then
            SaticiSecYetkiKotrol()
            CEKMECE.Enabled = False
            CEKMECE.Visible = False
            SolUstPanel.RowStyles.Item(11) = New RowStyle(SizeType.Absolute, 0)
            IkramYetkiKotrol()
            IndirimYetkiKotrol()
        End If

        SagPanelYetkiKotrol(SolUstPanel, BEKLET, Sabitler.Yetki.Bekletme, 7)
        SagPanelYetkiKotrol(SolUstPanel, BEKLEYEN, Sabitler.Yetki.Bekletme, 8)

        If Sabitler.Yetki.Rapor Then
        Else
            ' Without the report right, the right-click menus on the bill and kitchen buttons are
            ' removed.
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
        End If

        ' When multipliers are hidden for restaurants, every multiplier button is hidden and the
        ' digits panel's first row is collapsed. The sales panel's third row is fixed at 120, and
        ' dialogs open at 220 instead of 260.
        If Sabitler.RetoranttaBirimcarpanlariniGosterme = True Then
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
            Sabitler.AcilanFormTop = 220
        Else
            ' Only configured multipliers (greater than zero) are shown, with their value as the
            ' button text. An unset one hides its button and collapses its column (4, 5 or 6).
            If Sabitler.PosCarpan5 > 0 Then
                FiyatCarpani0200.Text = Sabitler.PosCarpan5.ToString
            Else
                FiyatCarpani0200.Enabled = False
                FiyatCarpani0200.Visible = False
                PANEL_CARPAN.ColumnStyles.Item(4).Width = 0
            End If
            If Sabitler.PosCarpan6 > 0 Then
                FiyatCarpani0350.Text = Sabitler.PosCarpan6.ToString
            Else
                FiyatCarpani0350.Enabled = False
                FiyatCarpani0350.Visible = False
                PANEL_CARPAN.ColumnStyles.Item(5).Width = 0
            End If
            If Sabitler.PosCarpan7 > 0 Then
                FiyatCarpani0750.Text = Sabitler.PosCarpan7.ToString
            Else
                FiyatCarpani0750.Enabled = False
                FiyatCarpani0750.Visible = False
                PANEL_CARPAN.ColumnStyles.Item(6).Width = 0
            End If
            Sabitler.AcilanFormTop = 260
        End If
    End Sub

    Private Sub AdisyonYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, ADISYON, Sabitler.Yetki.Adisyon, 4)
    End Sub

    Private Sub IndirimYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, INDIRIM, Sabitler.Yetki.Indirim, 7)
    End Sub

    Private Sub IkramYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, IKRAM, Sabitler.Yetki.Ikram, 4)
    End Sub

    Private Sub SaticiSecYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, PERSONEL, Sabitler.Yetki.SaticiSec, 9)
    End Sub

    Private Sub GarsoniyeYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, GARSONIYE_UYGULA, (Sabitler.Yetki.GarsoniyeDegistirme AndAlso Sabitler.GarsoniyeVarmi), 10)
    End Sub

    Private Sub FiyatDegistirYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, SATIR_FIYAT_DEGIS, Sabitler.Yetki.FiyatDegistirme, 6)
    End Sub

    Private Sub BolYetkiKontrol()
        SagPanelYetkiKotrol(SolAltPanel, BOL, Sabitler.Yetki.MasaBolme, 8)
    End Sub

    Private Sub FiyatSecYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, FIYAT_SEC, Sabitler.Yetki.FiyatSecim, 6)
    End Sub

    Private Sub MutfakYenidenYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, FK_MUTFAK, Sabitler.Yetki.Mutfak, 11)
    End Sub

    Private Sub ParcaliAdisyonYektiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, FK_ADISYON, Sabitler.Yetki.Adisyon, 10)
    End Sub

    Private Sub MutfakYetkiKontrol()
        SagPanelYetkiKotrol(SolUstPanel, MUTFAK, Sabitler.Yetki.Mutfak, 5)
    End Sub

    ''' <summary>
    ''' Shows or hides a button together with its table row. When hiding, the row's original style
    ''' is saved the first time only, under the button's key, so repeated hides never overwrite it
    ''' with the zero height. When showing, that saved copy is restored. A row that was never hidden
    ''' is left as it is. Any error, such as a row index outside the panel, is logged instead of
    ''' stopping the screen setup.
    ''' </summary>
    Private Sub SagPanelYetkiKotrol(panel As MyTableLayoutPanel, buton As Button, yetki As Boolean, row As Integer)
        Try
            buton.Enabled = yetki
            buton.Visible = yetki
            Dim butonName = GetKey(buton)
            If Not yetki Then
                ' Saved styles are keyed by button name only, not by panel. Each key must
                ' therefore map to a single row.
                If Not panelDictionary.ContainsKey(butonName) Then
                    panelDictionary.Add(butonName, CopyRowStyle(panel.RowStyles.Item(row)))
                End If
                panel.RowStyles.Item(row) = New RowStyle(SizeType.Absolute, 0)
            ElseIf yetki AndAlso panelDictionary.ContainsKey(butonName) Then
                Dim buttonStyle = panelDictionary(butonName)
                If Not IsNothing(buttonStyle) Then
                    panel.RowStyles.Item(row) = CopyRowStyle(buttonStyle)
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' PosIseEkran renames FK_ADISYON to "ETIKET". This mapping keeps that button's saved row style
    ''' under the same key before and after the rename.
    ''' </summary>
    Private Function GetKey(buton As Button) As String
        Dim result = buton.Name
        If result = "ETIKET" Then
            Return "FK_ADISYON"
        Else
            Return result
        End If
    End Function

    ''' <summary>
    ''' A separate instance is stored, so later changes to the panel's row style do not alter the
    ''' saved original, and vice versa.
    ''' </summary>
    Private Function CopyRowStyle(value As RowStyle) As RowStyle
        Dim obj As New RowStyle With {.SizeType = value.SizeType, .Height = value.Height}
        Return obj
    End Function

    Private Sub PosIseEkran()

        Sabitler.AcilanFormTop = 220
        ' The rename happens before the permission calls below. From then on, the button's key
        ' goes through GetKey's mapping.
        FK_ADISYON.Name = "ETIKET"

        ' Restaurant-only controls are passed a fixed False, so in shop mode they and their rows
        ' are always collapsed, regardless of the user's rights.
        SagPanelYetkiKotrol(SolUstPanel, KISI_SAYISI, False, 1)
        SagPanelYetkiKotrol(SolUstPanel, MUTFAK, False, 5)
        AdisyonYetkiKotrol()
        SagPanelYetkiKotrol(SolAltPanel, BOL, False, 8)
        SagPanelYetkiKotrol(SolAltPanel, PARCALA, False, 9)
        SagPanelYetkiKotrol(SolAltPanel, FK_MUTFAK, False, 11)
        SagPanelYetkiKotrol(SolUstPanel, GARSONIYE_UYGULA, False, 10)
        FiyatSecYetkiKotrol()
        FiyatDegistirYetkiKotrol()
        SagPanelYetkiKotrol(SolUstPanel, BEKLET, Sabitler.Yetki.Bekletme, 7)
        SagPanelYetkiKotrol(SolUstPanel, BEKLEYEN, Sabitler.Yetki.Bekletme, 8)

        MasaSecBtn.Visible = False
        CARI_MASA_PANEL.ColumnStyles.Item(1).Width = 0
        ' The customer column, if it is not already collapsed, is set to a third of the panel
        ' width. For example, a 300-wide panel gives 100.
        If CARI_MASA_PANEL.ColumnStyles.Item(2).Width > 0 Then CARI_MASA_PANEL.ColumnStyles.Item(2).Width = CSng(Sabitler.CDec_(CARI_MASA_PANEL.Width, 0) / 3)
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

        ' As in the restaurant case with multipliers hidden, the digits row is removed and the
        ' sales row is fixed at 120. In shop mode the multiplier button and the chair controls are
        ' also hidden, and their header columns are collapsed.
        RAKAMLAR_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0)
        SATIS_PANEL.RowStyles(2) = New RowStyle(SizeType.Absolute, 120)

        FIYAT_CARPANI.Enabled = False
        FIYAT_CARPANI.Visible = False

        SATIS_UST_PANEL.ColumnStyles(1) = New ColumnStyle(SizeType.Absolute, 0)
        SANDALYE_X.Enabled = False
        SANDALYE_X.Visible = False
        SATIS_UST_PANEL.ColumnStyles(2) = New ColumnStyle(SizeType.Absolute, 0)
    End Sub

    Private Sub CekmeceKotrol()
        Dim yetki As Boolean = True
        ' The drawer button stays available if either the cash register brand has a drawer or
        ' printer "1" exists. It is hidden only when both are missing.
        If Not YazarKasaUtil.Marka.HasCekmece AndAlso Not Sabitler.HasYazici("1") Then yetki = False
        SagPanelYetkiKotrol(SolUstPanel, CEKMECE, yetki, 11)
    End Sub

    Private Sub PaketButonuKontrol()
        ' When a service charge is in use, the edit button and its row 3 are removed, but only if
        ' it is still visible.
        If Sabitler.GarsoniyeVarmi AndAlso DUZELT.Visible Then
            SagPanelYetkiKotrol(SolUstPanel, DUZELT, False, 3)
        End If
    End Sub

    Private Sub TahsilYerlesim()
        ' Every payment button is first marked visible. The checks below then clear the flag by
        ' right, so buttons not mentioned stay visible.
        For Each i As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            i.GorunurMu = True
        Next
        ' When the app cannot take payments, all payment-related buttons are hidden. CIKIS is not
        ' touched in this branch.
        If SabitlerConst.TahsilatYapabilirApp = False Then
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
            KT_NAKIT.Visible = Sabitler.Yetki.NakitPosEkraninda
            KT_NAKIT.Enabled = Sabitler.Yetki.NakitPosEkraninda
            KT_NAKIT.GorunurMu = Sabitler.Yetki.NakitPosEkraninda
            KT_VERESIYE.Visible = Sabitler.Yetki.VeresiyePosEkraninda
            KT_VERESIYE.Enabled = Sabitler.Yetki.VeresiyePosEkraninda
            KT_VERESIYE.GorunurMu = Sabitler.Yetki.VeresiyePosEkraninda
            KT_TAHSILAT.Enabled = Sabitler.Yetki.Tahsilat
            KT_TAHSILAT.Visible = Sabitler.Yetki.Tahsilat
            KT_TAHSILAT.GorunurMu = Sabitler.Yetki.Tahsilat
            CIKIS.Enabled = Sabitler.Yetki.Cikis
            CIKIS.Visible = Sabitler.Yetki.Cikis
            CIKIS.GorunurMu = Sabitler.Yetki.Cikis
            GIDER_PUSULASI.Enabled = Sabitler.Yetki.GiderPusulasi
            GIDER_PUSULASI.Visible = Sabitler.Yetki.GiderPusulasi
            GIDER_PUSULASI.GorunurMu = Sabitler.Yetki.GiderPusulasi
            ' On cash-register brands, the whole-receipt treat button is always hidden, whatever
            ' the user's rights.
            If YazarKasaUtil.Marka.IsKasa Then
                FIS_IKRAM.Visible = False
                FIS_IKRAM.Enabled = False
                FIS_IKRAM.GorunurMu = False
            End If

            DEPO_SEVK.Visible = Sabitler.Yetki.DepoSefk
            DEPO_SEVK.Enabled = Sabitler.Yetki.DepoSefk
            DEPO_SEVK.GorunurMu = Sabitler.Yetki.DepoSefk
            ' Discount and surcharge buttons are hidden for users without those rights only when
            ' this option is on. Otherwise they stay visible.
            If Sabitler.Yetki.IndirimArttirimYetkisizseGosterme Then
                If Not Sabitler.Yetki.Indirim Then
                    FK_INDIRIM.Visible = False
                    FK_INDIRIM.Enabled = False
                    FK_INDIRIM.GorunurMu = False
                End If
                If Not Sabitler.Yetki.Arttirim Then
                    ARTTIRIM.Visible = False
                    ARTTIRIM.Enabled = False
                    ARTTIRIM.GorunurMu = False
                End If
            End If
        End If


        ' PARK is hidden without the park right. It is also hidden when the user has no
        ' package-service right and the venue is not a restaurant.
        If Not Sabitler.Yetki.Park OrElse (Not Sabitler.Yetki.PaketServis AndAlso Not Sabitler.IsRestorant) Then
            PARK.Visible = False
            PARK.Enabled = False
            PARK.GorunurMu = False
        End If

        _isVisibleDefautButonTahsilat = New List(Of MyPosTahsilatButon)
        _isVisibleMenuButonTahsilat = New List(Of MyPosTahsilatButon)

        ' The visible buttons are split into two pages. When the product panel has controls, the
        ' less common actions go to the secondary menu page and the rest to the default page. With
        ' an empty product panel, everything visible goes on the default page. The menu button
        ' itself is skipped here and added below.
        For Each i As MyPosTahsilatButon In TAHSILAT_PANEL.Controls
            If i.GorunurMu Then
                If URUN_PANEL.Controls.Count <> 0 Then
                    If i.Name = menuButton.Name Then

                    ElseIf i.Name = FK_INDIRIM.Name OrElse i.Name = ARTTIRIM.Name OrElse i.Name = FIS_IKRAM.Name OrElse i.Name = GIDER_PUSULASI.Name OrElse i.Name = DEPO_SEVK.Name Then
                        _isVisibleMenuButonTahsilat.Add(i)
                    Else
                        _isVisibleDefautButonTahsilat.Add(i)
                    End If
                Else
                    If i.Name = menuButton.Name Then
                    Else
                        _isVisibleDefautButonTahsilat.Add(i)
                    End If

                End If

            End If
        Next

        ' The menu button is added only when there is a secondary page. It appears on both pages
        ' so the user can switch back and forth. CIKIS is appended to the secondary page when it
        ' is visible.
        If _isVisibleMenuButonTahsilat.Count > 0 Then
            _isVisibleMenuButonTahsilat.Add(menuButton)
            If CIKIS.GorunurMu Then _isVisibleMenuButonTahsilat.Add(CIKIS)
            _isVisibleDefautButonTahsilat.Add(menuButton)
        End If
        ' The default page is laid out first. TahsilatMenuDegis switches pages afterwards.
        TahsilatMenuYerlestir(_isVisibleDefautButonTahsilat)
    End Sub

    Private Sub MenuButton_Click(sender As Object, e As EventArgs) Handles menuButton.Click
        TahsilatMenuDegis()
    End Sub

    Private Sub TahsilatMenuDegis()
        ' The flag means the menu page is shown next. A page is laid out, and the flag flipped,
        ' only when its list exists and is not empty. Otherwise a click changes nothing.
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
#End Region

End Class
