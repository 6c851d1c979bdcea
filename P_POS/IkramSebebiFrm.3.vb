' Lets the user build a reason note by typing or by clicking reason buttons built from Dt, then
' returns OK or Ignore to the caller. Dt must be set before the form loads, because Load builds
' one button per row into SEBEPLER_PANEL. Each click appends that button's caption to nottext and
' disables the button, while TextChanged re-enables removed captions and keeps OK off for a blank
' note. The on-screen keyboard is attached to nottext on load, and its program is closed when the
' form closes.
Partial Public Class IkramSebebiFrm
    ''' <summary>
    ''' Column 0 of each row becomes a button's Tag and column 1 its caption; if this is Nothing or
    ''' has no rows, no buttons are built.
    ''' </summary>
    Public Dt As DataTable
    ' no CANCEL button stands on the built designer (VAZGEC_Click_1 cancels)
    Private Sub vazgec_Click(sender As Object, e As EventArgs)
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub sec_Click(sender As Object, e As EventArgs) Handles OK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub belgeNotu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub belgeNotu_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.KeyPreview = True
        Sabitler.SetLocationTop(Me, 1)
        Me.Height = Sabitler.ScreenH - 1
        Sabitler.Dil.Change(Me)

        POS_IPTAL_SEBEPLERI()
        KlavyeYerlestir.nx(Me.nottext)
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged

        ' InStr returns 0 when a caption is no longer in the note, so deleting " Gift" re-enables
        ' the Gift button; a caption still found inside other text stays disabled.
        For Each ctrl As Control In SEBEPLER_PANEL.Controls
            If TypeOf ctrl Is Button Then
                If InStr(nottext.Text, ctrl.Text) = 0 Then
                    ctrl.Enabled = True
                End If
            End If
        Next
        ' A note of only spaces counts as blank.
        If nottext.Text.Trim = "" Then
            OK.Enabled = False
        Else
            OK.Enabled = True
        End If

    End Sub
    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' Clicking A and then B gives " A B". The text change raises TextChanged, which then
        ' enables OK.
        nottext.Text &= " " & btn.Text
        btn.Enabled = False
    End Sub

    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' The caller receives Ignore, not Cancel, from this button and from Escape.
        DialogResult = Windows.Forms.DialogResult.Ignore
        Close()
    End Sub

    Private Sub ikram_sebebi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub
    ' joined from IkramSebebiFrm.2.vb (left-out copy): builds one button per reason in Dt
    Private Sub POS_IPTAL_SEBEPLERI()
        On Error Resume Next
        ' Because of On Error Resume Next, a failing step below is skipped instead of stopping the
        ' layout.
        If IsNothing(Dt) OrElse Dt.Rows.Count = 0 Then Exit Sub
        Dim SutunSay As Integer, SatirSay As Integer, boyutlar As String()
        Dim ButonSayisi As Integer = Dt.Rows.Count
        Me.SEBEPLER_PANEL.Visible = False
        Me.SEBEPLER_PANEL.Controls.Clear()
        Me.SEBEPLER_PANEL.ColumnStyles.Clear()
        Me.SEBEPLER_PANEL.RowStyles.Clear()
        Me.SEBEPLER_PANEL.Dock = DockStyle.Fill
        Me.SEBEPLER_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' The helper returns a "columns-rows" string, and its two parts set the grid size; a part
        ' that does not convert becomes 0.
        boyutlar = Split(Sabitler.EnBuyukOrtakBolen(ButonSayisi, False), "-")
        SutunSay = Sabitler.CInt_(boyutlar(0), 0)
        SatirSay = Sabitler.CInt_(boyutlar(1), 0)

        Me.SEBEPLER_PANEL.ColumnCount = SutunSay
        For J As Integer = 1 To SutunSay
            Me.SEBEPLER_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        Me.SEBEPLER_PANEL.RowCount = SatirSay
        For J As Integer = 1 To SatirSay
            Me.SEBEPLER_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For j As Integer = 0 To Dt.Rows.Count - 1
            Dim myItem As New Button
            With myItem
                .FlatStyle = System.Windows.Forms.FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = System.Windows.Forms.DockStyle.Fill
                .Visible = True
                .Font = New Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = Dt.Rows(j)(1).ToString
                .Tag = Dt.Rows(j)(0)
                .Margin = New Padding(0, 0, 1, 1)
            End With
            SEBEPLER_PANEL.Controls.Add(myItem)
            ' Removing the handler first leaves a single subscription, so one click appends the
            ' caption once.
            RemoveHandler myItem.Click, AddressOf not_click
            AddHandler myItem.Click, AddressOf not_click
        Next
        SEBEPLER_PANEL.Visible = True
        Err.Clear()
    End Sub
End Class
