''' <summary>
''' The online-order integrations of this store (ManageEntegrasyon.Firmalar): their state is read
''' from each platform on opening, and the buttons open, mark busy or close the selected one, or send
''' it the product list.
''' </summary>
Public Class EntSeting

    Private Async Sub EntSeting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        For Each firma In ManageEntegrasyon.GetInstance.Firmalar
            Await firma.GetStatus()
        Next
        Listele()
    End Sub

    Private Sub Listele()
        ' EntTypeDto shows Name, Magaza and StatusEnum as its columns.
        ENT_GRID.DataSource = Nothing
        ENT_GRID.DataSource = ManageEntegrasyon.GetInstance.Firmalar.ToList()
    End Sub

    Private Function Secili() As EntTypeDto
        If IsNothing(ENT_GRID.CurrentRow) Then Return Nothing
        Return TryCast(ENT_GRID.CurrentRow.DataBoundItem, EntTypeDto)
    End Function

    Private Async Sub DurumDegis(sender As Object, e As EventArgs) Handles ENT_AC.Click, ENT_YOGUN.Click, ENT_KAPAT.Click
        Dim firma = Secili()
        If IsNothing(firma) Then Exit Sub
        Dim durum = Entegrasyon.EntegrasyonStatus.Open
        If sender Is ENT_YOGUN Then durum = Entegrasyon.EntegrasyonStatus.Busy
        If sender Is ENT_KAPAT Then durum = Entegrasyon.EntegrasyonStatus.Closed
        Await firma.SetStatus(durum)
        Listele()
    End Sub

    Private Async Sub URUNLERI_GONDER_Click(sender As Object, e As EventArgs) Handles URUNLERI_GONDER.Click
        Dim firma = Secili()
        If IsNothing(firma) Then Exit Sub
        If Await firma.SaveProductsAsync() Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI)
        End If
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Close()
    End Sub
End Class
