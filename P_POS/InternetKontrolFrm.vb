''' <summary>
''' Shown when the internet check fails: TEKRAR_DENE checks again and closes the form once the
''' connection is back; KAPAT closes it.
''' </summary>
Public Class InternetKontrolFrm

    Private Sub InternetKontrolFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub TEKRAR_DENE_Click(sender As Object, e As EventArgs) Handles TEKRAR_DENE.Click
        If InternetConnection.GetInstance().IsConnededNet() Then
            DialogResult = DialogResult.OK
            Close()
        Else
            DURUM_LBL.Text = Sabitler.Dil.Cevir("INTERNET_BAGLANTINIZ_YOK", True)
        End If
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
