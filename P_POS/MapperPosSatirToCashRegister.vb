Imports System.Configuration
Imports System.Runtime.Caching
Imports CashRegister
Imports Extensions
Imports Utility

''' <summary>
''' All members are Shared, so the three cached settings below are shared by every caller. MapBelge
''' reads the live sale from Pos_ekrani, and MapBelgeData reads a recalculated YenidenHesapla
''' receipt. Both fill a ReceiptModel passed ByRef, because the receipt-type step assigns
''' receiptModel again. MapSetting works on its own, from database procedures only.
''' </summary>
Public Class MapperPosSatirToCashRegister

    ''' <summary>
    ''' The value -1 means the setting has not been read yet. MapBelge reads each setting once from
    ''' AppSettings, with 0 as the CInt_ default, and keeps it for the life of the process. A change
    ''' to the config file therefore has no effect until a restart.
    ''' </summary>
    Private Shared InstallmentCount As Int32 = -1
    Private Shared BankaQAYollama As Int32 = -1
    Private Shared YazarkasadaDoviz As Int32 = -1
    ''' <summary>
    ''' NameOf gives the field's own name as text, so cache keys look like "BarkodBirimPrefix" plus
    ''' a barcode, or "MCodePrefix" plus a stock id. This keeps a barcode and a stock id with the
    ''' same text from sharing a cache entry.
    ''' </summary>
    Private Shared ReadOnly BarkodBirimPrefix As String = NameOf(BarkodBirimPrefix)
    Private Shared ReadOnly MCodePrefix As String = NameOf(MCodePrefix)

    ''' <summary>
    ''' Steps run in a fixed order: settings, receipt type, tax number, header fields, items, totals
    ''' and notes, payments, and finally bank data for returns. Passing export12IcinGeldi as True
    ''' leaves out the meal-voucher payment. Passing getUnit as True fetches the unit and exemption
    ''' code even on brands that are not 507.
    ''' </summary>
    Public Shared Sub MapBelge(ByVal belge As BelgeTipi, ByRef receiptModel As ReceiptModel, Optional export12IcinGeldi As Boolean = False, Optional getUnit As Boolean = False)
        If InstallmentCount = -1 Then InstallmentCount = Sabitler.CInt_(ConfigurationManager.AppSettings("BankaTaksitSayisiSor"), 0)
        If BankaQAYollama = -1 Then BankaQAYollama = Sabitler.CInt_(ConfigurationManager.AppSettings("BankaAQYolama"), 0)
        If YazarkasadaDoviz = -1 Then YazarkasadaDoviz = Sabitler.CInt_(ConfigurationManager.AppSettings("YazarkasadaDoviz"), 0)
        ' The flag is the inverse of the setting: only the value 1 turns BankaAQYolla off, and 0
        ' or a missing value turns it on.
        If BankaQAYollama = 1 Then
            receiptModel.BankaAQYolla = False
        Else
            receiptModel.BankaAQYolla = True
        End If
        receiptModel.ShowCreditCardMenu = InstallmentCount > 0

        ' This must run before anything that reads ReceiptType, because the CashReturn checks
        ' below and the meal-voucher branch depend on it.
        SetBelgeTipi(belge, receiptModel)
        SetVergiNumarasi(belge, receiptModel)

        receiptModel.DocumentID = Pos_ekrani.RefnumberText
        receiptModel.InvoiceSerialCode = belge.SeriNo.ExTrim
        receiptModel.InvoiceSerialNumber = belge.FisNumarasi.ExTrim
        receiptModel.CompanyName = belge.MusteriAd.ExTrim
        receiptModel.PosId = Pos_ekrani.Id
        receiptModel.UserName = Sabitler.KullaniciAd

        Dim oldBankAq As String = Nothing

        ' On a return, the earlier sale's id comes from Notlar. Its REFNUMBER_TEXT and AZER_BANK
        ' are then read from POS_GECICI. The bank text is kept in oldBankAq for the card-payment
        ' step at the end. If no old id is found, both stay unset.
        If receiptModel.ReceiptType = ReceiptType.CashReturn Then
            receiptModel.OldOrderId = Notlar.GetEskiFisId(receiptModel.PosId)
            If receiptModel.OldOrderId.ExNotEmpty Then
                Dim oldRefNumber As String = ""
                Dim oldBank As String = ""
                DblLocal.Has("SELECT REFNUMBER_TEXT, AZER_BANK FROM POS_GECICI WHERE ID = " & Conv.Clng_(receiptModel.OldOrderId, 0), oldRefNumber, oldBank)
                receiptModel.OldRefNumberText = oldRefNumber
                oldBankAq = oldBank
            End If
        End If

        ' A missing name, or one that isPhone matches, prints as "Nihai Tüketici". An empty
        ' address becomes "." so the field is never blank.
        If belge.MusteriAd.ExEmpty OrElse isPhone(belge.MusteriAd) Then receiptModel.CompanyName = "Nihai Tüketici"
        receiptModel.Email = belge.Email.ExTrim
        receiptModel.TelephoneNumber = belge.Telefon.ExTrim
        receiptModel.TaxOffice = belge.VergiDairesi.ExTrim
        receiptModel.CustomerAddress = If(belge.Adres.ExEmpty, ".", belge.Adres.ExTrim)

        ' This flag is cleared by any printed or skipped line whose retail VAT differs from
        ' YemekCekiKdvOrani. Negative lines leave the loop before the check, so they never clear
        ' it.
        Dim hepsiKdvYemekCekiOrani As Boolean = True

        ' index grows for negative lines and printed lines, but not for lines dropped by the
        ' return-treat skip or the zero-total skip. Example: normal, negative, normal gives PluIds
        ' 1000000 and 1000002.
        Dim index As UInt16 = 0
        Dim ikramTutar As Decimal
        For Each urun As Satir In Pos_ekrani.urunlerPanel.Controls
            ' Negative lines are not printed as items. Their absolute value goes into ikramTutar,
            ' which later joins SubDiscountTotal. For example, a line of -5 adds 5.
            If urun.Tutar < 0 Then
                ikramTutar += Math.Abs(urun.Tutar)
                index += 1
                Continue For
            End If

            ' The unit price is the base price times its multiplier, plus the add-on and bundled
            ' amounts spread over the quantity. birimFiyat is rounded by YuvarlaSatir and
            ' altLimitBf is not. A difference between them means rounding changed the unit price.
            Dim birimFiyat As Decimal = Sabitler.YuvarlaSatir((urun.Fiyat * urun.FiyatCarpani) + ((urun.UruneklerininTutari + urun.BirliketeSatilanlatTutari) / urun.Miktar))
            Dim altLimitBf As Decimal = (urun.Fiyat * urun.FiyatCarpani) + ((urun.UruneklerininTutari + urun.BirliketeSatilanlatTutari) / urun.Miktar)
            ' The short name keeps the first 21 characters. LongName keeps the whole label.
            Dim ad As String = Mid(urun.AdLabel, 1, 21)
            Dim longName As String = urun.AdLabel
            Dim discountTotal As Decimal = (urun.IskontoTutar + urun.Promasyon)
            Dim barkod = String.Empty
            Dim miktar As Decimal = urun.Miktar
            barkod = urun.Barkod

            Dim tartilabilir As Byte = 0
            Dim kacaBolunur As Byte = 0
            Dim kaclaCarpilir As Integer = 1
            If urun.KdvParekende <> Sabitler.YemekCekiKdvOrani Then hepsiKdvYemekCekiOrani = False

            ' Inpos registers treat a line as weighed only when its first two barcode characters
            ' are in TeraziTartimBayragi. Other brands also count any fractional quantity as
            ' weighed. In every pair used, KaclaCarpilir equals 10 to the power KacaBolunur.
            If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.Inpos Then
                If Sabitler.TeraziTartimBayragi.Contains(Mid(urun.Barkod, 1, 2).ToString) OrElse miktar <> Sabitler.CInt_(miktar, 0) Then
                    tartilabilir = 2
                    kacaBolunur = 3
                    kaclaCarpilir = 1000
                End If
            Else
                If Sabitler.TeraziTartimBayragi.Contains(Mid(urun.Barkod, 1, 2).ToString) Then
                    tartilabilir = 2
                    kacaBolunur = 3
                    kaclaCarpilir = 1000
                End If
            End If

            ' When rounding changed the unit price, the line is sent as one unit priced at Tutar
            ' plus discount, and the weighing flags are cleared. A quantity other than 1 is moved
            ' into the name as MiktarLabel + "x". Example: Tutar 30.99, discount 0, shown quantity
            ' 3 gives one unit at 30.99.
            If birimFiyat <> altLimitBf Then
                tartilabilir = 0
                kacaBolunur = 0
                kaclaCarpilir = 1

                birimFiyat = urun.Tutar + discountTotal
                miktar = 1
                If urun.Miktar <> 1 Then
                    Dim mClbl As String = "{0}{1}{2}"
                    ad = String.Format(mClbl, urun.MiktarLabel, "x", ad)
                    longName = String.Format(mClbl, urun.MiktarLabel, "x", longName)
                End If
            End If

            ' On returns the discount is folded into the unit price, so the register gets net
            ' prices and no item discount. Example: unit 10, quantity 2, discount 4 gives unit 8
            ' and discount 0.
            If receiptModel.ReceiptType = ReceiptType.CashReturn AndAlso discountTotal > 0 Then
                birimFiyat = birimFiyat - (discountTotal / miktar)
                discountTotal = 0
            End If

            ' Treat lines (price 0 with a price from before the treat) are dropped on returns.
            ' Otherwise they print at that earlier price with an equal discount. Example: earlier
            ' price 12, quantity 2 gives unit 12 and discount 24, which overrides any discount set
            ' above.
            If urun.Fiyat = 0 And urun.IkramOncesiFiyat > 0 Then
                If receiptModel.ReceiptType = ReceiptType.CashReturn Then
                    Continue For
                End If
                birimFiyat = urun.IkramOncesiFiyat
                discountTotal = urun.IkramOncesiFiyat * urun.Miktar
            End If

            ' Cleaning runs after the quantity prefix is added, so the prefix text is cleaned too.
            ad = Sabitler.TemizleKasa(ad, False)
            longName = Sabitler.TemizleKasa(longName, False)

            ' The discount is added before the zero-total skip below, so a dropped line still
            ' counts toward ItemsDiscountTotal.
            receiptModel.ItemsDiscountTotal += discountTotal

            ' SetDepartman writes urun.Departman. A value that cannot be converted becomes
            ' department 0.
            Call BolumDepartmanDegisim.GetInstance().SetDepartman(urun)
            Dim departman As Integer = Conv.CInt_(urun.Departman, 0)
            Dim itemTotal As Decimal = birimFiyat * miktar
            ' Lines whose price times quantity is 0 are not sent to the register.
            If itemTotal = 0 Then Continue For

            Dim ri As New ReceiptItem
            ri.Id = urun.Id
            ri.PluId = index + 1000000
            ri.Barcode = barkod
            ri.Name = ad
            ri.Quantity = miktar
            ri.Total = birimFiyat * miktar
            ri.DiscountTotal = discountTotal
            ri.DepId = departman
            ri.KacaBolunur = kacaBolunur
            ri.KaclaCarpilir = kaclaCarpilir
            ri.Tartilabilir = tartilabilir
            ri.Vat = urun.KdvParekende
            ri.LongName = longName
            receiptModel.Items.Add(ri)
            ' Unit and exemption code are looked up through the cache helpers for 507 brands or
            ' when getUnit is set. Other items keep these fields unset.
            If YazarkasaMarkalariEctensions.Is507(YazarKasaUtil.Marka) Or getUnit Then
                ri.Unit = GetBirim(urun.Barkod)
                ri.MCode = GetMuhafiyetKodu(urun.Stok)
            End If
            index += 1
        Next

        ' The receipt total is the grand total minus collection discounts and gift vouchers.
        receiptModel.Total = Pos_ekrani.Toplamlar.GenelToplam - Pos_ekrani.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal

        Dim puanTotal As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
        ' Account discount, register discount, treat amounts, points and coupons together make the
        ' subtotal discount. It is assigned only when positive, so otherwise the model keeps
        ' whatever it already had.
        Dim sDiscount As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + ikramTutar + puanTotal
        receiptModel.PointPayTotal = puanTotal
        Dim kuponTutar As Decimal = Pos_ekrani.Toplamlar.KuponTahsilatiToplami()
        Dim kdvsiziIndirim As Decimal = sDiscount + kuponTutar
        If kdvsiziIndirim > 0 Then
            receiptModel.SubDiscountTotal = kdvsiziIndirim
        End If
        receiptModel.CouponTotal = kuponTutar

        ' The balance note is added first, so it prints above the point, voucher, coupon and
        ' call-number notes.
        Call GetBakiye(receiptModel.Notes)

        If puanTotal > 0 Then receiptModel.Notes.Add("Puan : " & Sabitler.YuvarlaSatir(puanTotal).ToString)
        Dim hediyeCekiTutar As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
        If hediyeCekiTutar > 0 Then receiptModel.Notes.Add("H.Çeki : " & Sabitler.YuvarlaSatir(hediyeCekiTutar).ToString)
        If kuponTutar > 0 Then receiptModel.Notes.Add("Kupon : " & Sabitler.YuvarlaSatir(kuponTutar).ToString)
        If Sabitler.TahsilattanSonraKasayaYaz Then receiptModel.Notes.Add("Çağrıno: " & belge.GunNo)

        ' Exchange rates print only when the setting is 1 and the list exists. Currencies with Id
        ' 1 or lower are skipped. Each rate comes from DblLocal.GetKur and is rounded.
        If YazarkasadaDoviz = 1 AndAlso Not IsNothing(DovizSembol.GetInstance.TahsilatEkraniDovizleri) Then
            Dim dovisler = DovizSembol.GetInstance.TahsilatEkraniDovizleri
            For Each doviz As DovizAdSembol In dovisler
                If doviz.Id > 1 Then
                    Dim kur As Decimal = DblLocal.GetKur(doviz.Id, 0)
                    receiptModel.Notes.Add(doviz.Sembol & ": " & Sabitler.YuvarlaSatir(kur))
                End If
            Next
        End If

        ' The change note goes to every brand except Pelnovan. Pelnovan instead gets the non-empty
        ' AltBaslik1 and AltBaslik2 lines as notes.
        Dim paraUstu As Decimal = Pos_ekrani.Toplamlar.Ozet.ParaUstu
        If paraUstu > 0 Then
            If Not YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Pelnovan Then
                receiptModel.Notes.Add("Para Üstü : " & Sabitler.Yuvarla(paraUstu).ToString)
            End If
        End If
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Pelnovan Then
            If YazarKasaUtil.AltBaslik1.ExNotEmpty Then receiptModel.Notes.Add(YazarKasaUtil.AltBaslik1)
            If YazarKasaUtil.AltBaslik2.ExNotEmpty Then receiptModel.Notes.Add(YazarKasaUtil.AltBaslik2)
        End If

        ' Payments are added in this order: meal voucher, cash, on-account, external, then cards.
        ' The meal-voucher part is skipped for export12IcinGeldi calls.
        Dim yemekCekiTutar As Decimal = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
        Dim nakitTutar As Decimal = Pos_ekrani.Toplamlar.Ozet.Nakit
        Dim veresiyeTutar As Decimal = Pos_ekrani.Toplamlar.Ozet.Veresiye
        If yemekCekiTutar > 0 AndAlso export12IcinGeldi = False Then
            ' A voucher that is rung up as cash becomes a cash payment for the whole total, with
            ' ERP type YemekCeki. The receipt type is forced to Receipt, replacing the EdcReceipt
            ' set by SetBelgeTipi. The voucher itself is kept in CashedFooodCard as a Yuklu
            ' payment.
            If YazarKasaUtil.IsNakitKesilecekYemekCeki(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id) Then
                receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Nakit, .Amount = receiptModel.Total, .PaymentTypeErp = PaymentTypeErp.YemekCeki})
                receiptModel.ReceiptType = CashRegister.ReceiptType.Receipt
                receiptModel.CashedFooodCard = New PaymentItem With {.PaymentType = PaymentType.Yuklu, .Amount = receiptModel.Total, .PaymentTypeErp = PaymentTypeErp.YemekCeki, .ReferansId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id}
            Else
                ' Mixed VAT only shows an error message for 3000 ms here, and DoEvents lets it
                ' paint. Mapping then goes on, where MapBelgeData throws instead. The payment
                ' is the voucher's own amount, as Yuklu or Yemekceki depending on Yuklumu, with
                ' BankId from Aq.
                Dim yemekceki As Sabitler.YemekCekiId = Sabitler.YemekCekiInfo(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)
                If hepsiKdvYemekCekiOrani = False Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Kdv'si % " & Sabitler.YemekCekiKdvOrani & " Dışındakı ürünler için Yemek çeki ile tahsilatı.", "", False, 3000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                    Application.DoEvents()
                End If
                receiptModel.Payments.Add(New PaymentItem With {.PaymentType = If(yemekceki.Yuklumu, PaymentType.Yuklu, PaymentType.Yemekceki),
                                                                .Amount = yemekCekiTutar,
                                                                .ReferansId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id,
                                                                .ReferansName = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad,
                                                                .BankId = yemekceki.Aq,
                                                                .PaymentTypeErp = PaymentTypeErp.YemekCeki})
            End If
        End If

        ' GivenAmount carries the change amount paraUstu, not the cash handed over.
        If nakitTutar > 0 Then
            receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Nakit,
                                                            .Amount = nakitTutar,
                                                            .PaymentTypeErp = PaymentTypeErp.Nakit,
                                                            .GivenAmount = paraUstu})
            ' paraustu kismi olduğu için sıfırlıyoruz bir daha verilmesin diye
            paraUstu = 0
        End If

        If veresiyeTutar > 0 Then
            receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Veresiye,
                                                            .Amount = veresiyeTutar,
                                                            .PaymentTypeErp = PaymentTypeErp.Cari})
        End If

        ' Every external payment is sent as SodexoYemekCeki and keeps its own installment count
        ' and bank id.
        If Not IsNothing(Pos_ekrani.Toplamlar.Ozet.HariciOdemeler) AndAlso Pos_ekrani.Toplamlar.Ozet.HariciOdemeler.Count > 0 Then
            For Each t In Pos_ekrani.Toplamlar.Ozet.HariciOdemeler
                receiptModel.Payments.Add(New PaymentItem With {.TaksitSayisi = t.TaksitSayisi, .PaymentType = PaymentType.SodexoYemekCeki, .Amount = t.Tutar, .ReferansId = t.Id, .ReferansName = t.Ad, .PaymentTypeErp = PaymentTypeErp.YemekCeki, .BankId = t.BankId})
            Next
        End If

        ' When the bank app is installed, cards go as KrediKarti with their installment count and
        ' the bank id from GetIdToAQ. Otherwise they go as Banka, without installments or bank id.
        If Not IsNothing(Pos_ekrani.Toplamlar.Ozet.KrediKartlari) AndAlso Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
            For Each kart In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                If YazarKasaUtil.BankaUygulamasiYuklu Then
                    Dim aq As AdId = YazarKasaUtil.GetIdToAQ(kart.Id)
                    receiptModel.Payments.Add(New PaymentItem With {.TaksitSayisi = kart.TaksitSayisi, .PaymentType = PaymentType.KrediKarti, .Amount = kart.Tutar, .ReferansId = kart.Id, .ReferansName = kart.Ad, .PaymentTypeErp = PaymentTypeErp.KrediKart, .BankId = aq.Aq})
                Else
                    receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Banka, .Amount = kart.Tutar, .ReferansId = kart.Id, .ReferansName = kart.Ad, .PaymentTypeErp = PaymentTypeErp.KrediKart})
                End If
            Next
        End If

        ' The stored bank text is split at its first "|". The left part is parsed as the bank id
        ' and the right part is the reference. With no pipe, or a pipe at position 0, the whole
        ' text is the reference and bAq stays 0. Example: "12|ABC" gives bank 12 and reference
        ' "ABC". Only KrediKarti payments get these values, and BankId changes only when the
        ' parsed id is positive.
        If receiptModel.ReceiptType = CashRegister.ReceiptType.CashReturn AndAlso oldBankAq.ExNotEmpty AndAlso receiptModel.Payments.ExNotEmptyList Then
            Dim bAq As Integer = 0
            Dim bRef As String = oldBankAq
            Dim pipeIndex As Integer = oldBankAq.IndexOf("|"c)
            If pipeIndex > 0 Then
                Int32.TryParse(oldBankAq.Substring(0, pipeIndex), bAq)
                bRef = oldBankAq.Substring(pipeIndex + 1)
            End If
            For Each item As PaymentItem In receiptModel.Payments
                If item.PaymentType = PaymentType.KrediKarti Then
                    item.BankReferenceNo = bRef
                    If bAq > 0 Then
                        item.BankId = bAq
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Matches text that is 13 characters long after trimming, contains "(", ")" and "-", and
    ''' contains at least one digit. Example: "(000)000-0000".
    ''' </summary>
    Private Shared Function isPhone(musteriAd As String) As Boolean
        Return Not musteriAd.In(" ") AndAlso musteriAd.Trim.Length = 13 AndAlso musteriAd.Contains("(") AndAlso musteriAd.Contains(")") AndAlso musteriAd.Contains("-") AndAlso (musteriAd.Contains("0") OrElse musteriAd.Contains("1") OrElse musteriAd.Contains("2") OrElse musteriAd.Contains("3") OrElse musteriAd.Contains("4") OrElse musteriAd.Contains("5") OrElse musteriAd.Contains("6") OrElse musteriAd.Contains("7") OrElse musteriAd.Contains("8") OrElse musteriAd.Contains("9"))
    End Function

    ''' <summary>
    ''' Adds a balance note only when there is no sync, the setting is on, and the customer is
    ''' neither 0 nor the default. The server procedure gets FIS -1. Then every collection with
    ''' KartId -1 adds its Alacak, and the result is rounded and shown with two decimals.
    ''' </summary>
    Private Shared Sub GetBakiye(ByVal notes As List(Of String))
        If Not HasEszamanlama AndAlso PosFisteSonBakiyeYazilirMi AndAlso Not Pos_ekrani.Carii.Id.In(0, VarsayilanCari) Then
            Dim ht As New Hashtable From {{"CARI", Pos_ekrani.Carii.Id}, {"FIS", -1}}
            Dim Bakiyex As Decimal = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", ht)
            For Each odeme As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                If odeme.KartId = -1 Then
                    Bakiyex += odeme.Alacak
                End If
            Next
            notes.Add("Son bakiye : " & Sabitler.Yuvarla(Bakiyex).ToString("N2"))
        End If
    End Sub

    ''' <summary>
    ''' Unlike MapBelge, this has no settings, return lookup, bank patching, user name or phone-name
    ''' check. It also has no coupon, balance, currency, change or Pelnovan notes, no external payments
    ''' and no card installments. Weighing and quantity naming differ, and mixed VAT with a meal
    ''' voucher throws.
    ''' </summary>
    Public Shared Sub MapBelgeData(ByVal fis As YenidenHesapla, ByVal belge As BelgeTipi, ByRef receiptModel As ReceiptModel, Optional getUnit As Boolean = False)
        SetBelgeTipiData(fis, belge, receiptModel)
        SetVergiNumarasi(belge, receiptModel)

        receiptModel.DocumentID = fis.RefnumberText
        receiptModel.InvoiceSerialCode = belge.SeriNo.ExTrim
        receiptModel.InvoiceSerialNumber = belge.FisNumarasi.ExTrim
        receiptModel.CompanyName = belge.MusteriAd.ExTrim
        receiptModel.PosId = fis.Id
        If belge.MusteriAd.ExEmpty Then receiptModel.CompanyName = "Nihai Tüketici"
        receiptModel.Email = belge.Email.ExTrim
        receiptModel.TelephoneNumber = belge.Telefon.ExTrim
        receiptModel.TaxOffice = belge.VergiDairesi.ExTrim
        receiptModel.CustomerAddress = If(belge.Adres.ExEmpty, ".", belge.Adres.ExTrim)

        Dim hepsiKdvYemekCekiOrani As Boolean = True

        Dim index As UInt16 = 0
        Dim ikramTutar As Decimal
        For Each urun In fis.Satirlar
            If urun.Tutar < 0 Then
                ikramTutar += Math.Abs(urun.Tutar)
                index += 1
                Continue For
            End If

            Dim birimFiyat As Decimal = Sabitler.YuvarlaSatir((urun.Fiyat * urun.FiyatCarpani) + ((urun.UruneklerininTutari + urun.BirliketeSatilanlatTutari) / urun.Miktar))
            Dim altLimitBf As Decimal = (urun.Fiyat * urun.FiyatCarpani) + ((urun.UruneklerininTutari + urun.BirliketeSatilanlatTutari) / urun.Miktar)
            Dim ad As String = Mid(urun.Ad, 1, 21)
            Dim longName As String = urun.Ad
            Dim discountTotal As Decimal = (urun.IskontoTutar + urun.Promasyon)
            Dim barkod = String.Empty
            Dim miktar As Decimal = urun.Miktar
            barkod = urun.Barkod

            Dim tartilabilir As Byte = 0
            Dim kacaBolunur As Byte = 0
            Dim kaclaCarpilir As Integer = 1
            If urun.KdvParekende <> Sabitler.YemekCekiKdvOrani Then hepsiKdvYemekCekiOrani = False

            ' Only the barcode prefix marks a line as weighed here. Other lines with a fractional
            ' quantity get KacaBolunur 2 and KaclaCarpilir 100.
            If Sabitler.TeraziTartimBayragi.Contains(Mid(urun.Barkod, 1, 2).ToString) Then
                tartilabilir = 2
                kacaBolunur = 3
                kaclaCarpilir = 1000
            Else
                If miktar <> Sabitler.CInt_(miktar, 0) Then
                    kacaBolunur = 2
                    kaclaCarpilir = 100
                End If
            End If

            If birimFiyat <> altLimitBf Then
                tartilabilir = 0
                kacaBolunur = 0
                kaclaCarpilir = 1

                birimFiyat = urun.Tutar + discountTotal
                miktar = 1
                ' The name is prefixed only when the quantity is not whole, as quantity, " X ",
                ' the unrounded Tutar/Miktar and the name, using the current culture's number
                ' format. Example: quantity 1.5 and Tutar 15 give "1.5 X 10 " plus the name.
                If urun.Miktar <> 1 AndAlso urun.Miktar <> Convert.ToInt16(urun.Miktar) Then
                    ad = urun.Miktar & " X " & urun.Tutar / urun.Miktar & " " & urun.Ad
                    longName = urun.Miktar & " X " & urun.Tutar / urun.Miktar & " " & urun.Ad
                End If
            End If

            ' Cleaning here comes before the treat override. Treat lines are not skipped on
            ' returns, and return discounts are not folded into the price.
            ad = Sabitler.TemizleKasa(ad, False)
            longName = Sabitler.TemizleKasa(longName, False)

            If urun.Fiyat = 0 And urun.IkramOncesiFiyat > 0 Then
                birimFiyat = urun.IkramOncesiFiyat
                discountTotal = urun.IkramOncesiFiyat * urun.Miktar
            End If

            receiptModel.ItemsDiscountTotal += discountTotal

            ' This overload also passes the table and the customer id to the department lookup.
            Call BolumDepartmanDegisim.GetInstance().SetDepartman(urun, fis.Masa, fis.Cari.Id)
            Dim departman As Integer = Conv.CInt_(urun.Departman, 0)
            Dim itemTotal As Decimal = birimFiyat * miktar
            If itemTotal = 0 Then Continue For

            Dim ri As New ReceiptItem
            ri.Id = urun.Id
            ri.PluId = index + 1000000
            ri.Barcode = barkod
            ri.Name = ad
            ri.Quantity = miktar
            ri.Total = birimFiyat * miktar
            ri.DiscountTotal = discountTotal
            ri.DepId = departman
            ri.KacaBolunur = kacaBolunur
            ri.KaclaCarpilir = kaclaCarpilir
            ri.Tartilabilir = tartilabilir
            ri.Vat = urun.KdvParekende
            ri.LongName = longName
            receiptModel.Items.Add(ri)
            If YazarkasaMarkalariEctensions.Is507(YazarKasaUtil.Marka) Or getUnit Then
                ri.Unit = GetBirim(urun.Barkod)
                ri.MCode = GetMuhafiyetKodu(urun.Stok)
            End If
            index += 1
        Next

        receiptModel.Total = fis.Toplamlar.GenelToplam - fis.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal

        Dim puanTotal As Decimal = fis.Toplamlar.GetPuanTotal
        Dim sDiscount As Decimal = fis.Toplamlar.CariIndirimTutari + fis.Toplamlar.YazarkasaIcinIndirimToplami + ikramTutar + puanTotal
        receiptModel.PointPayTotal = puanTotal
        ' Coupons are not part of the subtotal discount in this path, and no coupon note is
        ' written.
        Dim kdvsiziIndirim As Decimal = sDiscount
        If kdvsiziIndirim > 0 Then
            receiptModel.SubDiscountTotal = kdvsiziIndirim
        End If

        If puanTotal > 0 Then receiptModel.Notes.Add("Puan : " & Sabitler.YuvarlaSatir(puanTotal).ToString)
        Dim hediyeCekiTutar As Decimal = fis.Toplamlar.GetHediyeCekiTotal
        ' This gift-voucher note starts with a space, unlike the one in MapBelge.
        If hediyeCekiTutar > 0 Then receiptModel.Notes.Add(" H.Çeki : " & Sabitler.YuvarlaSatir(hediyeCekiTutar).ToString)
        If Sabitler.TahsilattanSonraKasayaYaz Then receiptModel.Notes.Add("Çağrıno: " & belge.GunNo)

        Dim yemekCekiTutar As Decimal = fis.Toplamlar.Ozet.YemekCeki.Tutar
        Dim nakitTutar As Decimal = fis.Toplamlar.Ozet.Nakit
        Dim veresiyeTutar As Decimal = fis.Toplamlar.Ozet.Veresiye
        ' The throw comes after items, totals and notes are already written into receiptModel, and
        ' before any payment is added.
        If yemekCekiTutar > 0 Then
            If hepsiKdvYemekCekiOrani = False Then
                Throw New Exception("Kdv'si % " & Sabitler.YemekCekiKdvOrani & " Dışındakı ürünler için Yemek çeki ile tahsilat yapılamaz.")
            End If
            ' Here a cash-issued voucher neither changes the receipt type nor sets
            ' CashedFooodCard.
            If YazarKasaUtil.IsNakitKesilecekYemekCeki(fis.Toplamlar.Ozet.YemekCeki.Id) Then
                receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Nakit, .Amount = receiptModel.Total, .PaymentTypeErp = PaymentTypeErp.YemekCeki})
            Else
                Dim yemekceki As Sabitler.YemekCekiId = Sabitler.YemekCekiInfo(fis.Toplamlar.Ozet.YemekCeki.Id)
                receiptModel.Payments.Add(New PaymentItem With {.PaymentType = If(yemekceki.Yuklumu, PaymentType.Yuklu, PaymentType.Yemekceki),
                                                                .Amount = yemekCekiTutar,
                                                                .ReferansId = fis.Toplamlar.Ozet.YemekCeki.Id,
                                                                .ReferansName = fis.Toplamlar.Ozet.YemekCeki.Ad,
                                                                .BankId = yemekceki.Aq,
                                                                .PaymentTypeErp = PaymentTypeErp.YemekCeki})
            End If
        End If
        If nakitTutar > 0 Then
            receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Nakit, .Amount = nakitTutar, .PaymentTypeErp = PaymentTypeErp.Nakit})
        End If
        If veresiyeTutar > 0 Then
            receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Veresiye, .Amount = veresiyeTutar, .PaymentTypeErp = PaymentTypeErp.Cari})
        End If

        If Not IsNothing(fis.Toplamlar.Ozet.KrediKartlari) AndAlso fis.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
            For Each add As TahsilatBilgi In fis.Toplamlar.Ozet.KrediKartlari
                If YazarKasaUtil.BankaUygulamasiYuklu Then
                    Dim aq As AdId = YazarKasaUtil.GetIdToAQ(add.Id)
                    receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.KrediKarti, .Amount = add.Tutar, .ReferansId = add.Id, .ReferansName = add.Ad, .PaymentTypeErp = PaymentTypeErp.KrediKart, .BankId = aq.Aq})
                Else
                    receiptModel.Payments.Add(New PaymentItem With {.PaymentType = PaymentType.Banka, .Amount = add.Tutar, .ReferansId = add.Id, .ReferansName = add.Ad, .PaymentTypeErp = PaymentTypeErp.KrediKart})
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The unit for each barcode is cached with a lifetime argument of 120. An empty result, or one
    ''' shorter than 2 characters, falls back to "C62", and that fallback is cached as well. Single
    ''' quotes in the barcode are doubled before it goes into the query text.
    ''' </summary>
    Private Shared Function GetBirim(barkod As String) As String
        Dim cached As CacheItem = Cache.GetCache(BarkodBirimPrefix & barkod)
        If Not IsNothing(cached) Then Return cached.Value.ToString
        Dim ret = DblLocal.GetString("EXEC POS_GET_EFATURA_BIRIM_FROM_BARKOD @BARKOD ='" & Replace(barkod, "'", "''") & "'")
        If ret.ExNotEmpty Then
            If ret.Length < 2 Then
                ret = "C62"
            End If
        Else
            ret = "C62"
        End If
        Cache.Add(BarkodBirimPrefix & barkod, ret, 120)
        Return ret

    End Function

    ''' <summary>
    ''' The exemption code is cached exactly as returned, empty results included, with the same
    ''' lifetime argument of 120.
    ''' </summary>
    Private Shared Function GetMuhafiyetKodu(stok As Long) As String
        Dim cached As CacheItem = Cache.GetCache(MCodePrefix & stok)
        If Not IsNothing(cached) Then Return cached.Value.ToString
        Dim ret = DblLocal.GetString("EXEC VERGI_MUAFIYET_KODU_507 @ID =" & stok)
        Cache.Add(MCodePrefix & stok, ret, 120)
        Return ret

    End Function
    ''' <summary>
    ''' Each distinct VAT rate gets an Id from 1 upward, in the order first seen. Each department
    ''' row keeps its first occurrence only and points to the shared Vat object. Example: rows (1,
    ''' 20), (2, 10), (3, 20) give Vats 1:20 and 2:10, and departments 1, 2 and 3 linked to Vats 1,
    ''' 2 and 1.
    ''' </summary>
    Public Shared Function MapSetting() As CashRegister.Abstract.SettingModel
        Dim vats = DataDapper.GetList(Of Abstract.Vat)("EXEC GENERIC_CASH_REGISTER_VAT")
        Dim model As New Abstract.SettingModel With {.HeaderLines = DataDapper.GetList(Of String)("EXEC GENERIC_CASH_REGISTER_HEADER @PC_ID=" & PcId),
                                                     .FooterLines = DataDapper.GetList(Of String)("EXEC GENERIC_CASH_REGISTER_FOOTER @PC_ID=" & PcId),
                                                     .Departman = New List(Of Abstract.Departman),
                                                     .Vats = New List(Of Abstract.Vat)}
        For Each v In vats
            Dim kdv As Abstract.Vat = model.Vats.FirstOrDefault(Function(x) x.VatRate = v.VatRate)
            If IsNothing(kdv) Then
                kdv = New Abstract.Vat With {.Id = model.Vats.Count + 1,
                                             .VatRate = v.VatRate}
                model.Vats.Add(kdv)
            End If
            If Not model.Departman.Any(Function(i) i.Id = v.Id) Then
                model.Departman.Add(New Abstract.Departman With {.Id = v.Id,
                                                                 .Name = v.Name,
                                                                 .Vat = kdv})
            End If
        Next
        Return model
    End Function
    ''' <summary>
    ''' An empty number clears both fields. Exactly 11 characters after trimming goes to TCKN,
    ''' stored untrimmed. Anything else goes to VKN. Setting one field leaves the other as it was.
    ''' </summary>
    Private Shared Sub SetVergiNumarasi(belge As BelgeTipi, ByRef receiptModel As ReceiptModel)
        If belge.VergiNumarasi.ExEmpty Then
            receiptModel.TCKN = ""
            receiptModel.VKN = ""
        ElseIf belge.VergiNumarasi.Trim.Length = 11 Then
            receiptModel.TCKN = belge.VergiNumarasi
        Else
            receiptModel.VKN = belge.VergiNumarasi
        End If
    End Sub

    ''' <summary>
    ''' Any meal-voucher amount forces EdcReceipt whatever the document type. Otherwise the type
    ''' comes from belge.Tipi. SetBelgeTipiData below follows the same rule using the stored
    ''' receipt's totals.
    ''' </summary>
    Private Shared Sub SetBelgeTipi(belge As BelgeTipi, ByRef receiptModel As ReceiptModel)
        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
            receiptModel.ReceiptType = CashRegister.ReceiptType.EdcReceipt
        Else
            receiptModel = _setBelgeTipi(belge, receiptModel)
        End If
    End Sub
    Private Shared Sub SetBelgeTipiData(fis As YenidenHesapla, belge As BelgeTipi, ByRef receiptModel As ReceiptModel)
        If fis.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
            receiptModel.ReceiptType = CashRegister.ReceiptType.EdcReceipt
        Else
            receiptModel = _setBelgeTipi(belge, receiptModel)
        End If
    End Sub

    ''' <summary>
    ''' Both e-archive kinds map to EArchive, E_YOLCU_BERABERINDE maps to EInvoice, and unknown
    ''' types fall back to Receipt. The same instance that was passed in is returned.
    ''' </summary>
    Private Shared Function _setBelgeTipi(belge As BelgeTipi, receiptModel As ReceiptModel) As ReceiptModel
        Select Case belge.Tipi
            Case BelgeTipi.Tip.PAREKEDE_FIS
                receiptModel.ReceiptType = CashRegister.ReceiptType.Receipt
            Case BelgeTipi.Tip.FATURA
                receiptModel.ReceiptType = CashRegister.ReceiptType.InvoiceReceipt
            Case BelgeTipi.Tip.GIDER_PUSULASI
                receiptModel.ReceiptType = CashRegister.ReceiptType.CashReturn
            Case BelgeTipi.Tip.E_FATURA
                receiptModel.ReceiptType = CashRegister.ReceiptType.EInvoice
            Case BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                receiptModel.ReceiptType = CashRegister.ReceiptType.EArchive
            Case BelgeTipi.Tip.IRSALIYE
                receiptModel.ReceiptType = CashRegister.ReceiptType.WayBill
            Case BelgeTipi.Tip.E_IRSALIYE
                receiptModel.ReceiptType = CashRegister.ReceiptType.EWayBill
            Case BelgeTipi.Tip.E_IRSALIYE_ARSIV
                receiptModel.ReceiptType = CashRegister.ReceiptType.EWayBillArchive
            Case BelgeTipi.Tip.E_YOLCU_BERABERINDE
                receiptModel.ReceiptType = CashRegister.ReceiptType.EInvoice
            Case Else
                receiptModel.ReceiptType = CashRegister.ReceiptType.Receipt
        End Select
        Return receiptModel
    End Function
End Class
