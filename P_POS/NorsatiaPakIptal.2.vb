''' <summary>
''' Shows the package order's customer name and phone from paket, which must be set before the form
''' loads, and fetches a long value by its id. The open-order button passes that value to Pos_ekrani
''' and closes this form.
''' </summary>
Public Class NorsatiaPakIptal
    Public paket As NorsatiaPaketInfo
    Private _posGecici As Long
    Private Sub NorsatiaPakIptal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TopMost = True
        Me.siparisiVerenTxt.Text = paket.musteri_ad
        Me.telefonTxt.Text = paket.telefon
        ' Kept here so SIPARISI_AC_Click can assign it to Pos_ekrani.Id.
        _posGecici = DblLocal.GetLong("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & paket.id)
        Dil.Change(Me)
    End Sub

    Private Sub SIPARISI_AC_Click(sender As Object, e As EventArgs) Handles SIPARISI_AC.Click
        Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "")
        Pos_ekrani.Id = _posGecici
        Pos_ekrani.PosSiparisTipi = 3
        TopMost = False
        Close()
        ' Opens Pos_ekrani as a dialog only when it is not already open, otherwise calls AlYadaBul
        ' on it.
        If Not IsOpenedForm("Pos_ekrani") Then
            Pos_ekrani.ShowDialog()
        Else
            Pos_ekrani.AlYadaBul()
        End If
    End Sub
End Class
