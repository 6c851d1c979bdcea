''' <summary>
''' Splits a line's quantity GelenAdet in two: B1 is typed, B2 is the rest. OK only when both parts
''' are above zero; the caller reads B1.Text and B2.Text.
''' </summary>
Public Class ParcalaSorarakFrm

    Public Property GelenAdet As Decimal

    Private Sub ParcalaSorarakFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        B1.Text = String.Empty
        B2.Text = GelenAdet.ToString
        B1.Focus()
    End Sub

    Private Sub B1_TextChanged(sender As Object, e As EventArgs) Handles B1.TextChanged
        B2.Text = (GelenAdet - Sabitler.CDec_(B1.Text, 0D)).ToString
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        If Sabitler.CDec_(B1.Text, 0D) <= 0 OrElse Sabitler.CDec_(B2.Text, 0D) <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MIKTAR_HATALI")
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
