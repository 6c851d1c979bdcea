' A form for editing the document note of the POS record in PosId, which callers must set before
' the form loads. On load it builds a grid of preset-note buttons from POS_BELGE_NOTLARI, loads
' any existing note into nottext and attaches the on-screen keyboard button. Clicking a preset
' appends its text and disables that button, and editing the text re-enables presets whose text is
' no longer present. OK saves the note, either by updating the loaded note or by creating a new
' one.
Option Explicit On
Public Class BelgeNotuFrm
    Public PosId As Int64
    Dim _belgeNotu As Notlar
    Private Sub Vazgec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub

    Private Sub Sec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        ' If a note was found at load it is updated in place, otherwise a new record of type
        ' BELGE_NOTU is created for PosId.
        If Not IsNothing(_belgeNotu) Then
            _belgeNotu.Notu = nottext.Text
            _belgeNotu.Save()
        Else
            'belge notunu kaydet
            Dim n As New Notlar
            n.NewSave(PosId, nottext.Text, Notlar.Tip.BELGE_NOTU)
        End If

        ' Blank or whitespace-only text also empties the NOTU column of the POS_GECICI row with
        ' this ID.
        If nottext.Text.Trim = "" Then
            DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='' WHERE ID=" & PosId, True)
        End If

        Me.Close()
    End Sub

    Private Sub MeFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the "osk" program that the keyboard button may have started.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles Me.Load
        Dil.Change(Me)
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        Listele()
        ' Runs after Listele, so the enabled state of the presets comes from the text nottext held
        ' when the grid was built.
        _belgeNotu = Notlar.GetNot(PosId)
        If Not IsNothing(_belgeNotu) Then
            nottext.Text = _belgeNotu.ToString
        End If
        KlavyeYerlestir.klavye_yerlestir(Me.nottext)
    End Sub

    Private Sub Listele()
        Using rs = DblLocal.GetDataTable("SELECT ID,AD FROM POS_BELGE_NOTLARI  " & _
                               " WHERE NOT AD IS NULL")
            If Not IsNothing(rs) AndAlso rs.Rows.Count > 0 Then
                Dim rcnt As Int32 = rs.Rows.Count
                NOTLAR_PANEL.Visible = False
                NOTLAR_PANEL.Controls.Clear()
                NOTLAR_PANEL.ColumnStyles.Clear()
                NOTLAR_PANEL.RowStyles.Clear()
                NOTLAR_PANEL.Dock = DockStyle.Fill
                NOTLAR_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
                ' The helper's result is split on "-", and the first part is used as the column
                ' count and the second as the row count.
                Dim sc() As String = Split(EnBuyukOrtakBolen(rcnt, False), "-")
                Dim sc1 As Int32 = CInt_(sc(0), 0)
                Dim sc2 As Int32 = CInt_(sc(1), 0)
                Dim Col As Int32
                Dim Row As Int32
                NOTLAR_PANEL.ColumnCount = sc1
                For x As Int32 = 1 To sc1
                    NOTLAR_PANEL.ColumnStyles.Add(New  _
                    System.Windows.Forms.ColumnStyle(  _
                    System.Windows.Forms.SizeType.Percent, 100))
                Next
                NOTLAR_PANEL.RowCount = sc2
                For x As Int32 = 1 To sc2
                    NOTLAR_PANEL.RowStyles.Add(New  _
                    System.Windows.Forms.RowStyle(  _
                    System.Windows.Forms.SizeType.Percent, 100))
                Next

                Col = 0
                ' Row starts at -1 because item 0 satisfies i Mod sc1 = 0 and moves it to row 0;
                ' with sc1 = 3, items 0–2 fill row 0 and item 3 wraps to row 1, column 0.
                Row = -1
                For i As Int32 = 0 To rs.Rows.Count - 1
                    Dim lblx As New Button
                    With lblx
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .BackColor = Color.CornflowerBlue
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        .Text = rs.Rows(i)(1).ToString
                        ' A preset whose text already occurs in the note starts disabled so it
                        ' cannot be added twice.
                        If InStr(nottext.Text, lblx.Text) > 0 Then .Enabled = False
                        ' Tag keeps the preset's ID from the first selected column.
                        .Tag = rs.Rows(i)(0)
                        .Margin = New Padding(0, 0, 1, 1)
                    End With
                    If i Mod sc1 = 0 Then
                        Col = 0
                        Row += 1
                    End If
                    NOTLAR_PANEL.Controls.Add(lblx, Col, Row)
                    Col += 1
                    ' Removing the handler before adding it keeps at most one Not_click
                    ' subscription on the button.
                    RemoveHandler lblx.Click, AddressOf Not_click
                    AddHandler lblx.Click, AddressOf Not_click
                Next

            End If
            NOTLAR_PANEL.Visible = True
        End Using
    End Sub

    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim ClickButton As Button = TryCast(sender, Button)
        ' Each preset is appended after a space, and the caret then moves to the end of the text.
        nottext.Text &= " " & ClickButton.Text
        nottext.SelectionStart = nottext.Text.Length
        ClickButton.Enabled = False
    End Sub

    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each ctl As Control In NOTLAR_PANEL.Controls
            ' InStr checks for a substring, so a preset stays disabled while its text appears
            ' anywhere, even inside a longer word.
            If TypeOf ctl Is Button AndAlso InStr(nottext.Text, ctl.Text) = 0 Then
                ctl.Enabled = True
            End If
        Next

    End Sub

    Private Sub Belge_notu_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the Cancel button so it takes the same close path.
            CANCEL.PerformClick()
        End If
    End Sub

End Class
