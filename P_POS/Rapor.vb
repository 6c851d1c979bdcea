Imports System.IO
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base

Imports Utility

''' <summary>
''' Shows receipts and payments for the open day or for a chosen closing in the grid, and takes
''' short or long X and Z reports. The field _zNo ties everything together. It is 0 for the open
''' day; ZListesi sets it to a chosen closing and a confirmed Z sets it to a newly issued number.
''' Raporla loads the grid for it and the report and reprint methods read it. Raporla fills the grid
''' with translated columns, group and footer totals, and the saved layout. RaporKisa and RaporUzun
''' share a flow: check there are documents, confirm, get a Z number when needed, load the data set,
''' then print, preview or design through RaporuYazVeyaGoster. The Menux button opens RaporEkMenu
''' and calls the method matching the label chosen there.
''' </summary>
Partial Public Class Rapor
    ''' <summary>
    ''' Current closing number: 0 means the open day; any other value means a specific closing
    ''' chosen in ZListesi or created by a Z report.
    ''' </summary>
    Private _zNo As Integer = 0
        ''' <summary>
        ''' The close button's colour marks the window as active (red) or inactive (dark gray).
        ''' </summary>
        Private Sub Form_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            CIKIS.ForeColor = Color.Red
        End Sub
    Private Sub Form_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
                CIKIS.ForeColor = Color.DarkGray
    End Sub
        Private Sub CIKIS_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
            Close()
    End Sub


    Private Sub Rapor_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Turns off topmost on the caller; Rapor_FormClosing turns it back on, so the two must
            ' stay paired.
            CallerManeger.GetInstance.TopMost(False)
            Sabitler.Dil.Change(Me)
            DIZAYN.Text = Sabitler.Dil.Cevir("DIZAYN")
            GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir(GORUNUM_KAYDET.Name)
            ' The X and Z labels work as buttons, so permissions enable or disable them here,
            ' before the first report load.
            Z_URUNSUZ_GRUPSUZ.Enabled = Sabitler.Yetki.Zrapor
            X_URUNSUZ_GRUPSUZ.Enabled = Sabitler.Yetki.Xrapor
            HUCRE_DEGERINI_KOPYALA.Text = Sabitler.Dil.Cevir(HUCRE_DEGERINI_KOPYALA.Name)
            FK_FIS_ICERIGI.Text = Sabitler.Dil.Cevir("FIS_ICERIGI")
            ' Without report permission, the design menu is taken off both labels, so their
            ' designer path in DIZAYN_Click cannot be reached.
            If Not Sabitler.Yetki.Rapor Then
                Z_URUNSUZ_GRUPSUZ.ContextMenuStrip = Nothing
                X_URUNSUZ_GRUPSUZ.ContextMenuStrip = Nothing
            End If
            Raporla()
    End Sub
        Private Sub Raporla()
            ' Users who may take a Z report but not view it on screen leave with an empty grid;
            ' the X and Z labels still work for them.
            If Sabitler.Yetki.ZraporuAlabilirEkrandaGoremez Then
                Exit Sub
            End If
            Try
                ' The grid is hidden and the UI pumped so the waiting message shows at once; the
                ' Finally block always shows the grid again and closes the message, even on the
                ' early Exit Sub below.
                RAPOR_GRD.Visible = False
                Application.DoEvents()
                WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("RAPOR_HAZIRLANIYOR"))

                ' Asks the local database for a pivot column list of payment types for this
                ' closing and PC; the result is passed on as EK_SORGU.
                Dim ekSorgu As String = Sabitler.DblLocal.PivotDegerver("EXEC POS_Z_RAPORU_TAHSILAT_AD @ZNO=" & _zNo & ", @PC_ID = " & Sabitler.PcId)

                Dim parametler = New Hashtable From {
                    {"LOKASYON", Sabitler.Lokasyon},
                    {"PC_ID", Sabitler.PcId},
                    {"Z_NO", _zNo}}
                Dim params = parametler
                Dim prosedurEki As String
                ' A non-empty pivot list selects POS_Z_RAPORU with EK_SORGU; an empty one selects
                ' POS_Z_RAPORU_BOS with only LOKASYON, PC_ID and Z_NO.
                If ekSorgu.ExNotEmpty Then
                    params.Add("EK_SORGU", ekSorgu)
                    prosedurEki = ""
                Else
                    prosedurEki = "_BOS"
                End If

                Using dt = Sabitler.DblLocal.GetDataTable("POS_Z_RAPORU" & prosedurEki, params)
                    If dt.NotNothing Then
                        ' Computed column filled only for rows in the DovizAdId currency.
                        dt.Value.Columns.Add("NAKIT_PARAUSTU", GetType(Decimal))
                        Dim dovizAd As Boolean = False
                        For Each drow As DataRow In dt.Value.Rows


                            ' For rows in DovizAdId, change is the translated cash column minus
                            ' YEREL_BORC. For example, cash 100 and YEREL_BORC 85 give
                            ' NAKIT_PARAUSTU 15. A single row in any other currency sets dovizAd,
                            ' which later turns off footer sums.
                            If Sabitler.Conv.Clng_(drow("DOVIZ_AD_ALACAK_ID")) = Sabitler.DovizAdId Then
                                If dt.Value.Columns.Contains(Language.GetInstance.Cevir("NAKIT").Trim) AndAlso dt.Value.Columns.Contains("YEREL_BORC") AndAlso dt.Value.Columns.Contains("NAKIT_PARAUSTU") Then
                                    ' The translated cash column name is trimmed before lookup,
                                    ' and the assignment happens only when that column and
                                    ' YEREL_BORC both exist in the result.
                                    drow("NAKIT_PARAUSTU") = Sabitler.Conv.CDec_(drow(Language.GetInstance.Cevir("NAKIT").Trim)) - Sabitler.Conv.CDec_(drow("YEREL_BORC"))
                                End If
                            Else
                                dovizAd = True
                            End If
                        Next

                        ' Setting the source to Nothing first makes the view rebind; with columns
                        ' cleared by GridBosalt, it builds them again from the new table.
                        RAPOR_GRD.DataSource = Nothing
                        RAPOR_GRD.DataSource = dt.Value
                        ' An empty column set stops here; the Finally block still restores the
                        ' grid and closes the waiting message.
                        If RAPOR_GW.Columns.Count = 0 Then
                            Exit Sub
                        End If
                        ' The first column is hidden and ID gives the default ascending order of
                        ' receipts.
                        RAPOR_GW.Columns(0).Visible = False
                        RAPOR_GW.Columns("ID").SortOrder = ColumnSortOrder.Ascending
                        Dim arrColumnSayisi As New ArrayList
                        ' Columns from index 17 to the last one get sum totals. For example, a
                        ' view with 20 columns totals indexes 17, 18 and 19. This relies on the
                        ' stored procedure's column order.
                        Dim toplamlar As Integer = 17
                        For i = toplamlar To RAPOR_GW.Columns.Count - 1
                            arrColumnSayisi.Add(i)
                        Next
                        '-Grup Toplamlarini Silme
                        RAPOR_GW.GroupSummary.Clear()
                        For di = 0 To arrColumnSayisi.Count - 1
                            Dim kolonIndex = Sabitler.CInt_(arrColumnSayisi(di))
                            ' Group sums are added in every case, but footer sums only when every
                            ' row is in the DovizAdId currency.
                            If Not dovizAd Then RAPOR_GW.Columns(kolonIndex).SummaryItem.SummaryType = SummaryItemType.Sum
                            RAPOR_GW.GroupSummary.Add(SummaryItemType.Sum, RAPOR_GW.Columns(kolonIndex).FieldName, RAPOR_GW.Columns(kolonIndex), Sabitler.SayiFormatiToplam)

                            If Not dovizAd Then RAPOR_GW.Columns(kolonIndex).SummaryItem.DisplayFormat = Sabitler.SayiFormatiToplam
                        Next

                        If Not dovizAd Then RAPOR_GW.OptionsView.ShowFooter = True


                        ' Grouping by DOVIZ_AD_ALACAK makes each group sum a per-currency total,
                        ' and it raises EndGrouping, which expands all groups.
                        RAPOR_GW.Columns("DOVIZ_AD_ALACAK").GroupIndex = 0

                    End If
                End Using

                ' Columns("name") gives Nothing for a missing column, so this pattern hides
                ' columns only when the result set has them.
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("DOVIZ_AD_ALACAK_ID")) Then

                    RAPOR_GW.Columns("DOVIZ_AD_ALACAK_ID").Visible = False
                End If
                ' Outside restaurant mode, the table, section, seller and treat columns are
                ' hidden. The RowCount check means this only happens when rows exist.
                If Not Sabitler.IsRestorant Then
                    If RAPOR_GW.RowCount > 0 Then
                        RAPOR_GW.Columns("BOLUM").Visible = False
                        RAPOR_GW.Columns("MASA").Visible = False
                        RAPOR_GW.Columns("SATICI").Visible = False
                        RAPOR_GW.Columns("IKRAM").Visible = False
                    End If
                End If

                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("CARI_ID")) Then RAPOR_GW.Columns("CARI_ID").Visible = False
                RAPOR_GW.BestFitColumns()
                ' Column captions are translated only when there is data to show.
                If RAPOR_GW.RowCount > 0 Then Sabitler.Dil.Change(RAPOR_GRD)

                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("NOTU")) Then RAPOR_GW.Columns("NOTU").Width = 100

                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("TARIH")) Then RAPOR_GW.Columns("TARIH").Width = 120
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KAPANIS_TARIHI")) Then RAPOR_GW.Columns("KAPANIS_TARIHI").Width = 120


                ' The saved layout is restored after the widths above, so a user layout wins over
                ' them. Columns hidden after this point stay hidden whatever the layout says.
                If File.Exists(Application.StartupPath & "\RPR_GORUNUN.XML") Then RAPOR_GW.RestoreLayoutFromXml(Application.StartupPath & "\RPR_GORUNUN.XML")

                ' Register Z and receipt number columns are hidden when the register brand is
                ' NoKasa.
                If YazarKasaUtil.Marka.NoKasa Then
                    If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KASA_Z")) Then RAPOR_GW.Columns("KASA_Z").Visible = False
                    If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("KASA_FIS")) Then RAPOR_GW.Columns("KASA_FIS").Visible = False
                End If

                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("LOKASYON")) Then RAPOR_GW.Columns("LOKASYON").Visible = False
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("FIS_TIPI")) Then RAPOR_GW.Columns("FIS_TIPI").Visible = False
                If RAPOR_GW.Columns.Contains(RAPOR_GW.Columns("CARI")) Then
                    ' CARI gets a row count instead of a sum, both in the footer and per group.
                    RAPOR_GW.Columns("CARI").SummaryItem.SummaryType = SummaryItemType.Count
                    RAPOR_GW.GroupSummary.Add(SummaryItemType.Count, RAPOR_GW.Columns("CARI").FieldName, RAPOR_GW.Columns("CARI"))
                End If
            Finally
                WaitingMessage.BekleyiciMessageClose()
                RAPOR_GRD.Visible = True
            End Try

        End Sub

        ''' <summary>
        ''' Runs after each grouping change, so newly formed groups are always shown expanded.
        ''' </summary>
        Private Sub GW_EndGrouping(sender As Object, e As EventArgs) Handles RAPOR_GW.EndGrouping
            RAPOR_GW.ExpandAllGroups()
        End Sub
        ''' <summary>
        ''' Long Z report with products; like ZGruplu, it differs only in the design id passed to
        ''' RaporUzun.
        ''' </summary>
        Sub ZUrunlu()
            RaporUzun("Z", "25419720")
        End Sub

        Sub ZGruplu()
            RaporUzun("Z", "25437365")
        End Sub


        ''' <summary>
        ''' Short Z report; raporTuruXmi stays False, so a Z number is issued if _zNo is 0.
        ''' </summary>
        Private Sub Z_URUNSUZ_GRUPSUZ_Click(sender As Object, e As EventArgs) Handles Z_URUNSUZ_GRUPSUZ.Click
            RaporKisa("Z", "25435891")
        End Sub

        ''' <summary>
        ''' Long X report: raporTuruXmi True leaves _zNo as it is, so the report covers the current
        ''' closing without closing the day.
        ''' </summary>
        Sub XUrunlu()
            RaporUzun("X", "25419720", True)
        End Sub

        Private Sub X_URUNSUZ_GRUPSUZ_Click(sender As Object, e As EventArgs) Handles X_URUNSUZ_GRUPSUZ.Click
            RaporKisa("X", "25435891", True)
        End Sub


        ''' <summary>
        ''' Both labels share the DIZAYN_XX menu, so the menu's SourceControl (the label
        ''' right-clicked) decides between opening the Z or the X short report in design mode. The
        ''' late-bound sender access depends on the sender being this menu item.
        ''' </summary>
        Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
            If sender.owner.SourceControl.name.ToString = Z_URUNSUZ_GRUPSUZ.Name.ToString Then
                RaporKisa("Z", "25435891", False, True)
            ElseIf sender.owner.SourceControl.name.ToString = X_URUNSUZ_GRUPSUZ.Name.ToString Then
                RaporKisa("X", "25435891", True, True)
            End If
        End Sub
        Sub ZListesi()
            ' _zNo takes the closing the dialog returns; 0 means no selection, and _zNo and the
            ' grid are left as they were.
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
        ''' Columns are removed last to first so indexes stay valid while removing. The next Raporla
        ''' then builds columns fresh, which the index-based totals and Columns(0) depend on.
        ''' </summary>
        Private Sub GridBosalt()
            RAPOR_GRD.DataSource = Nothing
            For i = RAPOR_GW.Columns.Count - 1 To 0 Step -1
                RAPOR_GW.Columns.RemoveAt(i)
            Next
        End Sub


        Private Sub BUGUN_Click(sender As Object, e As EventArgs) Handles BUGUN.Click
            ListeleBugun()
        End Sub

        Private Sub ListeleBugun()
            ' Goes back to the open day by setting _zNo to 0, then reloads the grid.
            If _zNo <> 0 Then
                _zNo = 0
            End If
            GridBosalt()
            RAPOR_GRD.DilUygulandi = False
            Raporla()
        End Sub

        ''' <summary>
        ''' Deletes a finance entry (GUN_NO 0) from the server first, then locally. Any failed step
        ''' or a non-zero server check stops the chain, and the grid is only refreshed when the
        ''' local delete succeeds.
        ''' </summary>
        Private Sub FinansiSil(row As DataRow)
            Dim POS_SIPARIS_TIPI As String = row("POS_SIPARIS_TIPI").ToString
            ' The order type is compared by display name with the names stored for
            ' POS_SIPARIS_TIPI ids 4 and 5. Each type has its own delete permission.
            If POS_SIPARIS_TIPI = Sabitler.DblLocal.GetString("SELECT AD FROM POS_SIPARIS_TIPI WHERE ID = 4") Then

                If Not Yetki.CariTahsilatiSilebilir Then
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI)
                    Return
                End If
            End If

            If POS_SIPARIS_TIPI = Sabitler.DblLocal.GetString("SELECT AD FROM POS_SIPARIS_TIPI WHERE ID = 5") Then
                If Not Yetki.CariOdemeSilebilir Then
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI)
                    Return
                End If
            End If

            ' Only rows with GUN_NO 0 are finance entries; receipt rows are ignored here.
            If Sabitler.CInt_(row("GUN_NO")) = 0 Then

                'Ödeme Veya Tahsilat Silinsin mi?
                If Not IsNothing(row) Then
                    Using SorMesajciFrm
                        SorMesajciFrm.MesajMetni = "SILME_ONAYI"
                        SorMesajciFrm.ShowDialog()
                        If SorMesajciFrm.DialogResult = DialogResult.OK Then
                            Dim FISID As Long = Sabitler.Clng_(row("ID"))
                            If FISID > 0 Then
                                Dim PARAMETRE As New Hashtable
                                PARAMETRE.Add("FIS", FISID)
                                PARAMETRE.Add("PC_ID", Sabitler.PcId)
                                PARAMETRE.Add("TARIH", CDate(row("TARIH")))
                                PARAMETRE.Add("KULLANICI", Sabitler.Kullanici)
                                ' Server delete comes first. POS_FINANS_SILKONTROL must then
                                ' report 0 remaining records before the local copy and its
                                ' collection entry are removed.
                                If Sabitler.DblServer.SaveRow("POS_FINANS_SIL", PARAMETRE) Then
                                    Dim kaysay As Long = Sabitler.DblServer.GetLong("POS_FINANS_SILKONTROL", PARAMETRE)
                                    If kaysay = 0 Then
                                        If Sabitler.DblLocal.SaveRow("POS_FINANS_SIL_LOCAL", PARAMETRE) Then
                                            ' A new parameter set with only ID is used for the
                                            ' collection delete.
                                            PARAMETRE = New Hashtable
                                            PARAMETRE.Add("ID", FISID)
                                            Sabitler.DblLocal.SaveRow("POS_FINASN_TAHSILAT_SIL", PARAMETRE)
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
        ''' This button has two jobs: for receipt rows (GUN_NO not 0) it reprints the receipt, and
        ''' for finance rows it deletes the entry, matching the label set in GW_FocusedRowChanged.
        ''' </summary>
        Private Sub FISI_EKRANA_AL_Click(sender As Object, e As EventArgs) Handles FK_FIS_ICERIGI.Click
            Dim row As DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
            If Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO")) <> 0 Then
                If Sabitler.Clng_(row("ID")) > 0 Then
                    ' The second FisYazEski argument is True only for a negative receipt total.
                    ' For example, -20 passes True, while 0 or 50 passes False.
                    If Not (Sabitler.CDec_(row("FIS_TUTAR")) < 0) Then
                        Sabitler.PrintFastReport.FisYazEski(Sabitler.Clng_(row("ID")), False, Sabitler.CDec_(row("FIS_TUTAR")), CDate(row("KAPANIS_TARIHI")), Sabitler.Clng_(row("LOKASYON")), Sabitler.Clng_(row("CARI_ID")), _zNo, True)
                    Else
                        Sabitler.PrintFastReport.FisYazEski(Sabitler.Clng_(row("ID")), True, Sabitler.CDec_(row("FIS_TUTAR")), CDate(row("KAPANIS_TARIHI")), Sabitler.Clng_(row("LOKASYON")), Sabitler.Clng_(row("CARI_ID")), _zNo, True)
                    End If

                    Raporla()
                End If

            ElseIf Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO")) = 0 Then
                FinansiSil(row)
            End If
        End Sub


        ''' <summary>
        ''' Keeps the button in step with the focused row. Finance rows show "&lt;type&gt; SIL" and
        ''' depend on EskiFisiEkranaAlma; all other rows, or no row, show the receipt content
        ''' caption, enabled.
        ''' </summary>
        Private Sub GW_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles RAPOR_GW.FocusedRowChanged
            Dim row As DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
            If Not IsNothing(row) AndAlso Sabitler.CInt_(row("GUN_NO")) = 0 Then
                If Yetki.EskiFisiEkranaAlma Then
                    FK_FIS_ICERIGI.Enabled = True
                Else
                    FK_FIS_ICERIGI.Enabled = False
                End If
                FK_FIS_ICERIGI.Text = row("POS_SIPARIS_TIPI").ToString & " " & Sabitler.Dil.Cevir("SIL")
            Else
                FK_FIS_ICERIGI.Enabled = True
                FK_FIS_ICERIGI.Text = Sabitler.Dil.Cevir("FIS_ICERIGI")
            End If
        End Sub

        Sub FaturaYaz(row As DataRow)
            If Not IsNothing(row) Then
                Call Yaz.GetInstance.Fatura(Sabitler.Clng_(row("ID")), Sabitler.Clng_(row("CARI_ID")), False)
                ' After printing an invoice the grid returns to the open day, because ListeleBugun
                ' resets _zNo to 0.
                Call ListeleBugun()
            End If
        End Sub
        Sub GiderPusulasiYaz(row As DataRow)
            If Not IsNothing(row) Then
                Call Yaz.GetInstance.GiderPusulasi(Sabitler.Clng_(row("ID")), Sabitler.Clng_(row("CARI_ID")), False)

            End If
        End Sub

        Sub FisYaz(row As DataRow)
            If Not IsNothing(row) Then
                Call Sabitler.PrintFastReport.FisYaz(Sabitler.Clng_(row("ID")), False, Sabitler.Clng_(row("CARI_ID")), False, 0)
            End If
        End Sub
        ''' <summary>
        ''' Escape closes the form through the close button's click handler.
        ''' </summary>
        Private Sub Rapor_ZZ_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Escape Then CIKIS.PerformClick()
        End Sub

        ''' <summary>
        ''' Checks for at least one closed document (KAPANDI=1) under the current _zNo for this PC
        ''' and location. Without one, both Z and X report flows stop silently.
        ''' </summary>
        Private Function ZAlinacakBelgeVar() As Boolean
            Return Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI=1 AND Z_NO=" & _zNo & " AND PC_ID =" & Sabitler.PcId & " AND LOKASYON =" & Sabitler.Lokasyon).Value
        End Function

        ''' <summary>
        ''' Prints, previews or designs an X or Z report. The "cannot print" permission blocks all
        ''' three actions.
        ''' </summary>
        Private Sub RaporuYazVeyaGoster(ds As DataSet, raporTuru As String, idDizan As Boolean, bd As BelgeDizayn, dizaynId As String, emailIzinZNo As String)
            If Sabitler.Yetki.ZraporuAlabilirYazdiramaz Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "RAPOR_YAZDIRAMAZ")
                Return
            End If
            If idDizan Then
                bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, dizaynId, ds, raporTuru, emailIzinZNo)
            Else
                ' The preview setting replaces printing, and then neither the register Z command
                ' nor the confirmation message runs.
                If Sabitler.PosFaturaMakbuzOnizle Then
                    bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, dizaynId, ds, raporTuru, emailIzinZNo)
                Else
                    bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, dizaynId, ds, raporTuru, emailIzinZNo)
                    ' After a printed Z, generic cash registers also get a Z command, except the
                    ' AzerNba brand.
                    If raporTuru = "Z" Then
                        If YazarKasaUtil.Marka.IsGeneric Then
                            If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.AzerNba Then
                                GenericCashRegister.GetInstance.ZReport()
                            End If
                        End If
                    End If
                    Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI")

                End If
            End If
        End Sub


        ''' <summary>
        ''' Before a new Z number is issued, card numbers of the configured card type are cleared; a
        ''' type of 0 or less skips this.
        ''' </summary>
        Private Sub KartNolariKapat()
            If Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru > 0 Then
                Sabitler.DblLocal.SaveRow("EXEC POS_KARTNO_BOSALT @KART_TURU=" & Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru, True)
            End If
        End Sub
        ''' <summary>
        ''' Clears card numbers, then asks POS_Z_RAPORU_AL for a new Z number for this PC, location,
        ''' user and current time. A result of 0 is treated by callers as failure.
        ''' </summary>
        Private Function GetZNoAsync() As Integer
            KartNolariKapat()
            Dim pz As New Hashtable
            pz.Add("PC_ID", Sabitler.PcId)
            pz.Add("OTOMATIK_Z_GUNU", Date.Now)
            pz.Add("LOKASYON", Sabitler.Lokasyon)
            pz.Add("KULLANICI", Sabitler.KullaniciAd)
            Return Sabitler.DblLocal.GetInt("POS_Z_RAPORU_AL", pz)

        End Function
        Private Sub Rapor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            CallerManeger.GetInstance.TopMost(True)
            ' Unbinding the grid on close releases the DataTable that Raporla bound to it.
            RAPOR_GRD.DataSource = Nothing
        End Sub
        Sub KuponYaz(row As DataRow, Optional isDizayn As Boolean = False)
            If Not IsNothing(row) Then Sabitler.PrintFastReport.Kupon(Sabitler.Clng_(row("ID")), isDizayn)
        End Sub
        ''' <summary>
        ''' Copies the focused cell's displayed text. Any failure, such as no focused cell or a busy
        ''' clipboard, is swallowed.
        ''' </summary>
        Sub HucreDegeriniKopyala()
            Try
                Clipboard.SetText(RAPOR_GW.GetRowCellDisplayText(RAPOR_GW.FocusedRowHandle, RAPOR_GW.FocusedColumn))
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Gets a new receipt number for a tax-free document, then starts tax-free processing if
        ''' the server marks that receipt as tax-free. The TimmerGonger timer runs at a 1 ms
        ''' interval during the attempts and is always set back to 10000 and enabled in Finally.
        ''' </summary>
        Sub TaxFreeYaz(row As DataRow)
            Try
                If Not IsNothing(row) Then
                    AnaFrm.TimmerGonger.Enabled = False
                    AnaFrm.TimmerGonger.Interval = 1
                    AnaFrm.TimmerGonger.Enabled = True

                    Dim FISID As Long = Sabitler.Clng_(row("ID"))

                    Dim param As New Hashtable
                    param.Add("FIS_TURU", 35)
                    param.Add("ISLEM_TARIHI", CDate(row("KAPANIS_TARIHI")))
                    param.Add("POS_GECICI", Sabitler.Clng_(row("ID")))
                    param.Add("PC_ID", Sabitler.PcId)
                    param.Add("LOKASYON", Sabitler.Clng_(row("LOKASYON")))
                    param.Add("CARI", Sabitler.Clng_(row("CARI_ID")))

                    Dim yeniFisID As Long = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", param)
                    Dim sayac As Integer
                    ' Up to 10 rounds. Each connected round asks again for a number, sends the
                    ' receipt with TekGonder if it is still 0, pumps the UI, then asks once more.
                    ' Each disconnected round shows a connection message.
                    While (yeniFisID = 0)
                        If Sabitler.DblServer.HasConnectDatabase Then

                            yeniFisID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", param)
                            If yeniFisID = 0 Then
                                FisiKapat.GetInstance.TekGonder(FISID)
                            End If
                            Application.DoEvents()

                            yeniFisID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", param)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK")

                        End If

                        sayac += 1
                        If sayac >= 10 Then Exit While

                    End While
                    AnaFrm.TimmerGonger.Interval = 10000
                    If yeniFisID > 0 Then
                        If Sabitler.DblServer.Has("FIS_TAXFREMI @FIS=" & yeniFisID).Value Then
                            TaxFree.GetInstance.TaxfreeCalistir(yeniFisID)
                        End If
                    End If
                End If


            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            Finally
                AnaFrm.TimmerGonger.Interval = 10000
                AnaFrm.TimmerGonger.Enabled = True
            End Try
        End Sub
        Sub TaxFreeBul()
            TaxFree.GetInstance.TaxfreeCalistir(0)
        End Sub

        Private Sub RAPOR_GRD_Click(sender As Object, e As EventArgs) Handles RAPOR_GRD.Click
            ' Only with e-receipt or e-invoice turned on, and only when the document number column
            ' is clicked: a number not exactly 16 characters long is replaced by the stored send
            ' message. It changes only the bound DataTable row and is not saved.
            If FactoryFatura.GetInstance.Gonderici.EFis OrElse FactoryFatura.GetInstance.Gonderici.EFatura Then
                If Not IsNothing(RAPOR_GW.FocusedColumn) AndAlso RAPOR_GW.FocusedColumn.FieldName <> "BELGE_NUMARASI" Then Return
                Dim row As DataRow = RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle)
                If Not IsNothing(row) AndAlso row("BELGE_NUMARASI").ToString.Length <> 16 Then
                    row("BELGE_NUMARASI") = Sabitler.DblLocal.GetString("SELECT MESSAGE  FROM POS_GECICI_EGONDER WHERE POS_GECICI = " & row("ID").ToString)
                End If

            End If

        End Sub

        ''' <summary>
        ''' Date-range Z report, printed or previewed rather than designed.
        ''' </summary>
        Sub ZTarihAralikli()
            ZRaporuTarihAralikli(False)
        End Sub

        Sub ZRaporuTarihAralikli(isDesing As Boolean)

            Using raporTarihi As New RaporTarihSecici
                raporTarihi.ShowDialog()
                If raporTarihi.DialogResult = DialogResult.OK Then
                    ' The dialog's RaporTuru picks the layout: 0 gives the short form, any other
                    ' value the long one.
                    Z_aralikliYaz(raporTarihi.RaporTuru, isDesing, Sabitler.Conv.CDate_(raporTarihi.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(raporTarihi.bitisTarihi.EditValue))
                End If
            End Using
        End Sub
        ''' <summary>
        ''' Loads the short or long date-range Z data for this PC and opens it with the matching
        ''' design id. Exceptions are shown to the user as an error message.
        ''' </summary>
        Private Sub Z_aralikliYaz(raporUzun As Integer, isDesing As Boolean, baslangicTarihi As Date, bitisTarihi As Date)
            Try

                Dim ds As DataSet
                Dim rprKodu As String
                If raporUzun = 0 Then
                    ds = Sabitler.DblLocal.GetDataset("POS_Z_YAZ_KISA_TARIH_ARALIKLI", New Hashtable From {
                                                      {"BASTARIH", baslangicTarihi},
                                                       {"BITTARIH", bitisTarihi},
                                                       {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    rprKodu = "25436207"
                Else
                    ds = Sabitler.DblLocal.GetDataset("POS_Z_YAZ_TARIH_ARALIKLI", New Hashtable From {
                                                      {"BASTARIH", baslangicTarihi},
                                                      {"BITTARIH", bitisTarihi},
                                                      {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    rprKodu = "25436205"

                End If
                If isDesing Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, rprKodu, ds, "", "")
                Else


                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, rprKodu, ds, "", "")
                    Else
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, rprKodu, ds, "", "")
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI")
                    End If
                End If

            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End Try


        End Sub

        Sub PersonelSatis()
            PersonelSatis(False)
        End Sub
        ''' <summary>
        ''' Same date dialog flow as ZRaporuTarihAralikli, but for staff sales reports.
        ''' </summary>
        Sub PersonelSatis(isDesing As Boolean)
            Using raporTarihi As New RaporTarihSecici
                raporTarihi.ShowDialog()
                If raporTarihi.DialogResult = DialogResult.OK Then
                    PersonelSatisYaz(raporTarihi.RaporTuru, isDesing, Sabitler.Conv.CDate_(raporTarihi.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(raporTarihi.bitisTarihi.EditValue))
                End If
            End Using
        End Sub
        ''' <summary>
        ''' RaporTuru 0 selects the staff sales summary and any other value the detailed report; the
        ''' same design, preview or print choice as Z_aralikliYaz follows. Errors are shown to the user.
        ''' </summary>
        Private Sub PersonelSatisYaz(raporUzun As Integer, isDesing As Boolean, baslangicTarihi As Date, bitisTarihi As Date)
            Try

                Dim ds As DataSet
                Dim rprKodu As String
                If raporUzun = 0 Then
                    ds = Sabitler.DblLocal.GetDataset("RAP_POS_PERSONEL_SATIS_OZET ", New Hashtable From {
                                                      {"BASTARIH", baslangicTarihi},
                                                       {"BITTARIH", bitisTarihi},
                                                       {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    rprKodu = "27519041"
                Else
                    ds = Sabitler.DblLocal.GetDataset("RAP_POS_PERSONEL_SATIS", New Hashtable From {
                                                      {"BASTARIH", baslangicTarihi},
                                                      {"BITTARIH", bitisTarihi},
                                                      {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    rprKodu = "27519023"

                End If

                If isDesing Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, rprKodu, ds, "", "")
                Else
                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, rprKodu, ds, "", "")
                    Else
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, rprKodu, ds, "", "")
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI")
                    End If
                End If


            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End Try


        End Sub

        Private Sub Menux_Click(sender As Object, e As EventArgs) Handles Menux.Click
            Try
                ' The extra menu gets the focused row, which may be Nothing. Its chosen label's
                ' Name selects the action, and row-based actions use the row the menu returns.
                Using [rem] As New RaporEkMenu(RAPOR_GW.GetDataRow(RAPOR_GW.FocusedRowHandle), Me)
                    [rem].ShowDialog()
                    Select Case [rem].activeLAbel.Name
                        Case [rem].Z_LISTESI.Name
                            ZListesi()

                        Case [rem].Z_URUNLU.Name
                            ZUrunlu()

                        Case [rem].Z_GRUPLU.Name
                            ZGruplu()
                        Case [rem].Z_TARIH_ARALIKLI.Name
                            ZTarihAralikli()
                        Case [rem].PERSONEL_SATIS.Name
                            PersonelSatis()
                        Case [rem].X_URUNLU.Name
                            XUrunlu()
                        Case [rem].FATURA_YAZ.Name
                            FaturaYaz([rem].SelectedRow)
                        Case [rem].GIDER_PUSULASI_YAZ.Name
                            GiderPusulasiYaz([rem].SelectedRow)
                        Case [rem].FIS_YAZ.Name
                            FisYaz([rem].SelectedRow)
                        Case [rem].KUPON_YAZ.Name
                            KuponYaz([rem].SelectedRow)
                        Case [rem].TaxFreeYaz.Name
                            TaxFreeYaz([rem].SelectedRow)
                        Case [rem].TaxFreeBul.Name
                            TaxFreeBul()
                        Case [rem].PAKETCI_DURUM_RAPORU.Name
                            PaketciDurumRaporu(False)

                    End Select
                End Using
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Delivery status report with the long/short choice hidden; the dates alone drive it.
        ''' </summary>
        Sub PaketciDurumRaporu(isDesing As Boolean)

            Using raporTarihi As New RaporTarihSecici
                raporTarihi.UzunKisaSecimi = False
                raporTarihi.ShowDialog()
                If raporTarihi.DialogResult = DialogResult.OK Then
                    PaketciDurumYaz(isDesing, Sabitler.Conv.CDate_(raporTarihi.baslangicTarihi.EditValue), Sabitler.Conv.CDate_(raporTarihi.bitisTarihi.EditValue))
                End If
            End Using
        End Sub


        ''' <summary>
        ''' Unlike the other date-range reports, it filters by location instead of PC. Errors are shown
        ''' to the user.
        ''' </summary>
        Private Sub PaketciDurumYaz(isDesing As Boolean, baslangicTarihi As Date, bitisTarihi As Date)
            Try

                Dim ds As DataSet
                Dim rprKodu As String
                ds = Sabitler.DblLocal.GetDataset("RAP_PAKET_DURUM_POS",
                                                  New Hashtable From {{"BASTARIH", baslangicTarihi},
                                                                      {"BITTARIH", bitisTarihi},
                                                                      {"Lokasyon", Sabitler.Lokasyon}
                                                                      }, "RaporVerisi")
                rprKodu = "28574561"
                If isDesing Then
                    BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.DIZAYN, rprKodu, ds, "", "")
                Else
                    If Sabitler.PosFaturaMakbuzOnizle Then
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.ONIZLEME, rprKodu, ds, "", "")
                    Else
                        BelgeDizayn.GetInstance.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.YAZDIR, rprKodu, ds, "", "")
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "RAPOR_ALINDI")
                    End If
                End If


            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End Try


        End Sub

        Private Sub HUCRE_DEGERINI_KOPYALA_Click(sender As Object, e As EventArgs) Handles HUCRE_DEGERINI_KOPYALA.Click
            HucreDegeriniKopyala()
        End Sub
        Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
            ' Saves the grid layout to the file that Raporla restores on every load.
            RAPOR_GW.SaveLayoutToXml(Application.StartupPath & "\RPR_GORUNUN.XML")
        End Sub


        ''' <summary>
        ''' Short X or Z report. For Z, open documents block it unless
        ''' AcikBelgeVarkenZRaporuAlinirMi allows them. After confirmation, a Z with _zNo 0 gets a
        ''' new number from GetZNoAsync, which then stays in _zNo. X leaves _zNo unchanged.
        ''' </summary>
        Async Sub RaporKisa(rapor As String, dizaynId As String, Optional ByVal raporTuruXmi As Boolean = False, Optional ByVal dizanMi As Boolean = False)
            If Not ZAlinacakBelgeVar() Then
                Exit Sub

            End If
            Using sormesajci As SorMesajciFrm = SorMesajciFrm
                Dim ZXMESAJI As String
                ' Only the first character of rapor decides between Z and X handling.
                If Mid(rapor, 1, 1) = "Z" Then
                    ZXMESAJI = "Z"
                    If Yetki.AcikBelgeVarkenZRaporuAlinirMi Then
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    Else
                        Dim ParamAcikBelge As New Hashtable
                        ParamAcikBelge.Add("LOKASYON", Sabitler.Lokasyon)
                        ParamAcikBelge.Add("PC_ID", Sabitler.PcId)
                        ' A count above 0 from POS_ACIK_BELGE_VARMI means documents are still open
                        ' for this location and PC.
                        Dim acikbelgesay As Long = Sabitler.DblLocal.GetLong("POS_ACIK_BELGE_VARMI", ParamAcikBelge)

                        If acikbelgesay > 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ACIK_BELGELER_VAR_Z_RAPORU_ALAMAZSINIZ")
                            Exit Sub
                        End If
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    End If
                Else
                    ZXMESAJI = "X"
                    SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
                End If
                If SorMesajciFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not raporTuruXmi Then
                        If _zNo = 0 Then
                            _zNo = Me.GetZNoAsync()
                        End If
                        ' A Z without a valid number stops here, before any report data is loaded.
                        If _zNo = 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Z_RAPORU_ALINAMADI")
                            Exit Sub
                        End If
                    End If
                    ' Short report data for the current _zNo. For X this is the number left from
                    ' earlier, 0 for the open day.
                    Dim ds As DataSet = Sabitler.DblLocal.GetDataset("POS_Z_YAZ_KISA", New Hashtable From {
                        {"LOKASYON", Sabitler.Lokasyon},
                        {"Z_NO", _zNo},
                        {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    If IsNothing(ds) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU)
                        Exit Sub
                    End If

                    If Not IsNothing(ds) Then
                        Dim zSeri As String
                        If ZXMESAJI = "Z" Then
                            ' The last argument passed on is the series label, for example "Z No :
                            ' 42" for closing 42, or "X " for an X report.
                            zSeri = "Z No : " & _zNo
                        Else
                            zSeri = "X "
                        End If
                        Call RaporuYazVeyaGoster(ds, ZXMESAJI, dizanMi, BelgeDizayn.GetInstance, dizaynId, zSeri)
                    End If


                End If
            End Using

        End Sub

        ''' <summary>
        ''' Long report: the same confirmation and Z number flow as RaporKisa, but it loads the full
        ''' POS_Z_YAZ data set.
        ''' </summary>
        Async Function RaporUzun(rapor As String, dizaynId As String, Optional ByVal raporTuruXmi As Boolean = False, Optional ByVal dizanMi As Boolean = False) As Task
            If Not ZAlinacakBelgeVar() Then
                Exit Function
            End If

            Using sormesajci As SorMesajciFrm = SorMesajciFrm
                Dim ZXMESAJI As String
                If rapor.StartsWith("Z") Then
                    If Yetki.AcikBelgeVarkenZRaporuAlinirMi Then
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    Else
                        Dim ParamAcikBelge As New Hashtable
                        ParamAcikBelge.Add("LOKASYON", Sabitler.Lokasyon)
                        ParamAcikBelge.Add("PC_ID", Sabitler.PcId)
                        Dim acikbelgesay As Long = Sabitler.DblLocal.GetLong("POS_ACIK_BELGE_VARMI", ParamAcikBelge)

                        If acikbelgesay > 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ACIK_BELGELER_VAR_Z_RAPORU_ALAMAZSINIZ")
                            Exit Function
                        End If
                        SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
                    End If
                    ZXMESAJI = "Z"
                Else
                    ZXMESAJI = "X"
                    SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
                End If
                If SorMesajciFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not raporTuruXmi Then
                        If _zNo = 0 Then
                            _zNo = Me.GetZNoAsync()
                        End If
                        If _zNo = 0 Then
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Z_RAPORU_ALINAMADI")
                            Exit Function
                        End If
                    End If
                    ' Full report data for the same location, PC and _zNo as the short form; a
                    ' missing data set is reported as a connection problem.
                    Dim ds As DataSet = Sabitler.DblLocal.GetDataset("POS_Z_YAZ", New Hashtable From {
                                                                     {"LOKASYON", Sabitler.Lokasyon},
                                                                     {"Z_NO", _zNo},
                                                                     {"PC_ID", Sabitler.PcId}}, "RaporVerisi")
                    If IsNothing(ds) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU)
                        Exit Function
                    End If

                    If Not IsNothing(ds) Then
                        Dim zSeri As String
                        If ZXMESAJI = "Z" Then
                            zSeri = "Z No : " & _zNo
                        Else
                            zSeri = "X "
                        End If
                        Call RaporuYazVeyaGoster(ds, ZXMESAJI, dizanMi, BelgeDizayn.GetInstance, dizaynId, zSeri)
                    End If
                End If
            End Using

        End Function
End Class
