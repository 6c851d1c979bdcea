' Lists the printers stored in the local POS_YAZICI_ADLAR table as a grid of buttons and hands the
' chosen row's AD value back as an Integer through SecilenYazici. On Load the form re-enables a
' visible POS screen, closes the splash screen, sets the translated heading, stays on top and
' centres itself, then calls Listele. Listele queries the table once, caches the result in dt and
' builds one button per row. A button click converts its Tag and closes the form, while the
' YAZDIRMA button closes the form and leaves 0.
Partial Public Class YaziciSecimiMutfak
    ''' <summary>
    ''' Defaults to 0. Cancelling also leaves 0, so a cancel looks the same as a row whose AD
    ''' converts to 0.
    ''' </summary>
    Public SecilenYazici As Integer
    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Pos_ekrani.Visible Then
            If Not Pos_ekrani.Enabled Then Pos_ekrani.Enabled = True
        End If

        SplashScreenManagerr.CloseSplashScreen()
        BIR_YAZICI_SECINIZ.Text = "     " & Sabitler.Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' The form is centred against Sabitler.ScreenW and ScreenH, not against the bounds of the
        ' form's own screen.
        Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        Listele()
    End Sub
    ''' <summary>
    ''' Holds the query result; once it is set, later Listele calls return without rebuilding the
    ''' grid.
    ''' </summary>
    Private dt As DataTable
    Private Sub Listele()
        If IsNothing(dt) Then
            ' Rows are ordered by ACIKLAMA, so the buttons appear in description order, left to
            ' right and then top to bottom.
            dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM POS_YAZICI_ADLAR ORDER BY ACIKLAMA")
            Dim YaziciSayisi As Integer = dt.Rows.Count
            Yazicilar.Visible = False
            Yazicilar.Controls.Clear()
            Yazicilar.ColumnStyles.Clear()
            Yazicilar.RowStyles.Clear()
            Yazicilar.Dock = DockStyle.Fill
            Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

            ' The grid shape comes from the row count: for a returned "2-3", the grid gets 2
            ' columns and 3 rows.
            Dim array() As String = Split(Sabitler.EnBuyukOrtakBolen(YaziciSayisi, False), "-")
            Dim kolon As Integer = Sabitler.CInt_(array(0), 0)
            Dim satir As Integer = Sabitler.CInt_(array(1), 0)
            Yazicilar.ColumnCount = kolon
            For i As Integer = 1 To kolon
                Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next
            Yazicilar.RowCount = satir
            For i As Integer = 1 To satir
                Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            Dim col As Integer = 0
            Dim row As Integer = -1
            ' Starting at -1 lets the first data row (n = 0) open grid row 0; after that, every
            ' kolon-th row wraps to column 0 of the next grid row.
            Dim n As Integer = -1

            For Each i As DataRow In dt.Rows
                n += 1
                Dim btn As New Button
                With btn
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.DodgerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0

                    .ForeColor = Color.White
                    .FlatStyle = FlatStyle.Flat
                    ' The button shows the ACIKLAMA description, while Tag keeps the AD value that
                    ' becomes the result.
                    .Text = i.Item("ACIKLAMA").ToString
                    If .Text.Length < 4 Then
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                    Else
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End If
                    .Tag = i.Item("AD").ToString
                    .Margin = New Padding(0, 0, 1, 1)
                End With
                If (n Mod kolon = 0) Then
                    col = 0
                    row += 1
                End If
                Yazicilar.Controls.Add(btn, col, row)
                col += 1
                ' Removing the handler before adding it keeps a single BtnClick subscription on
                ' each button.
                RemoveHandler btn.Click, AddressOf BtnClick
                AddHandler btn.Click, AddressOf BtnClick
            Next
            Yazicilar.Visible = True
        End If

    End Sub
    Private Sub BtnClick(sender As Object, e As EventArgs) 'Yazıcı listesinden bir yazıcı seçiliyor.
        Dim Btn As Button = TryCast(sender, Button)
        ' Sabitler.CInt_ converts the AD text held in Tag, with 0 passed as the fallback argument.
        SecilenYazici = Sabitler.CInt_(Btn.Tag, 0)
        Me.Close()
    End Sub

    Private Sub kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' Assigning Nothing to an Integer stores 0.
        SecilenYazici = Nothing
        Me.Close()
    End Sub
End Class
