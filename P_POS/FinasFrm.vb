''' <summary>
''' Cash-desk finance entry: FinansTipi 0 is a collection from the chosen card into the user's cash
''' desk (finance type 1), 1 a payment and 2 an expense, both out of the cash desk to the card
''' (finance type 2). KAYDET records it on this PC for FinansKapat to post to the server. The caller sets
''' ISLEM_TIPI's text and colour, and may preset KartIdTxt.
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
        ' The entry is a closed receipt of order type 4, 5 or 6 with its amount as a payment row, as the report screen
        ' lists and deletes it; FinansKapat posts it to the server (an expense's card goes in CARI_ADRES).
        Dim al As New ArrayList From {
            New Hashtable From {{"ID", 0}, {"PC_ID", Sabitler.PcId}, {"MASA", 0}, {"CARI", kart}, {"CARI_ADRES", If(FinansTipi = 2, kart, 0)},
                                {"KAPANDI", 1}, {"TARIH", tarih}, {"KAPANIS_TARIHI", tarih}, {"LOKASYON", Sabitler.Lokasyon},
                                {"POS_SIPARIS_TIPI", 4 + FinansTipi}, {"GUN_NO", 0}, {"Z_NO", 0}, {"PERSONEL", Sabitler.Kullanici},
                                {"NOTU", ACIKLAMA_TXT.Text}, {"TUTAR", tutar_}, {"IS", "S"}, {"TABLO", "POS_GECICI"}},
            New Hashtable From {{"ID", 0}, {"POS_GECICI", "FOREGEN_KEY"}, {"KART_ID", kasa}, {"AD", Sabitler.SabitText.Nakit},
                                {"DOVIZ_AD_ALACAK", Sabitler.DovizAdId}, {"KUR_ALACAK", 1}, {"ALACAK", tutar_},
                                {"YEREL_BORC", tutar_}, {"IS", "S"}, {"TABLO", "POS_TAHSILATLAR"}}}
        Using local As New LocalDataLayer
            local.Save(al, "FINANS")
            If local.KayitDurumu.Hatavarmi Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI)
                Exit Sub
            End If
        End Using
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
