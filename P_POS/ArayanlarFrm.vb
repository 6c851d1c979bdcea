''' <summary>
''' The list of logged phone calls (POS_ARAYAN, newest first), which AramaFrm writes and AnaFrm
''' marks as handled.
''' </summary>
Public Class ArayanlarFrm

    Private Sub ArayanlarFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Listele()
    End Sub

    Private Sub Listele()
        Using dt = Sabitler.DblLocal.GetDataTable("SELECT TELEFON,ISNULL(KART,'') AS KART,TARIH,DURUM FROM POS_ARAYAN ORDER BY TARIH DESC")
            ARAYANLAR_GRID.DataSource = If(dt.NotNothing, dt.Value.Copy(), Nothing)
        End Using
    End Sub

    Private Sub YENILE_Click(sender As Object, e As EventArgs) Handles YENILE.Click
        Listele()
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Close()
    End Sub
End Class
