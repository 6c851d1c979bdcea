' Shows the sales and collection rows of one Z period in a DevExpress grid, and from its menus
' prints or designs Z and X summaries, date-range reports and documents for single rows. Raporla
' is the central loader. It reads the rows for the current _zNo, adds a change column, sets up
' sums and currency grouping, and restores a saved layout. ZListesi, ListeleBugun, FinansiSil and
' FISI_EKRANA_AL_Click change state and then call Raporla again. RaporKisa and RaporUzun share one
' flow: confirm through SorMesajciFrm, get a Z number from GetZNoAsync when needed, fetch a
' DataSet and pass it to RaporuYazVeyaGoster. The _zNo field ties these paths together, so after a
' Z is taken, later loads and prints use that number until ListeleBugun or ZListesi replace it.
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports Newtonsoft.Json
Imports Devexpress.cip
Imports System.IO.Compression
Imports DevExpress.XtraEditors.DXErrorProvider
Imports Extensions
Imports Utility

Public Class Rapor

    ''' <summary>
    ''' Z number whose rows the grid shows and whose report is printed. It is 0 by default and after
    ''' ListeleBugun, is set by ZListesi or GetZNoAsync, and a nonzero value makes RaporKisa and
    ''' RaporUzun skip asking for a new Z number.
    ''' </summary>
    Dim _zNo As Integer = 0

    ''' <summary>
    ''' Colors the exit label red while the form is active; Form_Deactivate turns it dark gray
    ''' again.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        CIKIS.ForeColor = Color.Red
    End Sub

    Private Sub Form_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        CIKIS.ForeColor = Color.DarkGray
    End Sub

    Private Sub CIKIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CIKIS.Click
        Close()
    End Sub

    ''' <summary>
    ''' Turns TopMost off on CallerManeger for as long as this form is open; Rapor_FormClosing turns
    ''' it back on, so the two calls must stay paired. Menu texts and the Z/X enabling from Yetki
    ''' are set before the first Raporla, so the grid is filled during loading.
    ''' </summary>
    Private Sub Rapor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallerManeger.GetInstance.TopMost(False)
        Dil.Change(Me)
        DIZAYN.Text = Dil.Cevir("DIZAYN", False)
        GORUNUM_KAYDET.Text = Dil.Cevir(GORUNUM_KAYDET.Name, False)
        Z_URUNSUZ_GRUPSUZ.Enabled = Yetki.Zrapor
        X_URUNSUZ_GRUPSUZ.Enabled = Yetki.Xrapor
        HUCRE_DEGERINI_KOPYALA.Text = Dil.Cevir(HUCRE_DEGERINI_KOPYALA.Name, False)
        FK_FIS_ICERIGI.Text = Dil.Cevir("FIS_ICERIGI", False)
        ' Without report permission the Z and X labels lose their context menus, which removes the
        ' only route to DIZAYN_Click, since that handler reads the owning menu's SourceControl.
        If Not Sabitler.Yetki.Rapor Then
            Z_URUNSUZ_GRUPSUZ.ContextMenuStrip = Nothing
            X_URUNSUZ_GRUPSUZ.ContextMenuStrip = Nothing
        End If
        Raporla()
    End Sub

    ''' <summary>
    ''' Reloads the grid for _zNo. A first query builds extra query text, and when it is empty the
    ''' _BOS variant of POS_Z_RAPORU is used. Then the change per row is computed, sums go on column
    ''' 17 onward, rows are grouped by currency, chosen columns are hidden or resized, and the
    ''' layout saved by GORUNUM_KAYDET is applied again. The Finally block closes the wait message
    ''' and shows the grid on every exit, including exceptions.
    ''' </summary>
    Private Sub Raporla()
        ' Users who may take a Z but not view it return here before the grid is hidden, so the
        ' grid and wait message are left as they are.
        If Yetki.ZraporuAlabilirEkrandaGoremez Then Return
        Try
            ' The grid is hidden and messages are pumped so the hide is painted before the wait
            ' message and the blocking queries.
            RAPOR_GRD.Visible = False
            Application.DoEvents()
            WaitingMessage.BekleyiciMessageOpen(Dil.Cevir("RAPOR_HAZIRLANIYOR", False))
            ' The text from PivotDegerver is passed as EK_SORGU. An empty result switches view to
            ' "_BOS", so POS_Z_RAPORU_BOS is called with only LOKASYON, PC_ID and Z_NO.
            Dim sorgu As String = DblLocal.PivotDegerver("EXEC POS_Z_RAPORU_TAHSILAT_AD @ZNO=" & _zNo & ", @PC_ID = " & PcId)
            Dim view As String
            Dim obj As New Hashtable
            obj.Add("LOKASYON", Lokasyon)
            obj.Add("PC_ID", PcId)
            obj.Add("Z_NO", _zNo)
            If sorgu.ExNotEmpty() Then
                obj.Add("EK_SORGU", sorgu)
                view = ""
            Else
                view = "_BOS"
            End If
            ' The ResultDataTable is disposed at End Using, so all setup that reads ds.Value stays
            ' inside this block; the column tweaks after it work only on the grid's columns.
            Using ds As ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_Z_RAPORU" & view, obj)
                If ds.NotNothing Then
                    ' NAKIT_PARAUSTU is added to every result. It is filled only for rows whose
                    ' DOVIZ_AD_ALACAK_ID equals DovizAdId; other rows keep it empty.
                    ds.Value.Columns.Add("NAKIT_PARAUSTU", GetType(Decimal))
                    ' Becomes True as soon as any row has a different currency id. It then keeps
                    ' the footer and the column summaries off, while the per-group sums below are
                    ' still added.
                    Dim rowType_Dovizsiz As Boolean = False
                    For Each row As DataRow In ds.Value.Rows
                        If Sabitler.Conv.Clng_(row("DOVIZ_AD_ALACAK_ID"), 0) = DovizAdId Then
                            ' The cash column name comes from Cevir("NAKIT"), so the change is
                            ' computed only when that text matches a column. For example, cash 100
                            ' and YEREL_BORC 85 give NAKIT_PARAUSTU 15, and null values count as 0
                            ' through CDec_.
                            If ds.Value.Columns.Contains(Language.GetInstance.Cevir("NAKIT", False).Trim) AndAlso ds.Value.Columns.Contains("YEREL_BORC") AndAlso ds.Value.Columns.Contains("NAKIT_PARAUSTU") Then
                                row("NAKIT_PARAUSTU") = Sabitler.Conv.CDec_(row(Language.GetInstance.Cevir("NAKIT", False).Trim), 0) - Sabitler.Conv.CDec_(row("YEREL_BORC"), 0)
                            End If
                        Else
                            rowType_Dovizsiz = True
                        End If
                    Next
                    RAPOR_GRD.DataSource = Nothing
                    RAPOR_GRD.DataSource = ds.Value
                    ' A result with no columns leaves here; Finally still runs, but the hiding and
                    ' resizing below are skipped.
                    If RAPOR_GW.Columns.Count = 0 Then Exit Sub
                    ' Column 0 is hidden, and sorting by ID fixes the row order whatever the
                    ' column order is.
                    RAPOR_GW.Columns(0).Visible = False
                    RAPOR_GW.Columns("ID").SortOrder = ColumnSortOrder.Ascending
                    Dim liste As New ArrayList
                    ' Columns from index 17 to the end are taken as the amount columns. For
                    ' example, with 22 columns, indexes 17 to 21 get sums. Reordering the result's
                    ' columns changes which ones are summed.
                    For i As Integer = 17 To RAPOR_GW.Columns.Count - 1
                        liste.Add(i)
                    Next
                    ' Clearing first keeps repeated loads from stacking duplicate group summaries.
                    RAPOR_GW.GroupSummary.Clear()
                    For i As Integer = 0 To liste.Count - 1
                        Dim row As Integer = Sabitler.CInt_(liste(i), 0)
                        If Not rowType_Dovizsiz Then
                            RAPOR_GW.Columns(row).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                        End If
                        ' Group sums are added for every listed column even when currencies are
                        ' mixed, because each group below holds a single DOVIZ_AD_ALACAK value.
                        RAPOR_GW.GroupSummary.Add(DevExpress.Data.SummaryItemType.Sum, RAPOR_GW.Columns(row).FieldName, RAPOR_GW.Columns(row), SayiFormatiToplam)
                        If Not rowType_Dovizsiz Then
                            RAPOR_GW.Columns(row).SummaryItem.DisplayFormat = SayiFormatiToplam
                        End If
                    Next
                    If Not rowType_Dovizsiz Then
                        RAPOR_GW.OptionsView.ShowFooter = True
                    End If

                    ' Rows are grouped by currency, and GW_EndGrouping expands the groups once
                    ' grouping finishes.
                    RAPOR_GW.Columns("DOVIZ_AD_ALACAK").GroupIndex = 0
                End If
            End Using

            ' The indexer returns Nothing for an unknown field name and Contains(Nothing) is
            ' False, so each of these guarded lines does nothing when the column is absent.
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("DOVIZ_AD_ALACAK_ID")) Then RAPOR_GW.Columns("DOVIZ_AD_ALACAK_ID").Visible = False
            ' Outside restaurant mode the BOLUM, MASA, SATICI and IKRAM columns are hidden, but
            ' only when rows exist. They are used without the Contains guard, so they must be in
            ' any result that has rows.
            If Not IsRestorant AndAlso RAPOR_GW.RowCount > 0 Then
                RAPOR_GW.Columns("BOLUM").Visible = False
                RAPOR_GW.Columns("MASA").Visible = False
                RAPOR_GW.Columns("SATICI").Visible = False
                RAPOR_GW.Columns("IKRAM").Visible = False
            End If
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("CARI_ID")) Then RAPOR_GW.Columns("CARI_ID").Visible = False
            RAPOR_GW.BestFitColumns()
            ' Dil.Change runs on the grid only when rows exist. ZListesi and ListeleBugun set
            ' DilUygulandi back to False before reloading, so the new columns get the same
            ' treatment.
            If RAPOR_GW.RowCount > 0 Then
                Dil.Change(RAPOR_GRD)
            End If
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("NOTU")) Then RAPOR_GW.Columns("NOTU").Width = 100
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("TARIH")) Then RAPOR_GW.Columns("TARIH").Width = 120
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KAPANIS_TARIHI")) Then RAPOR_GW.Columns("KAPANIS_TARIHI").Width = 120
            ' A layout saved by GORUNUM_KAYDET overrides the widths and visibility set above. The
            ' KASA, LOKASYON, FIS_TIPI and CARI settings come after the restore, so they always
            ' take effect.
            Dim yolGorunum As String = Application.StartupPath & "\RPR_GORUNUN.XML"
            If File.Exists(yolGorunum) Then
                RAPOR_GW.RestoreLayoutFromXml(yolGorunum)
            End If
            If YazarKasaUtil.Marka.NoKasa Then
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KASA_Z")) Then RAPOR_GW.Columns("KASA_Z").Visible = False
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KASA_FIS")) Then RAPOR_GW.Columns("KASA_FIS").Visible = False
            End If

            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("LOKASYON")) Then RAPOR_GW.Columns("LOKASYON").Visible = False
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("FIS_TIPI")) Then RAPOR_GW.Columns("FIS_TIPI").Visible = False
            ' The Count summary on CARI is added to the group summaries built above without
            ' clearing them again.
            If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("CARI")) Then
                RAPOR_GW.Columns("CARI").SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Count
                RAPOR_GW.GroupSummary.Add(DevExpress.Data.SummaryItemType.Count, RAPOR_GW.Columns("CARI").FieldName, RAPOR_GW.Columns("CARI"))
            End If
        Finally
            WaitingMessage.BekleyiciMessageClose()
            RAPOR_GRD.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Keeps every group expanded after each regrouping, whether it is done in code or by the user.
    ''' </summary>
    Private Sub GW_EndGrouping(ByVal sender As Object, ByVal e As System.EventArgs) Handles RAPOR_GW.EndGrouping
        RAPOR_GW.ExpandAllGroups()
    End Sub
    ''' <summary>
    ''' ZUrunlu and ZGruplu both use RaporUzun and differ only in the design identifier. XUrunlu
    ''' uses the same design as ZUrunlu with the X flag, so it takes no new Z number.
    ''' </summary>
    Public Sub ZUrunlu()
        RaporUzun("Z", "25419720", False, False)
    End Sub

    Public Sub ZGruplu()
        RaporUzun("Z", "25437365", False, False)
    End Sub

    ''' <summary>
    ''' The short Z goes through RaporKisa with dizanMi False, so it previews or prints instead of
    ''' opening the designer.
    ''' </summary>
    Private Sub Z_URUNSUZ_GRUPSUZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z_URUNSUZ_GRUPSUZ.Click
        RaporKisa("Z", "25435891", False, False)
    End Sub

    Public Sub XUrunlu()
        RaporUzun("X", "25419720", True, False)
    End Sub

    Private Sub X_URUNSUZ_GRUPSUZ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X_URUNSUZ_GRUPSUZ.Click
        RaporKisa("X", "25435891", True, False)
    End Sub

    ''' <summary>
    ''' Reached from the context menu of either label. The sender's owner strip reports through
    ''' SourceControl which label opened it, and that picks the short Z or X report in design mode.
    ''' The late-bound access throws at run time for a sender without these members.
    ''' </summary>
    Private Sub DIZAYN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DIZAYN.Click
        If sender.owner.SourceControl.name.ToString = Z_URUNSUZ_GRUPSUZ.Name.ToString() Then
            RaporKisa("Z", "25435891", False, True)
        ElseIf sender.owner.SourceControl.name.ToString = X_URUNSUZ_GRUPSUZ.Name.ToString() Then
            RaporKisa("X", "25435891", True, True)
        End If
    End Sub

    ''' <summary>
    ''' A ZNo of 0 from the dialog leaves _zNo and the grid unchanged. Any other value replaces
    ''' _zNo, clears the columns and reloads.
    ''' </summary>
    Public Sub ZListesi()
        Using ZListesiFrm
            ZListesiFrm.ShowDialog()
            Dim secilenZNo As Integer = ZListesiFrm.ZNo
            If secilenZNo <> 0 Then
                _zNo = secilenZNo
                GridBosalt()
                RAPOR_GRD.DilUygulandi = False
                Raporla()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Columns are removed from last to first so each index is still valid. For example, with 3
    ''' columns the indexes removed are 2, 1, 0. This lets Raporla rebuild columns for a result
    ''' whose schema may differ.
    ''' </summary>
    Private Sub GridBosalt()
        RAPOR_GRD.DataSource = Nothing
        For Each i As Integer In Enumerable.Range(0, RAPOR_GW.Columns.Count).Reverse()
            RAPOR_GW.Columns.RemoveAt(i)
        Next
    End Sub
    Private Sub BUGUN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUGUN.Click
        ListeleBugun()
    End Sub

    Private Sub ListeleBugun()
        ' Going back to _zNo 0 means the next Z taken through RaporKisa or RaporUzun asks
        ' GetZNoAsync for a new number.
        If _zNo <> 0 Then _zNo = 0
        GridBosalt()
        RAPOR_GRD.DilUygulandi = False
        Raporla()
    End Sub

    ''' <summary>
    ''' Deletes a finance entry that belongs to no day (GUN_NO 0). The row's POS_SIPARIS_TIPI text
    ''' is compared with the names of type ids 4 and 5 to apply the collection and payment delete
    ''' permissions. The delete runs on the server, is checked there, is then repeated locally, and
    ''' the grid is reloaded. A failure at any step stops quietly without a reload.
    ''' </summary>
    Private Sub FinansiSil(ByVal row As DataRow)
        Dim sinif As String = row("POS_SIPARIS_TIPI").ToString
        ' The type is matched by its name text, so the permission check applies only while the row
        ' text equals the stored AD exactly.
        If sinif = DblLocal.GetString("SELECT AD FROM POS_SIPARIS_TIPI WHERE ID = 4") Then
            If Not Yetki.CariTahsilatiSilebilir Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Exit Sub
            End If
        End If
        If sinif = DblLocal.GetString("SELECT AD FROM POS_SIPARIS_TIPI WHERE ID = 5") Then
            If Not Yetki.CariOdemeSilebilir Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Exit Sub
            End If
        End If
        Dim gunNo As Integer = Sabitler.CInt_(row("GUN_NO"), 0)
        If gunNo = 0 Then
            If Not IsNothing(row) Then
                Using SorMesajciFrm
                    SorMesajciFrm.MesajMetni = "SILME_ONAYI"
                    SorMesajciFrm.ShowDialog()
                    If SorMesajciFrm.DialogResult = Windows.Forms.DialogResult.OK Then
                        ' After confirmation, a row whose ID is not positive is skipped without
                        ' any message.
                        Dim fisId As Long = Sabitler.Clng_(row("ID"), 0)
                        If fisId > 0 Then
                            Dim sorgu As New Hashtable
                            sorgu.Add("FIS", fisId)
                            sorgu.Add("PC_ID", PcId)
                            sorgu.Add("TARIH", CDate(row("TARIH")))
                            sorgu.Add("KULLANICI", Kullanici)
                            ' Each step needs the previous one: server delete, server check
                            ' returning 0, local delete, then removal of the local collection row
                            ' by ID. The same Hashtable feeds the first three calls.
                            If DblServer.SaveRow("POS_FINANS_SIL", sorgu) Then
                                If DblServer.GetLong("POS_FINANS_SILKONTROL", sorgu) = 0 Then
                                    If DblLocal.SaveRow("POS_FINANS_SIL_LOCAL", sorgu) Then
                                        Dim sorgu2 As New Hashtable
                                        sorgu2.Add("ID", fisId)
                                        ' This result is not checked; Raporla runs once the local
                                        ' delete has succeeded.
                                        DblLocal.SaveRow("POS_FINASN_TAHSILAT_SIL", sorgu2)
                                        Raporla()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' One menu item with two actions chosen by GUN_NO. A nonzero value shows the old receipt
    ''' through FisYazEski and reloads; a zero value deletes the finance row through FinansiSil.
    ''' GW_FocusedRowChanged sets the item's text to match.
    ''' </summary>
    Private Sub FISI_EKRANA_AL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FK_FIS_ICERIGI.Click
        Dim row As System.Data.DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
        If Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO"), 0) <> 0 Then
            Dim fisId As Long = Sabitler.Clng_(row("ID"), 0)
            If fisId > 0 Then
                ' A negative FIS_TUTAR passes True as the second argument, and zero or more passes
                ' False. For example, -40 takes the True branch and 0 takes False; the other
                ' arguments are the same.
                If Sabitler.CDec_(row("FIS_TUTAR"), 0) >= 0 Then
                    PrintFastReport.FisYazEski(Sabitler.Clng_(row("ID"), 0), False, Sabitler.CDec_(row("FIS_TUTAR"), 0), CDate(row("KAPANIS_TARIHI")), Sabitler.Clng_(row("LOKASYON"), 0), Sabitler.Clng_(row("CARI_ID"), 0), _zNo, True)
                Else
                    PrintFastReport.FisYazEski(Sabitler.Clng_(row("ID"), 0), True, Sabitler.CDec_(row("FIS_TUTAR"), 0), CDate(row("KAPANIS_TARIHI")), Sabitler.Clng_(row("LOKASYON"), 0), Sabitler.Clng_(row("CARI_ID"), 0), _zNo, True)
                End If
                Raporla()
                Exit Sub
            End If
        ElseIf Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO"), 0) = 0 Then
            FinansiSil(row)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the menu item in step with FISI_EKRANA_AL_Click. For GUN_NO 0 rows the text becomes
    ''' the row type plus the SIL text, and the item is enabled only with EskiFisiEkranaAlma.
    ''' Otherwise it is always enabled with the FIS_ICERIGI text.
    ''' </summary>
    Private Sub GW_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles RAPOR_GW.FocusedRowChanged
        Dim row As System.Data.DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
        If Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO"), 0) = 0 Then
            If Yetki.EskiFisiEkranaAlma Then
                FK_FIS_ICERIGI.Enabled = True
            Else
                FK_FIS_ICERIGI.Enabled = False
            End If

            FK_FIS_ICERIGI.Text = row("POS_SIPARIS_TIPI").ToString & " ".ToString & Dil.Cevir("SIL", False)
        Else
            FK_FIS_ICERIGI.Enabled = True
            FK_FIS_ICERIGI.Text = Dil.Cevir("FIS_ICERIGI", False)
        End If
    End Sub

    ''' <summary>
    ''' Of the row printers only this one reloads afterwards, and it uses ListeleBugun, which resets
    ''' _zNo to 0 instead of keeping the chosen Z.
    ''' </summary>
    Public Sub FaturaYaz(ByVal row As DataRow)
        If Not IsNothing(row) Then
            Yaz.GetInstance.Fatura(Sabitler.Clng_(row("ID"), 0), Sabitler.Clng_(row("CARI_ID"), 0), False)
            ListeleBugun()
        End If
    End Sub
    Public Sub GiderPusulasiYaz(ByVal row As DataRow)
        If Not IsNothing(row) Then
            Yaz.GetInstance.GiderPusulasi(Sabitler.Clng_(row("ID"), 0), Sabitler.Clng_(row("CARI_ID"), 0), False)
        End If
    End Sub
    Public Sub FisYaz(ByVal row As DataRow)
        If Not IsNothing(row) Then
            Dim fisId As Long = Sabitler.Clng_(row("ID"), 0)
            Dim cariId As Long = Sabitler.Clng_(row("CARI_ID"), 0)
            PrintFastReport.FisYaz(fisId, False, cariId, False, 0L)
        End If
    End Sub

    ''' <summary>
    ''' Escape goes through CIKIS.PerformClick, so it closes the form by the same path as the exit
    ''' label.
    ''' </summary>
    Private Sub Rapor_ZZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CIKIS.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Sends a report DataSet to BelgeDizayn: the designer when idDizan is True, otherwise preview
    ''' or print depending on PosFaturaMakbuzOnizle, with a confirmation message only after
    ''' printing. ZraporuAlabilirYazdiramaz blocks all three, including design. emailIzinZNo carries
    ''' the label the callers build, for example "Z No : 12".
    ''' </summary>
    Private Sub RaporuYazVeyaGoster(ds As DataSet, ByVal raporTuru As String, ByVal idDizan As Boolean, ByVal bd As BelgeDizayn, ByVal dizaynId As String, ByVal emailIzinZNo As String)
        If Yetki.ZraporuAlabilirYazdiramaz Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "RAPOR_YAZDIRAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        If idDizan Then
            bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, dizaynId, ds, raporTuru, emailIzinZNo)
        Else
            If PosFaturaMakbuzOnizle Then
                bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, dizaynId, ds, raporTuru, emailIzinZNo)
            Else
                bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, dizaynId, ds, raporTuru, emailIzinZNo)
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when ZRaporuAlindigindaBosaltilacakKartTuru is positive; the card type is put
    ''' directly into the EXEC text.
    ''' </summary>
    Private Sub KartNolariKapat()
        If ZRaporuAlindigindaBosaltilacakKartTuru > 0 Then
            DblLocal.SaveRow("EXEC POS_KARTNO_BOSALT @KART_TURU=" & ZRaporuAlindigindaBosaltilacakKartTuru, True)
        End If
    End Sub

    ''' <summary>
    ''' Runs synchronously. It returns 0 when SendToSec fails, and callers treat 0 as a failed Z.
    ''' Otherwise it clears card numbers first and then asks POS_Z_RAPORU_AL for the new number, so
    ''' the clearing has already happened even if that call returns 0.
    ''' </summary>
    Private Function GetZNoAsync() As Integer
        If Not SendToSec() Then
            Return 0
        End If
        KartNolariKapat()
        Dim sorgu As New Hashtable
        sorgu.Add("PC_ID", PcId)
        sorgu.Add("OTOMATIK_Z_GUNU", DateTime.Now)
        sorgu.Add("LOKASYON", Lokasyon)
        sorgu.Add("KULLANICI", KullaniciAd)
        Return DblLocal.GetInt("POS_Z_RAPORU_AL", sorgu)
    End Function

    ''' <summary>
    ''' Turns TopMost back on after Rapor_Load turned it off, and detaches the grid's data source.
    ''' </summary>
    Private Sub Rapor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CallerManeger.GetInstance.TopMost(True)
        RAPOR_GRD.DataSource = Nothing
    End Sub

    Public Sub KuponYaz(row As DataRow, Optional ByVal isDizayn As Boolean = False)
        If Not IsNothing(row) Then
            Dim fisId As Long = Sabitler.Clng_(row("ID"), 0)
            PrintFastReport.Kupon(fisId, isDizayn)
        End If
    End Sub

    ''' <summary>
    ''' Copies the focused cell's display text. Any exception from reading the cell or setting the
    ''' clipboard is swallowed, so nothing is copied and no message is shown.
    ''' </summary>
    Public Sub HucreDegeriniKopyala()
        Try
            Clipboard.SetText(RAPOR_GW.GetRowCellDisplayText(RAPOR_GW.FocusedRowHandle, RAPOR_GW.FocusedColumn))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gets a receipt number for the row before tax-free processing. The AnaFrm timer is restarted
    ''' at a 1 ms interval while this runs, and Finally sets it back to 10000 and enabled on every
    ''' exit path.
    ''' </summary>
    Public Sub TaxFreeYaz(row As DataRow)
        Try
            If Not IsNothing(row) Then
                AnaFrm.TimmerGonger.Enabled = False
                AnaFrm.TimmerGonger.Interval = 1
                AnaFrm.TimmerGonger.Enabled = True
                Dim fisId As Long = Sabitler.Clng_(row("ID"), 0)
                Dim sorgu2 As New Hashtable()
                sorgu2.Add("FIS_TURU", 35)
                sorgu2.Add("ISLEM_TARIHI", CDate(row("KAPANIS_TARIHI")))
                sorgu2.Add("POS_GECICI", Sabitler.Clng_(row("ID"), 0))
                sorgu2.Add("PC_ID", PcId)
                sorgu2.Add("LOKASYON", Sabitler.Clng_(row("LOKASYON"), 0))
                sorgu2.Add("CARI", Sabitler.Clng_(row("CARI_ID"), 0))
                ' Up to 10 retries follow a first failed query. Each pass with a server connection
                ' asks POS_FIS_NO_VER, sends the receipt with TekGonder if the number is still 0,
                ' and asks again; without a connection it only shows a message. After ten passes
                ' that all give 0, fisNo stays 0 and nothing runs.
                Dim fisNo As Long = DblServer.GetLong("POS_FIS_NO_VER", sorgu2)
                Dim kac As Integer
                Do While fisNo = 0
                    If DblServer.HasConnectDatabase Then
                        fisNo = DblServer.GetLong("POS_FIS_NO_VER", sorgu2)
                        If fisNo = 0 Then FisiKapat.GetInstance.TekGonder(fisId)
                        Application.DoEvents()
                        fisNo = DblServer.GetLong("POS_FIS_NO_VER", sorgu2)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                    kac = kac + 1
                    If kac >= 10 Then Exit Do
                Loop
                AnaFrm.TimmerGonger.Interval = 10000
                If fisNo > 0 Then
                    ' TaxfreeCalistir runs only when the FIS_TAXFREMI check for the receipt
                    ' returns True.
                    If DblServer.Has("FIS_TAXFREMI @FIS=" & fisNo).Value Then
                        TaxFree.GetInstance.TaxfreeCalistir(fisNo)
                    End If
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        Finally
            AnaFrm.TimmerGonger.Interval = 10000
            AnaFrm.TimmerGonger.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Calls TaxfreeCalistir with receipt number 0 instead of a row's receipt.
    ''' </summary>
    Public Sub TaxFreeBul()
        TaxFree.GetInstance.TaxfreeCalistir(0L)
    End Sub

    ''' <summary>
    ''' When e-receipt or e-invoice sending is on, a click on the BELGE_NUMARASI cell, or with no
    ''' focused column, replaces a number that is not 16 characters long with the MESSAGE stored in
    ''' POS_GECICI_EGONDER for that row. It writes only to the bound DataRow.
    ''' </summary>
    Private Sub RAPOR_GRD_Click(sender As Object, e As EventArgs) Handles RAPOR_GRD.Click
        If FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.EFatura Then
            If IsNothing(RAPOR_GW.FocusedColumn) OrElse RAPOR_GW.FocusedColumn.FieldName = "BELGE_NUMARASI" Then
                Dim row As DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
                If Not IsNothing(row) Then
                    If row("BELGE_NUMARASI").ToString.Length <> 16 Then
                        row("BELGE_NUMARASI") = DblLocal.GetString("SELECT MESSAGE  FROM POS_GECICI_EGONDER WHERE POS_GECICI = " & Sabitler.Clng_(row("ID"), 0).ToString)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Date-range Z report chosen through RaporTarihSecici; RaporTuru 0 selects the short variant,
    ''' and any other value the long one.
    ''' </summary>
    Public Sub ZTarihAralikli()
        ZRaporuTarihAralikli(False)
    End Sub
    Public Sub ZRaporuTarihAralikli(ByVal isDesing As Boolean)
        Using rp As New RaporTarihSecici
            rp.ShowDialog()
            If rp.DialogResult = Windows.Forms.DialogResult.OK Then
                Z_aralikliYaz(rp.RaporTuru, isDesing, Sabitler.Conv.CDate_(rp.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(rp.bitisTarihi.EditValue))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Reads by date range and PC only, without _zNo, so no Z number is requested and no
    ''' confirmation is asked. The output follows the same design, preview or print switch as
    ''' RaporuYazVeyaGoster, and errors are shown as messages.
    ''' </summary>
    Private Sub Z_aralikliYaz(ByVal raporUzun As Integer, ByVal isDesing As Boolean, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date)
        Try
            Dim ds As DataSet
            Dim dizaynId As String
            If raporUzun = 0 Then
                ds = DblLocal.GetDataset("POS_Z_YAZ_KISA_TARIH_ARALIKLI", New Hashtable() From {{"BASTARIH", baslangicTarihi}, {"BITTARIH", bitisTarihi}, {"PC_ID", PcId}}, "RaporVerisi")
                dizaynId = "25436207" 'POS_Z_YAZ_KISA_TARIH_ARALIKLI
            Else
                ds = DblLocal.GetDataset("POS_Z_YAZ_TARIH_ARALIKLI", New Hashtable() From {{"BASTARIH", baslangicTarihi}, {"BITTARIH", bitisTarihi}, {"PC_ID", PcId}}, "RaporVerisi")
                dizaynId = "25436205" 'POS_Z_YAZ_TARIH_ARALIKLI
            End If

            If isDesing Then
                BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, dizaynId, ds, "", "")
            Else
                If PosFaturaMakbuzOnizle Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, dizaynId, ds, "", "")
                Else
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, dizaynId, ds, "", "")
                    Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same date dialog and short/long switch as ZTarihAralikli, applied to the personnel sales
    ''' procedures and designs.
    ''' </summary>
    Public Sub PersonelSatis()
        PersonelSatis(False)
    End Sub
    Public Sub PersonelSatis(ByVal isDesing As Boolean)
        Using rp As New RaporTarihSecici
            rp.ShowDialog()
            If rp.DialogResult = Windows.Forms.DialogResult.OK Then
                PersonelSatisYaz(rp.RaporTuru, isDesing, Sabitler.Conv.CDate_(rp.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(rp.bitisTarihi.EditValue))
            End If
        End Using
    End Sub
    Private Sub PersonelSatisYaz(ByVal raporUzun As Integer, ByVal isDesing As Boolean, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date)
        Try
            Dim ds As DataSet
            Dim dizaynId As String
            If raporUzun = 0 Then
                ds = DblLocal.GetDataset("RAP_POS_PERSONEL_SATIS_OZET ", New Hashtable() From {{"BASTARIH", baslangicTarihi}, {"BITTARIH", bitisTarihi}, {"PC_ID", PcId}}, "RaporVerisi")
                dizaynId = "27519041" 'Personel satis 
            Else
                ds = DblLocal.GetDataset("RAP_POS_PERSONEL_SATIS", New Hashtable() From {{"BASTARIH", baslangicTarihi}, {"BITTARIH", bitisTarihi}, {"PC_ID", PcId}}, "RaporVerisi")
                dizaynId = "27519023"    'Personel satis Uzun
            End If

            If isDesing Then
                BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, dizaynId, ds, "", "")
            Else
                If PosFaturaMakbuzOnizle Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, dizaynId, ds, "", "")
                Else
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, dizaynId, ds, "", "")
                    Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens RaporEkMenu with the focused row and acts on the Name of the label the user activated.
    ''' Row-based actions use frm.SelectedRow, not the grid's current focus, and any exception is
    ''' shown as an error message.
    ''' </summary>
    Private Sub Menux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menux.Click
        Try
            Using frm As New RaporEkMenu(RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle))
                frm.ShowDialog()
                Select Case frm.activeLAbel.Name
                    Case frm.Z_LISTESI.Name
                        Me.ZListesi()
                    Case frm.Z_URUNLU.Name
                        Me.ZUrunlu()
                    Case frm.Z_GRUPLU.Name
                        Me.ZGruplu()
                    Case frm.Z_TARIH_ARALIKLI.Name
                        Me.ZTarihAralikli()
                    Case frm.PERSONEL_SATIS.Name
                        Me.PersonelSatis()
                    Case frm.X_URUNLU.Name
                        Me.XUrunlu()
                    Case frm.FATURA_YAZ.Name
                        Me.FaturaYaz(frm.SelectedRow)
                    Case frm.GIDER_PUSULASI_YAZ.Name
                        Me.GiderPusulasiYaz(frm.SelectedRow)
                    Case frm.FIS_YAZ.Name
                        Me.FisYaz(frm.SelectedRow)
                    Case frm.KUPON_YAZ.Name
                        Me.KuponYaz(frm.SelectedRow, False)
                    Case frm.TaxFreeYaz.Name
                        Me.TaxFreeYaz(frm.SelectedRow)
                    Case frm.TaxFreeBul.Name
                        Me.TaxFreeBul()
                    Case frm.PAKETCI_DURUM_RAPORU.Name
                        Me.PaketciDurumRaporu(False)
                End Select
            End Using
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' UzunKisaSecimi is set to False before the dialog opens, and only the two dates are read
    ''' back.
    ''' </summary>
    Public Sub PaketciDurumRaporu(ByVal isDesing As Boolean)
        Using rp As New RaporTarihSecici
            rp.UzunKisaSecimi = False
            rp.ShowDialog()
            If rp.DialogResult = Windows.Forms.DialogResult.OK Then
                PaketciDurumYaz(isDesing, Sabitler.Conv.CDate_(rp.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(rp.bitisTarihi.EditValue))
            End If
        End Using
    End Sub
    Private Sub PaketciDurumYaz(ByVal isDesing As Boolean, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date)
        Try
            Dim ds As DataSet
            Dim dizaynId As String = "28574561"
            ' Filtered by Lokasyon, not by PC_ID as in the other date-range reports.
            ds = DblLocal.GetDataset("RAP_PAKET_DURUM_POS", New Hashtable() From {{"BASTARIH", baslangicTarihi}, {"BITTARIH", bitisTarihi}, {"Lokasyon", Sabitler.Lokasyon}}, "RaporVerisi")
            If isDesing Then
                BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, dizaynId, ds, "", "")
            Else
                If PosFaturaMakbuzOnizle Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, dizaynId, ds, "", "")
                Else
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, dizaynId, ds, "", "")
                    Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End Try
    End Sub
    Private Sub HUCRE_DEGERINI_KOPYALA_Click(sender As Object, e As EventArgs) Handles HUCRE_DEGERINI_KOPYALA.Click
        HucreDegeriniKopyala()
    End Sub

    ''' <summary>
    ''' Saves the grid layout to the same file that Raporla restores after every load.
    ''' </summary>
    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        RAPOR_GW.SaveLayoutToXml(Application.StartupPath & "\RPR_GORUNUN.XML")
    End Sub

#Region "ZOR RAPOR_KISA"

    ''' <summary>
    ''' Short X or Z report. It goes on only if a closed POS_GECICI row exists for _zNo, the PC and
    ''' the location; otherwise it returns without a message. For Z, open documents block it unless
    ''' AcikBelgeVarkenZRaporuAlinirMi is set. After confirmation, a Z with _zNo 0 gets a new number
    ''' from GetZNoAsync, while X uses _zNo as it is.
    ''' </summary>
    Async Sub RaporKisa(rapor As String, dizaynId As String, Optional raporTuruXmi As Boolean = False, Optional dizanMi As Boolean = False)
        If DblLocal.HasResult("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI = 1 AND Z_NO=" & _zNo & " AND PC_ID =" & PcId & " AND LOKASYON =" & Lokasyon).Value Then
            Using frm = SorMesajciFrm

                Dim baslik As String
                ' Mid(rapor, 1, 1) takes the first character. "Z" selects the Z title and checks,
                ' and any other value is treated as X.
                If Mid(rapor, 1, 1) = "Z" Then
                    baslik = "Z"
                    If Yetki.AcikBelgeVarkenZRaporuAlinirMi Then
                        'Acik belge olsada z alabilir
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    Else
                        ' An open-document count above 0 stops the Z with an error before the
                        ' confirmation dialog.
                        Dim acikBelgeSayisi As Long = DblLocal.GetLong("POS_ACIK_BELGE_VARMI", New Hashtable() From {{"LOKASYON", Lokasyon}, {"PC_ID", PcId}})
                        If acikBelgeSayisi > 0 Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ACIK_BELGELER_VAR_Z_RAPORU_ALAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Exit Sub
                        Else
                            SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                        End If
                    End If
                Else
                    baslik = "X"
                    SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
                End If
                If SorMesajciFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' X never requests a number, so an X taken with _zNo 0 reads POS_Z_YAZ_KISA
                    ' with Z_NO 0.
                    If Not raporTuruXmi Then
                        If _zNo = 0 Then
                            _zNo = GetZNoAsync()
                        End If
                        ' Catches GetZNoAsync returning 0, whether SendToSec failed or no number
                        ' was given.
                        If _zNo = 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Z_RAPORU_ALINAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Exit Sub
                        End If
                    End If
                    ' A null DataSet is reported as a connection problem and ends the report.
                    Dim ds As DataSet = DblLocal.GetDataset("POS_Z_YAZ_KISA", New Hashtable() From {{"LOKASYON", Lokasyon}, {"Z_NO", _zNo}, {"PC_ID", PcId}}, "RaporVerisi")
                    If IsNothing(ds) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Exit Sub
                    End If
                    If Not IsNothing(ds) Then
                        Dim rapor_numarasi As String
                        ' The label passed on is "Z No : " plus the number for Z, for example _zNo
                        ' 57 gives "Z No : 57", and "X " for X.
                        If baslik = "Z" Then
                            rapor_numarasi = "Z No : " & _zNo
                        Else
                            rapor_numarasi = "X "
                        End If
                        RaporuYazVeyaGoster(ds, baslik, dizanMi, BelgeDizayn.GetInstance, dizaynId, rapor_numarasi)
                    End If
                End If
            End Using

        End If
    End Sub

#End Region

#Region "ZOR RAPOR_UZUN"

    ''' <summary>
    ''' Long version of RaporKisa that reads POS_Z_YAZ. Checks, confirmation and Z-number handling
    ''' are the same, and the Z branch is chosen with rapor.StartsWith("Z"). Callers in this class
    ''' ignore the returned Task.
    ''' </summary>
    Public Async Function RaporUzun(rapor As String, dizaynId As String, Optional raporTuruXmi As Boolean = False, Optional dizanMi As Boolean = False) As Task
        ' Same closed-receipt requirement as RaporKisa: with no closed POS_GECICI row for _zNo,
        ' the PC and the location, nothing happens.
        If DblLocal.HasResult("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI=1 AND Z_NO=" & _zNo & " AND PC_ID =" & PcId & " AND LOKASYON =" & Lokasyon).Value Then
            Using frm = SorMesajciFrm
                Dim baslik As String
                If rapor.StartsWith("Z") Then
                    If Yetki.AcikBelgeVarkenZRaporuAlinirMi Then
                        'Acik belge olsada z alabilir
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    Else
                        Dim acikBelgeSayisi As Long = DblLocal.GetLong("POS_ACIK_BELGE_VARMI", New Hashtable() From {{"LOKASYON", Lokasyon}, {"PC_ID", PcId}})
                        If acikBelgeSayisi > 0 Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ACIK_BELGELER_VAR_Z_RAPORU_ALAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Exit Function
                        Else
                            SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                        End If
                    End If
                    baslik = "Z"
                Else
                    baslik = "X"
                    SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
                End If
                If SorMesajciFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not raporTuruXmi Then
                        If _zNo = 0 Then
                            ' Once set here, _zNo keeps the new number while the grid is not
                            ' reloaded, so later reports and loads use it until ListeleBugun or
                            ' ZListesi change it.
                            _zNo = GetZNoAsync()
                        End If
                        If _zNo = 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Z_RAPORU_ALINAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Exit Function
                        End If
                    End If

                    Dim ds As DataSet = DblLocal.GetDataset("POS_Z_YAZ", New Hashtable() From {{"LOKASYON", Lokasyon}, {"Z_NO", _zNo}, {"PC_ID", PcId}}, "RaporVerisi")
                    If IsNothing(ds) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Exit Function
                    End If
                    If Not IsNothing(ds) Then
                        Dim rapor_numarasi As String
                        If baslik = "Z" Then
                            rapor_numarasi = "Z No : " & _zNo
                        Else
                            rapor_numarasi = "X "
                        End If
                        RaporuYazVeyaGoster(ds, baslik, dizanMi, BelgeDizayn.GetInstance, dizaynId, rapor_numarasi)
                    End If
                End If
            End Using
        End If
    End Function

#End Region

End Class
