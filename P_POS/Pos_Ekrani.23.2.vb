' Runs the point-of-sale payment flow for the current receipt, then sends items to the kitchen
' printer. TahsilatIslemi works out the amount to collect from the selected rows, a service charge
' and a temporary discount, and shows TahsilatFrm as a modal dialog. It copies the payments the
' dialog returns into Toplamlar. Only when nothing is left unpaid does it close the receipt,
' either through YazarKasayaYaz (fiscal register) or by opening the cash drawer. YazMutfak and
' YazMutfagaTahsilatSonrasi print unsent rows to the kitchen. Both use the shared _mutfagaYazildi
' flag to avoid sending the same rows again.
Imports System.Drawing.Text
Imports System.Linq
Imports System.Xml.XPath
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports RENVANIX_CIP
Imports RENVANIX_CIP.Belge
Imports RENVANIX_CIP.DBCONTEXT
Imports RENVANIX_POS.P_POS.Gepara
Imports RENVANIX_CIP.Util
Imports DRABENOR_SAVE
Imports DRABENOR_SAVE.Caris
Imports ZentarexReader
Imports EFaturaGonder
Imports FI.DAL.DTO
Imports ImpProSimDLL2
Imports eFat
Imports P_POS.Util
Imports P_POS.MasaLock
Imports HuginPos


Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A partial payment returns after the dialog and leaves the receipt open, so later calls
    ''' collect the rest.
    ''' </summary>
    Private Async Sub TahsilatIslemi(buton As Button, Optional varayilanBasimTipi As Integer = 0, Optional tahsilatiOtomatikKapatanKart As Long = 0)
        ' Handles pending UI messages before the pre-checks, so any earlier screen changes are
        ' processed first.
        Application.DoEvents()
        Dim butonKilitlendi As Boolean = False
        Try
            If Not TahsilataGidebilirmi() Then Return
            ' When the mobile check answers Kabul, a new receipt is started and no dialog is
            ' shown; when it answers Red, nothing else happens.
            Select Case MobilTahsilatCheck()
                Case TahsilatCevap.Kabul
                    Yeni(Nothing, 0, 0, -1, "", "")
                    Return
                Case TahsilatCevap.Red
                    Return
            End Select
            ' The disabled button stops a second click from starting another payment. Every exit
            ' passes through Finally, which enables the button again only when this call disabled
            ' it.
            If buton.Enabled = True Then
                buton.Enabled = False
                butonKilitlendi = True
            Else
                Return
            End If
            ' Reloads the table contents if another user changed them, so the amounts below use
            ' current rows.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            ' When the caller gave no print type and no register is used, a customer other than
            ' the default gets the configured POS receipt type.
            If varayilanBasimTipi = 0 AndAlso YazarKasaUtil.Marka.NoKasa AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                varayilanBasimTipi = Sabitler.PosSatislarindaVarsayilanFisTuru
            End If
            'gecici giderpusulasi degeri false olsada bu ekranda secilmisse true gelir

            Dim tahsilEdilecekTutar As Decimal = 0
            Dim secilidenSatirTahsilEdilsinmi As Boolean
            Dim geciciBelgeTipi As New BelgeTipi
            Dim popupKisiSayisindanSelectedGarsoniyeTutari As Decimal = 0
            'tahsilata devret tikli ise tahsilata bos gitsin ama birden fazla tahsilata devret yapmak icin odenmis gibi gozukucek
            If urunlerPanel.SeciliUrunSayisi = 0 Then
                ' With no rows selected, the whole remaining balance shown in LabelKalan is
                ' collected.
                tahsilEdilecekTutar = LabelKalan.NumericValue
                secilidenSatirTahsilEdilsinmi = False
            Else
                ' When the setting forbids paying by selection, any selection is cleared and the
                ' full remaining balance is used instead.
                If Sabitler.UrunSecilerekTahsilatYapilamaz Then
                    urunlerPanel.SecimiKaldir()
                    tahsilEdilecekTutar = LabelKalan.NumericValue
                    secilidenSatirTahsilEdilsinmi = False
                Else
                    secilidenSatirTahsilEdilsinmi = True
                    'garsoniye
                    If Sabitler.IsRestorant AndAlso _masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Not Sabitler.GarsoniyeKisiSayisindan AndAlso Sabitler.GarsoniyeUygulananBolumler.Contains(_masa.UstId) Then
                        'tahsile gitmeden once gararsoniye hesapla yap ve kalana ekle
                        Dim garsoniyeUrunFiyati = If(_geciciGarsoniye > 0, _geciciGarsoniye, Sabitler.GarsoniyeFiyati)
                        ' Percentage service charge: each selected normal row adds its amount plus
                        ' a rounded share, e.g. a 50.00 row at rate 10 adds 50 + 5.00 = 55.00;
                        ' package rows get no charge.
                        For Each urunSatiri As Satir In urunlerPanel.Controls
                            If urunSatiri.Secilimi = True Then
                                If urunSatiri.Barkod.ExGarsoniyeUrunuDegil Then
                                    tahsilEdilecekTutar += urunSatiri.Tutar
                                    If urunSatiri.Garsoniye AndAlso Not urunSatiri.Paket Then
                                        Dim garsoniyeTutar = Sabitler.YuvarlaSatir(urunSatiri.Tutar / 100 * garsoniyeUrunFiyati)
                                        tahsilEdilecekTutar += garsoniyeTutar
                                    End If
                                Else
                                    ' Selected service-charge product rows are deselected, so they
                                    ' are neither summed nor marked as paid.
                                    urunSatiri.Secilimi = False
                                End If
                            End If
                        Next
                    ElseIf Sabitler.IsRestorant AndAlso _masa.GetId > 0 AndAlso Sabitler.GarsoniyeVarmi AndAlso Sabitler.GarsoniyeKisiSayisindan Then
                        'ozel garsoniye kodu siparis ekranlarindan girili geliyor biz deger recete ile garson arasinda ki oran
                        'kisi sayisi tahsile gonderildiginde secilidenler toplamina ekliyorum
                        'kalan ise direk toplamdan alinioyr ve aynda kapanmamsi isin kullanici garsoniye butonuna basacak
                        'sonra tahsilata gidiceks 
                        'eger yetersizsse butonda belirtilen oranda anasayfadaki kasaya bir proforma fisi veriyor ve devam ediyor
                        'bu proforma fisi hem dusuk hemde bas garsoniye degerini artiriyor
                        For Each urunSatiri As Satir In urunlerPanel.Controls
                            If urunSatiri.Secilimi = True Then
                                If urunSatiri.Barkod.ExGarsoniyeUrunuDegil Then
                                    tahsilEdilecekTutar += urunSatiri.Tutar
                                Else
                                    urunSatiri.Secilimi = False
                                End If
                            End If
                        Next
                        ' Per-person service charge: the selected normal rows are summed first,
                        ' then compared with the remaining balance to decide whether a service
                        ' share is added.
                        Dim kalan = LabelKalan.NumericValue
                        If tahsilEdilecekTutar <> 0 Then
                            If tahsilEdilecekTutar < kalan Then
                                ' The fee is offered only when the selection plus one fee is still
                                ' below the remaining balance. Otherwise the full balance is
                                ' taken, e.g. selection 80, fee 30, remaining 100 gives 100.
                                If tahsilEdilecekTutar + Sabitler.GarsoniyeFiyati < kalan Then
                                    If KontrolFisteGarsoniyeUrunuEklimi() AndAlso
                                       Sabitler.SorSoru("GARSONIYE_PAYI_ALINSIN_MI", "", "", False, False, True, "EVET", "HAYIR", 0) Then
                                        If Sabitler.GarsoniyeKisiSayisiBarkodu.ExNotEmpty Then
                                            'satirlari dolasip kesilecek olan kisi sayisindan normal urunleri toplayalim
                                            For Each urunSatiri As Satir In urunlerPanel.Controls
                                                If urunSatiri.Barkod.ExGarsoniyeUrunuKisiSayisindan Then
                                                    ' The divisor is the person count from KISI_SAYISI,
                                                    ' or 1 when that text is empty, zero or negative.
                                                    ' This keeps the division from using zero.
                                                    Dim tutar = If(Sabitler.CDec_(KISI_SAYISI.Text, 0) > 0, Sabitler.CDec_(KISI_SAYISI.Text, 0), 1D)
                                                    tahsilEdilecekTutar += urunSatiri.Tutar / tutar
                                                End If
                                            Next
                                        End If
                                        ' The flat fee is added once per payment and also stored,
                                        ' so it can be passed to TahsilatFrm further down.
                                        tahsilEdilecekTutar += Sabitler.GarsoniyeFiyati

                                        popupKisiSayisindanSelectedGarsoniyeTutari = Sabitler.GarsoniyeFiyati
                                    End If
                                Else
                                    tahsilEdilecekTutar = kalan
                                End If
                            Else
                                tahsilEdilecekTutar = kalan
                            End If
                        Else
                            ' The selection totalled zero, so it is cleared. The zero check
                            ' further down then switches to the full remaining balance.
                            Me.SecimiKaldir()

                        End If

                    Else
                        ' Without a service charge, only the selected normal rows are summed.
                        For Each urunSatiri As Satir In urunlerPanel.Controls
                            If urunSatiri.Secilimi = True Then
                                If urunSatiri.Barkod.ExGarsoniyeUrunuDegil Then
                                    tahsilEdilecekTutar += urunSatiri.Tutar
                                Else
                                    urunSatiri.Secilimi = False
                                End If
                            End If
                        Next

                    End If

                    'satir tahaslilata gitmeden kalan tutdan buyukse secmesin
                    If LabelKalan.NumericValue < tahsilEdilecekTutar Then
                        ' A selection worth more than the remaining balance is dropped in favour
                        ' of the balance, and rows are then not marked as individually paid.
                        secilidenSatirTahsilEdilsinmi = False
                        tahsilEdilecekTutar = LabelKalan.NumericValue
                    End If
                End If
            End If
            'secilen satirlar yoksa o zaman kalanin tam tutarindan tahsilat yapicaz ve ben buna ucret iadesi deyecegiz. giderpusulasi oldugu icin tahsilatta.
            If tahsilEdilecekTutar = 0 Then
                ' A zero amount, whether from nothing being selected or an all-zero selection,
                ' falls back to the full remaining balance.
                secilidenSatirTahsilEdilsinmi = False
                tahsilEdilecekTutar = LabelKalan.NumericValue
            Else
                If tahsilEdilecekTutar <> LabelKalan.NumericValue Then
                    If Carii.GeciciIskonto > 0 Then
                        ' A temporary customer discount is taken only off partial amounts, e.g.
                        ' 200 with 10 percent becomes 180. The full remaining balance is left
                        ' unchanged.
                        tahsilEdilecekTutar = tahsilEdilecekTutar - (tahsilEdilecekTutar / 100 * Carii.GeciciIskonto)
                    End If
                End If
            End If
            ' Saves the started-payment state before the dialog opens.
            KaydetPosTahsilatBasladi()

            TahsilatFrm.Yeni()
            ' Expense-slip payments are blocked only when returns require an old receipt barcode
            ' and this screen has not already chosen an expense slip.
            If Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz AndAlso Not _geciciBelgeTipiGiderPusulasimi Then
                TahsilatFrm.GiderPusulasiYapilaMaz = True
            Else
                TahsilatFrm.GiderPusulasiYapilaMaz = False
            End If

            ' An expense slip chosen on this screen forces print type 2 and locks the document
            ' type in the dialog.
            If _geciciBelgeTipiGiderPusulasimi Then
                TahsilatFrm.VarsayilanBasimTipi = 2
                TahsilatFrm.GelenBelgeTipiSabit = True ' bu giderpusulasiyi yapicak olan islemcinin secmeyecegi anlamina geliyor. orte anlamsiz olarak gorunebilir.
            Else
                TahsilatFrm.VarsayilanBasimTipi = varayilanBasimTipi
                TahsilatFrm.GelenBelgeTipiSabit = False
            End If

            If Carii.GeciciIskonto <> 0 Then
                TahsilatFrm.PosEkranindaGeciciIskontoVarmi = True
            Else
                TahsilatFrm.PosEkranindaGeciciIskontoVarmi = False
            End If
            ' When specific rows are being paid, the receipt-type field is locked.
            If secilidenSatirTahsilEdilsinmi Then
                TahsilatFrm.FisTipiTxt.Enabled = False
            Else
                TahsilatFrm.FisTipiTxt.Enabled = True
            End If
            ' The dialog receives the rounded amount as text; the unrounded value is not passed
            ' on.
            TahsilatFrm.txtTahsilatTutari.Text = Sabitler.Yuvarla(tahsilEdilecekTutar).ToString()

            TahsilatFrm.Carii = Carii
            TahsilatFrm.txtVergiNumarasiTxt.Text = Carii.VergiNumarasi
            TahsilatFrm.txtMusteriAdiTxt.Text = Carii.Ad
            TahsilatFrm.txtAdresTxt.Text = Carii.AdresString
            TahsilatFrm.txtVergiDairesiTxt.Text = Carii.VergiDairesi
            TahsilatFrm.txtEmailTxt.Text = Carii.Email
            ' A nonzero card id is passed through to the dialog unchanged; the default 0 passes no
            ' card.
            TahsilatFrm.TahsilatiOtomatikKapatanKart = tahsilatiOtomatikKapatanKart
            ' The service amount is passed only in per-person mode. It is 0 unless the user
            ' accepted the fee above.
            If Sabitler.GarsoniyeKisiSayisindan Then
                TahsilatFrm.TahsilattakiGarsoniyeTutari = popupKisiSayisindanSelectedGarsoniyeTutari
            End If

            ' Modal call: the code below runs only after the dialog closes, and reads its result
            ' and Tahsilatlar.
            TahsilatFrm.ShowDialog()

            Dim tahsilatSonucu = TahsilatFrm.DialogResult

            Dim tahisilCount As Integer = 0
            ' Only an OK result copies payments, document info, the receipt note and this
            ' receipt's Id into the totals; a cancel copies nothing.
            If tahsilatSonucu = DialogResult.OK Then
                tahisilCount = TahsilatFrm.Tahsilatlar.Count
                geciciBelgeTipi = TahsilatFrm.BelgeBilgi
                geciciBelgeTipi.Not1 = GetBelgeNotu()
                geciciBelgeTipi.Rpi = Id.ToString
                For Each t As Tahsilat In TahsilatFrm.Tahsilatlar
                    Toplamlar.SetTahsilat = t
                Next
            End If
            ' Saves the open state whether or not the dialog was confirmed.
            KaydetPosAcik(False)
            ' Selected rows are marked paid and moved down only when at least one payment was
            ' actually recorded.
            If tahisilCount > 0 AndAlso urunlerPanel.SeciliUrunSayisi > 0 Then
                SatirTahsilEdildi()
                TahsilEdilenleriAltaAl()
            End If
            ' Cancelling stops here, after the selection state above has already been handled.
            If tahsilatSonucu <> DialogResult.OK Then Return

            AltToplamAlGoster(False, False, 1, False)
            ' Totals are recomputed from the new payments. Any positive remainder keeps the
            ' receipt open for another payment.
            tahsilEdilecekTutar = LabelKalan.NumericValue
            If tahsilEdilecekTutar > 0 Then Return
            ' The delivery notice runs on a background task and the checkout does not wait for it.
            If ENT_FIRMA_ID > 0 Then
                Task.Run(Async Function() As Task
                             ManageEntegrasyon.GetInstance.TeslimEdildi(ENT_FIRMA_ID, ENT_ID)
                         End Function)
            End If
            SetAdsorunMasalarIcinMasaAdi()
            If YazarKasaUtil.Marka.IsKasa Then
                ' The mobile POS total includes payment discounts and is compared with the grand
                ' total to choose between finishing directly and printing on the register.
                Dim mobilposToplam = Toplamlar.MobilPosTahsilatiToplami + Toplamlar.ToplamTahsilatIndirimi
                Dim genelToplam = Toplamlar.GenelToplam
                If Toplamlar.MobilPosTahsilatiToplami > 0 AndAlso Sabitler.MobilMf AndAlso mobilposToplam > 0 Then
                    'mobilfis acilacak ama mobil odeme genel toplamdan kucuk ise ekstra vanilla yada diger nakdien odeme fisi istenir.
                    If Not YazarKasaUtil.Marka.HasMobilTahsilat OrElse mobilposToplam = genelToplam Then
                        ' Reached when the register cannot take mobile payments, or when mobile
                        ' payment covers the whole grand total. The receipt is then finished
                        ' without a register print.
                        Me.FisiBitirTahsilatTamamlandi(geciciBelgeTipi)
                        Return
                    End If
                End If
                ' If the register print fails, payments are reloaded from stored data, the sale is
                ' marked unpaid and totals are shown again, so the receipt stays open.
                If Not Await YazarKasayaYaz(geciciBelgeTipi) Then
                    Toplamlar.SetTahsilatToDataRefres(Id)
                    SatisTahsilEdilmedi()
                    AltToplamAlGoster(False, False, 1, False)
                End If

            Else
                ' This setting sets the order: finish the receipt then open the drawer, or open
                ' the drawer first.
                If Sabitler.CekmeceYazildiktanSonraAcilir Then
                    Me.FisiBitirTahsilatTamamlandi(geciciBelgeTipi)
                    CekmeceAc()
                Else
                    'parasi alindktan sonra acilacak
                    CekmeceAc()
                    Me.FisiBitirTahsilatTamamlandi(geciciBelgeTipi)
                End If
            End If

        Catch ex As Exception
            ' Any exception is only logged, and the Finally block still runs.
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            ' Re-enables the button only if this call disabled it, so an early return before the
            ' lock leaves it as it was.
            If butonKilitlendi Then buton.Enabled = True
            Me.VeresiyeButonKotrol()
            ArananFocus()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the register reports success or the document needs no device. A
    ''' failed licence check returns False before any device is used.
    ''' </summary>
    Private Async Function YazarKasayaYaz(belgeBilgi As BelgeTipi) As Task(Of Boolean)
        Dim yaz = Sabitler.YazarKasaLisans.Check(YazarKasaUtil.Serino)
        ' The licence is checked against the register serial number; on failure a short message is
        ' shown at the top.
        If Not yaz.Value Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YAZARKASA_LISNANSI_KAYITLI_DEGIL_BAYINIZI_ARAYINIZ", yaz.Message, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return False
        End If

        Select Case YazarKasaUtil.Marka
            Case YazarKasaUtil.Markalar.Vera
                ' For this brand an expense slip is finished locally without the device, and the
                ' call counts as success.
                If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                    YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
                    Return True
                End If
                Return VeraMain.GetInstance.Fis(belgeBilgi)
            Case YazarKasaUtil.Markalar.Hugin
                Return HuginMain.GetInstance.Fis(belgeBilgi)

            Case YazarKasaUtil.Markalar.Mx
                Return VerifonMxMain.GetInstance.Fis(belgeBilgi)
            Case YazarKasaUtil.Markalar.Sybeno
                If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                    YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
                    Return True
                End If
                Return SybenoMain.GetInstance.Fis(belgeBilgi)
            Case YazarKasaUtil.Markalar.Omni
                Return Omni(belgeBilgi)
            Case YazarKasaUtil.Markalar.Azer
                Return Azer(belgeBilgi)
            Case Else
                ' Brands with no case of their own are printed through the generic driver when it
                ' applies; any other brand drops to False.
                If YazarKasaUtil.Marka.IsGeneric Then
                    Return GenericCashRegister.GetInstance.Print(belgeBilgi)
                End If
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Prints new rows to the kitchen only after the receipt is saved; isExit prints without
    ''' marking rows as sent.
    ''' </summary>
    Private Sub YazMutfak(isExit As Boolean, Optional kapandiKotrol As Boolean = True)
        ' With this setting, package orders (table id 0) are never sent to the kitchen.
        If (Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0) Then Exit Sub

        ' Runs only when rows exist, this receipt has not been sent yet, and at least one row has
        ' not been printed.
        If urunlerPanel.Controls.Count > 0 AndAlso Not _mutfagaYazildi AndAlso
           urunlerPanel.MutfagaYazdirilmamisUrunVarmi Then
            MutfakYazicisiSor()
            ' The kitchen button stays disabled while printing and is re-enabled in Finally, even
            ' after the early return below.
            MUTFAK.Enabled = False
            Try
                ' A table already closed elsewhere is not printed or saved.
                If kapandiKotrol AndAlso KontrolMasaKapandi() Then
                    Return
                End If
                ' Printing happens only after a successful save, so the print works from stored
                ' rows.
                If Kaydet(0, Nothing, "MutfagaYaz", Nothing) Then
                    If IsMars() Then
                        ' This setting makes the Mars path also print all items in the normal way,
                        ' marking them unless isExit is set.
                        If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
                            Dim yazilacaklar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 0)
                            If Not isExit Then
                                YazildiOlarakIsaretle(yazilacaklar)
                                _mutfagaYazildi = True
                            End If
                        End If

                        ' The Mars-specific print is always marked and sets the flag, even when
                        ' isExit is True.
                        Dim yazilacaklarMarsvarmi = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, False)
                        YazildiOlarakIsaretleMarsVarmi(yazilacaklarMarsvarmi)
                        _mutfagaYazildi = True
                    Else
                        Dim yazilacaklar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 0)
                        ' On the normal path with isExit, rows are printed but neither marked nor
                        ' flagged, so a later call can print them again.
                        If Not isExit Then
                            YazildiOlarakIsaretle(yazilacaklar)
                            _mutfagaYazildi = True
                        End If
                    End If
                    ' The preparing notice is sent in the background without waiting.
                    Task.Run(Async Function() As Task
                                 Await ManageEntegrasyon.GetInstance().Hazirlaniyor(ENT_FIRMA_ID, ENT_ID)
                             End Function)

                End If
            Finally
                MUTFAK.Enabled = True
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Like YazMutfak, but it neither saves first nor checks for unprinted rows, passes 1 instead
    ''' of 0 to MutfagaYaz, and always marks what it prints.
    ''' </summary>
    Private Sub YazMutfagaTahsilatSonrasi()
        If (Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0) Then Exit Sub

        ' _mutfagaYazildi alone decides whether anything is sent, so a receipt already printed by
        ' YazMutfak is skipped.
        If urunlerPanel.Controls.Count > 0 AndAlso Not _mutfagaYazildi Then
            If IsMars() Then
                If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
                    Dim yazilacaklar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 1)
                    YazildiOlarakIsaretle(yazilacaklar)
                    _mutfagaYazildi = True
                End If
                Dim yazilacaklarMarsvarmi = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, False)
                YazildiOlarakIsaretleMarsVarmi(yazilacaklarMarsvarmi)
                _mutfagaYazildi = True
            Else
                ' Rows printed here are always marked and the flag is set, so a repeat call sends
                ' nothing.
                Dim yazilacaklar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 1)
                YazildiOlarakIsaretle(yazilacaklar)
                _mutfagaYazildi = True
            End If

            Task.Run(Async Function() As Task
                         Await ManageEntegrasyon.GetInstance().Hazirlaniyor(ENT_FIRMA_ID, ENT_ID)
                     End Function)

        End If

    End Sub


End Class
