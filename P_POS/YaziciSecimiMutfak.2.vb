''' <summary>
''' Shows a modal-style grid of printer buttons built from PosYaziciAdlari and records the user's
''' choice in SecilenYazici. On load, it re-enables the main POS form if that form is visible but
''' disabled, closes the waiting message, sets the localized caption and centers the form on the
''' screen. Clicking a printer button stores that button's Tag as an integer and closes the form.
''' The YAZDIRMA button closes the form with 0, so callers read SecilenYazici after the form closes
''' and treat 0 as no printer.
''' </summary>
Public Class YaziciSecimiMutfak
    Public SecilenYazici As Integer

    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Forms.Pos_ekrani.Visible = True AndAlso My.Forms.Pos_ekrani.Enabled = False Then
            My.Forms.Pos_ekrani.Enabled = True
        End If
        WaitingMessage.BekleyiciMessageClose()
        BIR_YAZICI_SECINIZ.Text = Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' Integer division centers the form within the ScreenW by ScreenH area.
        Location = New Point((ScreenW - Me.Width) \ 2, (ScreenH - Me.Height) \ 2)
        Listele()
    End Sub
    Private Sub Listele()
        Dim ListeAdet As Integer = PosYaziciAdlari.Count
        ' The panel is hidden while its controls and styles are rebuilt, and shown again only
        ' after every button has been added.
        Yazicilar.Visible = False
        Yazicilar.Controls.Clear()
        Yazicilar.ColumnStyles.Clear()
        Yazicilar.RowStyles.Clear()
        Yazicilar.Dock = DockStyle.Fill
        Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' EnBuyukOrtakBolen is expected to return the grid size as "columns-rows" text for the
        ' printer count. The first part becomes the column count and the second part the row
        ' count.
        Dim parca() As String = Split(EnBuyukOrtakBolen(ListeAdet, False), "-")

        Dim sutun As Integer = CInt_(parca(0), 0)
        Dim satir As Integer = CInt_(parca(1), 0)

        Yazicilar.ColumnCount = sutun
        For a As Integer = 1 To sutun
            ' Giving every column and every row the same percent weight makes all cells share the
            ' panel space equally.
            Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        Yazicilar.RowCount = satir
        For b As Integer = 1 To satir
            Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each item As AdAciklamaDto In PosYaziciAdlari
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
                .Text = item.ACIKLAMA

                ' Labels shorter than 4 characters, such as "B1", get a 16-point font. Longer
                ' labels get an 11-point font.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
                End If
                ' BtnClick later converts this value to an integer and stores it as the selected
                ' printer number.
                .Tag = item.AD
                .Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
            End With
            Yazicilar.Controls.Add(btn)
            ' Removing the handler before adding it keeps exactly one Click handler attached to
            ' each button.
            RemoveHandler btn.Click, AddressOf BtnClick
            AddHandler btn.Click, AddressOf BtnClick
        Next
        Yazicilar.Visible = True
    End Sub
    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        SecilenYazici = CInt_(btn.Tag, 0)
        Me.Close()
    End Sub

    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' A value of 0 tells the caller that no printer was chosen.
        SecilenYazici = 0
        Me.Close()
    End Sub
End Class
