' Shows one day's reservations in a grid where each row is a table and each column whose field
' name contains ":" is a time slot. Listele loads the day's listing for the current location, and
' ListeleArama loads search results. Both hand the new columns to SetViewGridView, which focuses
' the column for the current hour. Double-clicking an empty slot opens a new reservation prefilled
' from the row and that column's time, while a filled slot opens the reservation whose number
' follows the "|" in its text. Deletion parses the cell text the same way, and kimListelendi tells
' Listele whether search columns must be cleared first.
Imports Utility
Imports DevExpress.Utils
Imports Extensions

Partial Public Class RezervasyonListeFrm
    ''' <summary>
    ''' Set to 1 by ListeleArama and 0 by Listele, so Listele rebuilds columns only when the grid
    ''' last held search results.
    ''' </summary>
    Dim kimListelendi As Integer = 0
    ''' <summary>
    ''' Created once by SetViewGridView and reused on every reload, so it is added to GRD's
    ''' repository only once.
    ''' </summary>
    Private rip As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Private Sub rezervasyon_liste_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Any error in the setup steps is skipped and the remaining steps still run.
        On Error Resume Next
        CallerManeger.GetInstance.Refresh()

        Sabitler.Dil.Change(Me)

        ' Setting the date raises tarih_EditValueChanged, which runs Listele, so the grid's
        ' columns exist before the saved layout below is applied to them.
        tarih.EditValue = DateTime.Now
        If IO.File.Exists(Application.StartupPath & "\REZERVASYON_GORUNUM.XML") Then REZERVASYON_GW.RestoreLayoutFromXml(Application.StartupPath & "\REZERVASYON_GORUNUM.XML")
        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET", False)
        REZERVASYONU_SIL.Enabled = Sabitler.Yetki.RezervasyonSilme


        ' Removed again in Me_FormClosing.
        AddHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel

        Err.Clear()
    End Sub

    Private Sub GW_Click(sender As Object, e As EventArgs) Handles REZERVASYON_GW.DoubleClick
        If REZERVASYON_GW.FocusedRowHandle >= 0 Then
            Dim Row As DataRow = REZERVASYON_GW.GetDataRow(REZERVASYON_GW.FocusedRowHandle)

            If IsNothing(Row) Then Exit Sub
            ' DBNull converts to an empty string, so an empty result means a free slot.
            Dim bosDateString As String = REZERVASYON_GW.GetRowCellValue(REZERVASYON_GW.FocusedRowHandle, REZERVASYON_GW.FocusedColumn).ToString
            If bosDateString.ExEmpty = True Then
                ' For a column named "col14:30" this gives "14" and "30", so saat is 14 and dakika
                ' is 30; a part that fails conversion becomes 0.
                Dim vals() As String = REZERVASYON_GW.FocusedColumn.Name.Replace("col", "").Split(CChar(":"))
                Dim saat As Integer = Sabitler.Conv.CInt_(vals(0), 0)
                Dim dakika As Integer = Sabitler.Conv.CInt_(vals(1), 0)

                Dim BOLUM As String = Row("BOLUM").ToString
                Dim MASA As String = Row("MASA").ToString
                Dim MASAID As Long = Sabitler.Conv.Clng_(Row("MASAID"), 0L)
                Dim BOLUMID As Long = Sabitler.Conv.Clng_(Row("BOLUMID"), 0L)

                Dim strTag As String = TempString(BOLUM, MASA, BOLUMID, MASAID)

                Using rzv As New rezervasyonFrm(strTag, saat, dakika, Sabitler.Conv.CDate_(tarih.EditValue))
                    rzv.ShowDialog()
                    ' Reloads after the dialog closes so the new reservation shows in the grid.
                    Listele()
                End Using
            Else
                If bosDateString.Contains("|") Then
                    ' For cell text "…|125", the second piece goes through Util.TrimSayi and
                    ' converts to 125, or to 0 if conversion fails. Text without "|" opens
                    ' nothing.
                    Dim rzvId As Integer = Sabitler.Conv.CInt_(Utility.Util.TrimSayi(bosDateString.Split(CChar("|")).ElementAt(1)), 0)
                    Using rzv As New rezervasyonFrm(rzvId)
                        rzv.ShowDialog()
                        Listele()
                    End Using
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Produces "section--&gt;table", a long run of spaces, then "~tableId~sectionId", so both ids
    ''' sit after "~" separators.
    ''' </summary>
    Function TempString(bolumAd As String, masaAd As String, bolumId As Long, masaId As Long) As String
        Dim strTag As String = ""
        strTag = bolumAd & "-->" & masaAd & "" & "                                                                                                                                                                                                                                     " & "~" & masaId & "~" & bolumId
        Return strTag
    End Function
    Private Sub Alternatif_satirRengi_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles REZERVASYON_GW.CustomDrawCell
        On Error Resume Next
        ' Only slot columns are colored: booked cells are black with white text, free (null) cells
        ' are green.
        If e.Column.FieldName.Contains(":") Then
            If Not IsDBNull(REZERVASYON_GW.GetRowCellValue(e.RowHandle, e.Column)) Then
                e.Appearance.BackColor = Color.Black
                e.Appearance.ForeColor = Color.White
            Else
                e.Appearance.BackColor = Color.MediumSeaGreen
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub REZERVASYONU_SIL_Click(sender As Object, e As EventArgs) Handles REZERVASYONU_SIL.Click
        On Error Resume Next
        Dim Row As DataRow = Me.REZERVASYON_GW.GetDataRow(REZERVASYON_GW.FocusedRowHandle)
        If IsNothing(Row) Then Exit Sub

        Dim rezerveDurum As String = REZERVASYON_GW.GetRowCellValue(REZERVASYON_GW.FocusedRowHandle, REZERVASYON_GW.FocusedColumn).ToString
        ' Nothing to delete on a free slot.
        If rezerveDurum.ExEmpty Then Exit Sub
        If Sabitler.SorSoru("SILME_ONAYI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) Then
            ' Same parse as the double-click handler. A failed parse gives 0, which skips the
            ' delete.
            Dim rzvID As Integer = Sabitler.Conv.CInt_(Utility.Util.TrimSayi(rezerveDurum.Split(CChar("|")).ElementAt(1)), 0)
            If rzvID > 0 Then
                Using sql As LocalDataLayer = New LocalDataLayer
                    ' rzvID is an Integer, so only digits are concatenated into the statement.
                    sql.SaveRow("DELETE FROM POS_REZERVASYON WHERE REZERVASYONNO=" & rzvID, True)
                End Using
                Listele()
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub KAPAT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KAPAT.Click
        Me.Close()
        ' The form is disposed right after closing.
        Me.Dispose()
    End Sub

    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Writes the file that the Load handler restores.
        REZERVASYON_GW.SaveLayoutToXml(Windows.Forms.Application.StartupPath & "\REZERVASYON_GORUNUM.XML")
    End Sub
    Private Sub rezervasyon_liste_FRMX_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through the close button's handler.
        If e.KeyCode = Keys.Escape Then KAPAT.PerformClick()
    End Sub

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        ' Runs whenever the form closes, alongside the removal of the handler added in Load.
        KlavyeYerlestir.ProgramKapat("osk")
        ' Detaches the data from the grid before the form goes away.
        Me.GRD.DataSource = Nothing

    End Sub

    Protected Overrides Sub OnResizeBegin(ByVal e As EventArgs)
        ' Layout is suspended for the whole resize drag and resumed in OnResizeEnd.
        SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub
    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

    Private Sub geri_Click(sender As Object, e As EventArgs) Handles geri.Click
        ' Changing the date raises tarih_EditValueChanged, which reloads the grid; ileri_Click
        ' does the same one day forward.
        tarih.EditValue = DateAdd(DateInterval.Day, -1, Sabitler.Conv.CDate_(tarih.EditValue))
    End Sub

    Private Sub ileri_Click(sender As Object, e As EventArgs) Handles ileri.Click
        tarih.EditValue = DateAdd(DateInterval.Day, 1, Sabitler.Conv.CDate_(tarih.EditValue))
    End Sub

    Private Sub tarih_EditValueChanged(sender As Object, e As EventArgs) Handles tarih.EditValueChanged
        ' A cleared date editor does not trigger a reload.
        If IsNothing(tarih.EditValue) = False Then
            Listele()
        End If
    End Sub

    Private Sub txtArama_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArama.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty search box returns to the full day listing.
            If txtArama.Text.ExEmpty Then
                Listele()
            Else
                ListeleArama()

            End If
        End If
    End Sub
    Private Sub ListeleArama()
        On Error Resume Next

        ' DoEvents lets the hidden grid repaint before the query runs.
        If Not IsNothing(GRD.DataSource) Then GRD.Visible = False
        Application.DoEvents()
        ' Always clears the columns, because the search result has its own column set, such as
        ' TARIH.
        GridBosalt()
        kimListelendi = 1
        Dim ht As New Hashtable From {
            {"ARANAN", txtArama.Text},
            {"TARIH", tarih.EditValue}
        }
        ' Passes the search text and date but no location, unlike Listele.
        GRD.DataSource = Sabitler.DblLocal.GetDataTable("POS_REZERVASYON_LISTESI_ARA", ht).Value
        If IsNothing(GRD.DataSource) Then Exit Sub

        ' Columns are generated when the data source is assigned; if there are none, there is
        ' nothing to configure.
        If REZERVASYON_GW.Columns.Count <= 0 Then Exit Sub

        Dim eventCol As DevExpress.XtraGrid.Columns.GridColumn = SetViewGridView()

        ' Puts the focus on the first row in the current-hour column, which is Nothing if no slot
        ' matches.
        REZERVASYON_GW.FocusedRowHandle = 0
        REZERVASYON_GW.FocusedColumn = eventCol
        REZERVASYON_GW.ShowEditor()
        GRD.Visible = True
        Err.Clear()
    End Sub
    Private Sub Listele()
        On Error Resume Next
        ' The previous day's listing keeps its columns, so the grid is hidden and cleared only
        ' after a search.
        If kimListelendi = 1 Then GRD.Visible = False
        Application.DoEvents()
        If kimListelendi = 1 Then GridBosalt()
        kimListelendi = 0
        Dim ht As New Hashtable From {
            {"TARIH", tarih.EditValue},
            {"LOKASYON", Sabitler.Lokasyon}
        }
        GRD.DataSource = Sabitler.DblLocal.GetDataTable("POS_REZERVASYON_LISTESI", ht).Value
        If IsNothing(GRD.DataSource) Then Exit Sub
        If REZERVASYON_GW.Columns.Count <= 0 Then Exit Sub

        Dim eventCol As DevExpress.XtraGrid.Columns.GridColumn = SetViewGridView()
        REZERVASYON_GW.FocusedRowHandle = 0
        REZERVASYON_GW.FocusedColumn = eventCol
        REZERVASYON_GW.ShowEditor()
        ' Row height is set only here; search results keep the default height.
        REZERVASYON_GW.RowHeight = 60

        GRD.Visible = True
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Needs MASAID, BOLUMID, BOLUM and MASA columns, and TARIH is optional. Returns the slot
    ''' column for the current hour, or Nothing.
    ''' </summary>
    Private Function SetViewGridView() As DevExpress.XtraGrid.Columns.GridColumn
        REZERVASYON_GW.Columns("MASAID").Visible = False
        REZERVASYON_GW.Columns("BOLUMID").Visible = False
        REZERVASYON_GW.OptionsView.ColumnAutoWidth = False
        REZERVASYON_GW.Columns("BOLUM").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        REZERVASYON_GW.Columns("MASA").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
        ' Columns("TARIH") returns Nothing when the column is absent, and Contains(Nothing) is
        ' False. FixedLineWidth is 2 with the extra pinned date column and 3 without it.
        If REZERVASYON_GW.Columns.Contains(REZERVASYON_GW.Columns("TARIH")) Then
            REZERVASYON_GW.Columns("TARIH").Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
            REZERVASYON_GW.Columns("TARIH").Caption = Sabitler.Dil.Cevir("TARIH", False)
            REZERVASYON_GW.FixedLineWidth = 2
        Else
            REZERVASYON_GW.FixedLineWidth = 3
        End If
        REZERVASYON_GW.Columns("MASA").Caption = Sabitler.Dil.Cevir("MASA", False)
        REZERVASYON_GW.Columns("BOLUM").Caption = Sabitler.Dil.Cevir("BOLUM", False)

        Dim eventCol As DevExpress.XtraGrid.Columns.GridColumn
        ' At 09:40 this is "09:00", so the first column whose field contains "09:00" becomes
        ' eventCol.
        Dim su_anki_saat As String = DateTime.Now.Hour.ToString.PadLeft(2, CChar("0")) & ":00"
        ' Starts at index 2, so the first two columns are never treated as slots.
        For i As Integer = 2 To REZERVASYON_GW.Columns.Count - 1
            If REZERVASYON_GW.Columns.Item(i).FieldName.Contains(":") Then
                If REZERVASYON_GW.Columns.Item(i).FieldName.Contains(su_anki_saat) Then eventCol = REZERVASYON_GW.Columns.Item(i)
                REZERVASYON_GW.Columns.Item(i).Width = 150

                If rip Is Nothing Then
                    rip = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
                    rip.AllowHtmlDraw = DefaultBoolean.True
                    rip.LinesCount = 2
                    rip.WordWrap = True
                    rip.ReadOnly = True
                    GRD.RepositoryItems.Add(rip)
                End If
                ' Every slot column shares the one read-only, word-wrapping memo editor that
                ' renders HTML.
                REZERVASYON_GW.Columns.Item(i).ColumnEdit = rip
            End If

        Next
        Return eventCol
    End Function

    Private Sub GridBosalt()
        ' Clearing the columns makes the grid rebuild them from the next data source.
        GRD.DataSource = Nothing
        REZERVASYON_GW.Columns.Clear()
    End Sub


End Class
