Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Partial Public Class YaziciSecimi
    ''' <summary>
    ''' Set when the form is created: the first installed printer, or empty when none exist; the
    ''' caller reads it after the form closes.
    ''' </summary>
    Public SecilenYazici As String = If(System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(0).ToString, String.Empty)

    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Pos_ekrani is re-enabled only when it is both visible and disabled.
        If Pos_ekrani.Visible Then
            If Pos_ekrani.Enabled = False Then
                Pos_ekrani.Enabled = True
            End If
        End If
        WaitingMessage.BekleyiciMessageClose()
        BIR_YAZICI_SECINIZ.Text = Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' Centres on ScreenW and ScreenH with integer division; for example, a width of 1024 and a
        ' form 500 wide give x = 262.
        Me.Location = New Point((ScreenW - Me.Width) \ 2, (ScreenH - Me.Height) \ 2)
        Listele()
    End Sub

    Private Sub Listele()
        Dim YaziciSay As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count
        ' The panel stays hidden while it is rebuilt and is shown again after the loop; clearing
        ' first stops a repeat call from stacking old buttons and styles.
        Yazicilar.Visible = False
        Yazicilar.Controls.Clear()
        Yazicilar.ColumnStyles.Clear()
        Yazicilar.RowStyles.Clear()
        Yazicilar.Dock = DockStyle.Fill
        Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The returned string is split on "-" so that the first part sets the column count and the
        ' second the row count, each given equal percent sizes.
        Dim parcalar As String() = Split(EnBuyukOrtakBolen(YaziciSay, False), "-")
        Dim kolon, satir As Integer
        kolon = CInt_(parcalar(0), 0)
        satir = CInt_(parcalar(1), 0)
        Yazicilar.ColumnCount = kolon
        For col As Integer = 1 To kolon
            Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        Yazicilar.RowCount = satir
        For row As Integer = 1 To satir
            Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        Dim Sayac As Int32 = -1
        ' Buttons are added without a cell, so the panel places each one in its next free cell, in
        ' installed-printer order.
        For Each yaz In System.Drawing.Printing.PrinterSettings.InstalledPrinters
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
                .Text = yaz.ToString
                ' Names shorter than four characters get a 16-point font, and all others get 11
                ' points.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
                End If
                ' The printer name is kept in Tag, which BtnClick reads back as the selection.
                .Tag = yaz.ToString
                .Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
            End With
            Yazicilar.Controls.Add(btn)
            ' Removing the handler before adding it leaves exactly one Click handler on each
            ' button.
            RemoveHandler btn.Click, AddressOf BtnClick
            AddHandler btn.Click, AddressOf BtnClick
        Next
        Yazicilar.Visible = True
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim Butonum As Button = TryCast(sender, Button)
        SecilenYazici = Butonum.Tag.ToString
        Close()
    End Sub

    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' An empty name marks a cancel and overwrites the default printer set at creation.
        SecilenYazici = String.Empty
        Close()
    End Sub
End Class
