Public Class NorsatiaPakIptal

    ''' <summary>
    ''' Must be set before the form loads, because Load reads its name, phone and id without a null
    ''' check.
    ''' </summary>
    Public paket As NorsatiaPaketInfo
    Dim _posGecici As Long

    Private Sub NorsatiaPakIptal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TopMost = True
        siparisiVerenTxt.Text = paket.musteri_ad
        telefonTxt.Text = paket.telefon
        ' The local order number for this package id; it later becomes Pos_ekrani.Id.
        _posGecici = Sabitler.DblLocal.GetLong("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & paket.id)
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub SIPARISI_AC_Click(sender As Object, e As EventArgs) Handles SIPARISI_AC.Click
        Pos_ekrani.Yeni(Nothing, 0L, 0L, -1, "", "", False)
        Pos_ekrani.Id = _posGecici
        Pos_ekrani.PosSiparisTipi = 3
        ' Drop TopMost and close first so this dialog does not stay above the sales screen.
        TopMost = False
        Close()
        ' An already open sales screen is not shown again; AlYadaBul is called on it instead.
        If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
            Pos_ekrani.ShowDialog()
        Else
            Pos_ekrani.AlYadaBul()
        End If
    End Sub

End Class
