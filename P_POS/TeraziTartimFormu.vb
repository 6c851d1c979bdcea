''' <summary>
''' Weighing of a scale-priced product: the weight comes from the scale reader (GetTeraziValue) or
''' is typed into txtAgirlik, with the container count and tare beside it. TAMAM hands the result
''' back in Tartim (Miktar, Kap, Dara, EtiketYaz); IPTAL leaves Tartim Nothing and empties
''' txtAgirlik, which the callers read as no weighing.
''' </summary>
Public Class TeraziTartimFormu

    Public Property FisTutar As Decimal
    Public Property Barkod As String = String.Empty
    Public Property Carii As Cari
    Public Property Tartim As SatirYeniParameter

    Private WithEvents Terazi As GetTeraziValue

    Private Sub TeraziTartimFormu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.Dil.SetMask(txtAgirlik)
        Sabitler.Dil.SetMask(txtKapSayisi)
        Sabitler.Dil.SetMask(txtDara)
        URUN_LBL.Text = Barkod
        FIS_TUTAR_LBL.Text = Sabitler.Yuvarla(FisTutar).ToString
        Terazi = GetTeraziValue.GetInstance()
        If Not IsNothing(Terazi) Then Terazi.Start()
        txtAgirlik.Focus()
    End Sub

    Private Sub Terazi_DataReceived(value As String) Handles Terazi.DataReceived
        If IsHandleCreated Then BeginInvoke(New EventHandler(Sub() txtAgirlik.Text = value))
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        Dim miktar = Sabitler.CDec_(Sabitler.TeraziUcHane(txtAgirlik.Text), 0D)
        If miktar <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TARTIM_DEGERI_GIRINIZ")
            Exit Sub
        End If
        Tartim = New SatirYeniParameter With {
            .Miktar = miktar,
            .Kap = Sabitler.CInt_(txtKapSayisi.Text, 0),
            .Dara = Sabitler.CDec_(txtDara.Text, 0D),
            .EtiketYaz = ETIKET_YAZ.Checked}
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        Tartim = Nothing
        txtAgirlik.Text = String.Empty
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub TeraziTartimFormu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Terazi = Nothing
    End Sub
End Class
