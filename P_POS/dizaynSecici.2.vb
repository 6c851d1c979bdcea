' Lets the user pick one print design from the paths in Dizaynlar, which must be set before the
' form loads, because Load reads Dizaynlar.Count. Listele builds a grid with one button per path.
' Its column and row counts come from the "columns-rows" string returned by EnBuyukOrtakBolen.
' Clicking a design stores its full path in SecilenDizayn and closes the form with Vazgec False.
' The YAZDIRMA button clears SecilenDizayn and sets Vazgec True. The caller reads both fields
' after the form closes.
Partial Public Class dizaynSecici
    Public SecilenDizayn As String = String.Empty
    Public Vazgec As Boolean = False
    Public Dizaynlar As List(Of String)
    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Vazgec = False
        ' Re-enables the POS screen if it is visible but disabled, so that it is usable again once
        ' this chooser opens.
        If Pos_ekrani.Visible AndAlso Pos_ekrani.Enabled = False Then Pos_ekrani.Enabled = True
        BekleyiciMessageClose()

        BIR_DIZAYN_SECINIZ.Text = Dil.Cevir("BIR_DIZAYN_SECINIZ", False)

        Me.TopMost = True
        ' Centres the form on the ScreenW by ScreenH area using integer division.
        Me.Location = New Point((ScreenW - Me.Width) \ 2, (ScreenH - Me.Height) \ 2)

        Listele()
    End Sub
    Private Sub Listele()
        Dim DizaynSayisi As Integer = Dizaynlar.Count
        With DizaynlarPanel
            ' Hides the panel while it is rebuilt, so it does not repaint after every added
            ' control.
            .Visible = False
            .Controls.Clear()
            .ColumnStyles.Clear()
            .RowStyles.Clear()
            .Dock = DockStyle.Fill
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.None

            ' The divisor helper is expected to return a "columns-rows" pair. A missing or
            ' non-numeric part becomes 0 through CInt_.
            Dim ParcalarStr() As String = Split(EnBuyukOrtakBolen(DizaynSayisi, False), "-")
            Dim MasaTopColumnSayisi As Integer = CInt_(ParcalarStr(0), 0)
            Dim MasaTopRowSayisi As Integer = CInt_(ParcalarStr(1), 0)

            .ColumnCount = MasaTopColumnSayisi
            For i As Integer = 1 To MasaTopColumnSayisi
                ' Every column and row gets an equal percent share, so all cells are the same
                ' size.
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next

            .RowCount = MasaTopRowSayisi
            For i As Integer = 1 To MasaTopRowSayisi
                .RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next


            For Each dizayn As String In Dizaynlar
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

                    ' The replacements run before ToLower, so they match only the exact case
                    ' written here.
                    .Text = GetFileNameToPath(dizayn).Replace(".frx", "").Replace("NOT_DOT", "").ToLower
                    ' For example, "FIS-KASA.frx" becomes "fis-kasa", and then "Fis kasa".
                    .Text = Mid(.Text, 1, 1).ToUpper & Mid(.Text, 2, .Text.Length).Replace("-", " ")
                    ' Names shorter than four characters get a larger font.
                    If .Text.Length < 4 Then
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                    Else
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End If
                    ' The Tag keeps the untouched path that BtnClick hands back as SecilenDizayn.
                    .Tag = dizayn.ToString
                    .Margin = New Padding(0, 0, 1, 1)
                End With
                .Controls.Add(btn)
                ' Removing the handler before adding it ensures the click is wired only once.
                RemoveHandler btn.Click, AddressOf BtnClick
                AddHandler btn.Click, AddressOf BtnClick
            Next
            .Visible = True
        End With
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        SecilenDizayn = btn.Tag.ToString
        Vazgec = False
        Me.Close()
    End Sub

    Private Sub kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        SecilenDizayn = String.Empty
        Vazgec = True
        Me.Close()
    End Sub
End Class
