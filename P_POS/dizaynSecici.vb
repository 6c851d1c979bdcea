Imports System.Windows.Forms

''' <summary>
''' Shows a borderless, topmost dialog that turns the report file paths in Dizaynlar into a grid of
''' buttons and hands the user's choice back through public fields. The caller must fill Dizaynlar
''' before the form loads. Load then centres the window and calls Listele, which rebuilds the grid.
''' A button click stores that button's path in SecilenDizayn and closes, while the close label
''' clears it and sets Vazgec. After closing, the caller reads SecilenDizayn, or Vazgec for a
''' cancel.
''' </summary>
Public Class dizaynSecici
    Public SecilenDizayn As String = String.Empty
    Public Vazgec As Boolean = False
    Public Dizaynlar As Generic.List(Of String)

    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Resets the cancel flag each time the form is shown, so a reused instance does not report
        ' an old cancel.
        Vazgec = False
        If Pos_ekrani.Visible Then
            If Pos_ekrani.Enabled = False Then
                Pos_ekrani.Enabled = True
            End If
        End If
        WaitingMessage.BekleyiciMessageClose()
        BIR_DIZAYN_SECINIZ.Text = Dil.Cevir("BIR_DIZAYN_SECINIZ")
        Me.TopMost = True
        ' Integer division centres the form in the ScreenW by ScreenH area; for a width of 1920
        ' and a form width of 800, X is 560.
        Me.Location = New Point((ScreenW - Me.Width) \ 2, (ScreenH - Me.Height) \ 2)

        Listele()
    End Sub

    Private Sub Listele()
        Dim k As Integer = Dizaynlar.Count
        ' Hiding the panel while it is cleared and refilled keeps a half-built grid off the screen
        ' until the last button is added.
        DizaynlarPanel.Visible = False
        DizaynlarPanel.Controls.Clear()
        DizaynlarPanel.ColumnStyles.Clear()
        DizaynlarPanel.RowStyles.Clear()
        DizaynlarPanel.Dock = DockStyle.Fill
        DizaynlarPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None


        ' EnBuyukOrtakBolen(k) must return text of the form "columns-rows", since part 0 becomes
        ' the column count and part 1 the row count.
        Dim OrtakBolen As String() = Split(EnBuyukOrtakBolen(k), "-")
        Dim colum As Integer = CInt_(OrtakBolen(0))
        Dim row As Integer = CInt_(OrtakBolen(1))

        DizaynlarPanel.ColumnCount = colum
        For x As Integer = 1 To colum
            ' Equal percent weights give every column the same width, and the row loop below does
            ' the same for heights.
            DizaynlarPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        DizaynlarPanel.RowCount = row
        For x As Integer = 1 To row
            DizaynlarPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each YaziciIsmi As String In Dizaynlar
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
                ' Worked example: if the helper yields "Kasa-Fisi.frx", this gives "kasa-fisi" and
                ' the next line gives "Kasa fisi". The case-sensitive ".frx" match runs before
                ' ToLower, so ".FRX" is not removed.
                .Text = GetFileNameToPath(YaziciIsmi).Replace(".frx", "").Replace("NOT_DOT", "").ToLower
                .Text = Mid(.Text, 1, 1).ToUpper & Mid(.Text, 2, .Text.Length).Replace("-", " ")


                ' Labels shorter than four characters get the larger font.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                End If

                ' Tag keeps the full path that BtnClick returns, while Text is only the shown
                ' label.
                .Tag = YaziciIsmi.ToString
                .Margin = New Padding(0, 0, 1, 1)
            End With
            DizaynlarPanel.Controls.Add(btn)
            ' Removing the handler before adding it keeps exactly one Click subscription per
            ' button.
            RemoveHandler btn.Click, AddressOf Me.BtnClick
            AddHandler btn.Click, AddressOf Me.BtnClick
        Next
        DizaynlarPanel.Visible = True
    End Sub

    Private Sub BtnClick(sender As System.Object, e As System.EventArgs)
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

''' <summary>
''' Button that carries an integer Value alongside its text.
''' </summary>
Public Class NumberValueButton
    Inherits Button

    Public Property Value As Integer

End Class
