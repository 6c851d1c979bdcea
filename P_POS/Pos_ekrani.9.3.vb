' Takes payment on the sale open in this form, closes or parks it, and prints invoice and waybill
' documents for it. Payment buttons pick a route into TahsilatIslemi, which works out the amount
' to collect from the selected lines (with any service charge) or from the remaining balance,
' opens TahsilatFrm, and posts the confirmed payments into Toplamlar. When nothing is left to pay,
' it either sends the receipt to the configured fiscal device through YeniNesilKasayaYaz or saves
' and prints it here. CikisIslemi and ParkKapat save the sale according to the table and customer
' state, then close the form or start a new sale. FaturaYaz and IrsaliyeYaz first get a server
' record id for this receipt in a retry loop, and keep central sending switched off until they
' finish.
Partial Public Class Pos_ekrani
  Inherits System.Windows.Forms.Form

#Region "   VARIBLES   "

#End Region

#Region "   TAHSILAT ISLEMLERI  "

  'kesin odemeli musteri iste direk tahsilat ekranina
  'sorma toplamlari direk gonder we fisi direk yaz cikis verirken yaziptir
  Private Sub KT_NAKIT_Click(sender As Object, e As EventArgs) Handles KT_NAKIT.Click
    ' Prepaid-card customers go straight to the full payment route, without the automatic cash
    ' close.
    If Carii.OnOdemeliKart Then
      TahsilatIslemi(KT_TAHSILAT)
    Else
      ' A device brand above zero means a fiscal device is configured, and receipts over FisLimiti
      ' go to the full payment screen. With a limit of 1000, a total of 1200 takes the KT_TAHSILAT
      ' route with nakitCik False, while 800 takes the quick cash route.
      If Sabitler.YazarkasaMarkasi > 0 Then
        If Toplamlar.GetFisTotal <= Sabitler.FisLimiti Then
          TahsilatIslemi(KT_NAKIT, , True)
        Else
          TahsilatIslemi(KT_TAHSILAT)
        End If
      Else
        ' Without a fiscal device, the quick cash route is used whatever the total.
        TahsilatIslemi(KT_NAKIT, , True)
      End If
    End If
  End Sub

  ''' <summary>
  ''' The button passed in is disabled for the whole run and re-enabled in Finally, so a second
  ''' click during processing is ignored. A varayilanBasimTipi of 0 means the caller chose no print
  ''' type, and nakitCik lets the payment form close itself on cash.
  ''' </summary>
  Private Sub TahsilatIslemi(buton As Button, Optional varayilanBasimTipi As Integer = 0, Optional nakitCik As Boolean = False)
    Application.DoEvents()
    Dim tahsilEdilenSecilen As Boolean
    Dim tahsilatYapildi As Boolean
    Dim tahsilatCount As Integer
    Dim gelenBelgeBilgisi As New BelgeTipi
    Try
      ' These guard checks exit before the button is disabled, but Finally still sets it Enabled
      ' again, which does no harm.
      If urunlerPanel.Controls.Count = 0 Then Exit Sub
      If Toplamlar.Tutar <= 0 Then Exit Sub
      If Not KontrolDatabaseBaglantisi() Then Exit Sub
      If KontrolMasaKapandi() Then Exit Sub
      If Sabitler.RestorantMi AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu AndAlso _masa.GetId > 0 AndAlso Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "") Then
        Exit Sub
      End If
      ' The button state works as a reentry flag: if it is already disabled, another payment is in
      ' progress and this call stops.
      If buton.Enabled Then buton.Enabled = False Else Exit Sub
      If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub
      MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()
      ' The configured default receipt type is used only when the caller gave none, no fiscal
      ' device is set, and the customer is not the default customer.
      If varayilanBasimTipi = 0 AndAlso Sabitler.YazarkasaMarkasi = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
        varayilanBasimTipi = Sabitler.PosSatislarindaVarsayilanFisTuru
      End If
      Dim toplam As Decimal = 0
      Dim garsoniyeTutari As Decimal = 0
      ' With no lines selected, the whole remaining balance shown in KalanLbl is collected, and
      ' the receipt type stays selectable in the payment form.
      If urunlerPanel.SeciliUrunSayisi = 0 Then
        toplam = Sabitler.CDec_(KalanLbl.Text, Decimal.Zero)
        tahsilEdilenSecilen = False
      Else
        tahsilEdilenSecilen = True

        'PosGarsoni varsa ve secili urunlerin + garsoniye   , toplamtutardan buyukse (PosGarsoniyeKisiSayisindan = False ise)
        If Sabitler.RestorantMi AndAlso _masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Not Sabitler.PosGarsoniyeKisiSayisindan AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.BolumId) Then
          Dim garsonFiyati As Decimal
          ' A temporary rate set on the form takes priority over the configured rate.
          If _geciciGarsoniye > 0 Then
            garsonFiyati = _geciciGarsoniye
          Else
            garsonFiyati = Sabitler.PosGarsoniyeFiyati
          End If

          For Each tmpnot As Satir In urunlerPanel.Controls
            If tmpnot.Secilimi Then
              If tmpnot.Barkod.Trim <> Sabitler.PosGarsoniyeUrunu Then
                toplam += Sabitler.CDec_(tmpnot.Tutar, Decimal.Zero)
                If tmpnot.Garsoniye AndAlso Not tmpnot.Paket Then
                  Dim garsonlikTutari As Decimal = Sabitler.YuvarlaSatir(Sabitler.CDec_(tmpnot.Tutar, Decimal.Zero) / 100 * garsonFiyati)
                  toplam += garsonlikTutari
                End If
              Else
                tmpnot.Secilimi = False
              End If
            End If
          Next
        ElseIf Sabitler.RestorantMi AndAlso _masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Sabitler.PosGarsoniyeKisiSayisindan Then
          For Each tmpnot As Satir In urunlerPanel.Controls
            If tmpnot.Secilimi Then
              If tmpnot.Barkod.Trim <> Sabitler.PosGarsoniyeUrunu Then
                toplam += Sabitler.CDec_(tmpnot.Tutar, Decimal.Zero)
              Else
                tmpnot.Secilimi = False
              End If
            End If
          Next
          Dim roundDut As Decimal = Sabitler.CDec_(KalanLbl.Text, Decimal.Zero)
          ' With 100 remaining and a flat charge of 10: if the selection is 95, then 95+10 reaches
          ' 100, so the remaining 100 is collected. If it is 50, then 60 is still below 100, so
          ' the user may be asked to add the charge, provided KontrolFisteGarsoniyeUrunuEklimi
          ' allows it.
          If toplam <> 0 Then
            If toplam < roundDut Then
              If (toplam + Sabitler.PosGarsoniyeFiyati) < roundDut Then
                If KontrolFisteGarsoniyeUrunuEklimi() Then
                  If Sabitler.SorSoru("GARSONIYE_PAYI_ALINSIN_MI", "", "", False, False, True) Then
                    toplam += Sabitler.PosGarsoniyeFiyati
                    garsoniyeTutari = Sabitler.PosGarsoniyeFiyati
                  End If
                End If
              Else
                toplam = roundDut
              End If
            Else
              toplam = roundDut
            End If
          Else
            ' Only service-charge lines were selected, so the selection is cleared; the zero total
            ' then falls back to the remaining balance below.
            SecimiKaldir()
          End If
        Else
          ' No service charge applies here, so the amount is the plain sum of the selected lines,
          ' excluding any service-charge product line.
          For Each tmpnot As Satir In urunlerPanel.Controls
            If tmpnot.Secilimi Then
              If tmpnot.Barkod.Trim <> Sabitler.PosGarsoniyeUrunu Then
                toplam += Sabitler.CDec_(tmpnot.Tutar, Decimal.Zero)
              Else
                tmpnot.Secilimi = False
              End If
            End If
          Next
        End If

        ' The amount is capped at the remaining balance; when the cap applies, the receipt type
        ' becomes selectable again.
        If Sabitler.CDec_(KalanLbl.Text, Decimal.Zero) < toplam Then
          tahsilEdilenSecilen = False
          toplam = Sabitler.CDec_(KalanLbl.Text, Decimal.Zero)
        End If
      End If
      ' A zero amount falls back to the remaining balance, for example when the selected lines
      ' total nothing.
      If toplam = 0 Then
        tahsilEdilenSecilen = False
        toplam = Sabitler.CDec_(KalanLbl.Text, Decimal.Zero)
      End If
      ' The start of payment is recorded before the dialog opens; KaydetPosAcik(False) after the
      ' dialog runs whether or not a payment was confirmed.
      KaydetPosTahsilatBasladi()
      Using tahsilatFrm As New TahsilatFrm
        ' Expense vouchers are blocked when returns require the old receipt barcode, unless this
        ' sale is already marked as an expense voucher.
        If Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz AndAlso Not _geciciBelgeTipiGiderPusulasimi Then tahsilatFrm.GiderPusulasiYapilaMaz = True Else tahsilatFrm.GiderPusulasiYapilaMaz = False
        ' For a sale already marked as an expense voucher, type 2 is forced and locked in the
        ' payment form.
        If _geciciBelgeTipiGiderPusulasimi = True Then
          tahsilatFrm.VarsayilanBasimTipi = 2
          tahsilatFrm.GelenBelgeTipiSabit = True
        Else
          tahsilatFrm.VarsayilanBasimTipi = varayilanBasimTipi
          tahsilatFrm.GelenBelgeTipiSabit = False
        End If
        If Carii.GeciciIskonto <> 0 Then tahsilatFrm.PosEkranindaGeciciIskontoVarmi = True Else tahsilatFrm.PosEkranindaGeciciIskontoVarmi = False
        If tahsilEdilenSecilen Then tahsilatFrm.FIS_TIPI_TXT.Enabled = False Else tahsilatFrm.FIS_TIPI_TXT.Enabled = True
        tahsilatFrm.TUTAR_TXT.Text = Sabitler.YuvarlaAlt(toplam).ToString
        tahsilatFrm.Carii = Carii
        tahsilatFrm.VERGI_NUMARASI_TEXT.Text = Carii.VergiNumarasi
        tahsilatFrm.MUSTERI_AD_TXT.Text = Carii.Ad
        tahsilatFrm.ADRES_TXT.Text = Carii.Adres
        tahsilatFrm.VERGI_DAIRESI_TXT.Text = Carii.VergiDairesi
        tahsilatFrm.EMAIL_TXT.Text = Carii.Email
        tahsilatFrm.VarsayilanTahsilatNakitOtomatikKapat = nakitCik
        If Sabitler.PosGarsoniyeKisiSayisindan Then
          tahsilatFrm.TahsilattakiGarsoniyeTutari = garsoniyeTutari
        End If
        tahsilatFrm.ShowDialog()
        ' Payments are posted only when the dialog returns OK; each one is added to Toplamlar
        ' through the SetTahsilat setter.
        If tahsilatFrm.DialogResult = DialogResult.OK Then
          tahsilatCount = tahsilatFrm.Tahsilatlar.Count
          tahsilatYapildi = True
          gelenBelgeBilgisi = tahsilatFrm.BelgeBilgi
          ' The note and this sale's Id are added to the document info returned by the payment
          ' form before it is used for printing.
          gelenBelgeBilgisi.Not1 = GetBelgeNotu()
          gelenBelgeBilgisi.Rpi = Id.ToString
          For Each tlhsilat As Tahsilat In tahsilatFrm.Tahsilatlar
            Toplamlar.SetTahsilat = tlhsilat
          Next
        End If
      End Using
      KaydetPosAcik(False)
      ' Selected lines are marked as collected, saved through Degisti, deselected, and then moved
      ' down the list by TahsilEdilenleriAltaAl.
      If tahsilatCount > 0 AndAlso urunlerPanel.SeciliUrunSayisi > 0 Then
        For Each tr As Satir In urunlerPanel.Controls
          If tr.Secilimi Then
            tr.TahsilEdildi = True
            tr.Degisti()
            tr.Secilimi = False
          End If
        Next
        TahsilEdilenleriAltaAl()
      End If
      If tahsilatYapildi Then
        'tahsilat yapildiktan sonra secilerin kaldirilmasini yukkaridaki satirda degistirdik
        'fis yaziminda kalan yuvarlaniyor o yuzden yuvarlamadan onca bakilmali 
        AltToplamAlGoster(False, False, 1, False)
        ' The remaining balance is read again after totals are recomputed, because it now includes
        ' the payments just posted.
        toplam = Sabitler.CDec_(KalanLbl.Text, Decimal.Zero)
        ' Fully paid: delivery status is reported to the order sources linked to this sale before
        ' the receipt is finished.
        If toplam <= 0 Then
          YemekSepetiTeslimEdildi()
          NorsatiaPaketTeslimEdildi()
          'XXXXXXXXXXXXXXXXXXXXXXXXXXXXX YENİ NESİL CIHAZ OLDUGU ZAMANKI ALT ROTALAR XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
          If Sabitler.YazarkasaMarkasi <> 0 Then
            ' If the fiscal device path returns False, the payment data is refreshed from storage
            ' and the totals are shown again.
            If Not YeniNesilKasayaYaz(gelenBelgeBilgisi) Then
              Toplamlar.SetTahsilatToDataRefres(Id)
              AltToplamAlGoster(False, False, 1, False)
            End If
          Else
            ' Expense voucher without a device: loyalty points are taken back (-1) for a named
            ' customer, and every line whose IslemDurumu is not 1 is turned into a return.
            If gelenBelgeBilgisi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
              If Carii.Id <> Sabitler.VarsayilanCari Then
                KaydetPuan(-1)
              End If
              For Each tr As Satir In urunlerPanel.Controls
                If tr.IslemDurumu <> 1 Then
                  tr.Iade()
                  tr.Degisti()
                End If
              Next
              AltToplamAlGoster(False, False, 1, False)
            Else
              If Carii.Id <> Sabitler.VarsayilanCari Then
                KaydetPuan(1)
              End If
            End If
            ' The sale is saved in mode 1 and its receipt is printed. With the close-table
            ' permission the form clears and closes; otherwise a fresh sale starts and the guest
            ' count is asked.
            If Kaydet(1, gelenBelgeBilgisi, "TahsilatIslemi") Then
              YazFisBitiminde(gelenBelgeBilgisi, False, True)
              If Sabitler.Yetki.TahsilattaMasayiKapat Then
                UrunleriTemizle()
                Yeni(Nothing, 0, 0, -1, "")
                Me.Close()
              Else
                Yeni(Nothing, 0, 0, -1, "")
                KisiSayisiSor()
              End If
            Else
              Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
          End If
        End If
        ' The cash drawer opens after any confirmed payment, including a partial one.
        Sabitler.CashBoxOpenUsb()
      End If
    Catch ex As Exception
      ' Errors are only logged, and the method returns normally.
      Sabitler.GetLog(GetType(Pos_ekrani).ToString).WriteError(ex)
    Finally
      buton.Enabled = True
    End Try
  End Sub

  Private Sub NorsatiaPaketTeslimEdildi()
    ' Delivery status is sent only when this sale came from a package order (id above zero).
    If NorsatiaPaketId > 0 Then
      NorsatiaPaketSync.GetInstance.PaketStatusDegistir(NorsatiaPaketId, NorsatiaPaketSync.Status.TeslimEdildi, "", 0)
    End If
  End Sub

  ''' <summary>
  ''' Sends the finished receipt to the device set by YazarkasaMarkasi. Each driver is created on
  ''' first use and kept in Sabitler for later calls. Brands 1, 4, 6 and 7 finish expense vouchers
  ''' through YazarKasaBelgesiniBitir and return True; brands 2, 3 and 5 pass every document type to
  ''' the device. An unknown brand returns False, which makes the caller refresh its payment data.
  ''' </summary>
  Private Function YeniNesilKasayaYaz(belgeBilgi As BelgeTipi) As Boolean
    Select Case Sabitler.YazarkasaMarkasi
      Case 1
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
          YazarKasaBelgesiniBitir(belgeBilgi, False)
          Return True
        Else
          If IsNothing(Sabitler.Vera) Then
            Sabitler.Vera = New VeraMain(False)
          End If
          Return Sabitler.Vera.Fis(belgeBilgi)
        End If
      Case 2
        If IsNothing(Sabitler.Pbt990) Then
          Sabitler.Pbt990 = New OlivettiPbtMain
        End If
        Return Sabitler.Pbt990.Fis(belgeBilgi)
      Case 3
        If IsNothing(Sabitler.Hugin) Then
          Sabitler.Hugin = New HuginMain()
        End If
        Return Sabitler.Hugin.Fis(belgeBilgi)
      Case 4
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
          YazarKasaBelgesiniBitir(belgeBilgi, False)
          Return True
        Else
          If IsNothing(Sabitler.Arcelik) Then
            Sabitler.Arcelik = New BekoMain()
          End If
          Return Sabitler.Arcelik.Fis(belgeBilgi)
        End If
      Case 5
        If IsNothing(Sabitler.VerifonMx915) Then
          Sabitler.VerifonMx915 = New VerifonMxMain()
        End If
        Return Sabitler.VerifonMx915.Fis(belgeBilgi)
      Case 6
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
          YazarKasaBelgesiniBitir(belgeBilgi, False)
          Return True
        Else
          If IsNothing(Sabitler.Sybeno) Then
            Sabitler.Sybeno = New SybenoMain()
          End If
          Return Sabitler.Sybeno.Fis(belgeBilgi)
        End If
      Case 7
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
          YazarKasaBelgesiniBitir(belgeBilgi, False)
          Return True
        Else
          If IsNothing(Sabitler.Infotext) Then
            Sabitler.Infotext = New SyritraMain()
          End If
          Return Sabitler.Infotext.Fis(belgeBilgi)
        End If
      Case Else
        Return False
    End Select
  End Function

#End Region

#Region "   PAKET ISLEMLERI " 'PAKET_PARK_CIKIS_BUTON_ISLEMLERI

  ''' <summary>
  ''' Park saves the sale and starts a new one on the same form (cik False), then asks for the guest
  ''' count.
  ''' </summary>
  Private Sub Park_Click(sender As Object, e As EventArgs) Handles PARK.Click
    CikisIslemi(False)
    KisiSayisiSor()
  End Sub

  ''' <summary>
  ''' Exit turns package service selection back on, then saves and closes the form.
  ''' </summary>
  Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
    PAKET_SERVIS_SEC.Enabled = True
    CikisIslemi(True)
  End Sub

  ''' <summary>
  ''' cik True closes the form after saving, and False starts a new sale. The paths below set
  ''' PosSiparisTipi to 1 when the sale is blocked, 3 for a customer without a table, and 2 for a
  ''' table.
  ''' </summary>
  Private Sub CikisIslemi(Optional cik As Boolean = True)
    Try

      ' Both buttons are disabled so that a repeated click cannot start a second save; Finally
      ' re-enables them.
      PARK.Enabled = False
      CIKIS.Enabled = False

      If Not Sabitler.RestorantMi Then
        If Not Sabitler.Yetki.BekleyenVarkenEkranKapanir Then
          ' Outside restaurant mode, without the permission to leave with waiting receipts, the
          ' local database is checked for pending receipts on this PC, and the exit is refused if
          ' any exist.
          If Sabitler.DblLocal.IsFind("EXEC POS_BEKLEYEN_VARMI @PC_ID=" & Sabitler.PcId) Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "BEKLEYEN_FISLER_VAR_CIKIS_YAPAMAZSINIZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte) : Exit Sub
          End If
        End If
      End If
      If KontrolMasaKapandi() Then
        Exit Sub
      End If

      MasaIceriginiBaskasiDegistirmisseIcerigiYenidenAl()

      ' The remaining balance is the total minus the payments already posted.
      Dim kalanTutar As Decimal = Toplamlar.Tutar - Toplamlar.GetTahsilatTotal

      'paket servis isleminde cari alanin kaydetilmesi gerekiyor bunun icin kayitli cariin secilmesi gerekiyor

      Dim varsayilanCari As Boolean = Sabitler.Yetki.PaketServis AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari

      ' If there is a balance or any line, the sale must be saved before leaving; otherwise the
      ' else branch simply resets or closes.
      If kalanTutar > 0 OrElse urunlerPanel.Controls.Count > 0 Then ',cari al yap veya bos olarak gec
        If Sabitler.RestorantMi Then

          ' The location the user picks is written to the global Sabitler.Lokasyon, which
          ' FaturaYaz and IrsaliyeYaz later send to the server.
          If Sabitler.LokasyonSecimi Then
            Using frm As New FK_LokasyonSecimi
              frm.Aktiflokasyon = Sabitler.Lokasyon
              frm.Dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM PAKET_LOKASYON_LISTESI")
              frm.ShowDialog()
              Sabitler.Lokasyon = frm.Id
            End Using
          End If

          ' With no table and no registered customer, an error is shown and nothing is saved.
          If _masa.GetId = 0 And Not varsayilanCari Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "CARI_MASA_SECILMEDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            PosSiparisTipi = 1
            'masa secilmeden cikislanamiyor isaretle
          ElseIf _masa.GetId = 0 And varsayilanCari Then
            'cari al ama masa secilmemiş malyaz iste paket fotokopi yazdır ve  çıkış ver
            PosSiparisTipi = 3
            ' The sale is saved in mode 0, not in mode 1 as in payment, before anything is printed
            ' or the form is reset.
            If Kaydet(0, Nothing, "CikisIslemi") Then
              If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir Then YazMutfaga(True)
              ' The bill is printed only once: when it has not been printed yet and the permission
              ' asks for it, and the table is then marked as printed.
              If Not KontrolAdisyonYazdirildi() AndAlso Sabitler.Yetki.PaketAlindigindaFisBas Then
                Using fastrp As New FastreportClas
                  fastrp.AdisyonYaz(Id, _masa.GetId, False, True, False, 0)
                End Using
                _masa.AdisyonYazildi = True
              End If
              WB.CancelAsync()
              ParkKapat(cik)
            Else
              Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
          ElseIf _masa.GetId > 0 Then
            PosSiparisTipi = 2
            'hem cari'hemde masa alınmıs mutfaga yaz cikisver
            If Kaydet(0, Nothing, "CikisIslemi") Then
              If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir Then YazMutfaga(True)
              ' A new table prints its service slip on the first exit only, and the flag is then
              ' cleared.
              If _masaYenimi Then 'ilk acilis adisyon bastir posten cikinca acilen masaya verilen tipte yazıcı süresi geçirilmesin diye
                Using Fastreports As New FastreportClas
                  Fastreports.ServisYaz(Id, False)
                  _masaYenimi = False
                End Using
              End If
              WB.CancelAsync()
              ParkKapat(cik)
            Else
              Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
          End If
        Else
          ' Outside restaurant mode, an unpaid sale can be left only for a registered customer
          ' with package service permission.
          If varsayilanCari Then
            'pakette musterec al vera
            PosSiparisTipi = 3
            'paket fotokopi yazdır ve  çıkış ver
            'paket durumunda Cari alınmış ise paket fotokopisi yazılmadan cıkış yapılamaz
            If Kaydet(0, Nothing, "CikisISlemi") Then
              If Not KontrolAdisyonYazdirildi() AndAlso Sabitler.Yetki.PaketAlindigindaFisBas Then
                Using fastrpDiger As New FastreportClas
                  fastrpDiger.AdisyonYaz(Id, _masa.GetId, False, True, False, 0)
                End Using
                _masa.AdisyonYazildi = True
              End If
              WB.CancelAsync()
              ParkKapat(cik)
            Else
              Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
          Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "SATIS_BITRILMEDEN_EKRANDAN_ÇIKILMAZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte) : PosSiparisTipi = 1 : Exit Sub
          End If
        End If
      Else
        ' A saved but empty receipt of a prepaid card is cancelled before leaving, so no empty
        ' record remains.
        If Id > 0 AndAlso urunlerPanel.Controls.Count = 0 AndAlso Carii.OnOdemeliKart Then Kaydetiptal("BosFiş", New ArrayList, False, Decimal.Zero)
        WB.CancelAsync()
        ParkKapat(cik)
      End If
    Catch ex As Exception
      Sabitler.GetLog(GetType(Pos_ekrani).ToString).WriteError(ex)
    Finally
      ParkEnable()
      CIKIS.Enabled = True
    End Try
  End Sub

  ''' <summary>
  ''' Both branches clear the package and order links so that the next sale does not inherit them.
  ''' </summary>
  Private Sub ParkKapat(ByVal cik As Boolean)
    If cik Then
      NorsatiaPaketId = 0
      YemekSepetiOrder = 0
      NorsatiaPaket = New NorsatiaPaketBaslik
      UrunleriTemizle()
      Close()
    Else
      NorsatiaPaketId = 0
      YemekSepetiOrder = 0
      NorsatiaPaket = New NorsatiaPaketBaslik
      Yeni(Nothing, 0, 0, -1, "")
    End If
  End Sub

