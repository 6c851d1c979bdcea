''' <summary>
''' Cash-desk finance entry: FinansTipi 0 is a collection from the chosen card into the user's cash
''' desk (finance type 1), 1 a payment and 2 an expense, both out of the cash desk to the card
''' (finance type 2). KAYDET sends one FINANS header and its FINANS_DETAY row to the server the way
''' FinansKapat does. The caller sets ISLEM_TIPI's text and colour, and may preset KartIdTxt.
''' </summary>
Public Class FinasFrm

    Public Property FinansTipi As Integer

    Private Sub FinasFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim baslik = ISLEM_TIPI.Text
        Sabitler.Dil.Change(Me)
        ISLEM_TIPI.Text = baslik
        Dim kart = Sabitler.Clng_(KartIdTxt.EditValue, 0)
        Sabitler.DblLocal.SetControlData("EXEC POS_FINANS_CARI @LOKASYON=" & Sabitler.Lokasyon, KartIdTxt, kart)
        Sabitler.Dil.SetMask(TUTAR_TXT)
        TUTAR_TXT.Focus()
    End Sub

    Private Sub KAYDET_Click(sender As Object, e As EventArgs) Handles KAYDET.Click
        Dim kart = Sabitler.Clng_(KartIdTxt.EditValue, 0)
        Dim tutar_ = Sabitler.CDec_(TUTAR_TXT.Text, 0D)
        If kart = 0 OrElse tutar_ <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ)
            Exit Sub
        End If
        Dim tarih = Date.Now
        Dim kasa = Sabitler.KullaniciKasasi
        Dim al As New ArrayList From {
            New Hashtable From {{"ID", 0}, {"PROJE", Sabitler.VarsayilanProje}, {"LOKASYON", Sabitler.Lokasyon}, {"KASA_AD", kasa},
                                {"BELGENO", Sabitler.GetBelgeNo(0)}, {"FIS", 0}, {"TARIH", tarih}, {"IS", "S"}, {"TABLO", "FINANS"}},
            New Hashtable From {{"ID", 0}, {"FINANS", "FOREGEN_KEY"}, {"DOVIZ_AD", Sabitler.DovizAdId}, {"KUR", 1},
                                {"FINANS_ISLEM_TURU", If(FinansTipi = 0, 1, 2)},
                                {"KART_ALACAKLI", If(FinansTipi = 0, kart, kasa)},
                                {"KART_BORCLU", If(FinansTipi = 0, kasa, kart)},
                                {"VADE_TARIHI", tarih}, {"TUTAR", tutar_}, {"SECIM", 0}, {"FIS", 0},
                                {"ACIKLAMA", "Pos " & ACIKLAMA_TXT.Text}, {"IS", "S"}, {"ISLEM_TARIHI", tarih},
                                {"FK_PERSONEL", Sabitler.Kullanici}, {"YENIDEN_TAKSIT", 0}, {"TABLO", "FINANS_DETAY"}}}
        Dim server = New ServerDataLayer
        server.FinansLocalToServer(al)
        If server.KayitDurumu.Hatavarmi Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI)
            Exit Sub
        End If
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
