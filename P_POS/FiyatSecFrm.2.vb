' On load the form is positioned, stretched to the screen's bottom, translated and filled with
' prices; clicking a price button stores its Tag and text on Pos_ekrani, and Escape closes without
' choosing.
Partial Public Class FiyatSecFrm

    Private Sub cariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.SetLocation(Me)
        Me.Height = Sabitler.ScreenH - Sabitler.AcilanFormTop

        Sabitler.Dil.Change(Me)

        fiyatlari_listele()
    End Sub

    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim b As Button = TryCast(sender, Button)
        ' Tag is converted with 0 as the fallback value.
        Pos_ekrani.GeciciFiyatId = Sabitler.Clng_(b.Tag, 0L)
        Pos_ekrani.FIYAT_SEC.Text = b.Text
        Close()
    End Sub

    Private Sub Fiyat_sec_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Closing here leaves GeciciFiyatId and FIYAT_SEC unchanged.
        If e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub
End Class
