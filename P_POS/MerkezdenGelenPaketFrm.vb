''' <summary>
''' Lists the packages that head office has sent to this location (AnaFrm hands the rows of
''' POS_MERKEZDE_PAKET_VARMI in through Paket). PAKETI_AL opens the chosen one on the POS screen,
''' which pulls it from the server by MerkezId.
''' </summary>
Public Class MerkezdenGelenPaketFrm

    Public Property Paket As DataTable

    Private Sub MerkezdenGelenPaketFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        PAKET_GRID.DataSource = Paket
    End Sub

    Private Sub PAKETI_AL_Click(sender As Object, e As EventArgs) Handles PAKETI_AL.Click
        Dim satir = TryCast(PAKET_GRID.CurrentRow?.DataBoundItem, DataRowView)
        If IsNothing(satir) Then Exit Sub
        Dim merkezId As Long = Sabitler.Clng_(satir("ID"), 0)
        If merkezId = 0 Then Exit Sub
        Close()
        Pos_ekrani.Id = 0
        Pos_ekrani.MerkezId = merkezId
        If Not Sabitler.IsOpenedForm("Pos_ekrani") Then
            Pos_ekrani.ShowDialog(AnaFrm)
        Else
            Pos_ekrani.AlYadaBul()
        End If
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Close()
    End Sub
End Class
