Imports P_POS
Imports System.Drawing.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Pos.Net.Abstractions
Imports Mytools.Windows
Imports DevExpress.XtraTab
Imports Extensions

Namespace Global.QUALALIA
Partial Public Class PaketServisFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ID of the chosen POS_GECICI row, handed back to Pos_ekrani by EkranaAl; KtSatis_Click resets
    ''' it to 0 because a missed caller has no order yet.
    ''' </summary>
    Public SecilenId As Long
    ''' <summary>
    ''' PaketCariId, PaketCariAdresId and Telefon are filled only by KtSatis_Click from the focused
    ''' missed-caller row, for the opener to read after the dialog closes.
    ''' </summary>
    Public PaketCariId As Long
    Public PaketCariAdresId As Long
    Public Telefon As String
    ''' <summary>
    ''' Shared fonts applied by GW_CustomDrawCell and PAKET_SERVIS_GW_RowCellStyle, so every grid
    ''' cell of a kind reuses the same Font instance.
    ''' </summary>
    Private Shared ReadOnly GunNoFont As Font, SaatFont As Font, TutarFont As Font, DurumFont As Font
    ''' <summary>
    ''' Courier filter from the latest Listele call; it decides, together with _procedureEk, which
    ''' procedure is run.
    ''' </summary>
    Private _tempPaketci As Long

    Friend WithEvents PAKETCI As System.Windows.Forms.Button
    Friend WithEvents YENILEYICI As System.Windows.Forms.Timer
    Friend WithEvents PAKET_SERVIS_GRD As QUALALIA.DXSample.MyGridControl
    Friend WithEvents PAKET_SERVIS_GW As QUALALIA.DXSample.MyGridView
    Friend WithEvents TAB_KONTROL As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents CEVAPSIZ_GW As QUALALIA.DXSample.MyGridView
    Friend WithEvents grupPanel As QUALALIA.MyTableLayoutPanel
    Friend WithEvents paketciIcinSec As System.Windows.Forms.Button

    ''' <summary>
    ''' Checks every grid row. A courier is called only for rows ticked in SECIM, with status 1 or
    ''' 2, and for which Has returns True on ENT_YOLDA_CEVAP_YOLLANIRMI with that row's ID. Other
    ''' ticked rows are passed over silently.
    ''' </summary>
    Private Sub KURYE_CAGIR_Click(sender As Object, e As EventArgs) Handles KURYE_CAGIR.Click
        For i As Integer = 0 To PAKET_SERVIS_GW.RowCount - 1
            Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(i)
            ' Rows without a data row behind them, such as group rows, give Nothing and are
            ' skipped.
            If (IsNothing(row)) Then Continue For
            If (Sabitler.CBool_(row("SECIM"), False)) Then
                Dim posGecici = Sabitler.Clng_(row("ID"), 0)
                Dim paketDurumu = Sabitler.CInt_(row("POS_PAKET_DURUMU_ID"), 0)
                If (paketDurumu.In(1, 2)) Then
                    If (Sabitler.DblLocal.Has("EXEC ENT_YOLDA_CEVAP_YOLLANIRMI @ID=" & posGecici, True, 120, "LOCAL")) Then Call KuryeCagir(row, posGecici)
                End If
            End If
        Next
        ' One reload after the loop rebuilds the grid from a fresh table, showing the new statuses
        ' and dropping the SECIM ticks kept in the old table.
        Call Listele()
    End Sub

    ''' <summary>
    ''' Acts only for rows with an ENT_FIRMA_ID above 0, so orders with no firm are not touched. The
    ''' local row is written first and synchronously. The firm is then told the same status code in
    ''' the background.
    ''' </summary>
    Private Sub KuryeCagir(row As DataRow, posGecici As Long)
        Dim entFirmaId = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0)
        If (entFirmaId > 0) Then
            Dim entId = row("ENT_ID").ToString
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET POS_PAKET_DURUMU=8 WHERE ID=" & posGecici, True)

            ' The task is not kept or awaited, so the loop goes on and the grid reloads without
            ' waiting for the firm's reply or seeing its outcome.
            Task.Run(Async Function()
                         Await PAKET_SERVIS.PaketSiparisDurum(entFirmaId, entId, 8)
                     End Function)
        End If
    End Sub

    ''' <summary>
    ''' Sends only the firm notice and writes nothing locally; orders with ENT_FIRMA_ID 0 or less
    ''' produce no call.
    ''' </summary>
    Private Sub PaketHazirlandi(row As DataRow, paketciId As Long)
        Dim entFirmaId = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0)
        If (entFirmaId > 0) Then
            Dim entId = row("ENT_ID").ToString
            Task.Run(Async Function()
                         Await PAKET_SERVIS.PaketSiparisDurumPaketHazirlandi(entFirmaId, entId)
                     End Function)
        End If
    End Sub

    ''' <summary>
    ''' Two independent steps. The firm notice runs only for firm orders. The SMS step runs for any
    ''' order whenever PaketYoldaSms is on.
    ''' </summary>
    Private Sub PaketYolda(row As DataRow, paketciId As Long, paketciAd As String)
        Dim entFirmaId = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0)
        If (entFirmaId > 0) Then
            Dim entId = row("ENT_ID").ToString
            Task.Run(Async Function()
                         Await PAKET_SERVIS.PaketSiparisDurumPaketYolda(entFirmaId, entId)
                     End Function)
        End If

        If (Sabitler.PaketYoldaSms) Then
            ' The SMS number is looked up from CARI_ID rather than taken from the row. When
            ' ExIsTelefonMobil rejects it, no message is sent and nothing is reported.
            Dim cariId = Sabitler.Conv.Clng_(row("CARI_ID"), 0)
            Dim sorgu = CariSmsTelefon.GetInstance
            Dim smsTelefon = sorgu.GetTelefon(cariId)
            If (smsTelefon.ExIsTelefonMobil()) Then
                Dim cariAd = row("CARI_AD").ToString
                SmsClass.GetInstance.SendPaketYolaCikti(smsTelefon, cariAd)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to the server database, not the local one. When HasConnectDatabase is False the
    ''' method does nothing and raises no error. The update sets the change flag, courier, exit time
    ''' and status on the row whose ID is merkezId.
    ''' </summary>
    Private Sub MerkezePaketciAta(merkezId As Long, paketciId As Long)
        If (Sabitler.DblServer.HasConnectDatabase) Then
            Sabitler.DblServer.SaveRow("UPDATE POS_GECICI SET YEMEK_SEPETI_STATUS_DEGISTI = 1 ,PAKETCI =" & paketciId & ",CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=4 WHERE ID=" & merkezId.ToString, True)
        End If
    End Sub

    ''' <summary>
    ''' Returns False on every path after optionally starting the firm notice; TeslimEdildi_Click
    ''' does not use the result.
    ''' </summary>
    Private Function PaketTeslimEdildi(row As DataRow) As Boolean
        Dim entFirmaId = Sabitler.Clng_(row("ENT_FIRMA_ID"), 0)
        If (entFirmaId > 0) Then
            Dim entId = row("ENT_ID").ToString
            Task.Run(Async Function()
                         Await PAKET_SERVIS.PaketSiparisDurum(entFirmaId, entId, 7)
                     End Function)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Firm orders may be closed only from status 2, 4 or 5; orders without a firm can be closed
    ''' from any status. Example: a firm order in status 1 shows the message and nothing is written.
    ''' The same order in status 4 gets CIKIS_TARIHI and status 7, then the notice, then a reload.
    ''' </summary>
    Private Sub TeslimEdildi_Click(sender As Object, e As EventArgs) Handles YEMEK_SEPETI_TESLIM_EDILDI.Click
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (IsNothing(row)) Then Exit Sub
        Dim paketDurumu As Integer = Sabitler.Conv.CInt_(row("POS_PAKET_DURUMU_ID"), 0)
        Dim entFirmaId As Integer = Sabitler.Conv.CInt_(row("ENT_FIRMA_ID"), 0)
        If (entFirmaId > 0 AndAlso paketDurumu.In(2, 4, 5) = False) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PAKET_DURUMU_UYGUN_DEGIL", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If
        Dim id As Long = Sabitler.Clng_(row("ID"), 0)
        ' An ID of 0 means there is no stored row, so the update is never sent.
        If (id = 0) Then Exit Sub
        Dim sorgu As String = "UPDATE POS_GECICI SET CIKIS_TARIHI = GETDATE(),POS_PAKET_DURUMU=7 WHERE ID=" & id
        Sabitler.DblLocal.SaveRow(sorgu, True)
        ' Runs whether or not SaveRow reported success.
        PaketTeslimEdildi(row)
        Call Listele()
    End Sub

    Private Sub Ekran_Click(sender As Object, e As EventArgs) Handles FK_SATIS.Click
        Call EkranaAl()
        Call Listele()
    End Sub

    ''' <summary>
    ''' Takes the focused row when none is passed. It refuses rows that belong to another location,
    ''' have no MERKEZ_ID and are in status 2, 4, 5 or 7. Example: LOKASYON_ID 3 with the current
    ''' location 1, MERKEZ_ID 0 and status 4 is refused, while the same row with MERKEZ_ID 12 is let
    ''' through.
    ''' </summary>
    Private Sub EkranaAl(Optional row As DataRow = Nothing)
        If (IsNothing(row)) Then row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (IsNothing(row)) Then Exit Sub
        Dim paketDurumu As Integer = Sabitler.Conv.CInt_(row("POS_PAKET_DURUMU_ID"), 0)
        Dim onayId = Sabitler.Conv.Clng_(row("MERKEZ_ID"), 0)
        Dim masaLokasyonu As Long = Sabitler.Conv.Clng_(row("LOKASYON_ID"), 0)
        If (masaLokasyonu <> Sabitler.Lokasyon _
            AndAlso onayId = 0 _
            AndAlso paketDurumu.In(2, 4, 5, 7)) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BASKA_LOKASYONA_GONDERILMIS_PAKETE_MUDAHELE_EDEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If
        ' From the main form the order is loaded into the sale screen, shown modally. From
        ' Pos_ekrani, setting DialogResult closes this modal form and the opener reads SecilenId.
        If (NerdenGeldi = AnaFrm.Name) Then
            SatisEkraniniAc(
                Sub()
                    Pos_ekrani.Yeni(NesneId:=Clng_(row("ID")))
                End Sub)


        ElseIf (NerdenGeldi = Pos_ekrani.Name) Then
            SecilenId = Sabitler.Clng_(row("ID"), 0)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Regrouping collapses groups by default, so they are expanded again each time grouping ends.
    ''' </summary>
    Private Sub GW_EndGrouping(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.EndGrouping
        PAKET_SERVIS_GW.ExpandAllGroups()
    End Sub

    Private Sub GorunumKaydet_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Saved next to the executable; IdAlanlariniGizle reads the same file back on the first
        ' load.
        PAKET_SERVIS_GW.SaveLayoutToXml(Application.StartupPath & "\PKT_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' Resets the row to status 1 and clears RED_SEBEBI. The sale screen opens with an empty setup
    ''' and the grid reloads only when SaveRow returned True.
    ''' </summary>
    Private Sub YeniLokasyonaGonder_Click(sender As Object, e As EventArgs) Handles YENI_LOKASYONA_GONDER.Click
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (IsNothing(row)) Then Exit Sub
        Dim id As Long = Sabitler.Clng_(row("ID"), 0)
        Dim sorgu As String = "UPDATE POS_GECICI SET POS_PAKET_DURUMU=1,RED_SEBEBI='' WHERE ID=" & id
        Dim duzenlendi As Boolean = Sabitler.DblLocal.SaveRow(sorgu, True)

        If duzenlendi Then
            Call SatisEkraniniAc(Sub()
                                     'Paket servisinden yeni lokasyona direkt gider. masalardan(masala dokunarak) geldiğinde cari getirecek
                                 End Sub)
            Call Listele()
        End If
    End Sub

    ''' <summary>
    ''' Writes the cancel status; the grid reloads only when SaveRow returned True, so on failure
    ''' the old row stays shown.
    ''' </summary>
    Private Sub Iptal_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (IsNothing(row)) Then Exit Sub
        Dim id As Long = Sabitler.Clng_(row("ID"), 0)
        Dim sorgu = "UPDATE POS_GECICI SET POS_PAKET_DURUMU=6 WHERE ID=" & id.ToString()
        Dim iptalEdildi As Boolean = Sabitler.DblLocal.SaveRow(sorgu, True)
        If (iptalEdildi) Then Call Listele()
    End Sub

    ''' <summary>
    ''' Closes online collections before listing, so the reload shows their result.
    ''' </summary>
    Private Sub _yenileEvent()
        Call OnlineTahsilatlariKapat()
        Call Listele()
    End Sub

    ''' <summary>
    ''' When Listele has removed TUTAR, Columns("TUTAR") finds nothing and printing stops here. A
    ''' receipt also needs a non-zero GUN_NO and an ID above 0.
    ''' </summary>
    Private Sub FkFisIcerigi_Click(sender As Object, e As EventArgs) Handles FK_FIS_ICERIGI.Click
        If (PAKET_SERVIS_GW.Columns.Contains(PAKET_SERVIS_GW.Columns("TUTAR")) = False) Then Exit Sub
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO"), 0) <> 0 AndAlso Sabitler.Clng_(row("ID"), 0) > 0) Then
            Sabitler.PrintFastReport.FisYazEskiPaket(Sabitler.Clng_(row("ID"), 0), Sabitler.CDec_(row("TUTAR"), 0), CDate(row("TARIH")), Sabitler.Lokasyon, Sabitler.Clng_(row("CARI_ID"), 0), 0, False)
            Call Listele()
        End If
    End Sub


    ''' <summary>
    ''' The first tab lists orders; every other tab lists missed callers.
    ''' </summary>
    Private Sub TabKotrol_SelectedPageChanged(sender As Object, e As TabPageChangedEventArgs) Handles TAB_KONTROL.SelectedPageChanged
        If (TAB_KONTROL.SelectedTabPageIndex = 0) Then
            Call Listele()
        Else
            Call ListeleCevapsiz()
        End If
    End Sub

    Private Sub GorunumKaydetCevapsiz_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET_CEV.Click
        CEVAPSIZ_GW.SaveLayoutToXml(Application.StartupPath & "\ARYCEV_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' Marks one caller row as handled by ARAYAN_ID; rows with ARAYAN_ID 0 are ignored.
    ''' </summary>
    Private Sub GorusmeYapildi_Click(sender As Object, e As EventArgs) Handles GORUSME_YAPILDI.Click
        Dim row As DataRow = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)
        If (IsNothing(row) = False AndAlso Sabitler.Clng_(row("ARAYAN_ID"), 0) <> 0) Then
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row("ARAYAN_ID").ToString, True)
            Call ListeleCevapsiz()
        End If
    End Sub

    ''' <summary>
    ''' From the main form, a row with a customer ID opens a new sale with that customer, order type
    ''' 3 and the package selector disabled. A row without one opens the caller manager when a phone
    ''' is present. Either way the caller is then marked by ARAYAN_ID.
    ''' </summary>
    Private Sub KtSatis_Click(sender As Object, e As EventArgs) Handles KT_SATIS.Click
        Dim row As DataRow = CEVAPSIZ_GW.GetDataRow(CEVAPSIZ_GW.FocusedRowHandle)
        If (IsNothing(row)) Then Exit Sub
        If (NerdenGeldi = AnaFrm.Name) Then
            Dim id = Sabitler.Clng_(row("ID"), 0)
            If (id > 0) Then
                SecilenId = 0
                PaketCariId = Sabitler.Clng_(row("ID"), 0)
                PaketCariAdresId = 0
                Telefon = String.Empty
                SatisEkraniniAc(Sub()
                                    Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "", False)
                                    Pos_ekrani.PakettenGelenCari = PaketCariId
                                    Pos_ekrani.PosSiparisTipi = 3
                                    Pos_ekrani.PAKET_SERVIS_SEC.Enabled = False
                                End Sub)
            Else
                If (String.IsNullOrWhiteSpace(row("TELEFON").ToString) = False) Then CallerManeger.GetInstance.Open(row("TELEFON").ToString, False, Nothing, Nothing, 1, Nothing)
            End If
            ' The update runs even when neither a sale nor the caller manager was opened.
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE ID=" & row("ARAYAN_ID").ToString, True)
            Call ListeleCevapsiz()
            ' DURUM comes from the row loaded before the update. The main form's caller list is
            ' refreshed only if this caller was still unhandled when clicked.
            If (Sabitler.CBool_(row("DURUM"), False) = False) Then
                AnaFrm.Arayanlari_listele()
            End If

        ElseIf (NerdenGeldi = Pos_ekrani.Name) Then
            SecilenId = 0
            PaketCariId = Sabitler.Clng_(row("ID"), 0)
            PaketCariAdresId = Sabitler.Clng_(row("CARI_ADRES_ID"), 0)
            Telefon = row("TELEFON").ToString().Trim()
            ' Quotes in the phone are doubled to embed it as a literal. Unlike the ARAYAN_ID
            ' update, this marks every POS_ARAYAN row sharing the phone.
            Sabitler.DblLocal.SaveRow("UPDATE POS_ARAYAN SET DURUM=1 WHERE TELEFON='" & row("TELEFON").ToString.Replace("'", "''") & "'", True)
            If (Sabitler.CBool_(row("DURUM"), False) = False) Then
                AnaFrm.Arayanlari_listele()
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Paket_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Detaches the data and clears the filter so the form holds no rows while closed.
    ''' </summary>
    Private Sub PaketServisFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        PAKET_SERVIS_GRD.DataSource = Nothing
        PAKET_SERVIS_GW.ActiveFilterString = Nothing
    End Sub

    ''' <summary>
    ''' The refresh timer runs only while the form is visible; while Sabitler.LokasyonSecimi is True
    ''' it is not started.
    ''' </summary>
    Private Sub PaketServisFrm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If (Me.Visible) Then
            If (Sabitler.LokasyonSecimi) Then Exit Sub
            YENILEYICI.Start()
        Else
            YENILEYICI.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Stops the timer while the modal sale screen is open and runs hazirla before ShowDialog, so
    ''' the screen is set up before it appears. The Finally block restarts the timer even if either
    ''' step throws, but only if it was running before and the form is still visible.
    ''' </summary>
    Private Sub SatisEkraniniAc(hazirla As Action)
        Dim yenileyiciAktifdi = YENILEYICI.Enabled
        YENILEYICI.Stop()
        Try
            hazirla.Invoke()
            Pos_ekrani.ShowDialog()
        Finally
            If (yenileyiciAktifdi AndAlso Me.Visible) Then YENILEYICI.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Picks a font by field name; GUN_NO and PAKET_GUN_NO are also centred.
    ''' </summary>
    Private Sub GW_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles PAKET_SERVIS_GW.CustomDrawCell
        If e.Column.FieldName = "GUN_NO" Or e.Column.FieldName = "PAKET_GUN_NO" Then
            e.Appearance.Font = GunNoFont
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ElseIf e.Column.FieldName = "SAAT" Then
            e.Appearance.Font = SaatFont
        ElseIf e.Column.FieldName = "CIKIS_SAATI" Then
            e.Appearance.Font = SaatFont
        ElseIf e.Column.FieldName = "TUTAR" Then
            e.Appearance.Font = TutarFont
        End If
    End Sub

    ''' <summary>
    ''' Background follows CIKIS_SAATI: "00:00" gives blue shades, anything else green shades,
    ''' alternating by the parity of the row handle. Example: handle 3 with "00:00" gets RoyalBlue,
    ''' handle 4 gets CornflowerBlue. The POS_PAKET_DURUMU and NERDEN columns then override the
    ''' background.
    ''' </summary>
    Private Sub PAKET_SERVIS_GW_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles PAKET_SERVIS_GW.RowCellStyle
        ' Negative handles skip all styling, including the column overrides below.
        If e.RowHandle < 0 Then Exit Sub
        Dim row As DataRow = PAKET_SERVIS_GW.GetDataRow(e.RowHandle)
        If (Not IsNothing(row)) Then
            If row("CIKIS_SAATI").ToString = "00:00" Then
                If e.RowHandle Mod 2 <> 0 Then
                    e.Appearance.BackColor = Color.RoyalBlue
                Else
                    e.Appearance.BackColor = Color.CornflowerBlue
                End If
            Else
                If e.RowHandle Mod 2 <> 0 Then
                    e.Appearance.BackColor = Color.MediumSeaGreen
                Else
                    e.Appearance.BackColor = Color.SeaGreen
                End If
            End If
            e.Appearance.ForeColor = Color.White
        End If
        If e.Column.FieldName = "POS_PAKET_DURUMU" Then
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            e.Appearance.Font = DurumFont
            ' Status is matched on its display text, so a change to that wording in the data
            ' changes the colour.
            If PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "POS_PAKET_DURUMU").ToString = "Yolda" Then
                e.Appearance.BackColor = Color.Black
            ElseIf PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "POS_PAKET_DURUMU").ToString = "Paketci tesimatı gerçekleştirdi" Then
                e.Appearance.BackColor = Color.Blue
            Else
                e.Appearance.BackColor = Color.Crimson
            End If
        ElseIf e.Column.FieldName = "NERDEN" Then
            ' A missing or non-numeric ENT_TYPE becomes 0 and falls to DarkGreen; for example
            ' ENT_TYPE 5 gives Blue.
            Dim siraTipi = Sabitler.Conv.CInt_(PAKET_SERVIS_GW.GetRowCellValue(e.RowHandle, "ENT_TYPE"), 0)
            e.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            e.Appearance.Font = DurumFont
            If siraTipi.In(1, 6) Then
                e.Appearance.BackColor = Color.DarkOrange
            ElseIf siraTipi = 2 Then
                e.Appearance.BackColor = Color.Indigo
            ElseIf siraTipi = 3 Then
                e.Appearance.BackColor = Color.IndianRed
            ElseIf siraTipi.In(4, 5) Then
                e.Appearance.BackColor = Color.Blue
            ElseIf siraTipi = 7 Then
                e.Appearance.BackColor = Color.Brown
            Else
                e.Appearance.BackColor = Color.DarkGreen
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click in any column but the last toggles SECIM. UpdateCurrentRow commits the change so
    ''' KURYE_CAGIR_Click reads the new tick.
    ''' </summary>
    Private Sub PAKET_SERVIS_GW_Click(sender As Object, e As EventArgs) Handles PAKET_SERVIS_GW.Click
        If (PAKET_SERVIS_GW.FocusedColumn.ColumnHandle >= PAKET_SERVIS_GW.Columns.Count - 1) Then Exit Sub
        Dim row = PAKET_SERVIS_GW.GetDataRow(PAKET_SERVIS_GW.FocusedRowHandle)
        If (Not IsNothing(row)) Then
            row("SECIM") = Not Sabitler.CBool_(row("SECIM"), False)
            PAKET_SERVIS_GW.UpdateCurrentRow()
        End If
    End Sub

    ''' <summary>
    ''' Location parameter: with Yetki.LokasyonSecimi it is 0 when tumLokasyonlar is set, otherwise
    ''' the current location. Without that right it is 0 when PersonelinGorecegiBolum is empty.
    ''' Example: with _procedureEk "_PAKETCININ", Listele() clears the suffix, so a later
    ''' Listele(15) queries POS_PAKETLER_KOTROL without a courier filter.
    ''' </summary>
    Public Sub Listele(Optional tempPaketci As Long = 0, Optional tumLokasyonlar As Boolean = False)

        If (YenimiAcildi) Then WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("HAZIRLANIYOR", False))

        Dim parametreler As New Hashtable From {{"VC", Sabitler.VarsayilanCari}}
        If (Sabitler.Yetki.LokasyonSecimi) Then
            If (tumLokasyonlar = True) Then
                parametreler.Add("LOKASYON", 0)
            Else
                parametreler.Add("LOKASYON", Sabitler.Lokasyon)
            End If
        Else
            If (Sabitler.PersonelinGorecegiBolum.Count = 0) Then
                ' The key is not yet in the table, so indexer assignment and Add have the same
                ' effect here.
                parametreler("LOKASYON") = 0
            Else
                parametreler.Add("LOKASYON", Sabitler.Lokasyon)
            End If
        End If

        _tempPaketci = tempPaketci
        Dim data As DataTable
        ' Courier-mode users always see their own orders; the user is passed as PAKETCI and
        ' tempPaketci is ignored.
        If (Sabitler.PersonelTur = SecimTipi.PaketciModu) Then
            parametreler.Add("PAKETCI", Sabitler.Kullanici)
            data = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL_PAKETCI", parametreler).Value
        ElseIf (_tempPaketci > 0 AndAlso _procedureEk = "_PAKETCININ") Then
            parametreler.Add("PAKETCI", _tempPaketci)
            data = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, parametreler).Value
        Else
            If (_tempPaketci = 0 AndAlso _procedureEk = "_PAKETCININ") Then
                _procedureEk = String.Empty
            End If
            data = Sabitler.DblLocal.GetDataTable("POS_PAKETLER_KOTROL" & _procedureEk, parametreler).Value
        End If

        ' Hiding amounts removes TUTAR from the table itself, so FkFisIcerigi_Click cannot print.
        ' The courier button is hidden and row 3 of grupPanel collapsed in that case, and also
        ' when the app cannot take payments.
        If (Sabitler.Yetki.MasadaTutarGozuksun = False) Then
            data.Columns.Remove(data.Columns("TUTAR"))
            paketciIcinSec.Visible = False
            grupPanel.RowStyles(3).Height = 0
        ElseIf SabitlerConst.TahsilatYapabilirApp = False Then
            paketciIcinSec.Visible = False
            grupPanel.RowStyles(3).Height = 0
        End If

        PAKET_SERVIS_GRD.DataSource = data
        ' The focused row and column are set before ShowEditor so that the editor opens in the
        ' CARI_AD column.
        PAKET_SERVIS_GW.FocusedRowHandle = -2147483646
        PAKET_SERVIS_GW.FocusedColumn = PAKET_SERVIS_GW.Columns("CARI_AD")
        PAKET_SERVIS_GW.ShowEditor()
        IdAlanlariniGizle()
        If (YenimiAcildi) Then
            Sabitler.Dil.Change(PAKET_SERVIS_GRD)
            PAKET_SERVIS_GRD.Visible = True

            WaitingMessage.BekleyiciMessageClose()
        End If
        PAKET_SERVIS_GRD.Focus()
        ' Lets pending messages run, so the grid can paint before RedEdilenler runs.
        Application.DoEvents()
        RedEdilenler()

    End Sub

    ''' <summary>
    ''' Runs only on the first opening. The saved layout is restored before the ID columns are
    ''' hidden, so they stay hidden even if the saved layout showed them.
    ''' </summary>
    Private Sub IdAlanlariniGizle()
        If (YenimiAcildi) Then
            If (IO.File.Exists(Application.StartupPath & "\PKT_GORUNUN.XML")) Then
                PAKET_SERVIS_GW.RestoreLayoutFromXml(Application.StartupPath & "\PKT_GORUNUN.XML")
            End If
            PAKET_SERVIS_GW.Columns("ID").Visible = False
            PAKET_SERVIS_GW.Columns("CARI_ID").Visible = False
            PAKET_SERVIS_GW.Columns("PAKETCI_ID").Visible = False
            PAKET_SERVIS_GW.Columns("MERKEZ_ID").Visible = False
            PAKET_SERVIS_GW.Columns("ON_ODEMELI_KART").Visible = False
            PAKET_SERVIS_GW.Columns("RED_SEBEBI").Visible = False
            PAKET_SERVIS_GW.Columns("ENT_ID").Visible = False
            PAKET_SERVIS_GW.Columns("ENT_FIRMA_ID").Visible = False
            PAKET_SERVIS_GW.Columns("ENT_ILERI_TARIHLI").Visible = False
            PAKET_SERVIS_GW.Columns("POS_PAKET_DURUMU_ID").Visible = False
            PAKET_SERVIS_GW.Columns("LOKASYON_ID").Visible = False

        End If

    End Sub

End Class
End Namespace
