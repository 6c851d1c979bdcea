Partial Public Class IkramSebebiFrm
    Public Dt As DataTable
    Private Sub vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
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
        Sabitler.SetLocationTop(Me, 1)
        Me.Height = Sabitler.ScreenH - 1
        Sabitler.Dil.Change(Me)

        POS_IPTAL_SEBEPLERI()
        KlavyeYerlestir.nx(Me.nottext)
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged

        For Each ctrl As Control In SEBEPLER_PANEL.Controls
            If TypeOf ctrl Is Button Then
                ' InStr returns 0 when the button text is no longer in the note, so a preset
                ' reason disabled after a tap becomes tappable again once it is erased.
                If InStr(nottext.Text, ctrl.Text) = 0 Then
                    ctrl.Enabled = True
                End If
            End If
        Next
        ' A note of only spaces still counts as empty, so Confirm stays disabled.
        If nottext.Text.Trim = "" Then
            OK.Enabled = False
        Else
            OK.Enabled = True
        End If

    End Sub
    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        nottext.Text &= " ".ToString() & btn.Text
        ' Disabling stops the same reason being appended twice.
        btn.Enabled = False
    End Sub

    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Ignore, unlike Cancel from the back button, lets the caller tell the two exits apart.
        DialogResult = Windows.Forms.DialogResult.Ignore
        Close()
    End Sub

    Private Sub ikram_sebebi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub
End Class
