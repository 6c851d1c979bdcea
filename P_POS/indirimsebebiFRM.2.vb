' Shows the discount reasons in IndirimSebepleri as a grid of buttons and collects the user's
' choice as text in nottext. Clicking a reason appends its text and disables that button. Editing
' the text re-enables any button whose text no longer appears and turns SEC on or off. SEC closes
' with OK only when text is present; VAZGEC or Escape closes with Ignore. IndirimSebepleri must be
' set before the form loads.
Imports System.Windows.Forms
Imports Extensions

Public Class indirimsebebiFRM
    Public IndirimSebepleri As List(Of IdAdDto)
    Private Sub sec_Click(sender As Object, e As EventArgs) Handles SEC.Click
        ' SEC is already disabled for whitespace text, but this check still blocks OK if the click
        ' gets through.
        If nottext.Text.ExEmpty() Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_SEBEBI_SECILMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ProgramKapat("osk")
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        Dil.Change(Me)
        ' Escape reaches me_KeyDown only because the form previews key presses before its child
        ' controls do.
        Me.KeyPreview = True

        PosIndirimSebepleriniListele()
        nx(nottext)
    End Sub

    Private Sub PosIndirimSebepleriniListele()
        ' Any failing step is skipped; if IndirimSebepleri is Nothing, Count fails, _top stays 0
        ' and the loop is skipped.
        On Error Resume Next
        Dim _top As Integer = IndirimSebepleri.Count
        SEBEPLER_PANEL.Visible = False
        SEBEPLER_PANEL.Controls.Clear()
        SEBEPLER_PANEL.ColumnStyles.Clear()
        SEBEPLER_PANEL.RowStyles.Clear()

        SEBEPLER_PANEL.Dock = DockStyle.Fill

        SEBEPLER_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The first part of the returned text sets the column count and the second sets the row
        ' count.
        Dim ebob As String() = Split(EnBuyukOrtakBolen(_top, False), "-")
        Dim col As Integer = CInt_(ebob(0), 0)
        Dim row As Integer = CInt_(ebob(1), 0)

        SEBEPLER_PANEL.ColumnCount = col

        For i As Integer = 1 To col
            SEBEPLER_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        SEBEPLER_PANEL.RowCount = row

        For i As Integer = 1 To row
            SEBEPLER_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each sebep As IdAdDto In IndirimSebepleri
            Dim b As New Button
            With b
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = System.Drawing.Color.CornflowerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = sebep.Ad
                .Tag = sebep.Id
                .Margin = New Padding(0, 0, 1, 1)
            End With

            SEBEPLER_PANEL.Controls.Add(b)

            RemoveHandler b.Click, AddressOf not_click
            ' The handler is removed before it is added, so each button keeps exactly one
            ' subscription.
            AddHandler b.Click, AddressOf not_click

        Next
        SEBEPLER_PANEL.Visible = True
        Err.Clear()
    End Sub

    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' A leading space separates each appended reason from the previous text.
        nottext.Text = nottext.Text + " " & btn.Text

        ' The button stays disabled so the same reason cannot be appended twice.
        btn.Enabled = False
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each ctrl As Control In SEBEPLER_PANEL.Controls
            If TypeOf ctrl Is Button Then
                ' This is a case-sensitive substring test. A reason whose text sits inside another
                ' chosen reason stays disabled.
                If InStr(nottext.Text, ctrl.Text, CompareMethod.Binary) = 0 Then
                    ctrl.Enabled = True
                End If
            End If
        Next

        If String.IsNullOrWhiteSpace(nottext.Text) Then
            SEC.Enabled = False
        Else
            SEC.Enabled = True
        End If

    End Sub

    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub
End Class
