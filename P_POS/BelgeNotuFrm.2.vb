''' <summary>
''' Lets the user edit two notes tied to the POS record in PosId: a document note and a collection
''' note. PosId must be set before the form loads, because MeLoad reads the existing notes for it
''' into the two text boxes and then Listele builds a grid of quick-insert buttons from
''' POS_BELGE_NOTLARI. Clicking a button appends its caption to the document note and disables the
''' button until that caption no longer appears in the text. On OK, each note is updated, deleted
''' when its box is empty, or created when none existed. IslemYapildi becomes True only on the OK
''' path.
''' </summary>
Public Class BelgeNotuFrm
    Public PosId As Long
    ''' <summary>
    ''' Filled in MeLoad. Nothing means no document note exists yet, and on OK that decides between
    ''' creating a note and updating or deleting one.
    ''' </summary>
    Private _notBelge As Notlar
    Private _notTahsilat As Notlar
    Public IslemYapildi As Boolean

    Private Sub Vazgec_Click(ByVal sender As System.Object,
     ByVal e As System.EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub

    Private Sub Sec_Click(ByVal sender As System.Object,
                          ByVal e As System.EventArgs) Handles OK.Click
        ' Set before anything is saved, so it is True even when neither note changed.
        IslemYapildi = True
        If Not IsNothing(_notBelge) Then
            If nottext.Text.ExEmpty() Then
                Notlar.Delete(PosId, _notBelge.NotTipi)
            Else
                _notBelge.Notu = nottext.Text
                _notBelge.Save()
            End If
        Else
            If Not nottext.Text.ExEmpty() Then
                Dim x As New Notlar
                x.NewSave(PosId, nottext.Text, Notlar.Tip.BELGE_NOTU)
            End If
        End If
        If Not IsNothing(_notTahsilat) Then
            If tahsilatNotu.Text.ExEmpty() Then
                Notlar.Delete(PosId, _notTahsilat.NotTipi)
            Else
                _notTahsilat.Notu = tahsilatNotu.Text
                _notTahsilat.Save()
            End If
        Else
            If Not tahsilatNotu.Text.ExEmpty() Then
                Dim x As New Notlar
                x.NewSave(PosId, tahsilatNotu.Text, Notlar.Tip.TAHSILAT)
            End If
        End If
        ' When both boxes are empty, the NOTU column of the matching POS_GECICI row is also
        ' blanked. PosId is concatenated straight into the SQL text.
        If nottext.Text.ExEmpty() AndAlso tahsilatNotu.Text.ExEmpty() Then
            DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='' WHERE ID=" & PosId, True)
        End If
        Me.Close()

    End Sub

    Private Sub MeFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ProgramKapat("osk")
    End Sub

    Private Sub MeLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dil.Change(Me)
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        ' Existing notes are loaded before Listele runs, so buttons whose caption is already in
        ' the document note start out disabled.
        _notBelge = Notlar.GetBelgeNotu(PosId)
        If Not IsNothing(_notBelge) Then nottext.Text = _notBelge.ToString
        _notTahsilat = Notlar.GetTahsilatNotu(PosId)
        If Not IsNothing(_notTahsilat) Then tahsilatNotu.Text = _notTahsilat.ToString
        Listele()
        nx(nottext)
    End Sub

    Private Sub Listele()
        Dim sql As String = "SELECT ID,AD FROM POS_BELGE_NOTLARI WHERE NOT AD IS NULL"
        Dim t = DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = sql, .GetCache = True, .SetCache = True})
        If t.NotNothing() Then
            Dim i As Integer = t.Value.Rows.Count
            NOTLAR_PANEL.Visible = False
            NOTLAR_PANEL.Controls.Clear()
            NOTLAR_PANEL.ColumnStyles.Clear()
            NOTLAR_PANEL.RowStyles.Clear()
            NOTLAR_PANEL.Dock = DockStyle.Fill
            NOTLAR_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' The part before the dash becomes the column count and the part after it the row
            ' count. CInt_ is given 0 as the fallback for either part.
            Dim cr() As String = Split(EnBuyukOrtakBolen(i, False), "-")
            Dim cc As Integer = CInt_(cr(0), 0)
            Dim rc As Integer = CInt_(cr(1), 0)
            NOTLAR_PANEL.ColumnCount = cc
            ' Every column and row gets 100 percent, so the cells share the panel equally.
            For c = 1 To cc
                NOTLAR_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next

            NOTLAR_PANEL.RowCount = rc
            For r = 1 To rc
                NOTLAR_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            For n = 0 To t.Value.Rows.Count - 1
                Dim btn As New Button
                With btn
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.CornflowerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = CANCEL.ForeColor
                    .FlatStyle = FlatStyle.Flat
                    .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                    .Text = t.Value.Rows(n)(1).ToString

                    ' InStr is a plain substring test, so the button is disabled whenever its
                    ' caption appears anywhere in the note, including inside a longer word.
                    If InStr(nottext.Text, btn.Text) > 0 Then
                        .Enabled = False
                    End If

                    .Tag = t.Value.Rows(n)(0)
                    .Margin = New Padding(0, 0, 1, 1)
                End With
                NOTLAR_PANEL.Controls.Add(btn)
                ' On a freshly created button there is nothing to remove, and the pair leaves
                ' exactly one Click handler.
                RemoveHandler btn.Click, AddressOf Not_click
                AddHandler btn.Click, AddressOf Not_click
            Next
        End If
        NOTLAR_PANEL.Visible = True
    End Sub

    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' A space is always inserted first, so a note that was empty ends up starting with a
        ' space.
        nottext.Text += Chr(32).ToString & btn.Text
        nottext.SelectionStart = nottext.Text.Length
        btn.Enabled = False
    End Sub

    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each nt As Control In NOTLAR_PANEL.Controls
            ' This handler only re-enables buttons. Disabling happens in Not_click and Listele, so
            ' typing a caption by hand leaves its button enabled.
            If TypeOf nt Is Button AndAlso InStr(nottext.Text, nt.Text) = 0 Then
                nt.Enabled = True
            End If
        Next
    End Sub

    Private Sub Belge_notu_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub

    Private Sub TAHSILAT_CARILERI_Click(sender As Object, e As EventArgs) Handles YEMEKCEKI.Click, KREDIKARTI.Click, KT_NAKIT.Click
        ' The collection note is replaced, not appended, with the caption of whichever of the
        ' three buttons was pressed.
        tahsilatNotu.Text = TryCast(sender, Button).Text
    End Sub
End Class
