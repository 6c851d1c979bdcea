''' <summary>
''' Asks for the guest count of a new order; OK only with a count above zero, which the caller
''' reads from sayi.Text.
''' </summary>
Public Class KisiSayisiFrm

    Private Sub KisiSayisiFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.Dil.SetMask(sayi)
        sayi.Focus()
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        If Sabitler.CInt_(sayi.Text, 0) <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KISI_SAYISI_GIRINIZ")
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub KisiSayisiFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then TAMAM.PerformClick()
        If e.KeyCode = Keys.Escape Then IPTAL.PerformClick()
    End Sub
End Class
