Public Class YaziciSecimiMutfak
    ''' <summary>
    ''' The caller reads this after the form closes. It is 0 when the close label was used or when a
    ''' button's tag does not convert to an integer.
    ''' </summary>
    Public SecilenYazici As Integer
    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The main screen is re-enabled only if it is showing, so it is not left locked behind
        ' this top-most dialog.
        If Pos_ekrani.Visible Then
            If Not Pos_ekrani.Enabled Then
                Pos_ekrani.Enabled = True
            End If
        End If
        WaitingMessage.BekleyiciMessageClose()
        BIR_YAZICI_SECINIZ.Text = Sabitler.Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' Integer division centres the dialog on the screen size stored in Sabitler, not on the
        ' form's own screen.
        Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        Listele()
    End Sub

    Private Sub Listele()
        Dim yaziciSayisi As Integer = Sabitler.PosYaziciAdlari.Count
        ' The panel is hidden while it is rebuilt, and the designer's styles are cleared.
        ' Otherwise the fixed designer column and row would mix with the generated grid.
        Yazicilar.Visible = False
        Yazicilar.Controls.Clear()
        Yazicilar.ColumnStyles.Clear()
        Yazicilar.RowStyles.Clear()
        Yazicilar.Dock = DockStyle.Fill
        Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The helper returns the grid as a "columns-rows" string. A part that does not parse
        ' becomes 0 columns or rows.
        Dim VbolenSBolen As String = Sabitler.EnBuyukOrtakBolen(yaziciSayisi, False)
        Dim boyutlar As String() = Split(VbolenSBolen, "-")
        Dim columnNo As Integer = Sabitler.CInt_(boyutlar(0), 0)
        Dim rowNo As Integer = Sabitler.CInt_(boyutlar(1), 0)
        Yazicilar.ColumnCount = columnNo
        For index = 1 To columnNo
            Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        Yazicilar.RowCount = rowNo
        For index = 1 To rowNo
            Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        ' Buttons are added in the order of PosYaziciAdlari and fill the cells left to right, row
        ' by row. Each button's Tag holds AD, which BtnClick turns into the selected printer.
        For Each oYazici As AdAciklamaDto In Sabitler.PosYaziciAdlari
            Dim yaziciButton As New Button()
            With yaziciButton
                .Dock = DockStyle.Fill
                .Visible = True
                .BackColor = Color.DodgerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .FlatStyle = FlatStyle.Flat
                .Text = oYazici.ACIKLAMA
                ' Labels shorter than 4 characters get the larger font. For example, "B1" is drawn
                ' at 16 pt and "Kitchen" at 11 pt.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
                End If
                .Tag = oYazici.AD
                .Margin = New Padding(0, 0, 1, 1)
            End With
            Yazicilar.Controls.Add(yaziciButton)
            RemoveHandler yaziciButton.Click, AddressOf BtnClick
            AddHandler yaziciButton.Click, AddressOf BtnClick
        Next
        Yazicilar.Visible = True
    End Sub


    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim button As Button = TryCast(sender, Button)
        SecilenYazici = Sabitler.CInt_(button.Tag, 0)
        Me.Close()
    End Sub

    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        SecilenYazici = 0
        Me.Close()
    End Sub

End Class
