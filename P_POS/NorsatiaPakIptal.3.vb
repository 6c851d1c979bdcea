' Shows a package order's customer name and phone. While the dialog is open, AnaFrm's
' NorsatiaPaketTimer is stopped, and the Closing handler restarts it. On load the form fetches a
' POS id through NORSATIA_PAKET_ALINDIMI. Opening the order sets Pos_ekrani up as a
' package-service order with that id and the package id. It then shows Pos_ekrani modally, or
' calls AlYadaBul if it is already open.
Imports System.ComponentModel

Partial Public Class NorsatiaPakIptal
    Private _posGecici As Long
    Public paket As NorsatiaPaketBaslik
    Private Sub NorsatiaPakIptal_Load(sender As Object, e As EventArgs) Handles Me.Load
        AnaFrm.NorsatiaPaketTimer.Stop()
        Me.TopMost = True
        siparisiVerenTxt.Text = paket.musteri_ad
        telefonTxt.Text = paket.telefon

        ' paket must be assigned before the form loads, because its id is put into this query.
        _posGecici = DblLocal.GetLong("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & paket.id)

        Dil.Change(Me)
    End Sub

    Private Sub SIPARISI_AC_Click(sender As Object, e As EventArgs) Handles SIPARISI_AC.Click

        Pos_ekrani.Yeni(Nothing, 0, 0, -1, "")
        Pos_ekrani.Id = _posGecici
        Pos_ekrani.PosSiparisTipi = Pos_ekrani.PosSiparisTur.PaketServisi
        Pos_ekrani.NorsatiaPaketId = paket.id
        Me.TopMost = False
        ' Closing here runs the Closing handler, which restarts the timer before Pos_ekrani is
        ' shown.
        Me.Close()
        If FormAcikmi("Pos_ekrani") = False Then
            Pos_ekrani.ShowDialog()
        Else
            Pos_ekrani.AlYadaBul()
        End If
    End Sub

    Private Sub NorsatiaPakIptal_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        AnaFrm.NorsatiaPaketTimer.Start()
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.Close()
    End Sub

    Private Sub BEKLET_Click(sender As Object, e As EventArgs) Handles BEKLET.Click
        ' 60000 ms is one minute, and the Closing handler restarts the timer with this interval.
        AnaFrm.NorsatiaPaketTimer.Interval = 60000
        Me.Close()
    End Sub
End Class
