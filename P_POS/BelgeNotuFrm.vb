Imports Extensions
Imports Utility

''' <summary>
''' Loads and edits two notes for the sale identified by PosId: a free-text document note and a
''' payment-type note. On load, Listele builds one phrase button per row of POS_BELGE_NOTLARI, then
''' both existing notes are read into nottext and the tahsilatNotu label, and the on-screen keyboard
''' is attached to nottext. Phrase buttons append their text and disable themselves, while typing
''' re-enables any button whose phrase no longer appears. On OK, each note is deleted if emptied,
''' updated if it existed, or created if new. PosId must be set before the form loads, because every
''' query reads it.
''' </summary>
Partial Public Class BelgeNotuFrm
    Public PosId As Long
    ''' <summary>
    ''' Nothing when the sale had no document note at load, which makes OK create a new record
    ''' instead of updating this one.
    ''' </summary>
    Dim _notBelge As Notlar
    Dim _notTahsilat As Notlar
    ''' <summary>
    ''' Set only on the OK path, so it stays False after Cancel or Escape.
    ''' </summary>
    Public IslemYapildi As Boolean
    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub

    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles OK.Click

        IslemYapildi = True
        If Not IsNothing(_notBelge) Then
            ' An emptied box removes the stored note instead of saving a blank one.
            If nottext.Text.ExEmpty() Then
                Notlar.Delete(PosId, _notBelge.NotTipi)
            Else
                _notBelge.Notu = nottext.Text
                _notBelge.Save()
            End If
        Else
            ' With no earlier note and an empty box, nothing is written.
            If Not nottext.Text.ExEmpty() Then
                Dim nottmp As New Notlar
                nottmp.NewSave(PosId, nottext.Text, Notlar.Tip.BELGE_NOTU)
            End If
        End If

        ' The payment note follows the same delete, update or create rule, driven by the label
        ' text set by the payment buttons.
        If Not IsNothing(_notTahsilat) Then
            If tahsilatNotu.Text.ExEmpty() Then
                Notlar.Delete(PosId, _notTahsilat.NotTipi)
            Else
                _notTahsilat.Notu = tahsilatNotu.Text
                _notTahsilat.Save()
            End If
        Else
            If Not tahsilatNotu.Text.ExEmpty() Then
                Dim nottmp As New Notlar
                nottmp.NewSave(PosId, tahsilatNotu.Text, Notlar.Tip.TAHSILAT)
            End If
        End If

        ' Only when both notes end up empty is the NOTU column of the temporary sale row cleared.
        If nottext.Text.ExEmpty() AndAlso tahsilatNotu.Text.ExEmpty() Then
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='' WHERE ID=" & PosId, True)
        End If

        Me.Close()
    End Sub

    Private Sub MeFormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Runs on every close path, including Cancel and Escape.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.SetLocationTop(Me, 1)

        Me.Height = Sabitler.ScreenH - 1

        ' Listele runs while nottext is still empty, so every phrase button starts enabled;
        ' filling nottext afterwards can only re-enable buttons.
        Listele()

        _notBelge = Notlar.GetBelgeNotu(PosId)
        If Not IsNothing(_notBelge) Then nottext.Text = _notBelge.ToString

        _notTahsilat = Notlar.GetTahsilatNotu(PosId)
        If Not IsNothing(_notTahsilat) Then tahsilatNotu.Text = _notTahsilat.ToString

        KlavyeYerlestir.nx(nottext)
    End Sub


    Private Sub Listele()
        Dim _DA = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {
                                                          .Sql = "SELECT ID,AD FROM POS_BELGE_NOTLARI WHERE NOT AD IS NULL",
                                                          .GetCache = True, .SetCache = True})
        ' Without data, the designer layout stays and the panel is shown again at the end.
        If _DA.NotNothing() Then
            Dim Toplam As Integer = _DA.Value.Rows.Count

            ' Hidden while being rebuilt, and shown again after the loop.
            NOTLAR_PANEL.Visible = False
            NOTLAR_PANEL.Controls.Clear()
            NOTLAR_PANEL.ColumnStyles.Clear()
            NOTLAR_PANEL.RowStyles.Clear()
            NOTLAR_PANEL.Dock = System.Windows.Forms.DockStyle.Fill
            NOTLAR_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' The result is split on "-"; the first part is the column count and the second the
            ' row count.
            Dim ebob() As String = Strings.Split(EnBuyukOrtakBolen(Toplam), "-")
            Dim X As Integer = CInt_(ebob(0))
            Dim Y As Integer = CInt_(ebob(1))
            NOTLAR_PANEL.ColumnCount = X
            For iu As Integer = 1 To X
                NOTLAR_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next

            NOTLAR_PANEL.RowCount = Y
            For iu As Integer = 1 To Y
                NOTLAR_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next


            For i As Integer = 0 To _DA.Value.Rows.Count - 1
                Dim Buttom As New Button
                With Buttom
                    .Dock = System.Windows.Forms.DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.CornflowerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = CANCEL.ForeColor
                    .FlatStyle = System.Windows.Forms.FlatStyle.Flat
                    .Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold)
                    .Text = _DA.Value.Rows(i).Item(1).ToString
                    ' A phrase already in the note starts disabled, so it cannot be added twice.
                    If InStr(nottext.Text, Buttom.Text) > 0 Then .Enabled = False
                    .Tag = _DA.Value.Rows(i).Item(0)
                    .Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
                End With
                NOTLAR_PANEL.Controls.Add(Buttom)
                RemoveHandler Buttom.Click, AddressOf Not_click
                AddHandler Buttom.Click, AddressOf Not_click
            Next i
        End If
        NOTLAR_PANEL.Visible = True
    End Sub


    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim bt As Button = TryCast(sender, Button)

        ' A space is always placed before the phrase, so "" plus "Acil" gives " Acil". MaxLength
        ' does not limit text set from code.
        nottext.Text = nottext.Text + " " + bt.Text
        nottext.SelectionStart = nottext.Text.Length
        bt.Enabled = False
    End Sub

    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each item As Control In NOTLAR_PANEL.Controls

            If TypeOf (item) Is Button Then
                ' Only re-enables: deleting "Acil" from the box re-enables the "Acil" button, and
                ' a button is never disabled here.
                If InStr(nottext.Text, item.Text) = 0 Then item.Enabled = True
            End If
        Next
    End Sub


    Private Sub Belge_notu_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the Cancel button, so it follows the same close path without
            ' saving.
            CANCEL.PerformClick()
        End If
    End Sub

    Private Sub TAHSILAT_CARILERI_Click(sender As Object, e As EventArgs) Handles KT_NAKIT.Click, YEMEKCEKI.Click, KREDIKARTI.Click
        ' The caption itself, such as "Nakit", becomes the payment note that OK saves.
        tahsilatNotu.Text = TryCast(sender, Button).Text
    End Sub
End Class
