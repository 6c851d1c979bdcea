' Runs the stock search dialog for the point of sale: it lists stock items in a grid, lets the
' user narrow the list and hands the chosen barcodes back through the public Barkod field. On load
' the panels are set up for restaurant or standard mode, and the list is loaded at once only when
' Aranan holds text or restaurant mode is on. GetStokList picks a named query from the mode and
' the user's permissions, loads it through the local cached database call and keeps large
' unfiltered results in _fullDataTable for reuse. SetGridView then applies column widths, any
' saved layout and the starting focus. Other handlers toggle whether selected items are sellable,
' build letter filter buttons in restaurant mode, and swap in a quantity list taken from the
' server.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.IO
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Extensions
Imports Utility

Public Class StokAramafrm
    ''' <summary>
    ''' Search text read at load and sent as the search parameter; it is overwritten with the typed
    ''' text when a live search finds no barcodes.
    ''' </summary>
    Public Aranan As String
    ''' <summary>
    ''' Result of the dialog, replaced by Secilen_barkodlar just before closing on OK, double click
    ''' or Enter; Cancel and Escape leave it unchanged.
    ''' </summary>
    Public Barkod As New ArrayList
    ''' <summary>
    ''' Guard so column widths are applied only once per bound data source;
    ''' LISTEYI_SERVERDEN_AL_Click resets it after rebinding.
    ''' </summary>
    Private _setGridView As Boolean
    ''' <summary>
    ''' Unfiltered stock list, stored only when it has more than 100 rows, so later unfiltered loads
    ''' can skip the query.
    ''' </summary>
    Private _fullDataTable As DataTable
    Private Sub Stok_arama_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler STOK.CustomDrawEmptyForeground, AddressOf GridVievBosYazisi
        _fullDataTable = Nothing
        panelArama.Visible = False
        ' Without PosMiktar the quantity button is hidden and disabled, and row 4 of the main
        ' panel collapses to zero height.
        If Not PosMiktar Then
            MIKTAR.Visible = False
            MIKTAR.Enabled = False
            anaPanel.RowStyles(4).Height = 0
        End If
        If IsRestorant Then
            RestorandaAramaGosterme()
        Else
            ARAMA_TXT.Properties.NullValuePrompt = Dil.Cevir("GENELARAYICI_Prompt", False)
        End If
        Dil.Change(Me)

        ' Runs before the first load; outside restaurant mode it only collapses the letter column.
        HarfleriYerlestir()
        ' With no preset text outside restaurant mode the grid stays empty and leaves the tab
        ' order, so focus stays on the search box; the empty grid then shows a prompt, and
        ' clicking it loads the full list.
        If ExNotEmpty(Aranan) OrElse IsRestorant Then
            GetStokList()
        ElseIf Not IsRestorant Then
            grd.TabStop = False
        End If
        GORUNUM_KAYDET.Text = Dil.Cevir("GORUNUM_KAYDET", False)
        MIKTARLI_LISTEYI_GOSTER.Text = Dil.Cevir(MIKTARLI_LISTEYI_GOSTER.Name, False)
        ' The search panel stays hidden from the start of Load until localisation and the first
        ' load are done.
        panelArama.Visible = True
    End Sub

    ''' <summary>
    ''' Draws the centered prompt whenever the view has no DataView, has zero rows or is showing the
    ''' wait cursor.
    ''' </summary>
    Private Sub GridVievBosYazisi(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs)
        Dim gv = TryCast(sender, DevExpress.XtraGrid.Views.Base.ColumnView)
        Dim currentView = TryCast(gv.DataSource, DataView)

        If IsNothing(currentView) OrElse currentView.Count = 0 OrElse gv.GridControl.UseWaitCursor Then
            Using sf = New StringFormat(), fnt = New Font("Segoe UI Semibold", 18, FontStyle.Regular)
            sf.LineAlignment = StringAlignment.Center
            ' Both axes are centered by copying the vertical alignment to the horizontal one.
            sf.Alignment = sf.LineAlignment
            e.Graphics.DrawString(Dil.Cevir("TUMUNU_LISTELE", False), fnt, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sf)
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Runs after every bind. Widths and the guard are set only once data is bound, so with no data
    ''' source the localisation and layout steps repeat on each call.
    ''' </summary>
    Private Sub SetGridView()
        If _setGridView Then
            Return
        End If
        Dil.Change(Me)
        If Not IsNothing(grd.DataSource) Then
            _setGridView = True
            STOK.Columns("AD").Width = 250
            STOK.Columns("STOK_BIRIM").Width = 50
        End If
        ' A layout saved by GORUNUM_KAYDET overrides the widths set just above.
        If File.Exists(Application.StartupPath + "\" + "STK_GORUNUN.XML") Then
            STOK.RestoreLayoutFromXml(Application.StartupPath + "\" + "STK_GORUNUN.XML")
        End If
        ' Focuses the auto-filter cell of the AD column and opens its editor, so typing filters by
        ' name at once; in restaurant mode the grid itself takes focus instead.
        STOK.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        STOK.FocusedColumn = STOK.Columns("AD")
        STOK.ShowEditor()
        If IsRestorant Then
            grd.Focus()
        Else
            ARAMA_TXT.Focus()

        End If
    End Sub

    ''' <summary>
    ''' arananlar is the text ListToString builds from barcode ids found by the live search; when it
    ''' is given, it goes into the query as the ID parameter.
    ''' </summary>
    Private Sub GetStokList(Optional ByVal arananlar As String = "")
        BekleyiciMessageOpen(Dil.Cevir("STOKLAR_LISTELENIYOR", False))
        Try
            Dim dt As DataTable
            ' Example: an unfiltered load of 250 rows is stored, and the next call with no
            ' arananlar and no Aranan reuses it without a query; an 80-row result is never stored,
            ' so each such call queries again.
            If ExEmpty(arananlar) AndAlso ExEmpty(Aranan) AndAlso Not IsNothing(_fullDataTable) AndAlso _fullDataTable.Rows.Count > 100 Then
                dt = _fullDataTable
            Else
                ' Named query parameters; a Nothing Aranan is sent as an empty string.
                Dim ocqp As New Collections.Hashtable From {
                   {"ARANAN ", If(Aranan, String.Empty).Trim},
                   {"LOKASYON", Lokasyon}
               }
                If ExNotEmpty(arananlar) Then
                    ocqp.Add("ID", arananlar)
                End If
                ' The price list is the user's own when PosStokAramaLokasyonFiyat is on, otherwise
                ' the default one.
                If PosStokAramaLokasyonFiyat Then
                    ocqp.Add("FIYAT", KullaniciFiyatId)
                Else

                    ocqp.Add("FIYAT", VarsayilanFiyatId)
                End If

                Dim query As String
                ' Restaurant mode uses the REST query and keeps the SATILIR button visible only
                ' with the SatisDisi permission. Standard mode always hides that button and picks
                ' one of four queries from the purchase-price permission and PosRenkBeden.
                If IsRestorant Then
                    RestorandaAramaGosterme()

                    If Yetki.SatisDisi Then
                        query = "POS_STOK_ARAMA_TXT_REST"
                    Else
                        SATILIR.Visible = False
                        query = "POS_STOK_ARAMA_TXT"
                    End If
                Else
                    SATILIR.Visible = False
                    Const Prefix As String = "POS_STOK_ARAMA_TXT"
                    If Yetki.AlisFiyatlariniGorur Then
                        query = If(PosRenkBeden, Prefix & "_RENK_BEDEN", Prefix)

                    Else
                        query = If(PosRenkBeden, Prefix & "_ALIS_FIYATSIZ_RENK_BEDEN", Prefix & "_ALIS_FIYATSIZ")
                    End If
                End If
                ' Result is read from the cache if present and written back to it, with a duration
                ' of 5.
                dt = DblLocal.GetDataTableWithCache(New QueryParameter With {
                    .Sql = query,
                     .Where = ocqp,
                    .GetCache = True,
                    .SetCache = True,
                    .Duration = 5
                                                                             }).Value
                ' The last purchase price column is removed for users without that permission,
                ' whichever query was run.
                If Not Yetki.AlisFiyatlariniGorur AndAlso dt.Columns.Contains("SON_ALIS_FIYAT") Then
                    dt.Columns.Remove(dt.Columns("SON_ALIS_FIYAT"))
                End If
                ' Only an unfiltered result of more than 100 rows is stored for reuse.
                If ExEmpty(arananlar) AndAlso ExEmpty(Aranan) AndAlso Not IsNothing(dt) AndAlso dt.Rows.Count > 100 Then
                    _fullDataTable = dt
                End If
            End If
            grd.DataSource = DirectCast(dt, DataTable)
            SetGridView()
        Finally
            ' The wait message is closed even when the query or the binding throws.
            BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Hides the search box and shrinks its panel row to 2 so the grid gets the space.
    ''' </summary>
    Private Sub RestorandaAramaGosterme()
        ARAMA_TXT.Visible = False
        ARAMA_TXT.Enabled = False
        panelArama.RowStyles(0).Height = 2
    End Sub

    ''' <summary>
    ''' Closes the on-screen keyboard, collects the selected barcodes and closes, the same sequence
    ''' as OK and Enter.
    ''' </summary>
    Private Sub Gw_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles STOK.DoubleClick
        ProgramKapat("osk")
        Barkod = Secilen_barkodlar()
        Close()
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        ProgramKapat("osk")
        Close()
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " + Name)
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ProgramKapat("osk")
        Barkod = Secilen_barkodlar()
        Close()
    End Sub

    ''' <summary>
    ''' Clears the grid filter first, then reads BARKOD from every selected row. With no selection
    ''' it uses only the focused row, and a negative handle such as the auto-filter row gives an
    ''' empty list.
    ''' </summary>
    Private Function Secilen_barkodlar() As ArrayList
        Dim bar As New ArrayList

        STOK.ActiveFilter.Clear()

        Dim intLoop As Integer
        Dim selRows() As Integer = STOK.GetSelectedRows()
        If selRows.Count = 0 Then
            intLoop = STOK.FocusedRowHandle
            If intLoop >= 0 Then
                bar.Add(STOK.GetRowCellValue(intLoop, STOK.Columns("BARKOD")).ToString)
            End If
        Else
            For Each row As Integer In selRows
                bar.Add(STOK.GetRowCellValue(row, STOK.Columns("BARKOD")).ToString)
            Next
        End If
        Return bar
    End Function

    Private Sub Gw_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles STOK.KeyDown
        If e.KeyCode = Keys.Enter Then
            ProgramKapat("osk")
            Barkod = Secilen_barkodlar()
            Close()
        End If
    End Sub

    Private Sub HarfleriYerlestir()
        ' Any error while the letter buttons are built is skipped and the next statement runs; Err
        ' is cleared at the end.
        On Error Resume Next

        If Not IsRestorant Then
            anaPanel.ColumnStyles(0).Width = 0
            Return
        End If

        Dim dt = DblLocal.GetDataTableWithCache(New QueryParameter With {
            .Sql = "POS_STOK_ARAMA_HARF",
            .GetCache = True,
            .SetCache = True
                                                                         }).Value

        If IsNothing(dt) Then
            Return
        End If

        HARFLER.SuspendLayout()
        HARFLER.Visible = False
        HARFLER.Controls.Clear()
        HARFLER.ColumnStyles.Clear()
        HARFLER.RowStyles.Clear()
        HARFLER.Dock = DockStyle.Fill
        HARFLER.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' Two columns with half the letters per column, rounded up: 7 letters give (7 + 1) / 2 = 4
        ' rows, 8 letters give 4.
        Dim j = dt.Rows.Count
        Dim z As Integer
        If j Mod 2 = 0 Then
            z = CInt_(j / 2, 0)
        Else
            z = CInt_((j + 1) / 2, 0)
        End If
        HARFLER.BackColor = Color.White
        HARFLER.Dock = DockStyle.Fill
        HARFLER.Margin = New Padding(0)
        HARFLER.Padding = New Padding(0)
        HARFLER.RowCount = z
        HARFLER.TabStop = False
        Dim t As Integer = 1
        Do While t <= 2
            HARFLER.ColumnStyles.Add(New ColumnStyle(SizeType.Percent))
            t += 1
        Loop
        Dim a As Integer = 1
        Do While a <= z
            HARFLER.RowStyles.Add(New RowStyle(SizeType.Percent))
            a += 1
        Loop

        For i = 0 To dt.Rows.Count - 1
            Dim btn As New Windows.Forms.Button
            With btn
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = System.Drawing.Color.MediumPurple
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Text = dt.Rows(i).Item(0).ToString
                .TextAlign = ContentAlignment.MiddleCenter

                .TabStop = False
                ' The first two buttons form the top row and get a top margin of 1.
                If i <= 1 Then
                    .Margin = New Padding(0, 1, 1, 1)

                Else
                    .Margin = New Padding(0, 0, 1, 1)
                End If
            End With

            HARFLER.Controls.Add(btn)
            AddHandler btn.Click,
                AddressOf Harf_click
        Next
        HARFLER.Visible = True
        HARFLER.ResumeLayout()

        Err.Clear()
    End Sub

    Private Sub Harf_click(sender As Object, ByVal e As EventArgs)
        ' Filters the grid to names that start with the button text, so a button labelled B gives
        ' ([AD] LIKE 'B%').
        STOK.ActiveFilterString = "([AD] LIKE '" + TryCast(sender, Button).Text.ToString + "%')"
        HarflerRenk(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Only this method sets Crimson, and it resets the one highlighted button before marking
    ''' another, so the loop stops at the first button that is not purple.
    ''' </summary>
    Private Sub HarflerRenk(ByVal activeButton As Button)
        If HARFLER.Controls.Count = 0 Then Return
        For Each row As Button In HARFLER.Controls
            If row.BackColor <> Color.MediumPurple Then
                row.BackColor = Color.MediumPurple
                Exit For
            End If
        Next
        TryCast(activeButton, Button).BackColor = Color.Crimson
    End Sub

    Private Sub STOK_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles STOK.FocusedRowChanged
        SATILIR_BUTON_RENK()
    End Sub

    Private Sub STOK_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles STOK.SelectionChanged
        SATILIR_BUTON_RENK()
    End Sub

    ''' <summary>
    ''' Updates the sellable button from the focused row when nothing is selected, otherwise from
    ''' all selected rows. The Finally block writes the text and color even when an early Return
    ''' leaves the Try.
    ''' </summary>
    Private Sub SATILIR_BUTON_RENK()
        ' Columns("SATILIR") returns Nothing when the column is missing, so the button is left
        ' untouched for queries that lack it.
        If STOK.Columns.Contains(STOK.Columns("SATILIR")) Then
            Dim t As String = Dil.Cevir("SATILIR", False)
            Dim b As Color = Color.CornflowerBlue
            Try

                Dim selRows() As Integer = STOK.GetSelectedRows()
                If selRows.Count = 0 Then
                    Dim dr As DataRow
                    dr = STOK.GetDataRow(STOK.FocusedRowHandle)
                    If Not IsNothing(dr) Then
                        ' A null or unreadable SATILIR counts as not sellable.
                        If Not CBool_(dr("SATILIR"), False) Then
                            t = Dil.Cevir("SATILMAZ", False)
                            b = Color.OrangeRed
                        Else
                            t = Dil.Cevir("SATILIR", False)
                            b = Color.CornflowerBlue
                        End If
                    End If

                Else
                    ' Flags start at -1 and become 1 when a row of that kind is seen. Example: one
                    ' sellable row and one not gives the mixed text in orange.
                    Dim satilir = -1
                    Dim SatilMazCounter = -1
                    For Each row As Integer In selRows
                        Dim dr As DataRow

                        dr = STOK.GetDataRow(row)
                        If IsNothing(dr) Then Continue For
                        If Not CBool_(dr("SATILIR"), False) Then
                            SatilMazCounter = 1
                        Else
                            satilir = 1
                        End If


                    Next
                    If SatilMazCounter = 1 AndAlso satilir = 1 Then
                        t = Dil.Cevir("SATILMAZ_SATILIR", False)
                        b = Color.Orange
                        Return
                    End If
                    If satilir = 1 Then
                        t = Dil.Cevir("SATILIR", False)
                        b = Color.CornflowerBlue
                        Return
                    End If
                    If SatilMazCounter = 1 Then
                        t = Dil.Cevir("SATILMAZ", False)
                        b = Color.OrangeRed
                    End If

                End If

            Finally
                SATILIR.Text = t
                SATILIR.BackColor = b
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Flips SATILIR in each affected row, then records the new state in POS_SATILMAZ: an insert
    ''' when the item becomes unsellable, a delete for the barcode and location when it becomes
    ''' sellable again.
    ''' </summary>
    Private Sub SATILIR_Click(sender As Object, e As EventArgs) Handles SATILIR.Click
        STOK.ActiveFilter.Clear()
        Dim selRows() As Integer = STOK.GetSelectedRows()
        If selRows.Count = 0 Then
            Dim dr As DataRow
            dr = STOK.GetDataRow(STOK.FocusedRowHandle)
            If Not IsNothing(dr) Then
                dr("SATILIR") = Not CBool_(dr("SATILIR"), False)
                ' Single quotes are doubled so a barcode that contains one stays inside the SQL
                ' string literal.
                Dim barkod As String = dr("BARKOD").ToString.Replace("'", "''")
                Dim query As String
                If Not CBool_(dr("SATILIR"), False) Then
                    query = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & barkod & "'," & Lokasyon & ")"
                Else
                    query = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & barkod & "' AND LOKASYON=" & Lokasyon
                End If
                DblLocal.SaveRow(query, True)
                ' Refreshes the group product screen and asks Cache to remove the
                ' POS_URUN_SATISA_KAPALIMI entries, so later sellability checks do not return the
                ' old state.
                GrupUrunYerlesim.GetInstance.EkraniYenile()
                Cache.RemoveIn({"POS_URUN_SATISA_KAPALIMI"})
            End If
        Else
            For Each row As Integer In selRows
                Dim dr As DataRow

                dr = STOK.GetDataRow(row)
                If IsNothing(dr) Then Continue For
                dr("SATILIR") = Not CBool_(dr("SATILIR"), False)
                Dim barkod As String = dr("BARKOD").ToString.Replace("'", "''")
                Dim query As String
                If Not CBool_(dr("SATILIR"), False) Then
                    query = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & barkod & "'," & Lokasyon & ")"
                Else
                    query = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & barkod & "' AND LOKASYON=" & Lokasyon
                End If
                DblLocal.SaveRow(query, True)
                GrupUrunYerlesim.GetInstance.EkraniYenile()
                Cache.RemoveIn({"POS_URUN_SATISA_KAPALIMI"})
            Next
        End If
        ' Recomputes the button after the toggles so it matches the new values.
        SATILIR_BUTON_RENK()
    End Sub

    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Saves the grid layout to the file SetGridView restores on the next bind.
        STOK.SaveLayoutToXml(Application.StartupPath + "\" + "STK_GORUNUN.XML")
    End Sub

    Private Sub Stok_arama_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows stock quantities for the focused row's barcode; a blank barcode or no focused row does
    ''' nothing, and the form is disposed after its dialog closes.
    ''' </summary>
    Private Sub MIKTAR_Click(_sender As Object, _e As EventArgs) Handles MIKTAR.Click
        Dim dr = STOK.GetDataRow(STOK.FocusedRowHandle)
        If Not IsNothing(dr) Then
            Dim barkod As String = dr("BARKOD").ToString
            If String.IsNullOrWhiteSpace(barkod) Then Exit Sub
            Using StokMiktarFrm
                StokMiktarFrm.Barkod = barkod
                StokMiktarFrm.Ad = dr("AD").ToString
                StokMiktarFrm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub StokAramafrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        grd.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' On Enter, looks up barcode ids for the typed text and drops duplicates in order, so 5, 7, 5
    ''' becomes 5, 7. If any are found, the list is loaded for those ids and the text stays.
    ''' </summary>
    Private Sub ARAMA_TXT_KeyDown(sender As Object, e As KeyEventArgs) Handles ARAMA_TXT.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim barkodlar = Arama.GetInstance.Search(ARAMA_TXT.Text)
            Dim barkodlarNew As New List(Of Long)
            For Each barkod In barkodlar.Where(Function(value) Not barkodlarNew.Contains(value))
                barkodlarNew.Add(barkod)
            Next
            If barkodlarNew.Count > 0 Then
                GetStokList(ListToString(barkodlarNew))
                Application.DoEvents()
                ARAMA_TXT.Focus()
            Else
                ' With no match the text becomes Aranan and the box is cleared. Aranan stays set,
                ' so later reloads without ids also filter by it and never reuse _fullDataTable.
                Aranan = ARAMA_TXT.Text
                GetStokList()
                ARAMA_TXT.Text = String.Empty
            End If
        ElseIf e.KeyCode = Keys.Down Then
            grd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clicking an empty grid loads the list, which is what the empty-grid prompt invites.
    ''' </summary>
    Private Sub Grd_Click(sender As Object, e As EventArgs) Handles grd.Click
        If STOK.RowCount <= 0 Then
            GetStokList()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid with a quantity list taken straight from the server, bypassing the local
    ''' cache and _fullDataTable. Columns are cleared and both the width guard and the localisation
    ''' flag are reset so SetGridView sets up the new columns.
    ''' </summary>
    Private Sub LISTEYI_SERVERDEN_AL_Click(sender As Object, e As EventArgs) Handles MIKTARLI_LISTEYI_GOSTER.Click
        BekleyiciMessageOpen(Dil.Cevir("STOKLAR_LISTELENIYOR", False))
        Try
            grd.DataSource = Nothing
            STOK.Columns.Clear()
            Dim fiyat_id As Long
            If PosStokAramaLokasyonFiyat Then
                fiyat_id = KullaniciFiyatId
            Else
                fiyat_id = VarsayilanFiyatId
            End If
            Dim dt = DblServer.GetDataTable("EXEC POS_STOK_LISTESI_MIKTARLI_ST @LOKASYON=" & Lokasyon & ",@FIYAT=" & fiyat_id).Value
            grd.DataSource = DirectCast(dt, DataTable)
            _setGridView = False
            grd.DilUygulandi = False
            SetGridView()
        Finally
            BekleyiciMessageClose()
        End Try

    End Sub

    Private Sub SAG_MENU_Opening(sender As Object, e As CancelEventArgs) Handles SAG_MENU.Opening
        ' Hides the quantity list entry and its separator for users without the location quantity
        ' permission; this handler never shows them again.
        If Not Yetki.LokasyonMiktarlariniGorur Then
            MIKTARLI_LISTEYI_GOSTER.Visible = False
            MIKTARLI_LISTEYI_GOSTER_TIRE.Visible = False
        End If
    End Sub
End Class
