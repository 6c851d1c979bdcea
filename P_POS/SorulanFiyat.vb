''' <summary>
''' Asks the price of a product sold at an asked price, with its currency. The caller sets Barkod
''' and ACIKLAMA_LBL before ShowDialog and reads girilenDeger.Text and Doviz.EditValue (the
''' currency id, the default currency unless another is picked) after it; IPTAL empties the price,
''' so a cancelled dialog reads as no price.
''' </summary>
Public Class SorulanFiyat

    Public Property Barkod As String = String.Empty

    Private Sub SorulanFiyat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.Dil.SetMask(girilenDeger)
        Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, Doviz, Sabitler.DovizAdId)
        girilenDeger.Focus()
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        girilenDeger.Text = String.Empty
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub SorulanFiyat_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then TAMAM.PerformClick()
        If e.KeyCode = Keys.Escape Then IPTAL.PerformClick()
    End Sub
End Class
