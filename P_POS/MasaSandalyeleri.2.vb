Partial Public Class MasaSandalyeleri
    Private Sub MeLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MASA_SANDALYE.Text = Baslik
        Me.StartPosition = Windows.Forms.FormStartPosition.CenterParent
        Me.KeyPreview = True
        SesVer("ding.wav")
        SandalyeleriListele()
    End Sub
    Private Sub BtnClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The clicked button's Tag supplies the seat value, with 0 passed to CInt_ as the
        ' fallback, and the form closes at once.
        Sandalye = CInt_(TryCast(sender, Button).Tag, 0)
        Me.Close()
    End Sub
    Private Sub VAZGEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPAT.Click
        ' Cancel stores -100, which differs from OK's -1, so the caller can tell the two closings
        ' apart.
        Sandalye = -100
        Me.Close()
    End Sub

    Private Sub MeKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape reuses KAPAT's handler, so it also sets -100; the form sees the key because
        ' KeyPreview is enabled on load.
        If e.KeyCode = Keys.Escape Then KAPAT.PerformClick()
    End Sub

    Private Sub MasaSandalyeleri_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Dt is cleared on every close, whichever path closed the form.
        Dt = Nothing
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Sandalye = -1
        Me.Close()
    End Sub
End Class
