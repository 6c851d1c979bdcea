''' <summary>
''' Shows each installed Windows printer as a button in a grid and hands the chosen printer name
''' back through SecilenYazici. On Load the form re-enables a visible POS screen, closes the splash
''' screen, sets the translated heading, stays on top and centres itself, then calls Listele to
''' build the grid. Clicking a printer button stores that printer's name and closes the form. The
''' YAZDIRMA button stores an empty string and closes it, so the field holds the result once the
''' form has closed.
''' </summary>
Public Class YaziciSecimi
    ''' <summary>
    ''' Until a button or the close label changes it, this holds the first installed printer, or an
    ''' empty string when none is installed. An empty string means the cashier cancelled.
    ''' </summary>
    Public SecilenYazici As String = If(Printing.PrinterSettings.InstalledPrinters.Count > 0, Printing.PrinterSettings.InstalledPrinters(0).ToString(), String.Empty)

    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only a visible POS screen is re-enabled; a hidden one is left as it is.
        If Pos_ekrani.Visible Then
            If Not Pos_ekrani.Enabled Then Pos_ekrani.Enabled = True
        End If

        SplashScreenManagerr.CloseSplashScreen()
        BIR_YAZICI_SECINIZ.Text = "     " & Sabitler.Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' Integer division centres the form against Sabitler.ScreenW and ScreenH: with values of
        ' 1920 and 1080 and a 600x400 form, the location is (660, 340).
        Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        Listele()
    End Sub
    Private Sub Listele()
        Dim YaziciNo As Integer = Printing.PrinterSettings.InstalledPrinters.Count
        ' The panel is hidden while it is cleared and refilled, and shown again at the end.
        Yazicilar.Visible = False
        Yazicilar.Controls.Clear()
        Yazicilar.ColumnStyles.Clear()
        Yazicilar.RowStyles.Clear()
        Yazicilar.Dock = DockStyle.Fill
        Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' The text from Sabitler.EnBuyukOrtakBolen is split on "-": the first part sets the column
        ' count and the second the row count, and each column and row gets an equal percent share.
        Dim array() As String = Split(Sabitler.EnBuyukOrtakBolen(YaziciNo, False), "-")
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
        ' row and n start at -1 so that the first printer (n = 0) opens row 0. With 3 columns,
        ' printers 0 to 2 fill row 0, columns 0 to 2, and printer 3 wraps to row 1, column 0.
        Dim row As Integer = -1
        Dim n As Integer = -1
        For Each i In Printing.PrinterSettings.InstalledPrinters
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
                .Text = i.ToString
                ' Names shorter than 4 characters get a 20 pt font; longer names get 12 pt.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                End If
                ' Tag keeps the printer name so that BtnClick can read it back.
                .Tag = i.ToString
                .Margin = New Padding(0, 0, 1, 1)
            End With
            If (n Mod kolon = 0) Then
                col = 0
                row += 1
            End If
            Yazicilar.Controls.Add(btn, col, row)
            col += 1
            ' Removing the handler before adding it keeps exactly one BtnClick subscription on
            ' each button.
            RemoveHandler btn.Click, AddressOf BtnClick
            AddHandler btn.Click, AddressOf BtnClick
        Next
        Yazicilar.Visible = True
    End Sub
    Private Sub BtnClick(sender As Object, e As EventArgs) 'Yazıcı listesinden bir yazıcı seçiliyor.
        Dim Btn As Button = TryCast(sender, Button)
        ' The chosen name replaces the first-printer default before the form closes.
        SecilenYazici = Btn.Tag.ToString
        Me.Close()
    End Sub

    Private Sub kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' An empty string marks the dialog as cancelled.
        SecilenYazici = String.Empty
        Me.Close()
    End Sub
End Class