#End Region

#Region "   YAZDIR   "

  ''' <summary>
  ''' Gets the server record id for this receipt with document type 35, sends it to e-archive when
  ''' needed, and then opens the report design in design, preview, print or dot-matrix mode. Central
  ''' sending is off for the whole run and is turned back on in Finally.
  ''' </summary>
  Private Sub FaturaYaz(belgeBilgi As BelgeTipi, Optional dizanMi As Boolean = False)
    Try
      SplashScreenManagerr.OpenSplashScreen()
      SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.BelgeHazirlaniyor)
      Sabitler.MerkezeGonderimiKapat()
      SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.BelgeAnaDatayaIsleniyor)
      Dim _round As Integer
      Dim _RECORD_ID As Long = 0
      ' Any nonzero id ends the loop, otherwise it stops after 10 rounds. If the server is
      ' unreachable in all of them, the connection message appears 10 times and the id stays 0.
      Do Until _RECORD_ID Or _round >= 10
        If Sabitler.DblServer.IsConnetDatabase Then
          Dim _par2 As Hashtable = New Hashtable()
          _par2("FIS_TURU") = 35
          ' The date sent is the receipt's closing date read from the local database.
          _par2("ISLEM_TARIHI") = Sabitler.DblLocal.GetDate("SELECT KAPANIS_TARIHI FROM POS_GECICI WHERE ID=" & Id)
          _par2("POS_GECICI") = Id
          _par2("PC_ID") = Sabitler.PcId
          _par2("LOKASYON") = Sabitler.Lokasyon
          _par2("CARI") = Carii.Id

          _RECORD_ID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", _par2)
          ' If the server has no record yet, the receipt is sent to it with TekGonder, and the id
          ' is requested again in the same round.
          If _RECORD_ID = 0 Then
            Using fisikapat As New FisiKapat
              fisikapat.TekGonder(Id)
            End Using
          End If
          Application.DoEvents()
          _RECORD_ID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", _par2)
        Else
          Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
        _round += 1
      Loop
      If _RECORD_ID > 0 Then
        Dim Hata As String = ""
        If belgeBilgi.Tipi = BelgeTipi.Tip.EArsiv Then
          Dim deneme As Integer = 0
          Dim ebelgeDonus As EbelgeDonus
          ' Up to four sends are tried; the loop stops at the first non-null reply or once the
          ' attempt counter passes 3.
          Do
            deneme += 1
            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.ArsivBelgesiGonderiliyor)
            ebelgeDonus = New FactoryEFatura().Instance.SendArsiv(_RECORD_ID, 4, Sabitler.EFaturaFirmaKodu)
            If Not IsNothing(ebelgeDonus) OrElse deneme > 3 Then Exit Do
            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.ArsivYenidenGonderiliyor & deneme)
          Loop
          If Not IsNothing(ebelgeDonus) Then
            ' A nonzero error code or an empty document number counts as a failure; setting Hata
            ' stops any printing below.
            If ebelgeDonus.ErrorCode <> 0 OrElse ebelgeDonus.BelgeNo = "" Then
              Using FRM As New BilgilendirFrm
                FRM.METIN.Text = Sabitler.Dil.Cevir(ebelgeDonus.Uid, False) & vbCrLf & Sabitler.Dil.Cevir("ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ", False)
                FRM.ShowDialog()
              End Using
              Hata = Sabitler.Dil.Cevir(ebelgeDonus.Uid, False) & " Belge göderilemedi yazılmayacak"
            Else
              SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.ArsivBelgesiGonderidi)
            End If
          Else
            Using FRM As New BilgilendirFrm
              FRM.METIN.Text = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ".ToString
              FRM.ShowDialog()
            End Using
            Hata = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
          End If
        End If
        ' Printing runs only when there is no error. Design mode opens the editor with 1 copy;
        ' e-invoices print nothing here; otherwise the preview setting or the Dotmatrix value
        ' "EVET" picks the output, with FaturaKopyaSayisi copies.
        If Hata = "" Then
          Using BELGE As New BelgeDizayn
            If dizanMi Then
              BELGE.DizaynAc("627309", BelgeDizayn.Aksiyon.Dizayn, _RECORD_ID, 1)
            Else
              If belgeBilgi.Tipi <> BelgeTipi.Tip.EFatura Then
                If Sabitler.PosFaturaMakbuzOnizle Then ' buyuk ekrana verilmeis istendi onizleme 
                  BELGE.DizaynAc("627309", BelgeDizayn.Aksiyon.Onizleme, _RECORD_ID, 1)
                Else
                  If Sabitler.Dotmatrix <> "EVET" Then
                    BELGE.DizaynAc("627309", BelgeDizayn.Aksiyon.Yazdir, _RECORD_ID, Sabitler.FaturaKopyaSayisi)
                  Else
                    BELGE.DizaynAc("627309", BelgeDizayn.Aksiyon.Dotmatrix, _RECORD_ID, Sabitler.FaturaKopyaSayisi)
                  End If
                End If
              End If
            End If
          End Using
        Else
          Using FRM As New BilgilendirFrm
            FRM.METIN.Text = Hata
            FRM.ShowDialog()
          End Using
        End If
      Else
        Using FRM As New BilgilendirFrm
          FRM.METIN.Text = "SERVE_DATAY_ULASAMADI_YAZMADI".ToString
          FRM.ShowDialog()
        End Using
      End If
    Catch ex As Exception
      Using FRM As New BilgilendirFrm
        FRM.METIN.Text = ex.Message
        FRM.ShowDialog()
      End Using
    Finally
      ' Central sending is restored and the splash is closed even when an exception has been
      ' shown.
      Sabitler.MerkezeGonderimiAc()
      SplashScreenManagerr.CloseSplashScreen()
    End Try

  End Sub

  ''' <summary>
  ''' Follows the same record-id loop as FaturaYaz with document type 36, but has no e-archive step.
  ''' eFaturaMi skips printing, and copies come from IrsaliyeKopyaSayisi.
  ''' </summary>
  Private Sub IrsaliyeYaz(Optional dizayMi As Boolean = False, Optional eFaturaMi As Boolean = False)
    Try
      SplashScreenManagerr.OpenSplashScreen()
      SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.BelgeHazirlaniyor)
      Sabitler.MerkezeGonderimiKapat()
      SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.SabitText.BelgeAnaDatayaIsleniyor)

      Dim _round As Integer = 0
      Dim _RECORD_ID As Long = 0
      Do Until _RECORD_ID Or _round >= 10
        If Sabitler.DblServer.IsConnetDatabase Then
          Dim _par2 As Hashtable = New Hashtable()
          _par2("FIS_TURU") = 36
          _par2("ISLEM_TARIHI") = Sabitler.DblLocal.GetDate("SELECT KAPANIS_TARIHI FROM POS_GECICI WHERE ID=" & Id)
          _par2("POS_GECICI") = Id
          _par2("PC_ID") = Sabitler.PcId
          _par2("LOKASYON") = Sabitler.Lokasyon
          _par2("CARI") = Carii.Id

          _RECORD_ID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", _par2)
          If _RECORD_ID = 0 Then
            Using fisikapat As New FisiKapat
              fisikapat.TekGonder(Id)
            End Using
          End If
          Application.DoEvents()
          _RECORD_ID = Sabitler.DblServer.GetLong("POS_FIS_NO_VER", _par2)
        Else
          Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
        _round += 1
      Loop
      ' With a zero id the user is told the server could not be reached, and nothing is printed.
      If _RECORD_ID > 0 Then
        Using BELGE As New BelgeDizayn
          If dizayMi Then
            BELGE.DizaynAc("1081646", BelgeDizayn.Aksiyon.Dizayn, _RECORD_ID, 1)
          Else
            If Not eFaturaMi Then
              If Sabitler.PosFaturaMakbuzOnizle Then ' buyuk ekrana verilmeis istendi onizleme 
                BELGE.DizaynAc("1081646", BelgeDizayn.Aksiyon.Onizleme, _RECORD_ID, 1)
              Else
                If Sabitler.Dotmatrix <> "EVET" Then
                  BELGE.DizaynAc("1081646", BelgeDizayn.Aksiyon.Yazdir, _RECORD_ID, Sabitler.IrsaliyeKopyaSayisi)
                Else
                  BELGE.DizaynAc("1081646", BelgeDizayn.Aksiyon.Dotmatrix, _RECORD_ID, Sabitler.IrsaliyeKopyaSayisi)
                End If
              End If
            End If
          End If
        End Using
      Else
        Using FRM As New BilgilendirFrm
          FRM.METIN.Text = "SERVE_DATAY_ULASAMADI_YAZMADI".ToString
          FRM.ShowDialog()
        End Using
      End If
    Catch ex As Exception
      Using FRM As New BilgilendirFrm
        FRM.METIN.Text = ex.Message
        FRM.ShowDialog()
      End Using
    Finally
      Sabitler.MerkezeGonderimiAc()
      SplashScreenManagerr.CloseSplashScreen()
    End Try
  End Sub

#End Region

End Class
