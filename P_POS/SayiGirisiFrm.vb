''' <summary>
''' Asks for one number. The caller names the title through BASLIK_LBL.Name (the language key),
''' fills ACIKLAMA_LBL and the mask (girilenDeger.ToolTipTitle) and reads girilenDeger.Text after
''' ShowDialog; IPTAL empties it, so a cancelled dialog reads as no entry.
''' </summary>
Public Class SayiGirisiFrm

    ''' <summary>Centres the entered value.</summary>
    Public Property Ortala As Boolean = False
    ''' <summary>False rejects the decimal separator.</summary>
    Public Property NoktaGirileBilirmi As Boolean = True
    Public Property Barkod As String = String.Empty
    ''' <summary>When above zero, a larger value is refused.</summary>
    Public Property MaxTaksitSayisi As Integer = 0

    Private Sub SayiGirisiFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.Dil.SetMask(girilenDeger)
        If Ortala Then girilenDeger.TextAlign = HorizontalAlignment.Center
        girilenDeger.Focus()
    End Sub

    Private Sub girilenDeger_KeyPress(sender As Object, e As KeyPressEventArgs) Handles girilenDeger.KeyPress
        If Not NoktaGirileBilirmi AndAlso (e.KeyChar = "."c OrElse e.KeyChar = ","c) Then e.Handled = True
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        If MaxTaksitSayisi > 0 AndAlso Sabitler.CInt_(girilenDeger.Text, 0) > MaxTaksitSayisi Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EN_FAZLA", MaxTaksitSayisi.ToString)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        girilenDeger.Text = String.Empty
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub SayiGirisiFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then TAMAM.PerformClick()
        If e.KeyCode = Keys.Escape Then IPTAL.PerformClick()
    End Sub
End Class
