Imports Extensions

''' <summary>
''' Collects a free-text discount reason, offering one button per preset reason. The caller assigns
''' IndirimSebepleri before showing the form, and Load turns that list into a grid of buttons. Each
''' button appends its text to nottext and disables itself. TextChanged re-enables buttons whose
''' text no longer appears in the note, and enables SEC only while the note has non-whitespace text.
''' SEC returns OK only for a non-empty note, and VAZGEC or Escape returns Ignore.
''' </summary>
Partial Public Class indirimsebebiFRM
    ''' <summary>
    ''' Must be assigned before Load; each item's Ad becomes a button's text and its Id the button's
    ''' Tag.
    ''' </summary>
    Public IndirimSebepleri As List(Of IdAdDto)
    Private Sub sec_Click(sender As Object, e As EventArgs) Handles SEC.Click
        If nottext.Text.ExEmpty Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_SEBEBI_SECILMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
    Private Sub Me_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SetLocationTop(Me, 1)
        Me.KeyPreview = True
        Me.Height = ScreenH - 1
        Dil.Change(Me)
        PosIndirimSebepleriniListele()
        KlavyeYerlestir.nx(nottext)
    End Sub

    Private Sub PosIndirimSebepleriniListele()
        On Error Resume Next
        Dim KayitSayisi As Integer
        KayitSayisi = IndirimSebepleri.Count
        SEBEPLER_PANEL.Visible = False
        SEBEPLER_PANEL.Controls.Clear()
        SEBEPLER_PANEL.ColumnStyles.Clear()
        SEBEPLER_PANEL.RowStyles.Clear()
        SEBEPLER_PANEL.Dock = DockStyle.Fill
        SEBEPLER_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The helper's result is split on "-"; the first part is used as the column count and the
        ' second as the row count.
        Dim StrColRow() As String = Split(EnBuyukOrtakBolen(KayitSayisi, False), "-")
        Dim Col As Integer = CInt_(StrColRow(0), 0)
        Dim Row As Integer = CInt_(StrColRow(1), 0)
        SEBEPLER_PANEL.ColumnCount = Col
        For i As Integer = 1 To Col
            ' Every column and row gets the same percent, so all cells share the panel evenly.
            SEBEPLER_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0))
        Next
        SEBEPLER_PANEL.RowCount = Row
        For j As Integer = 1 To Row
            SEBEPLER_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0))
        Next
        For tt As Integer = 0 To IndirimSebepleri.Count - 1
            Dim Not_ As Button = New Button()
            With Not_
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = IndirimSebepleri.Item(tt).Ad
                .Tag = IndirimSebepleri.Item(tt).Id
                .Margin = New Padding(0, 0, 1, 1)
            End With
            SEBEPLER_PANEL.Controls.Add(Not_)
            ' Removing before adding leaves exactly one handler on the button.
            RemoveHandler Not_.Click, AddressOf not_click
            AddHandler Not_.Click, AddressOf not_click
        Next
        SEBEPLER_PANEL.Visible = True
        Err.Clear()
    End Sub

    Private Sub not_click(sender As Object, e As EventArgs)
        Dim B As Button = TryCast(sender, Button)
        ' The leading space separates reasons, so the first appended reason also starts with a
        ' space.
        nottext.Text = nottext.Text + " " + B.Text
        ' Stops the same reason being appended twice until its text is removed from the note.
        B.Enabled = False
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each item As Control In SEBEPLER_PANEL.Controls
            If TypeOf item Is Button Then
                ' InStr matches substrings, so a reason contained in other note text stays
                ' disabled; this loop only re-enables buttons.
                If InStr(nottext.Text, item.Text) = 0 Then
                    item.Enabled = True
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
        ' Ignore, not OK, is what tells the caller the cashier cancelled.
        DialogResult = DialogResult.Ignore
    End Sub

    Private Sub me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub
End Class
