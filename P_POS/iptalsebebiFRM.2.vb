' A dialog that collects a cancellation note and closes with a result for the caller to act on.
' Reason buttons in SEBEPLER_PANEL add their text to nottext. Typing or ZAYI decides whether SEC
' can be pressed. On load the form sizes itself to the screen, applies the language, may hide
' ZAYI, lists the reasons and places the on-screen keyboard on nottext. The keyboard is closed
' when the form closes.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Public Class iptalsebebiFRM
    Public Dt As DataTable

    ''' <summary>
    ''' SECME closes with Cancel, SEC with OK and VAZGEC with Ignore, so the caller can tell the
    ''' three exits apart.
    ''' </summary>
    Private Sub vazgec_Click(sender As Object, e As EventArgs) Handles SECME.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub sec_Click(sender As Object, e As EventArgs) Handles SEC.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub belgeNotu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        'klavye kapat
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub belgeNotu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Sabitler.SetLocationTop(Me, 1)
        Me.KeyPreview = True
        'ekran yüksekliğine göre ayarla
        Me.Height = Sabitler.ScreenH - 1
        'dil ayarla
        Sabitler.Dil.Change(Me)

        If Not Sabitler.ZayiGorunurmu Then
            ZAYI.Visible = False
            ' With ZAYI hidden, its layout row is collapsed to zero height so no empty gap
            ' remains.
            ANA_PANEL.RowStyles(3).Height = 0
        End If
        'varolan iptal sebeplerini listele
        PosIptalSebepleriniListele()
        'klavye yerleştir
        KlavyeYerlestir.klavye_yerlestir(Me.nottext)
    End Sub

    ''' <summary>
    ''' Disabling the clicked button stops the same reason being appended twice. TextChanged enables
    ''' it again once its text is removed from the note.
    ''' </summary>
    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        nottext.Text += Chr(32).ToString & btn.Text
        btn.Enabled = False
    End Sub

    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each CTRL As Control In SEBEPLER_PANEL.Controls
            If TypeOf CTRL Is Button Then
                ' InStr gives 0 only when the button's text no longer occurs in the note. Because
                ' this is a substring match, a button stays disabled while its text appears inside
                ' other text.
                If InStr(nottext.Text, CTRL.Text) = 0 Then
                    CTRL.Enabled = True
                End If
            End If

        Next
        ' SEC is usable with a non-blank note or with ZAYI checked. ZAYI_CheckedChanged applies
        ' the same rule.
        If nottext.Text.Trim = "" AndAlso Not ZAYI.Checked Then
            SEC.Enabled = False
        Else
            SEC.Enabled = True
        End If

    End Sub

    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub ZAYI_CheckedChanged(sender As Object, e As EventArgs) Handles ZAYI.CheckedChanged
        If ZAYI.Checked = True Then
            SEC.Enabled = True
        Else
            If nottext.Text.Trim = "" Then
                SEC.Enabled = False
            Else
                SEC.Enabled = True
            End If
        End If
    End Sub

    Private Sub iptalsebebiFRM_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' This works because Load sets KeyPreview, so the form sees the key before the focused
            ' control.
            VAZGEC.PerformClick()
        End If
    End Sub
End Class
