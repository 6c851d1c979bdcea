Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports P_POS.SabitlerConst

Partial Public Class PaketServisFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally and tells the caller that the
    ''' screen was left without a result.
    ''' </summary>
    Private Sub Kapat_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPAT.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Steps inside the YenimiAcildi blocks run only on the first load, because the flag is cleared
    ''' at the end of the second block; the rest runs on every load. Every exception is caught here
    ''' and its message is shown, and a failing step skips the steps after it.
    ''' </summary>
    Private Sub Paket_frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CallerManeger.GetInstance.Refresh()
            ' Paketci_Click sets this suffix to "_PAKETCININ" after a courier is chosen, and
            ' clearing it here makes each load start without that suffix.
            _procedureEk = String.Empty
            BaslikTextSet("")
            If YenimiAcildi Then
                ' Payment buttons are built before the first listing, and only once per form
                ' instance.
                TahsilatButonlariniYerlestir()
            End If
            Listele(0, False)
            AltToplamlar()
            If YenimiAcildi Then
                Sabitler.Dil.Change(Me)
                ' The tab caption is read after Dil.Change has translated the form, so _baslik
                ' keeps the translated text, and the title is then set again from it.
                _baslik = FK_PAKET_SERVIS.Text
                BaslikTextSet("")
                MenuDil()
                ' Without location selection, YENILEYICI is enabled and the transfer and cancel
                ' items are hidden along with their separators T1 and T2. With location selection,
                ' only the user's permission decides whether the transfer item stays.
                If Not Sabitler.LokasyonSecimi Then
                    YENILEYICI.Enabled = True
                    YENI_LOKASYONA_GONDER.Enabled = False
                    YENI_LOKASYONA_GONDER.Visible = False
                    IPTAL.Enabled = False
                    IPTAL.Visible = False
                    T1.Visible = False
                    T2.Visible = False
                Else
                    If Not Sabitler.Yetki.LokasyonSecimi Then
                        YENI_LOKASYONA_GONDER.Enabled = False
                        YENI_LOKASYONA_GONDER.Visible = False
                    End If
                End If
                ' Sale buttons stay enabled only when the user has both the delivery-sale and the
                ' general sale permission.
                If Not Sabitler.Yetki.PaketServisSatis OrElse Not Sabitler.Yetki.Satis Then
                    FK_SATIS.Enabled = False
                    KT_SATIS.Enabled = False
                End If
                ' Clearing the flag also affects ListeleCevapsiz, which restores its saved grid
                ' layout only while this flag is still true.
                YenimiAcildi = False
            End If
            ' Users with PersonelTur 6 see their own name on the courier button, and Paketci_Click
            ' assigns such users directly without showing a chooser.
            If Sabitler.PersonelTur = 6 Then
                PAKETCI.Text = Sabitler.KullaniciAd
            End If
            ' Each disabled integration hides its button and collapses its grupPanel row to zero
            ' height, so the other rows close the gap. Rows 6 to 8 belong to these three buttons,
            ' and row 9 is always collapsed.
            If Not Sabitler.Ysl Then
                yemekSepetindenGelenBtn.Visible = False
                grupPanel.RowStyles(6).Height = 0
            End If
            If Not Sabitler.NorsatiaPaketEntegrasyonuVarmi Then
                emextenGelenbtn.Visible = False
                grupPanel.RowStyles(7).Height = 0
            End If
            If Not Sabitler.Trnd Then
                TrendyoldanGelen.Visible = False
                grupPanel.RowStyles(8).Height = 0
            End If
            grupPanel.RowStyles(9).Height = 0
            ' The menu separator and the print item are hidden together, so no orphan separator is
            ' left when the user lacks the Adisyon permission.
            If Not Sabitler.Yetki.Adisyon Then
                Me.SECILENLERE_ADISYON_YAZDIR_TT.Visible = False
                Me.SECILENLERE_ADISYON_YAZDIR.Visible = False
            End If
            ' The unanswered-call count in the caption is refreshed on every load.
            CevapsizAramaYazisi()
            SetDateTimeValue()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Any one of these conditions returns early and leaves panelKartlar as it is: a cash-register
    ''' device, collection not allowed in the app, an e-receipt sender, or no Tahsilat permission.
    ''' SuspendLayout and ResumeLayout wrap the rebuild so the panel lays out once, not once per
    ''' added button.
    ''' </summary>
    Private Sub TahsilatButonlariniYerlestir()
        If (YazarKasaUtil.Marka.IsKasa() OrElse Not SabitlerConst.TahsilatYapabilirApp OrElse FactoryFatura.GetInstance.Gonderici.EFis) OrElse Not Sabitler.Yetki.Tahsilat Then Return
        panelKartlar.SuspendLayout()
        If Sabitler.TahsilatEkraniGruplu Then
            KartlariGosterGruplu()
        Else
            KartlariGosterTekPencerede()
        End If
        panelKartlar.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The controls are copied to a list before Clear, because Clear only detaches them. Each one
    ''' is then disposed to free its handle. The row and column styles are emptied so both layout
    ''' builders start from a bare grid.
    ''' </summary>
    Private Sub KartlarClear()
        Dim list As List(Of Control) = panelKartlar.Controls.Cast(Of Control)().ToList()
        panelKartlar.Controls.Clear()

        For Each control As Control In list
            control.Dispose()
        Next

        panelKartlar.RowStyles.Clear()
        panelKartlar.ColumnStyles.Clear()
    End Sub

    ''' <summary>
    ''' The skip rules here must match the ones in both layout builders, otherwise the row count
    ''' differs from the number of buttons added. These are skipped: the points card, the coupon
    ''' card, an Id -1 balance button, an Id -1 open-account button without Veresiye permission, and
    ''' the user's cash box without Nakit permission.
    ''' </summary>
    Private Function GetTahsilatButtonsCount() As Integer
        Dim num As Integer = 0

        For Each butonInfo As TahsilatButonInfo In TahsilatButonInfoList.GetInstance.Butons
            If butonInfo.Id = Sabitler.PuanKartId Then Continue For
            If (butonInfo.Id = -1L AndAlso butonInfo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye) OrElse (butonInfo.Id = -1L AndAlso butonInfo.KartTipi = TahsilatButonInfo.Tip.BAKIYE) OrElse butonInfo.Id = Sabitler.KupunKartId OrElse (butonInfo.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit) Then Continue For
            num += 1
        Next

        Return num
    End Function

    ''' <summary>
    ''' In the grouped layout, all bank buttons collapse into one selector and all meal-voucher
    ''' accounts into another, so the row count drops by the count minus one for each group. For
    ''' example, 6 visible buttons with 3 banks and 2 voucher accounts give 6 − 2 − 1 = 3 rows of
    ''' 100 px, and RowCount becomes 4.
    ''' </summary>
    Private Sub KartlariGosterGruplu()
        Dim num1 As Integer
        panelKartlar.Visible = False
        KartlarClear()
        Dim len1 As Integer = GetTahsilatButtonsCount()
        Dim instance = TahsilatButonInfoList.GetInstance
        If instance.Bankalar.Count > 1 Then
            len1 -= instance.Bankalar.Count - 1
        End If

        If instance.TahsilatCarileri.Count > 1 Then
            len1 -= instance.TahsilatCarileri.Count - 1
        End If

        panelKartlar.RowCount = len1 + 1
        Dim flag = False
        Dim flag2 = False
        Dim num2 As Integer = len1

        For num1 = 1 To num2
            panelKartlar.RowStyles.Add(New RowStyle(SizeType.Absolute, 100.0F))
        Next

        ' The last AutoSize row takes the leftover height, so the fixed rows stay at 100 px each.
        panelKartlar.RowStyles.Add(New RowStyle(SizeType.AutoSize, 100.0F))

        For Each butonInfo2 As TahsilatButonInfo In instance.Butons
            If butonInfo2.Id = Sabitler.PuanKartId Then Continue For
            If (butonInfo2.Id = -1L AndAlso butonInfo2.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye) OrElse (butonInfo2.Id = -1L AndAlso butonInfo2.KartTipi = TahsilatButonInfo.Tip.BAKIYE) OrElse butonInfo2.Id = Sabitler.KupunKartId OrElse (butonInfo2.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit) Then Continue For
            Dim seciciButonInfo As TahsilatButonInfo

            ' The flags let only the first YEMEK_CEKI or BANKA button produce a selector, which
            ' takes its colour and BkmId; later buttons of that type are dropped. KartClick
            ' recognises the selector by its KartTipi.
            If butonInfo2.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso instance.TahsilatCarileri.Count > 1 Then
                If Not flag Then
                    seciciButonInfo = New TahsilatButonInfo(butonInfo2.BkmId) With {
                        .BackColor = butonInfo2.BackColor,
                        .Text = Sabitler.Dil.Cevir("TAHSILAT_CARILERI", False),
                        .KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI,
                        .Font = New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold),
                        .Image = PosResimleri.Yemek,
                        .Id = -999998L
                    }
                    PanelTahsilatAddKart(New MyTahsilatButon(seciciButonInfo, Sabitler.MarginDikey, True))
                    flag = True
                End If
            ElseIf butonInfo2.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso instance.Bankalar.Count > 1 Then
                If Not flag2 Then
                    seciciButonInfo = New TahsilatButonInfo(butonInfo2.BkmId) With {
                        .BackColor = butonInfo2.BackColor,
                        .Text = Sabitler.Dil.Cevir("KREDI", False),
                        .KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI,
                        .Font = New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold),
                        .Image = PosResimleri.Visa,
                        .Id = -999999L
                    }
                    PanelTahsilatAddKart(New MyTahsilatButon(seciciButonInfo, Sabitler.MarginDikey, True))
                    flag2 = True
                End If
            Else
                ' Buttons outside a group, and all buttons of a group with one member or none, are
                ' placed directly.
                PanelTahsilatAddKart(New MyTahsilatButon(butonInfo2, Sabitler.MarginDikey, True))
            End If
        Next

        panelKartlar.Visible = True
    End Sub

    ''' <summary>
    ''' Each visible button gets its own equal-percent row, with at least five rows, so few buttons
    ''' do not stretch. For example, 3 buttons give 5 rows of 20% each, and the last two stay empty.
    ''' </summary>
    Private Sub KartlariGosterTekPencerede()
        panelKartlar.Visible = False
        KartlarClear()
        Dim len1 As Integer = GetTahsilatButtonsCount()
        Dim instance = TahsilatButonInfoList.GetInstance
        If len1 < 5 Then
            len1 = 5
        End If

        panelKartlar.RowCount = len1
        Dim num As Integer = len1

        For i As Integer = 1 To num
            panelKartlar.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        Next

        For Each butonInfo As TahsilatButonInfo In instance.Butons
            If butonInfo.Id = Sabitler.PuanKartId Then Continue For
            If (butonInfo.Id = -1L AndAlso butonInfo.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP AndAlso Not Sabitler.Yetki.Veresiye) OrElse (butonInfo.Id = -1L AndAlso butonInfo.KartTipi = TahsilatButonInfo.Tip.BAKIYE) OrElse butonInfo.Id = Sabitler.KupunKartId OrElse (butonInfo.Id = Sabitler.KullaniciKasasi AndAlso Not Sabitler.Yetki.Nakit) Then Continue For
            PanelTahsilatAddKart(New MyTahsilatButon(butonInfo, Sabitler.MarginDikey, True))
        Next

        panelKartlar.Visible = True
    End Sub

    ''' <summary>
    ''' Removing the handler before adding it keeps exactly one KartClick subscription, even if the
    ''' same button is passed in twice.
    ''' </summary>
    Private Sub PanelTahsilatAddKart(ByVal buton As MyTahsilatButon)
        buton.Dock = DockStyle.Fill
        panelKartlar.Controls.Add(buton)
        buton.Visible = True
        RemoveHandler buton.Click, AddressOf KartClick
        AddHandler buton.Click, AddressOf KartClick
    End Sub

    ''' <summary>
    ''' Nothing happens without a selected row or without a TUTAR column. A selector button opens a
    ''' picker, and the chosen button replaces the clicked one; Nothing means the picker was left
    ''' without a choice. Collection starts only after the user answers OK to the confirmation.
    ''' </summary>
    Private Sub KartClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not SeciliSatirVarmi().Varmi OrElse Not PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then Return
        Dim kart As MyTahsilatButon = TryCast(sender, MyTahsilatButon)
        If kart.Info.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI Then
            kart = GetKart(TahsilatButonInfoList.GetInstance.TahsilatCarileri, "TAHSILAT_CARILERI")
        ElseIf kart.Info.KartTipi = TahsilatButonInfo.Tip.BANKA_SECICI Then
            kart = GetKart(TahsilatButonInfoList.GetInstance.Bankalar, "BANKA_POSLARI")
        End If

        If IsNothing(kart) Then Return

        ' The using block disposes the confirmation form when it ends, including on the early
        ' Return.
        Using SorMesajciFrm
            SorMesajciFrm.MesajMetni = kart.Text & ControlChars.NewLine & Sabitler.Dil.Cevir("TAHSILATI_TAMALAMAK_ISTIYOR_MUSUNUZ", False)
            If Not SorMesajciFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then Return
        End Using

        Me.Tahsilat(kart)
    End Sub

    ''' <summary>
    ''' The caption control's Name is set to captionName, and the dialog lists the given buttons.
    ''' The method returns whatever Kart the dialog holds after closing, and KartClick treats
    ''' Nothing as cancel. Enabled is set back to True after the modal dialog.
    ''' </summary>
    Private Function GetKart(ByVal butons As List(Of TahsilatButonInfo), ByVal captionName As String) As MyTahsilatButon
        Using ekButonlar As TahsilatEkButonlar = New TahsilatEkButonlar() With {
            .StartPosition = FormStartPosition.CenterScreen
        }
            ekButonlar.BASLIK.Name = captionName
            ekButonlar.Butonlar = butons
            ekButonlar.ShowDialog()
            Enabled = True
            Return ekButonlar.Kart
        End Using
    End Function

    ''' <summary>
    ''' Only selected rows with a numeric TUTAR are handled. A row goes to EkranaAl instead of being
    ''' collected when its amount is zero, it has a prepaid card, or the button's currency differs
    ''' from the default. For example, TUTAR 45, no prepaid card and the default currency lead to
    ''' direct collection.
    ''' </summary>
    Private Sub Tahsilat(ByVal btn As MyTahsilatButon)
        For rowHandle As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(rowHandle)
            If IsNothing(row) Then Continue For
            If Not IsNumeric(row("TUTAR")) Then Continue For
            If Sabitler.CBool_(row("SECIM"), False) Then
                If Not (Sabitler.CDec_(row("TUTAR"), 0D) <> 0D AndAlso Not Sabitler.CBool_(row("ON_ODEMELI_KART"), False)) OrElse Not btn.Info.DovizId = Sabitler.DovizAdId Then
                    EkranaAl(row)
                Else
                    Dim fisId As Long = Sabitler.Clng_(row("ID"), 0L)
                    Dim entFirmaId As Long = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0L)
                    ' A refused meal voucher or an online-paid order shows a message and leaves
                    ' the whole loop. Rows handled earlier in the loop stay closed, and the list
                    ' is not reloaded.
                    If btn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
                        If Not EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(btn.Info.Id, entFirmaId, fisId) Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_KART_ILE_AKTIF_BELGEYI_TAHSIL_EDEMEZSINIZ", "", False, 4000, btn.Text, "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing) : Return
                    ElseIf EntBelgeOnlineTahsilEdildi(entFirmaId, fisId) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_TAHSILAT_TURU_ILE_ONLINE_BIR_BELGEYI_KAPATAMAZSINIZ", "", False, 4000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                        Return
                    End If
                    ' Packets already delivered are skipped.
                    If PaketTeslimEdildi(row) Then Continue For

                    ' One Tahsilat covers the full amount in the default currency at rate 1, with
                    ' no discount. Toplamlar turns it into save statements in liste for the order
                    ' ID. The extra UPDATE marks the order with status 5, sets KAPANDI and the
                    ' closing time, and records this PC.
                    Dim toplam As Toplamlar = New Toplamlar()

                    Using localLayer As LocalDataLayer = New LocalDataLayer()
                        Dim yeniTahsilat As Tahsilat = New Tahsilat() With {
                            .Id = 0L,
                            .KartId = btn.Info.Id,
                            .Ad = btn.Text.Replace(ControlChars.NewLine, " "),
                            .DovizAdAlacak = Sabitler.DovizAdId,
                            .KurAlacak = 1D,
                            .DovizAdBorc = Sabitler.DovizAdId,
                            .KurBorc = 1D,
                            .Alacak = Sabitler.CDec_(row("TUTAR"), 0D),
                            .Borc = 0D,
                            .Indirim = 0D
                        }
                        toplam.SetTahsilat = yeniTahsilat
                        toplam.Tutar = Sabitler.CDec_(row("TUTAR"), 0D)
                        Dim liste As ArrayList = New ArrayList()
                        toplam.GetTahsilatIsSave(liste, Sabitler.Clng_(row("ID"), 0L))
                        localLayer.AddFirstRunSql("UPDATE POS_GECICI SET POS_PAKET_DURUMU =5, PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & row("ID").ToString())
                        localLayer.Save(liste, "FIS_KAYIT", Nothing)
                    End Using

                    ' The closed order is also removed from the mobile cash registers.
                    MobilKasaManage.Instance.MobilKasalardanFisiSil(Sabitler.Clng_(row("ID"), 0L))
                End If
            End If
        Next

        ' The list is reloaded once, after all rows are handled.
        Listele(0L, False)
    End Sub

    ''' <summary>
    ''' Clearing GroupSummary first lets repeated calls avoid stacking duplicate group sums. The
    ''' footer and the group totals share the SayiFormatiToplam format.
    ''' </summary>
    Private Sub AltToplamlar()
        If PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) Then
            PAKET_SERVIS_GW.GroupSummary.Clear()
            PAKET_SERVIS_GW.OptionsView.ShowFooter = True
            PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.SummaryType = SummaryItemType.Sum
            PAKET_SERVIS_GW.GroupSummary.Add(SummaryItemType.Sum, "TUTAR", PAKET_SERVIS_GW.Columns("TUTAR"), Sabitler.SayiFormatiToplam)
            PAKET_SERVIS_GW.Columns("TUTAR").SummaryItem.DisplayFormat = Sabitler.SayiFormatiToplam
        End If
    End Sub

    Private Sub MenuDil()
        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET_CEV.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        GORUSME_YAPILDI.Text = Sabitler.Dil.Cevir("GORUSME_YAPILDI", False)
        YENI_LOKASYONA_GONDER.Text = Sabitler.Dil.Cevir("YENI_LOKASYONA_GONDER", False)
        IPTAL.Text = Sabitler.Dil.Cevir("IPTAL", False)
        FK_FIS_ICERIGI.Text = Sabitler.Dil.Cevir("FIS_ICERIGI", False)
        YEMEK_SEPETI_TESLIM_EDILDI.Text = Sabitler.Dil.Cevir("YEMEK_SEPETI_TESLIM_EDILDI", False)
        ' Only this caption passes True to Cevir; the others pass False.
        KURYE_CAGIR.Text = Sabitler.Dil.Cevir("KURYE_CAGIR", True)
        KASAYA_NAKIT_YAZDIR.Text = Sabitler.Dil.Cevir("KASAYA_NAKIT_YAZDIR", False)
        SECILENLERE_ADISYON_YAZDIR.Text = Sabitler.Dil.Cevir("SECILENLERE_ADISYON_YAZDIR", False)
    End Sub

    ''' <summary>
    ''' The caption is translated from the control's own name. The stored-procedure count is
    ''' appended only when it is above zero, for example " (3)".
    ''' </summary>
    Private Sub CevapsizAramaYazisi()
        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(CEVAPLANMAMIS_ARAMALAR.Name.ToString(), False)
        Dim xDeger As Integer = Sabitler.DblLocal.GetInt("EXEC POS_CEVAPSIZ_ARAMA_SAYISI")
        If xDeger > 0 Then CEVAPLANMAMIS_ARAMALAR.Text &= " (".ToString() & xDeger & ")".ToString()
    End Sub

    ''' <summary>
    ''' The same caption is rebuilt here, but from the number of loaded grid rows rather than from
    ''' the stored-procedure count.
    ''' </summary>
    Private Sub ListeleCevapsiz()
        Dim param As New Hashtable
        CEVAPSIZ.DataSource = Sabitler.DblLocal.GetDataTable("POS_ARAYANLAR_CEVAPSIZ", param).Value
        CEVAPSIZ_GW.FocusedRowHandle = -2147483646
        CEVAPSIZ_GW.FocusedColumn = CEVAPSIZ_GW.Columns("AD")
        CEVAPSIZ_GW.ShowEditor()
        Sabitler.Dil.Change(CEVAPSIZ)
        CEVAPLANMAMIS_ARAMALAR.Text = Sabitler.Dil.Cevir(CEVAPLANMAMIS_ARAMALAR.Name, False)
        Dim xDeger As Integer = CEVAPSIZ_GW.RowCount
        If xDeger > 0 Then CEVAPLANMAMIS_ARAMALAR.Text &= " (".ToString() & xDeger & ")".ToString()
        ' The saved layout from ARYCEV_GORUNUN.XML is applied only while YenimiAcildi is true and
        ' the file exists.
        If YenimiAcildi Then
            If IO.File.Exists(Application.StartupPath & "\ARYCEV_GORUNUN.XML") Then
                Me.CEVAPSIZ_GW.RestoreLayoutFromXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
            End If
        End If

        ' A restored layout can show the internal columns. Only CARI_ADRES_ID is tested, and when
        ' it is visible the ID columns are hidden together.
        If CEVAPSIZ_GW.Columns.Item("CARI_ADRES_ID").Visible Then
            CEVAPSIZ_GW.Columns.Item("CARI_ADRES_ID").Visible = False
            CEVAPSIZ_GW.Columns.Item("ID").Visible = False
            CEVAPSIZ_GW.Columns.Item("CARI_ADRES_ID").Visible = False
            CEVAPSIZ_GW.Columns.Item("ARAYAN_ID").Visible = False
            CEVAPSIZ_GW.Columns.Item("YS_MessageId").Visible = False
        End If
        CEVAPSIZ.Focus()
    End Sub

    ''' <summary>
    ''' For each selected row, the courier, exit time and status 4 are written to POS_GECICI.
    ''' ENT_YOLDA_CEVAP_YOLLANIRMI then decides whether PaketHazirlandi or PaketYolda is called.
    ''' </summary>
    Private Sub AtaPaketci(ByVal paketciId As Long, ByVal paketciAd As String)
        For rowHandle As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(rowHandle)
            If IsNothing(row) Then Continue For

            If Sabitler.CBool_(row("SECIM"), False) Then
                Dim id As Long = Sabitler.Clng_(row("ID"), 0L)
                Dim sql = "UPDATE POS_GECICI SET PAKETCI =" & paketciId & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & id
                Sabitler.DblLocal.SaveRow(sql, True)
                If Sabitler.DblLocal.Has("EXEC ENT_YOLDA_CEVAP_YOLLANIRMI @ID=" & id, True, 120, "LOCAL") Then
                    PaketHazirlandi(row, paketciId)
                Else
                    PaketYolda(row, paketciId, paketciAd)
                End If

                ' Rows with a MERKEZ_ID also get the courier assigned at that centre.
                Dim merkeId As Long = Sabitler.Clng_(row("MERKEZ_ID"), 0L)
                If merkeId <> 0 Then
                    MerkezePaketciAta(merkeId, paketciId)
                End If

                ' With this permission, each assigned order is printed and a recalculation is sent
                ' to the mobile POS.
                If Sabitler.Yetki.PaketciSecildigindePaketFisiYaz Then
                    Sabitler.PrintFastReport.AdisyonYaz(id, 0L, False, True, False, 0L, 0)
                    MobilKasaManage.Instance.MobilPosaGonder(New YenidenHesapla(id, False))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every grid row whose ID matches a scanned barcode is marked as selected. Barcodes that match
    ''' no row are ignored, and rows that were already selected stay selected.
    ''' </summary>
    Public Sub Sec(ByVal okunanBarkodlar As List(Of IdAdTutarDto))
        For Each barkod As IdAdTutarDto In okunanBarkodlar

            For rowHandle As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
                Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(rowHandle)
                If IsNothing(row) Then Continue For
                If Sabitler.Conv.Clng_(row("ID"), 0L) = barkod.Id Then row("SECIM") = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' With no selection, the list is reloaded and orders can be selected by scanning barcodes. If
    ''' still nothing is selected, the method stops.
    ''' </summary>
    Private Sub Paketci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAKETCI.Click
        Dim secili As SeciliSatir = SeciliSatirVarmi()
        If Not secili.Varmi Then
            Listele(0L, False)

            Using barkodFrm As BarkodlaPaketciSecimi = New BarkodlaPaketciSecimi()
                barkodFrm.ShowDialog()
                If barkodFrm.OkunanBarkodlar.Count > 0 Then Sec(barkodFrm.OkunanBarkodlar)
            End Using

            secili = SeciliSatirVarmi()
            If Not secili.Varmi Then Return
        End If

        If Not secili.Varmi Then
            secili = SeciliSatirVarmi()
            If Not secili.Varmi Then Return
        End If

        ' PersonelTur 6 users are assigned as the courier themselves, and the full list is
        ' reloaded.
        If Sabitler.PersonelTur = 6 Then
            AtaPaketci(Sabitler.Kullanici, Sabitler.KullaniciAd)
            Listele(0L, False)
        Else

            Try
                Dim query As String

                ' This permission limits the chooser to couriers; otherwise waiters are listed.
                ' Both lists come from the current Lokasyon.
                If Sabitler.Yetki.PaketciSecimindeSadecePaketciler Then
                    query = "POS_PAKETCILER"
                Else
                    query = "POS_GARSONLAR"
                End If

                Dim personelSecims As List(Of PosPersonelSecim) = DataDapper.GetList(Of PosPersonelSecim)("EXEC " & query & " @LOKASYON=" & Sabitler.Lokasyon, True, 2, "LOCAL", False)

                If Not IsNothing(personelSecims) AndAlso personelSecims.Count > 0 Then

                    Using secimFrm As PersonelSecimiFrm = New PersonelSecimiFrm(personelSecims, False)
                        secimFrm.IsCenter = True
                        secimFrm.ShowDialog()

                        ' Id 0 means no one was chosen, so nothing is assigned. After an
                        ' assignment, the title and the list switch to the chosen courier through
                        ' the "_PAKETCININ" suffix.
                        If secimFrm.Id <> 0 Then

                            AtaPaketci(secimFrm.Id, secimFrm.Ad)
                            _procedureEk = "_PAKETCININ"
                            BaslikTextSet(secimFrm.Ad)
                            Listele(secimFrm.Id, False)
                        End If
                    End Using
                Else
                    ' An empty or missing staff list shows an error instead of the chooser.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            Finally
            End Try
        End If

        ' Focus returns to the row handle recorded before the assignment and moves to the courier
        ' name column.
        If secili.Varmi AndAlso secili.Satir >= 0 AndAlso PAKET_SERVIS_GW.RowCount > 0 Then
            PAKET_SERVIS_GW.FocusedRowHandle = secili.Satir
            PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("PAKETCI_AD")
        End If
    End Sub

End Class
