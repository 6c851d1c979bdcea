Imports System.ComponentModel
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports P_POS.DXSample
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports P_POS.MyTreeListNode
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports Extensions


''' <summary>
''' Product search dialog. Its result is the Barkod list, which is filled only when the user
''' confirms with the OK button, a double-click or Enter. Escape or CANCEL closes the form without
''' filling it.
''' </summary>
Partial Public Class StokAramafrm

    ''' <summary>
    ''' Text search term. It is read on Load and on each GetStokList call, and it is overwritten by
    ''' ARAMA_TXT_KeyDown when the search engine finds no IDs. While it is non-empty, the cached
    ''' full list is neither reused nor stored.
    ''' </summary>
    Public Aranan As String
    ''' <summary>
    ''' Barcodes chosen by the user, as strings. It is replaced by the result of Secilen_barkodlar
    ''' just before the form closes.
    ''' </summary>
    Public Barkod As New ArrayList

    ''' <summary>
    ''' Shared font and centred layout for the empty-grid prompt, so GridVievBosYazisi does not
    ''' build new GDI objects on every repaint.
    ''' </summary>
    Private Shared ReadOnly BosYaziFont As Font = New Font("Segoe UI Semibold", 18, FontStyle.Regular)
    Private Shared ReadOnly BosYaziBicimi As StringFormat = New StringFormat() With {.LineAlignment = StringAlignment.Center,
                                                                                         .Alignment = StringAlignment.Center}

    ''' <summary>
    ''' Builds the screen in a fixed order: register the empty-grid painter, clear the cached full
    ''' list, configure controls for the mode, translate the form, build the letter buttons, then
    ''' optionally load data. panelArama stays hidden during these steps and is shown only at the
    ''' end.
    ''' </summary>
    Private Sub Stok_arama_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler STOK.CustomDrawEmptyForeground, AddressOf GridVievBosYazisi
        _fullDataTable = Nothing
        panelArama.Visible = False

        If Sabitler.PosMiktar = False Then
            MIKTAR.Visible = False
            MIKTAR.Enabled = False
            ' Row 4 of anaPanel holds the MIKTAR button. Setting its height to zero removes the
            ' empty gap when stock quantities are turned off.
            anaPanel.RowStyles(4).Height = 0
        End If


        If Sabitler.IsRestorant Then
            RestorandaAramaGosterme()
        Else
            ARAMA_TXT.Properties.NullValuePrompt = Sabitler.Dil.Cevir("GENELARAYICI_Prompt")
        End If

        Sabitler.Dil.Change(Me)

        HarfleriYerlestir()

        ' In restaurant mode the list always loads at start, because there is no text box to type
        ' into. Otherwise it loads only when a search term was passed in.
        If Aranan.ExNotEmpty OrElse Sabitler.IsRestorant Then
            GetStokList()
        Else
            If Not Sabitler.IsRestorant Then grd.TabStop = False   'Tab Stop kapatıldı bu sayede baska tuslamada ekle butonunu tetikliyor
        End If

        GORUNUM_KAYDET.Text = Sabitler.Dil.Cevir("GORUNUM_KAYDET")
        MIKTARLI_LISTEYI_GOSTER.Text = Sabitler.Dil.Cevir(MIKTARLI_LISTEYI_GOSTER.Name)

        panelArama.Visible = True
    End Sub

    ''' <summary>
    ''' Paints the translated "list all" prompt over the grid in three cases: there are no rows, the
    ''' source is not a DataView, or the grid shows a wait cursor. This hints that clicking the
    ''' empty grid (Grd_Click) loads the list.
    ''' </summary>
    Private Sub GridVievBosYazisi(sender As Object, e As CustomDrawEventArgs)
        Dim view = TryCast(sender, ColumnView)
        Dim dv = TryCast(view.DataSource, System.Data.DataView)
        If IsNothing(dv) OrElse dv.Count = 0 OrElse view.GridControl.UseWaitCursor Then
            e.Graphics.DrawString(Sabitler.Dil.Cevir("TUMUNU_LISTELE"), BosYaziFont, SystemBrushes.ControlDark, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), BosYaziBicimi)
        End If
    End Sub

    ''' <summary>
    ''' Makes SetGridView run its column setup only once per data source. LISTEYI_SERVERDEN_AL_Click
    ''' resets it when the columns are rebuilt.
    ''' </summary>
    Private _setGridView As Boolean
    Private Sub SetGridView()
        If _setGridView Then Return

        Sabitler.Dil.Change(Me)

        ' The flag is set only once a data source exists. Calls made before that still restore the
        ' layout and focus, but they do not mark the work as done.
        If Not IsNothing(grd.DataSource) Then
            _setGridView = True
            STOK.Columns("AD").Width = 250
            STOK.Columns("STOK_BIRIM").Width = 50
        End If


        ' A layout saved through GORUNUM_KAYDET is loaded after the fixed widths above, so a saved
        ' layout overrides those widths.
        If File.Exists(Application.StartupPath & "\" & "STK_GORUNUN.XML") Then STOK.RestoreLayoutFromXml(Application.StartupPath & "\" & "STK_GORUNUN.XML")
        ' Focuses the auto-filter row on the AD column and opens its editor, so keystrokes typed
        ' into the grid filter by name.
        STOK.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        STOK.FocusedColumn = STOK.Columns("AD")
        STOK.ShowEditor()

        If Sabitler.IsRestorant Then
            grd.Focus()
        Else
            ARAMA_TXT.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Loads the stock list into the grid. An empty arananlar means "search by Aranan". A non-empty
    ''' value is a list of stock IDs sent as the ID parameter. The wait message is always closed in
    ''' Finally, even when the query throws.
    ''' </summary>
    Private Sub GetStokList(Optional arananlar As String = "")
        WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("STOKLAR_LISTELENIYOR"))
        Try
            Dim dt As DataTable

            ' Reuses the full list held in memory only when there is no ID filter, no search text,
            ' and the cached table has more than 100 rows. Smaller tables are always re-queried.
            If arananlar.ExEmpty AndAlso Aranan.ExEmpty AndAlso Not IsNothing(_fullDataTable) AndAlso _fullDataTable.Rows.Count > 100 Then
                'Full liste dolduruldugunda tekrar server dan cekmesini engelliyoruz
                dt = _fullDataTable
            Else
                Dim WHERE As New Hashtable
                Dim QueryName As String
                With WHERE
                    .Add("ARANAN ", Aranan.Trim)
                    .Add("LOKASYON", Sabitler.Lokasyon)

                    If arananlar.ExNotEmpty Then
                        .Add("ID", arananlar)
                    End If

                    ' The price list comes from the user's setting or from the default, depending
                    ' on PosStokAramaLokasyonFiyat. MIKTARLI_LISTEYI_GOSTER uses the same rule.
                    If Sabitler.PosStokAramaLokasyonFiyat Then
                        .Add("FIYAT", Sabitler.KullaniciFiyatId)
                    Else
                        .Add("FIYAT", Sabitler.VarsayilanFiyatId)
                    End If

                    ' Picks the stored query. In restaurant mode the SatisDisi permission selects
                    ' the _REST query and keeps SATILIR visible. In every other case SATILIR is
                    ' hidden, and the query depends on two things: whether purchase prices may be
                    ' seen, and whether colour/size mode (PosRenkBeden) is on.
                    If Sabitler.IsRestorant Then
                        RestorandaAramaGosterme()

                        'Eger restaurant modunda ve sadece satış disi seçildiyse listeye acsın
                        If Sabitler.Yetki.SatisDisi Then
                            QueryName = "POS_STOK_ARAMA_TXT_REST"
                        Else
                            SATILIR.Visible = False
                            'Olur da eski datalar gözükürse dikkate almasın
                            QueryName = "POS_STOK_ARAMA_TXT"
                        End If


                    Else
                        SATILIR.Visible = False
                        If Sabitler.Yetki.AlisFiyatlariniGorur Then
                            If Sabitler.PosRenkBeden Then
                                QueryName = "POS_STOK_ARAMA_TXT_RENK_BEDEN"
                            Else
                                QueryName = "POS_STOK_ARAMA_TXT"
                            End If
                        Else
                            If Sabitler.PosRenkBeden Then
                                QueryName = "POS_STOK_ARAMA_TXT_ALIS_FIYATSIZ_RENK_BEDEN"
                            Else
                                QueryName = "POS_STOK_ARAMA_TXT_ALIS_FIYATSIZ"
                            End If
                        End If

                    End If

                End With
                ' Runs the named query through the local cache, with both reading from and writing
                ' to the cache enabled, so repeated identical searches can be answered without a
                ' new database call.
                dt = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = QueryName, .Where = WHERE, .GetCache = True, .SetCache = True, .Duration = 5}).Value

                ' The purchase-price column is dropped from the table itself, not just hidden.
                ' Users without the permission therefore cannot reveal it through the column
                ' chooser or a restored layout.
                If Not Sabitler.Yetki.AlisFiyatlariniGorur Then
                    If dt.Columns.Contains("SON_ALIS_FIYAT") Then
                        dt.Columns.Remove(dt.Columns("SON_ALIS_FIYAT"))
                    End If
                End If


                ' The same rule as the reuse check above: an unfiltered result with more than 100
                ' rows is kept. After that, a plain reload (for example from Grd_Click) skips the
                ' query.
                If arananlar.ExEmpty AndAlso Aranan.ExEmpty AndAlso Not IsNothing(dt) AndAlso dt.Rows.Count > 100 Then
                    _fullDataTable = dt
                End If
            End If


            grd.DataSource = dt

            SetGridView()
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the text search box in restaurant mode. Row 0 of panelArama shrinks to 2 pixels, so
    ''' the grid takes almost all of the panel's height.
    ''' </summary>
    Private Sub RestorandaAramaGosterme()
        ARAMA_TXT.Visible = False
        ARAMA_TXT.Enabled = False
        panelArama.RowStyles(0).Height = 2
    End Sub

    ''' <summary>
    ''' A double-click confirms the choice just as OK does, closing the on-screen keyboard too.
    ''' </summary>
    Private Sub Gw_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles STOK.DoubleClick
        KlavyeYerlestir.ProgramKapat("osk")
        Barkod = Secilen_barkodlar()
        Me.Close()

    End Sub

    Private Sub CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CANCEL.Click
        KlavyeYerlestir.ProgramKapat("osk")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the on-screen keyboard, passing this form's Name in the argument string.
    ''' </summary>
    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        KlavyeYerlestir.ProgramKapat("osk")
        Barkod = Secilen_barkodlar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects barcodes from the checkbox-selected rows. If nothing is checked, it takes the
    ''' focused row instead. A negative focused handle, such as the auto-filter row, gives an empty
    ''' list. The active filter is cleared first, so the grid shows every row while the handles are
    ''' read.
    ''' </summary>
    Private Function Secilen_barkodlar() As ArrayList

        Dim yedek As New ArrayList
        STOK.ActiveFilter.Clear()
        Dim SECILIH As Integer() = STOK.GetSelectedRows
        If SECILIH.Count = 0 Then
            Dim indis = STOK.FocusedRowHandle
            If Not indis < 0 Then
                yedek.Add(STOK.GetRowCellValue(indis, STOK.Columns("BARKOD")).ToString)
            End If
        Else
            For Each indis As Integer In SECILIH
                yedek.Add(STOK.GetRowCellValue(indis, STOK.Columns("BARKOD")).ToString)
            Next
        End If

        Return yedek
    End Function

    Private Sub Gw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles STOK.KeyDown
        If e.KeyCode = Keys.Enter Then
            KlavyeYerlestir.ProgramKapat("osk")
            Barkod = Secilen_barkodlar()
            Me.Close()
        End If
    End Sub

    Private Sub HarfleriYerlestir()

        ' Errors from the query or from building the buttons are ignored, so a failure leaves the
        ' letter panel partly built instead of stopping form load.
        On Error Resume Next

        If Not Sabitler.IsRestorant Then
            ' Outside restaurant mode the letter column of anaPanel is collapsed to zero width and
            ' no buttons are built.
            anaPanel.ColumnStyles(0).Width = 0
            Return
        End If

        Dim res = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "POS_STOK_ARAMA_HARF", .GetCache = True, .SetCache = True})
        Dim dt = res.Value

        If IsNothing(dt) Then Exit Sub

        HARFLER.SuspendLayout()

        HARFLER.Visible = False
        HARFLER.Controls.Clear()
        HARFLER.ColumnStyles.Clear()
        HARFLER.RowStyles.Clear()
        HARFLER.Dock = DockStyle.Fill
        HARFLER.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' Letters are placed in two equal columns, so the row count is half the letter count,
        ' rounded up for an odd count. For example, 7 letters give (7+1)/2 = 4 rows, with the last
        ' cell empty.
        Dim kayit_Say = dt.Rows.Count
        Dim kolon As Integer
        If kayit_Say Mod 2 = 0 Then
            kolon = Sabitler.CInt_(kayit_Say / 2, 0)
        Else
            kolon = Sabitler.CInt_((kayit_Say + 1) / 2, 0)
        End If

        ''; Harflerin yer aldiği panel ozellikleri belirleniyor
        With HARFLER
            .BackColor = Color.White
            .Dock = DockStyle.Fill
            .Margin = New Padding(0I)
            .Padding = New Padding(0I)
            .RowCount = kolon
            .TabStop = False
        End With

        ''; Sutun ve saturların kacar tane oldugu kartaliyor bunun buyuklugu orani orantisina gore ekeliyro
        For i As Integer = 1 To 2
            HARFLER.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        For i As Integer = 1 To kolon
            HARFLER.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        ''; Butonlarin ozellikleri belirleniyor
        For k As Integer = 0 To dt.Rows.Count - 1

            Dim btn As New Button
            With btn
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.MediumPurple
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Arial", 12, FontStyle.Bold)
                .Text = dt.Rows(k).Item(0).ToString()
                .TextAlign = ContentAlignment.MiddleCenter
                .TabStop = False
                ' Buttons 0 and 1 fill the first row. Only they get a top margin of 1, so the
                ' stacked buttons show a single 1-pixel gap between rows.
                If k <= 1 Then
                    .Margin = New Padding(0, 1, 1, 1)
                Else
                    .Margin = New Padding(0, 0, 1, 1)
                End If

            End With

            ''; Olusturulan buton adeti kadar panele kontrol olarak ekleniyor.
            HARFLER.Controls.Add(btn)
            AddHandler btn.Click, AddressOf Harf_click ''; Butonun click eventine grid filtreleme isteği gonderiliyor.
        Next
        HARFLER.Visible = True
        HARFLER.ResumeLayout()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Filters the grid to names that start with the button's text, then highlights that button.
    ''' Each click replaces the previous filter instead of adding to it.
    ''' </summary>
    Private Sub Harf_click(ByVal sender As Object, ByVal e As EventArgs)

        STOK.ActiveFilterString = "([AD] LIKE '" & TryCast(sender, Button).Text.ToString & "%')"
        HarflerRenk(TryCast(sender, Button))
    End Sub

    ''' <summary>
    ''' Only one button is crimson at a time. The loop resets the first button that is not purple
    ''' and stops there, and the clicked button is then turned crimson.
    ''' </summary>
    Private Sub HarflerRenk(ByVal activeButton As Button)
        If HARFLER.Controls.Count = 0 Then
            Return
        End If
        For Each c As Control In HARFLER.Controls
            Dim b As Button = c
            If Not b.BackColor = Color.MediumPurple Then
                b.BackColor = Color.MediumPurple
                Exit For
            End If
        Next
        activeButton.BackColor = Color.Crimson
    End Sub

    Private Sub STOK_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles STOK.FocusedRowChanged
        SATILIR_BUTON_RENK()
    End Sub

    Private Sub STOK_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles STOK.SelectionChanged
        SATILIR_BUTON_RENK()
    End Sub

    ''' <summary>
    ''' Sets the text and colour of SATILIR from the sellable state of the affected rows. If nothing
    ''' is checked, the focused row decides. If rows are checked, the two flags record whether any
    ''' sellable row or any unsellable row was seen. For example, one sellable and one unsellable
    ''' row give the mixed label in orange. The Finally block applies the label even when the
    ''' focused row is missing: in that case the default "sellable" text and blue are shown.
    ''' </summary>
    Private Sub SATILIR_BUTON_RENK()
        ' Grids without a SATILIR column, such as the quantity list from the server, leave the
        ' button as it is.
        If STOK.Columns.Contains(STOK.Columns("SATILIR")) = False Then Exit Sub

        Dim Btn_text As String = Sabitler.Dil.Cevir("SATILIR")
        Dim Btn_Renk As Color = Color.CornflowerBlue
        Try

            Dim SECILIH As Integer() = STOK.GetSelectedRows
            If SECILIH.Count = 0 Then
                Dim rw As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
                If IsNothing(rw) Then Exit Sub
                If Sabitler.CBool_(rw("SATILIR")) = False Then
                    Btn_text = Sabitler.Dil.Cevir("SATILMAZ")
                    Btn_Renk = Color.OrangeRed
                Else
                    Btn_text = Sabitler.Dil.Cevir("SATILIR")
                    Btn_Renk = Color.CornflowerBlue

                End If

            Else
                Dim DegisimOlmali1 As Integer = -1
                Dim DegisimOlmali2 As Integer = -1

                For Each indis As Integer In SECILIH
                    Dim rw As DataRow = STOK.GetDataRow(indis)
                    If IsNothing(rw) Then Continue For
                    If Sabitler.CBool_(rw("SATILIR")) = False Then
                        DegisimOlmali2 = 1
                    Else
                        DegisimOlmali1 = 1
                    End If

                Next

                If DegisimOlmali2 = 1 AndAlso DegisimOlmali1 = 1 Then
                    Btn_text = Sabitler.Dil.Cevir("SATILMAZ_SATILIR")
                    Btn_Renk = Color.Orange
                ElseIf DegisimOlmali1 = 1 Then
                    Btn_text = Sabitler.Dil.Cevir("SATILIR")
                    Btn_Renk = Color.CornflowerBlue
                ElseIf DegisimOlmali2 = 1 Then
                    Btn_text = Sabitler.Dil.Cevir("SATILMAZ")
                    Btn_Renk = Color.OrangeRed
                End If
            End If
        Finally
            SATILIR.Text = Btn_text
            SATILIR.BackColor = Btn_Renk
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the sellable flag of the focused row, or of each checked row. The grid row is
    ''' updated first. Then a barcode/location record in POS_SATILMAZ is inserted when the row
    ''' becomes unsellable, or deleted when it becomes sellable. Finally, the product layout screen
    ''' is refreshed and the cached "closed to sale" lookup is dropped, so the change takes effect
    ''' elsewhere.
    ''' </summary>
    Private Sub SATILIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SATILIR.Click

        STOK.ActiveFilter.Clear()
        Dim SECILIH As Integer() = STOK.GetSelectedRows
        If SECILIH.Count = 0 Then
            Dim Rw As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
            If IsNothing(Rw) Then Exit Sub
            Rw("SATILIR") = Not Sabitler.CBool_(Rw("SATILIR"))
            ' Single quotes in the barcode are doubled because the value is embedded in a quoted
            ' SQL literal.
            Dim barkod As String = Rw("BARKOD").ToString.Replace("'", "''")
            Dim SQL As String
            If Not Sabitler.CBool_(Rw("SATILIR")) Then
                SQL = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & barkod & "'," & Sabitler.Lokasyon & ")"
            Else
                SQL = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & barkod & "' AND LOKASYON=" & Sabitler.Lokasyon
            End If

            Sabitler.DblLocal.SaveRow(SQL)


            GrupUrunYerlesim.GetInstance.EkraniYenile()

            Utility.Cache.RemoveIn("POS_URUN_SATISA_KAPALIMI")
        Else
            For Each indis As Integer In SECILIH
                Dim Rw As DataRow = STOK.GetDataRow(indis)
                If IsNothing(Rw) Then Continue For

                Rw("SATILIR") = Not Sabitler.CBool_(Rw("SATILIR"))
                Dim barkod As String = Rw("BARKOD").ToString.Replace("'", "''")
                Dim SQL As String
                If Not Sabitler.CBool_(Rw("SATILIR")) Then
                    SQL = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & barkod & "'," & Sabitler.Lokasyon & ")"
                Else
                    SQL = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & barkod & "' AND LOKASYON=" & Sabitler.Lokasyon
                End If

                Sabitler.DblLocal.SaveRow(SQL)


                GrupUrunYerlesim.GetInstance.EkraniYenile()

                Utility.Cache.RemoveIn("POS_URUN_SATISA_KAPALIMI")

            Next
        End If
        ' The button label is recalculated after the toggles, because a mixed selection may now be
        ' uniform.
        SATILIR_BUTON_RENK()
    End Sub

    ''' <summary>
    ''' Writes the current column layout to the file that SetGridView restores from on later
    ''' openings.
    ''' </summary>
    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        STOK.SaveLayoutToXml(Application.StartupPath & "\" & "STK_GORUNUN.XML")
    End Sub

    ''' <summary>
    ''' Escape works from any control, because KeyPreview is on and the form sees keys first.
    ''' </summary>
    Private Sub Stok_arama_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CANCEL.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows per-location quantities for the focused row only, ignoring checked rows. Rows with an
    ''' empty barcode are skipped.
    ''' </summary>
    Private Sub MIKTAR_Click(sender As Object, e As EventArgs) Handles MIKTAR.Click
        Dim Rw As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
        If IsNothing(Rw) Then Exit Sub
        Dim barkod As String = Rw("BARKOD").ToString
        If String.IsNullOrWhiteSpace(barkod) Then Exit Sub
        Using StokMiktarFrm
            StokMiktarFrm.Barkod = barkod
            StokMiktarFrm.Ad = Rw("AD").ToString
            StokMiktarFrm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Detaches the table from the grid when closing. The cached full list is also cleared on the
    ''' next Load.
    ''' </summary>
    Private Sub StokAramafrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        grd.DataSource = Nothing
    End Sub

    Private _fullDataTable As DataTable
    ''' <summary>
    ''' On Enter the text first goes to the search engine. If it returns stock IDs, the list is
    ''' loaded by ID and the text stays in the box. If not, the text becomes Aranan, the list is
    ''' queried by text, and the box is cleared. The Down key moves focus into the grid.
    ''' </summary>
    Private Sub ARAMA_TXT_KeyDown(sender As Object, e As KeyEventArgs) Handles ARAMA_TXT.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim arananIdler As List(Of Long) = Utility.SearchEngine.Instance.Search(ARAMA_TXT.Text)
            Dim stokIdler As New List(Of Long)
            ' Removes duplicate IDs while keeping their first order. The Where clause reads
            ' stokIdler as it grows, so a result of {5, 3, 5} becomes {5, 3}.
            For Each stokId As Long In arananIdler.Where(Function(value) Not stokIdler.Contains(value))
                stokIdler.Add(stokId)
            Next
            If stokIdler.Count > 0 Then
                GetStokList(Sabitler.ListToString(stokIdler))
                Application.DoEvents()
                ARAMA_TXT.Focus()
            Else
                Aranan = ARAMA_TXT.Text
                GetStokList()
                ARAMA_TXT.Text = String.Empty
            End If
        ElseIf e.KeyCode = Keys.Down Then
            grd.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Clicking an empty grid loads the list. With no search term, a cached full list is reused if
    ''' one exists.
    ''' </summary>
    Private Sub Grd_Click(sender As Object, e As EventArgs) Handles grd.Click
        If STOK.RowCount <= 0 Then
            GetStokList()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid's data with a quantity list fetched directly from the server, bypassing
    ''' the local cache. The columns are cleared, and both the setup flag and the grid's translation
    ''' flag are reset, so SetGridView and translation run again for the new column set.
    ''' </summary>
    Private Sub LISTEYI_SERVERDEN_AL_Click(sender As Object, e As EventArgs) Handles MIKTARLI_LISTEYI_GOSTER.Click
        WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("STOKLAR_LISTELENIYOR"))
        Try
            grd.DataSource = Nothing
            STOK.Columns.Clear()
            Dim _fiyat As Long
            If Sabitler.PosStokAramaLokasyonFiyat Then
                _fiyat = Sabitler.KullaniciFiyatId
            Else
                _fiyat = Sabitler.VarsayilanFiyatId
            End If

            Dim result As DataTable = Sabitler.DblServer.GetDataTable("EXEC POS_STOK_LISTESI_MIKTARLI_ST @LOKASYON=" & Sabitler.Lokasyon & ",@FIYAT=" & _fiyat).Value

            grd.DataSource = result
            _setGridView = False

            grd.DilUygulandi = False

            SetGridView()
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the quantity-list entry and its separator for users without permission to see location
    ''' quantities. Nothing here makes them visible again.
    ''' </summary>
    Private Sub SAG_MENU_Opening(sender As Object, e As CancelEventArgs) Handles SAG_MENU.Opening

        If Not Sabitler.Yetki.LokasyonMiktarlariniGorur Then
            MIKTARLI_LISTEYI_GOSTER.Visible = False
            MIKTARLI_LISTEYI_GOSTER_TIRE.Visible = False
        End If
    End Sub
End Class
