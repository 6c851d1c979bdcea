Imports Extensions

Public Class IkramSebebiFrm
    ''' <summary>
    ''' Reason table that the caller must assign before Load: column 0 becomes each button's Tag and
    ''' column 1 its caption, and a null or empty table leaves the designer's panel untouched.
    ''' </summary>
    Public Dt As DataTable

    Private Sub sec_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' The text change handler already keeps OK disabled for blank notes, so this is a second
        ' check at click time.
        If nottext.Text.ExEmpty Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_SEBEBI_SECILMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If
        ' Setting DialogResult on a modal form closes it and hands this result to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub belgeNotu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, whether confirmed or cancelled.
        ProgramKapat("osk")
    End Sub

    Private Sub belgeNotu_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.KeyPreview = True
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        Dil.Change(Me)
        POS_IPTAL_SEBEPLERI()
        qk(nottext)
    End Sub

    Private Sub POS_IPTAL_SEBEPLERI()
        ' Any failing statement is skipped and execution continues, so a partly built grid can
        ' still be shown.
        On Error Resume Next
        Dim sutun As Integer
        Dim satir As Integer
        Dim ortak As String()
        If IsNothing(Dt) OrElse Dt.Rows.Count = 0 Then Exit Sub
        Dim veri As Integer = Dt.Rows.Count

        ' The panel stays hidden while it is cleared and refilled so its layout is not redrawn
        ' after every added button.
        SEBEPLER_PANEL.Visible = False
        SEBEPLER_PANEL.Controls.Clear()
        SEBEPLER_PANEL.ColumnStyles.Clear()
        SEBEPLER_PANEL.RowStyles.Clear()

        SEBEPLER_PANEL.Dock = DockStyle.Fill

        SEBEPLER_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The result is split on a dash into columns then rows, and a missing or non-numeric part
        ' becomes 0, which adds no styles.
        ortak = Split(EnBuyukOrtakBolen(veri, False), "-")
        sutun = CInt_(ortak(0), 0)
        satir = CInt_(ortak(1), 0)
        SEBEPLER_PANEL.ColumnCount = sutun
        For j As Integer = 1 To sutun Step 1
            SEBEPLER_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        SEBEPLER_PANEL.RowCount = satir
        For k As Integer = 1 To satir Step 1
            SEBEPLER_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        For i As Integer = 0 To Dt.Rows.Count - 1 Step 1

            Dim buton As New Button
            With buton
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New System.Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = Dt.Rows(i).Item(1).ToString
                .Tag = Dt.Rows(i).Item(0)
                .Margin = New Padding(0, 0, 1, 1)
            End With
            SEBEPLER_PANEL.Controls.Add(buton)
            ' Removing first ensures each button has exactly one click handler.
            RemoveHandler buton.Click, AddressOf not_click
            AddHandler buton.Click, AddressOf not_click

        Next

        SEBEPLER_PANEL.Visible = True
        Err.Clear()
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each ctrl As Control In SEBEPLER_PANEL.Controls
            If Not TypeOf ctrl Is Button Then Continue For
            ' Only re-enables a button whose caption no longer appears in the note, for example
            ' after the user deletes it; disabling happens in not_click.
            If InStr(nottext.Text, ctrl.Text) = 0 Then ctrl.Enabled = True
        Next
        If String.IsNullOrWhiteSpace(nottext.Text) Then OK.Enabled = False Else OK.Enabled = True
    End Sub

    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' A space goes before every picked reason, so the note begins with one. Setting Text
        ' raises TextChanged before the button is disabled.
        nottext.Text += " ".ToString & btn.Text
        btn.Enabled = False
    End Sub

    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ikram_sebebi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub
End Class
