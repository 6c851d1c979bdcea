' Stock search screen for the point of sale: on load it fills a DevExpress grid from a local
' query, chosen by restaurant mode, purchase-price permission and the colour/size setting, and
' passes it the search text, location and a price id. Double-click, Enter and OK each call
' ProgramKapat("osk"), rebuild the public Barkod list from the chosen rows and close the form, so
' the caller reads Barkod once the form returns. Letter buttons filter names by prefix. The
' SATILIR button toggles whether the chosen items can be sold at this location, stores that in
' POS_SATILMAZ and recolours itself to match. The grid layout is saved to and restored from an XML
' file in the startup folder.
Option Strict Off
Imports Ortak.Sabitler
Imports System.Windows.Forms

Public Class StokAramafrm
    ''' <summary>
    ''' Search text set by the caller before loading; it is trimmed and sent as the query's search
    ''' parameter, and Nothing counts as empty.
    ''' </summary>
    Public Aranan As String
    ''' <summary>
    ''' Result list of barcodes, replaced on each confirm; a cancel leaves it as it was.
    ''' </summary>
    Public Barkod As New ArrayList
    Private Sub Stok_arama_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form sits right of AcilanFormLeft and takes the rest of the POS screen's width and
        ' the full screen height.
        Me.Location = New Point(AcilanFormLeft, 0)
        Me.Width = Pos_ekrani.Width - AcilanFormLeft
        Me.Height = ScreenH
        If Not PosMiktar Then
            MIKTAR.Visible = False
            MIKTAR.Enabled = False
        End If

        HARFLERI_YERLESTIR()
        Dim table As New Hashtable


        ' Both branches send the same search text and location and differ only in price id: the
        ' user's price id or the default one.
        If PosStokAramaLokasyonFiyat Then
            table.Add("ARANAN ", If(ARANAN, String.Empty).Trim)
            table.Add("LOKASYON", Lokasyon)
            table.Add("FIYAT", KullaniciFiyatId)
        Else
            table.Add("ARANAN ", If(ARANAN, String.Empty).Trim)

            table.Add("LOKASYON", Lokasyon)
            table.Add("FIYAT", VarsayilanFiyatId)
        End If
        ' Only restaurant mode with SatisDisi permission uses the _REST query and keeps the
        ' SATILIR button visible; every other path hides it.
        If RestorantMi Then
            If Yetki.SatisDisi Then
                grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT_REST", table)
            Else
                SATILIR.Visible = False
                grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT", table)
            End If

        Else
            SATILIR.Visible = False
            If Yetki.AlisFiyatlariniGorur Then
                If PosRenkBeden Then
                    grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT_RENK_BEDEN", table)
                Else
                    grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT", table)
                End If
            Else
                If PosRenkBeden Then
                    grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT_ALIS_FIYATSIZ_RENK_BEDEN", table)
                Else
                    grd.DataSource = DblLocal.GetDataTable("POS_STOK_ARAMA_TXT_ALIS_FIYATSIZ", table)
                End If
            End If
        End If

        Dil.Change(Me, Nothing, Nothing)
        ' The widths assume every query returns AD and STOK_BIRIM columns.
        If Not IsNothing(grd.DataSource) Then
            STOK.Columns("AD").Width = 250
            STOK.Columns("STOK_BIRIM").Width = 50
        End If
        ' Restoring after the widths are set lets a saved layout override them.
        If System.IO.File.Exists(Application.StartupPath + "\STK_GORUNUN.XML") Then
            STOK.RestoreLayoutFromXml(Application.StartupPath + "\STK_GORUNUN.XML")
        End If

        GORUNUM_KAYDET.Text = Dil.Cevir("GORUNUM_KAYDET", False)
        GORUNUM_KAYDET.Font = New Drawing.Font("Segoe UI Semibold", 16, FontStyle.Bold)
        ' Focusing the AD cell of the auto-filter row and opening its editor lets typing filter by
        ' name at once.
        STOK.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        STOK.FocusedColumn = STOK.Columns("AD")
        STOK.ShowEditor()
        grd.Focus()
    End Sub

    Private Sub Gw_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles STOK.DoubleClick
        ProgramKapat("osk")
        Barkod = secilen_barkodlar()
        Me.Close()
    End Sub

    Private Sub CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CANCEL.Click
        ProgramKapat("osk")
        Me.Close()
    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_X.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        ProgramKapat("osk")
        Barkod = secilen_barkodlar()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns the barcodes of all selected rows in selection order. With no selection it uses the
    ''' focused row only if its handle is 0 or more, so a focus left on the auto-filter row (a
    ''' negative handle) gives an empty list.
    ''' </summary>
    Private Function secilen_barkodlar() As ArrayList
        Dim barkodlar As New ArrayList
        STOK.ActiveFilter.Clear()
        Dim SELECTED_ROWS() As Integer = STOK.GetSelectedRows()
        If SELECTED_ROWS.Count = 0 Then
            Dim ROWHANDLE As Integer = STOK.FocusedRowHandle
            If ROWHANDLE >= 0 Then
                barkodlar.Add(STOK.GetRowCellValue(ROWHANDLE, STOK.Columns("BARKOD")).ToString)
            End If
        Else
            For Each RH As Integer In SELECTED_ROWS
                barkodlar.Add(STOK.GetRowCellValue(RH, STOK.Columns("BARKOD")).ToString)
            Next
        End If
        Return barkodlar
    End Function
    Private Sub Gw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles STOK.KeyDown
        If e.KeyCode = Keys.Enter Then
            ProgramKapat("osk")
            Barkod = secilen_barkodlar()
            Me.Close()
        End If
    End Sub

    Private Sub harf_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Replaces any active filter with a name-prefix match on the button text, e.g. button "K"
        ' gives ([AD] LIKE 'K%').
        STOK.ActiveFilterString = "([AD] LIKE '" & TryCast(sender, System.Windows.Forms.Button).Text.ToString() & "%')"
    End Sub
    Private Sub STOK_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles STOK.FocusedRowChanged
        SATILIR_BUTON_RENK()
    End Sub
    Private Sub STOK_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles STOK.SelectionChanged
        SATILIR_BUTON_RENK()
    End Sub
    ''' <summary>
    ''' Works out the button text and colour, and the Finally block applies them on every Exit Sub
    ''' inside the Try. The early exit above the Try leaves the button untouched. With no usable row
    ''' it shows the blue SATILIR default.
    ''' </summary>
    Private Sub SATILIR_BUTON_RENK()
        If Not STOK.Columns.Contains(STOK.Columns("SATILIR")) Then Exit Sub
        Dim BTN_TEXT As String = Dil.Cevir("SATILIR", False)
        Dim BACK_COLOR As Drawing.Color = Drawing.Color.CornflowerBlue
        Try
            Dim SELECTED_ROWS() As Integer = STOK.GetSelectedRows()
            If SELECTED_ROWS.Count = 0 Then
                Dim ROW As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
                If Not IsNothing(ROW) Then
                    If Not CBool_(ROW("SATILIR"), False) Then
                        BTN_TEXT = Dil.Cevir("SATILMAZ", False)
                        BACK_COLOR = Drawing.Color.OrangeRed
                        Exit Sub
                    Else
                        BTN_TEXT = Dil.Cevir("SATILIR", False)
                        BACK_COLOR = Drawing.Color.CornflowerBlue
                        Exit Sub
                    End If
                End If
            Else
                ' -1 means no row of that kind was seen and 1 means one was. For example, one
                ' sellable and one unsellable row selected gives the orange mixed state.
                Dim SATILIR As Integer = -1
                Dim SATILMAZ As Integer = -1
                For Each RH As Integer In SELECTED_ROWS
                    Dim ROW As DataRow = STOK.GetDataRow(RH)
                    If Not IsNothing(ROW) Then
                        If Not CBool_(ROW("SATILIR"), False) Then
                            SATILMAZ = 1
                        Else
                            SATILIR = 1
                        End If
                    End If
                Next
                If SATILMAZ = 1 AndAlso SATILIR = 1 Then
                    BTN_TEXT = Dil.Cevir("SATILMAZ_SATILIR", False)
                    BACK_COLOR = Drawing.Color.Orange
                    Exit Sub
                ElseIf SATILIR = 1 Then
                    BTN_TEXT = Dil.Cevir("SATILIR", False)
                    BACK_COLOR = Drawing.Color.CornflowerBlue
                    Exit Sub
                ElseIf SATILMAZ = 1 Then
                    BTN_TEXT = Dil.Cevir("SATILMAZ", False)
                    BACK_COLOR = Drawing.Color.OrangeRed
                    Exit Sub
                End If
            End If

        Finally
            Me.SATILIR.Text = BTN_TEXT
            Me.SATILIR.BackColor = BACK_COLOR
        End Try
    End Sub
    ''' <summary>
    ''' Flips SATILIR on each chosen row and saves it at once, one statement per row. A row that
    ''' becomes unsellable inserts its barcode and location into POS_SATILMAZ, and one that becomes
    ''' sellable deletes that entry. Single quotes in the barcode are doubled.
    ''' </summary>
    Private Sub SATILIR_Click(sender As Object, e As EventArgs) Handles SATILIR.Click
        STOK.ActiveFilter.Clear()
        Dim SELECTED_ROWS() As Integer = STOK.GetSelectedRows()
        If SELECTED_ROWS.Count = 0 Then
            Dim ROW As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
            If Not IsNothing(ROW) Then
                ' The flag is flipped before the SQL is built, so the statement follows the new
                ' value.
                ROW("SATILIR") = Not CBool_(ROW("SATILIR"), False)
                Dim BARKOD As String = ROW("BARKOD").ToString
                Dim SQL As String
                If Not CBool_(ROW("SATILIR"), False) Then
                    SQL = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & BARKOD.Replace("'", "''") & "'," & Lokasyon & ")"
                Else
                    SQL = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & BARKOD.Replace("'", "''") & "' AND LOKASYON=" & Lokasyon
                End If
                DblLocal.SaveRow(SQL, True)
            End If
        Else
            For Each RH As Integer In SELECTED_ROWS
                Dim ROW As DataRow = STOK.GetDataRow(RH)
                If Not IsNothing(ROW) Then
                    ROW("SATILIR") = Not CBool_(ROW("SATILIR"), False)
                    Dim BARKOD As String = ROW("BARKOD").ToString
                    Dim SQL As String
                    If Not CBool_(ROW("SATILIR"), False) Then
                        SQL = "INSERT INTO POS_SATILMAZ (BARKOD,LOKASYON)VALUES('" & BARKOD.Replace("'", "''") & "'," & Lokasyon & ")"
                    Else
                        SQL = "DELETE FROM POS_SATILMAZ WHERE BARKOD ='" & BARKOD.Replace("'", "''") & "' AND LOKASYON=" & Lokasyon
                    End If
                    DblLocal.SaveRow(SQL, True)
                End If
            Next
        End If
        ' Refreshes the button so it reflects the toggled values.
        SATILIR_BUTON_RENK()
    End Sub

    Private Sub GORUNUM_KAYDET_Click(sender As Object, e As EventArgs) Handles GORUNUM_KAYDET.Click
        ' Writes to the same file the load step restores from.
        STOK.SaveLayoutToXml(Application.StartupPath + "\STK_GORUNUN.XML")
    End Sub

    Private Sub Stok_arama_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through CANCEL so it takes the same close path.
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the quantity dialog for the focused row. It does nothing when no data row is focused
    ''' or the barcode is blank.
    ''' </summary>
    Private Sub MIKTAR_Click(sender As Object, e As EventArgs) Handles MIKTAR.Click
        Dim selectedROW As DataRow = STOK.GetDataRow(STOK.FocusedRowHandle)
        If Not IsNothing(selectedROW) Then
            Dim BARKOD As String = selectedROW("BARKOD").ToString
            If BARKOD.Trim = "" Then Exit Sub

            ' The Using block disposes the StokMiktarFrm instance after its dialog closes.
            Using StokMiktarFrm
                StokMiktarFrm.Barkod = BARKOD
                StokMiktarFrm.Ad = selectedROW("AD").ToString
                StokMiktarFrm.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub StokAramafrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Detaches the data source so the grid no longer refers to the query's table after
        ' closing.
        grd.DataSource = Nothing
    End Sub
End Class
