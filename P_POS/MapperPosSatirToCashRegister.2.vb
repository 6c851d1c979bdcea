' Converts a POS sale into a CashRegister.ReceiptModel for the cash register, and builds the
' register's setting model. MapBelge reads the sale currently on Pos_ekrani, while MapBelgeData
' reads a YenidenHesapla slip. Both follow the same path: set the document type and tax number,
' copy the customer fields, turn each non-negative row into a ReceiptItem with weighing and
' decimal flags, fold negative rows and account, point and mobile POS amounts into one subtotal
' discount, add notes, then add payments from the totals summary. GetBirim and GetMuhafiyetKodu
' fetch unit and exemption codes through a shared cache under prefixed keys. Callers pass a model
' whose Items, Notes and Payments lists already exist, because the mappers only add to them.
Imports System.Runtime.Caching
Imports CashRegister.Abstract
Imports Extensions
Imports Newtonsoft.Json

Public Class MapperPosSatirToCashRegister
    ''' <summary>
    ''' Cache key prefix for unit codes; GetBirim appends the barcode to it, keeping these entries
    ''' apart from other values in Utility.Cache.
    ''' </summary>
    Private Shared ReadOnly BarkodBirimPrefix As String = "BarkodBirimPrefix"
    ''' <summary>
    ''' Cache key prefix for exemption codes; GetMuhafiyetKodu appends the stock id, so a stock id
    ''' cannot share a key with a barcode of the same text.
    ''' </summary>
    Private Shared ReadOnly MCodePrefix As String = "MCodePrefix"

    ''' <summary>
    ''' Fills receiptModel in a fixed order: header fields, items, totals and discounts, notes,
    ''' payments. secMarketJsonIcinGeldi leaves out the meal voucher payment. getUnit adds unit and
    ''' exemption codes even when the brand check fails.
    ''' </summary>
    Public Shared Sub MapBelge(ByVal belge As BelgeTipi, ByRef receiptModel As CashRegister.ReceiptModel,
                         Optional ByVal secMarketJsonIcinGeldi As Boolean = False,
                         Optional ByVal getUnit As Boolean = False)
        ' Runs first so that a positive voucher amount can override belge's type; the cash-cut
        ' voucher branch below may later reset it to Fis.
        SetBelgeTipi(belge, receiptModel)
        SetVergiNumarasi(belge, receiptModel)
        receiptModel.DocumentID = Pos_ekrani.RefnumberText
        receiptModel.InvoiceSerialCode = ExTrim(belge.SeriNo)
        receiptModel.InvoiceSerialNumber = ExTrim(belge.FisNumarasi)
        receiptModel.CompanyName = ExTrim(belge.MusteriAd)
        receiptModel.PosId = Pos_ekrani.Id

        ' A blank name, or one that only looks like a formatted phone number, is printed as the
        ' generic final-consumer name instead.
        If ExEmpty(belge.MusteriAd) OrElse isPhone(belge.MusteriAd) Then
            receiptModel.CompanyName = "Nihai Tüketici"
        End If

        receiptModel.Email = ExTrim(belge.Email)
        receiptModel.TelephoneNumber = ExTrim(belge.Telefon)
        receiptModel.TaxOffice = ExTrim(belge.VergiDairesi)
        ' An empty address is sent as "." so the field is never blank.
        receiptModel.CustomerAddress = If(ExEmpty(belge.Adres), ".", ExTrim(belge.Adres))

        ' Becomes False as soon as any non-negative row has a retail VAT rate other than the
        ' voucher rate; a non-cash voucher payment later needs it to still be True.
        Dim tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun As Boolean = True

        ' Advances for every row, including negative and skipped ones, so each item's PluId is
        ' 1000000 plus the row's position in the panel.
        Dim pluId As UShort = 0
        Dim muhafazaAlinacakCekMiktari As Decimal
        Dim pointTotal As Decimal
        For Each row As Satir In Pos_ekrani.urunlerPanel.Controls
            ' Rows with a negative Tutar are not printed as items; their absolute amount is
            ' collected here and later sent as part of the subtotal discount.
            If row.Tutar >= 0 Then
                ' Unit price is price times multiplier plus the add-on and bundled totals spread
                ' over the quantity; it is computed twice so the next block can tell whether
                ' rounding changed it.
                Dim uTotal = YuvarlaSatir(row.Fiyat * row.FiyatCarpani + (row.UruneklerininTutari + row.BirliketeSatilanlatTutari) / row.Miktar)
                Dim uTotalYuvarlanmamisHali = row.Fiyat * row.FiyatCarpani + (row.UruneklerininTutari + row.BirliketeSatilanlatTutari) / row.Miktar

                Dim departman As Integer = Sabitler.Conv.CInt_(row.Departman, 0)
                ' Line names are cut to their first 21 characters.
                Dim title As String = Mid(row.AdLabel, 1, 21)
                Dim uTotalDiscount As Decimal = row.IskontoTutar + row.Promasyon

                Dim barcode As String = String.Empty
                Dim kacaCarpalim As Decimal = row.Miktar
                barcode = row.Barkod
                Dim tartilabilirBayrak As Byte = 0
                Dim kacaBolunur As Byte = 0
                Dim kacIleCarpilir As Integer = 1
                If row.KdvParekende <> Sabitler.YemekCekiKdvOrani Then
                    tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun = False
                End If
                ' A barcode whose first two characters are a listed scale flag is a weighed item,
                ' sent with 3 decimals (multiply by 1000). Other items with a fractional quantity
                ' such as 1.5 get 2 decimals and a factor of 100, so 1.5 becomes 150. Whole
                ' quantities keep 0 and 1.
                If Sabitler.TeraziTartimBayragi.Contains(Mid(row.Barkod, 1, 2).ToString) Then
                    tartilabilirBayrak = 2
                    kacaBolunur = 3
                    kacIleCarpilir = 1000
                Else
                    If kacaCarpalim <> CInt_(kacaCarpalim) Then
                        kacaBolunur = 2
                        kacIleCarpilir = 100
                    End If
                End If

                ' When rounding changed the unit price, unit price times quantity would not match
                ' the row, so the line is sent as one unit priced at Tutar plus discount, with
                ' weighing and decimal flags cleared. Example: price 10, add-ons 1, quantity 3
                ' gives 10 + 1/3 per unit; if rounding alters that, the line becomes quantity 1
                ' titled like "3x" plus the name.
                If uTotal <> uTotalYuvarlanmamisHali Then
                    tartilabilirBayrak = 0
                    kacaBolunur = 0
                    kacIleCarpilir = 1
                    uTotal = row.Tutar + uTotalDiscount
                    kacaCarpalim = 1
                    If row.Miktar <> 1 Then
                        title = "{0}{1}{2}"
                        title = String.Format(title, row.MiktarLabel, "x", row.AdLabel)
                    End If
                End If
                ' Cleaning runs after any title rewrite, so a rewritten title is cleaned too.
                title = Sabitler.TemizleKasa(title)

                ' Complimentary row: zero price with an earlier price. The unit price is restored
                ' and the discount set to that price times Miktar, so the line nets to zero.
                ' Example: earlier price 20, quantity 2 gives Total 40 and discount 40.
                If row.Fiyat = 0 And row.IkramOncesiFiyat > 0 Then
                    uTotal = row.IkramOncesiFiyat
                    uTotalDiscount = row.IkramOncesiFiyat * row.Miktar
                End If

                ' Added before the zero-total check, so discounts of skipped lines still reach
                ' ItemsDiscountTotal.
                receiptModel.ItemsDiscountTotal += uTotalDiscount

                Dim depid = BolumDepartmanDegisim.GetInstance().SetDepartman(row)

                ' Lines whose total is zero are not sent to the register, but pluId still advances
                ' for them below.
                If uTotal * kacaCarpalim = 0 Then
                    Continue For
                End If

                Dim item As CashRegister.ReceiptItem = New CashRegister.ReceiptItem With {
                        .PluId = pluId + 1000000,
                        .Barcode = barcode,
                        .Name = title,
                        .Quantity = kacaCarpalim,
                        .Total = uTotal * kacaCarpalim,
                        .DiscountTotal = uTotalDiscount,
                        .DepId = departman,
                        .KacaBolunur = kacaBolunur,
                        .KaclaCarpilir = kacIleCarpilir,
                        .Tartilabilir = tartilabilirBayrak,
                        .Vat = row.KdvParekende
                    }
                receiptModel.Items.Add(item)

                ' Unit and exemption codes are filled for the Is507 brand or when getUnit is set;
                ' both lookups are cached.
                If Is507(YazarKasaUtil.Marka) Or getUnit Then
                    item.Unit = GetBirim(row.Barkod)
                    item.MCode = GetMuhafiyetKodu(row.Stok)
                End If
            Else
                muhafazaAlinacakCekMiktari += Math.Abs(row.Tutar)
            End If
            pluId = pluId + 1
        Next

        ' The receipt total is the grand total minus collection discounts and gift certificates.
        receiptModel.Total = Pos_ekrani.Toplamlar.GenelToplam - Pos_ekrani.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        pointTotal = Pos_ekrani.Toplamlar.GetPuanTotal
        ' One subtotal discount gathers the account discount, the register discount, the negative
        ' rows collected above and the points used.
        Dim discountTotal As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + muhafazaAlinacakCekMiktari + pointTotal

        Dim mobilPosDiscountAmount As Decimal
        ' With the bank application installed, mobile POS collections are counted as discount; the
        ' card loop below leaves those cards out so they are not counted twice.
        If YazarKasaUtil.BankaUygulamasiYuklu Then
            mobilPosDiscountAmount = Pos_ekrani.Toplamlar.MobilPosTahsilatiToplami
        End If

        receiptModel.PointPayTotal = pointTotal
        Dim toplamIndirim = discountTotal + mobilPosDiscountAmount
        ' Set only when positive; otherwise the value already in receiptModel is kept.
        If toplamIndirim > 0 Then
            receiptModel.SubDiscountTotal = toplamIndirim
        End If

        'Son bakiye satırı yazdırılma işlemleri
        GetBakiye(receiptModel.Notes)

        If pointTotal > 0 Then
            ' Notes come in this order: balance, points, gift certificate, call number.
            receiptModel.Notes.Add("Puan : " + Sabitler.YuvarlaSatir(pointTotal).ToString())
        End If
        Dim hediyeCekiTotal As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
        If hediyeCekiTotal > 0 Then
            receiptModel.Notes.Add(" H.Çeki : " + Sabitler.YuvarlaSatir(hediyeCekiTotal).ToString())
        End If
        If Sabitler.TahsilattanSonraKasayaYaz Then
            receiptModel.Notes.Add("Çağrıno: " & belge.GunNo)
        End If
        With Pos_ekrani.Toplamlar.Ozet
            Dim yemekCekiTotal As Decimal = .YemekCeki.Tutar
            Dim cashTotal As Decimal = .Nakit
            Dim accountTotal As Decimal = .Veresiye
            ' The voucher is handled only when its amount is positive and the caller did not ask
            ' to leave it out.
            If yemekCekiTotal > 0 AndAlso Not secMarketJsonIcinGeldi Then
                ' Cash-cut voucher: the whole receipt total is recorded as cash with ERP type
                ' YemekCeki, the receipt type goes back to Fis (overriding SetBelgeTipi), and the
                ' voucher itself is kept in CashedFooodCard.
                If YazarKasaUtil.IsNakitKesilecekYemekCeki(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id) Then
                    receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                  .PaymentType = CashRegister.PaymentType.Nakit,
                                  .Amount = receiptModel.Total,
                                  .PaymentTypeErp = CashRegister.PaymentTypeErp.YemekCeki
                              })
                    receiptModel.ReceiptType = CashRegister.ReceiptType.Fis
                    receiptModel.CashedFooodCard = New CashRegister.PaymentItem With {
                                  .PaymentType = CashRegister.PaymentType.YemekCeki,
                                  .Amount = receiptModel.Total,
                            .PaymentTypeErp = CashRegister.PaymentTypeErp.YemekCeki,
                            .ReferansId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                        }
                Else
                    ' The VAT rule is checked only for non-cash vouchers here. The caller gets the
                    ' exception with items and notes already added to receiptModel.
                    If Not tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun Then
                        Throw New Exception($"Kdv'si % {Sabitler.YemekCekiKdvOrani} Dışındakı ürünler için Yemek çeki ile tahsilat yapılamaz.")
                    Else
                        Dim yemekCekiInfo = Sabitler.YemekCekiInfo(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)
                        ' The voucher pays its own Tutar. It is sent as
                        ' YemekCeki when its info says Yuklumu, and as Ticket otherwise.
                        receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                                  .PaymentType = If(yemekCekiInfo.Yuklumu, CashRegister.PaymentType.YemekCeki, CashRegister.PaymentType.Ticket),
                                                  .Amount = yemekCekiTotal,
                                                  .ReferansId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id,
                                                  .ReferansName = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad,
                                                   .BankId = yemekCekiInfo.Aq,
                                                  .PaymentTypeErp = CashRegister.PaymentTypeErp.YemekCeki})
                    End If
                End If
            End If
            ' Cash and account amounts are added independently, so a split payment yields one
            ' entry for each.
            If cashTotal > 0 Then
                receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                          .PaymentType = CashRegister.PaymentType.Nakit,
                          .Amount = cashTotal,
                          .PaymentTypeErp = CashRegister.PaymentTypeErp.Nakit
                      })
            End If
            If accountTotal > 0 Then
                receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                          .PaymentType = CashRegister.PaymentType.Veresiye,
                          .Amount = accountTotal,
                          .PaymentTypeErp = CashRegister.PaymentTypeErp.Veresiye
                      })
            End If
            ' A missing or empty card list adds no payments.
            If Not IsNothing(Pos_ekrani.Toplamlar.Ozet.KrediKartlari) AndAlso
                Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
                For Each tahsilat In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                    If YazarKasaUtil.BankaUygulamasiYuklu Then
                        ' Mobile POS cards are skipped because their total is already part of the
                        ' subtotal discount.
                        If Not YazarKasaUtil.IsMobilPos(tahsilat.Id) Then
                            receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                          .PaymentType = CashRegister.PaymentType.CreditCard,
                                          .Amount = tahsilat.Tutar,
                                          .ReferansId = tahsilat.Id,
                                          .ReferansName = tahsilat.Ad,
                                          .PaymentTypeErp = CashRegister.PaymentTypeErp.CreditCard
                                          })
                        End If
                    Else
                        ' Without the bank application, every card is sent as BonusCard, while its
                        ' ERP type stays CreditCard.
                        receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                          .PaymentType = CashRegister.PaymentType.BonusCard,
                                          .Amount = tahsilat.Tutar,
                                          .ReferansId = tahsilat.Id,
                                          .ReferansName = tahsilat.Ad,
                                          .PaymentTypeErp = CashRegister.PaymentTypeErp.CreditCard
                          })
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' True only when the In check against a single space fails, the trimmed text is 13 characters,
    ''' it contains "(", ")" and "-", and it has at least one digit; "(000)000-0000" qualifies,
    ''' while a longer name or one missing any of the punctuation does not.
    ''' </summary>
    Private Shared Function isPhone(musteriAd As String) As Boolean
        If Not musteriAd.In(" ") Then
            Dim phoneLength = musteriAd.Trim().Length
            If phoneLength = 13 Then
                If musteriAd.Contains("(") AndAlso musteriAd.Contains(")") AndAlso musteriAd.Contains("-") Then
                    If musteriAd.Contains("0") OrElse musteriAd.Contains("1") OrElse musteriAd.Contains("2") OrElse musteriAd.Contains("3") OrElse musteriAd.Contains("4") OrElse musteriAd.Contains("5") OrElse musteriAd.Contains("6") OrElse musteriAd.Contains("7") OrElse musteriAd.Contains("8") OrElse musteriAd.Contains("9") Then
                        Return True
                    End If
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Adds a final balance note only when there is no synchronization, the setting is on, and the
    ''' current account is neither 0 nor the default account.
    ''' </summary>
    Private Shared Sub GetBakiye(ByVal notes As List(Of String))
        If Not Sabitler.HasEszamanlama AndAlso (Sabitler.PosFisteSonBakiyeYazilirMi AndAlso Not Pos_ekrani.Carii.Id.In(0, Sabitler.VarsayilanCari)) Then
            Dim param As System.Collections.Hashtable = New System.Collections.Hashtable
            Dim bakiye As Decimal
            param.Add("CARI", Pos_ekrani.Carii.Id)
            ' The procedure is given FIS -1. Its result is then raised by the Alacak of each
            ' collection in the current sale whose KartId is -1.
            param.Add("FIS", -1)
            bakiye = Sabitler.DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", param)
            For Each k In Pos_ekrani.Toplamlar.Tahsilatlar
                If k.KartId = -1 Then
                    bakiye += k.Alacak
                End If
            Next
            ' Both branches add the same text, so the note does not depend on
            ' TahsilattanSonraKasayaYaz.
            If Sabitler.TahsilattanSonraKasayaYaz Then
                notes.Add("Son bakiye : " + Sabitler.Yuvarla(bakiye).ToString())
            Else
                notes.Add("Son bakiye : " + Sabitler.Yuvarla(bakiye).ToString())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps a YenidenHesapla slip with the same steps as MapBelge. It differs in that it has no
    ''' phone-name check and no balance note, checks the voucher VAT rule before the cash-cut test,
    ''' keeps zero-total lines, passes the table and account to SetDepartman, leaves the receipt
    ''' type alone for cash-cut vouchers, and pays non-cash vouchers with the receipt total.
    ''' </summary>
    Public Shared Sub MapBelgeData(ByVal fis As YenidenHesapla, ByVal belge As BelgeTipi, ByRef receiptModel As CashRegister.ReceiptModel,
                         Optional ByVal secMarketJsonIcinGeldi As Boolean = False,
                         Optional ByVal getUnit As Boolean = False)
        SetBelgeTipiData(fis, belge, receiptModel)
        SetVergiNumarasi(belge, receiptModel)
        receiptModel.DocumentID = fis.RefnumberText
        receiptModel.InvoiceSerialCode = ExTrim(belge.SeriNo)
        receiptModel.InvoiceSerialNumber = ExTrim(belge.FisNumarasi)
        receiptModel.CompanyName = ExTrim(belge.MusteriAd)
        receiptModel.PosId = fis.Id


        ' Only an empty name is replaced here; a phone-like name is kept as given.
        If ExEmpty(belge.MusteriAd) Then
            receiptModel.CompanyName = "Nihai Tüketici"
        End If

        receiptModel.Email = ExTrim(belge.Email)
        receiptModel.TelephoneNumber = ExTrim(belge.Telefon)
        receiptModel.TaxOffice = ExTrim(belge.VergiDairesi)
        receiptModel.CustomerAddress = If(ExEmpty(belge.Adres), ".", ExTrim(belge.Adres))

        Dim tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun As Boolean = True

        Dim pluId As UShort = 0
        Dim muhafazaAlinacakCekMiktari As Decimal
        Dim pointTotal As Decimal
        ' Rows come from the slip's Satirlar, not from the screen panel, and follow the same
        ' per-row rules as MapBelge.
        For Each row In fis.Satirlar
            If row.Tutar >= 0 Then
                Dim uTotal = YuvarlaSatir(row.Fiyat * row.FiyatCarpani + (row.UruneklerininTutari + row.BirliketeSatilanlatTutari) / row.Miktar)
                Dim uTotalYuvarlanmamisHali = row.Fiyat * row.FiyatCarpani + (row.UruneklerininTutari + row.BirliketeSatilanlatTutari) / row.Miktar

                Dim departman As Integer = Sabitler.Conv.CInt_(row.Departman, 0)
                Dim title As String = Mid(row.Ad, 1, 21)
                Dim uTotalDiscount As Decimal = row.IskontoTutar + row.Promasyon

                Dim barcode As String = String.Empty
                Dim kacaCarpalim As Decimal = row.Miktar
                barcode = row.Barkod
                Dim tartilabilirBayrak As Byte = 0
                Dim kacaBolunur As Byte = 0
                Dim kacIleCarpilir As Integer = 1
                If row.KdvParekende <> Sabitler.YemekCekiKdvOrani Then
                    tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun = False
                End If
                If Sabitler.TeraziTartimBayragi.Contains(Mid(row.Barkod, 1, 2).ToString) Then
                    tartilabilirBayrak = 2
                    kacaBolunur = 3
                    kacIleCarpilir = 1000
                Else
                    If kacaCarpalim <> CInt_(kacaCarpalim) Then
                        kacaBolunur = 2
                        kacIleCarpilir = 100
                    End If
                End If

                If uTotal <> uTotalYuvarlanmamisHali Then
                    tartilabilirBayrak = 0
                    kacaBolunur = 0
                    kacIleCarpilir = 1
                    uTotal = row.Tutar + uTotalDiscount
                    kacaCarpalim = 1
                    ' The title is rewritten only for a fractional quantity, as quantity, " X ",
                    ' the unit amount Tutar/Miktar, then the name; for example 1.5 with Tutar 30
                    ' gives "1.5 X 20 " plus the name.
                    If row.Miktar <> 1 AndAlso row.Miktar <> Convert.ToInt16(row.Miktar) Then
                        title = row.Miktar & " X " & row.Tutar / row.Miktar & " " & row.Ad
                    End If
                End If
                title = Sabitler.TemizleKasa(title)

                If row.Fiyat = 0 And row.IkramOncesiFiyat > 0 Then
                    uTotal = row.IkramOncesiFiyat
                    uTotalDiscount = row.IkramOncesiFiyat * row.Miktar
                End If

                receiptModel.ItemsDiscountTotal += uTotalDiscount

                ' The slip's table and account id are passed so the department can depend on them.
                Dim depid = BolumDepartmanDegisim.GetInstance().SetDepartman(row, fis.Masa, fis.Cari.Id)


                ' There is no zero-total skip here, so zero lines are sent to the register.
                Dim item As CashRegister.ReceiptItem = New CashRegister.ReceiptItem With {
                        .PluId = pluId + 1000000,
                        .Barcode = barcode,
                        .Name = title,
                        .Quantity = kacaCarpalim,
                        .Total = uTotal * kacaCarpalim,
                        .DiscountTotal = uTotalDiscount,
                        .DepId = departman,
                        .KacaBolunur = kacaBolunur,
                        .KaclaCarpilir = kacIleCarpilir,
                        .Tartilabilir = tartilabilirBayrak,
                        .Vat = row.KdvParekende
                    }
                receiptModel.Items.Add(item)

                If Is507(YazarKasaUtil.Marka) Or getUnit Then
                    item.Unit = GetBirim(row.Barkod)
                    item.MCode = GetMuhafiyetKodu(row.Stok)
                End If
            Else
                muhafazaAlinacakCekMiktari += Math.Abs(row.Tutar)
            End If
            pluId = pluId + 1
        Next

        receiptModel.Total = fis.Toplamlar.GenelToplam - fis.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        pointTotal = fis.Toplamlar.GetPuanTotal
        Dim discountTotal As Decimal = fis.Toplamlar.CariIndirimTutari + fis.Toplamlar.YazarkasaIcinIndirimToplami + muhafazaAlinacakCekMiktari + pointTotal

        Dim mobilPosDiscountAmount As Decimal
        If YazarKasaUtil.BankaUygulamasiYuklu Then
            mobilPosDiscountAmount = fis.Toplamlar.MobilPosTahsilatiToplami
        End If

        receiptModel.PointPayTotal = pointTotal
        Dim toplamIndirim = discountTotal + mobilPosDiscountAmount
        If toplamIndirim > 0 Then
            receiptModel.SubDiscountTotal = toplamIndirim
        End If

        If pointTotal > 0 Then
            receiptModel.Notes.Add("Puan : " + Sabitler.YuvarlaSatir(pointTotal).ToString())
        End If
        Dim hediyeCekiTotal As Decimal = fis.Toplamlar.GetHediyeCekiTotal
        If hediyeCekiTotal > 0 Then
            receiptModel.Notes.Add(" H.Çeki : " + Sabitler.YuvarlaSatir(hediyeCekiTotal).ToString())
        End If
        If Sabitler.TahsilattanSonraKasayaYaz Then
            receiptModel.Notes.Add("Çağrıno: " & belge.GunNo)
        End If
        With fis.Toplamlar.Ozet
            Dim yemekCekiTotal As Decimal = .YemekCeki.Tutar
            Dim cashTotal As Decimal = .Nakit
            Dim accountTotal As Decimal = .Veresiye
            If yemekCekiTotal > 0 AndAlso Not secMarketJsonIcinGeldi Then
                ' Checked before the cash-cut test, so even cash-cut vouchers need every item at
                ' the voucher VAT rate.
                If Not tumKalemlerKdvParekendeYemekCekiKdvOraniOlsun Then
                    Throw New Exception($"Kdv'si % {Sabitler.YemekCekiKdvOrani} Dışındakı ürünler için Yemek çeki ile tahsilat yapılamaz.")
                End If


                ' The whole receipt total is recorded as cash; the receipt type stays YemekCeki as
                ' set by SetBelgeTipiData.
                If YazarKasaUtil.IsNakitKesilecekYemekCeki(fis.Toplamlar.Ozet.YemekCeki.Id) Then
                    receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                              .PaymentType = CashRegister.PaymentType.Nakit,
                              .Amount = receiptModel.Total,
                              .PaymentTypeErp = CashRegister.PaymentTypeErp.YemekCeki
                          })
                Else
                    ' The voucher payment carries receiptModel.Total rather than the voucher's own
                    ' Tutar.
                    Dim yemekCekiInfo = Sabitler.YemekCekiInfo(fis.Toplamlar.Ozet.YemekCeki.Id)
                    receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                              .PaymentType = If(yemekCekiInfo.Yuklumu, CashRegister.PaymentType.YemekCeki, CashRegister.PaymentType.Ticket),
                                               .Amount = receiptModel.Total,
                                               .ReferansId = fis.Toplamlar.Ozet.YemekCeki.Id,
                                               .ReferansName = fis.Toplamlar.Ozet.YemekCeki.Ad,
                                               .BankId = yemekCekiInfo.Aq,
                                              .PaymentTypeErp = CashRegister.PaymentTypeErp.YemekCeki})
                End If

            End If
            If cashTotal > 0 Then
                receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                          .PaymentType = CashRegister.PaymentType.Nakit,
                          .Amount = cashTotal,
                          .PaymentTypeErp = CashRegister.PaymentTypeErp.Nakit
                      })
            End If
            If accountTotal > 0 Then
                receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                          .PaymentType = CashRegister.PaymentType.Veresiye,
                          .Amount = accountTotal,
                          .PaymentTypeErp = CashRegister.PaymentTypeErp.Veresiye
                      })
            End If
            If Not IsNothing(fis.Toplamlar.Ozet.KrediKartlari) AndAlso
                fis.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
                For Each tahsilat In fis.Toplamlar.Ozet.KrediKartlari
                    If YazarKasaUtil.BankaUygulamasiYuklu Then
                        If Not YazarKasaUtil.IsMobilPos(tahsilat.Id) Then
                            receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                          .PaymentType = CashRegister.PaymentType.CreditCard,
                                          .Amount = tahsilat.Tutar,
                                          .ReferansId = tahsilat.Id,
                                          .ReferansName = tahsilat.Ad,
                                          .PaymentTypeErp = CashRegister.PaymentTypeErp.CreditCard
                                          })
                        End If
                    Else
                        receiptModel.Payments.Add(New CashRegister.PaymentItem With {
                                          .PaymentType = CashRegister.PaymentType.BonusCard,
                                          .Amount = tahsilat.Tutar,
                                          .ReferansId = tahsilat.Id,
                                          .ReferansName = tahsilat.Ad,
                                          .PaymentTypeErp = CashRegister.PaymentTypeErp.CreditCard
                          })
                    End If
                Next
            End If
        End With


    End Sub

    ''' <summary>
    ''' Returns the cached unit code for the barcode. On a miss it runs the procedure with single
    ''' quotes doubled in the barcode, and falls back to "C62" when the result is empty or shorter
    ''' than 3 characters. The fallback is cached with a lifetime of 120 as well. A Nothing barcode
    ''' is queried as empty text.
    ''' </summary>
    Private Shared Function GetBirim(barkod As String) As String
        Dim birim As String
        Dim cachedBirim As CacheItem = Utility.Cache.GetCache(BarkodBirimPrefix & barkod)
        If Not IsNothing(cachedBirim) Then
            birim = cachedBirim.Value.ToString
        Else
            birim = Sabitler.DblLocal.GetString($"EXEC POS_GET_EFATURA_BIRIM_FROM_BARKOD @BARKOD ='{If(barkod, "").Replace("'", "''")}'")
            If birim.ExNotEmpty Then
                If birim.Length < 3 Then
                    birim = "C62"
                End If
            Else
                birim = "C62"
            End If
            Utility.Cache.Add(BarkodBirimPrefix & barkod, birim, 120)
        End If
        Return birim
    End Function
    ''' <summary>
    ''' Returns the exemption code for a stock id from the cache, or from the procedure on a miss;
    ''' an empty result is cached like any other.
    ''' </summary>
    Private Shared Function GetMuhafiyetKodu(stok As Long) As String
        Dim mcode As String
        Dim cachedMcode As CacheItem = Utility.Cache.GetCache(MCodePrefix & stok)
        If Not IsNothing(cachedMcode) Then
            mcode = cachedMcode.Value.ToString
        Else
            mcode = Sabitler.DblLocal.GetString($"EXEC VERGI_MUAFIYET_KODU_507 @ID ={stok}")
            Utility.Cache.Add(MCodePrefix & stok, mcode, 120)
        End If
        Return mcode
    End Function
    ''' <summary>
    ''' Builds the register settings: header and footer lines for this PcId, plus VAT rates and
    ''' departments from one VAT query.
    ''' </summary>
    Public Shared Function MapSetting() As CashRegister.Abstract.SettingModel
        Dim vats As List(Of CashRegister.Abstract.Vat) = DataDapper.GetList(Of CashRegister.Abstract.Vat)("EXEC GENERIC_CASH_REGISTER_VAT")

        Dim setting = New CashRegister.Abstract.SettingModel With {
            .HeaderLines = DataDapper.GetList(Of String)("EXEC GENERIC_CASH_REGISTER_HEADER @PC_ID=" & Sabitler.PcId),
            .FooterLines = DataDapper.GetList(Of String)("EXEC GENERIC_CASH_REGISTER_FOOTER @PC_ID=" & Sabitler.PcId),
            .Departman = New List(Of CashRegister.Abstract.Departman),
            .Vats = New List(Of CashRegister.Abstract.Vat)
        }

        ' VAT rates are made unique and numbered from 1 in first-seen order. Rows (1, 18), (2, 8),
        ' (3, 18) give Vats 1 = 18 and 2 = 8; departments 1 and 3 share the Vat object with Id 1.
        For Each v In vats
            Dim vat = setting.Vats.FirstOrDefault(Function(x) x.VatRate = v.VatRate)
            If IsNothing(vat) Then
                vat = New CashRegister.Abstract.Vat() With {
                    .Id = setting.Vats.Count + 1,
                    .VatRate = v.VatRate
                }
                setting.Vats.Add(vat)
            End If

            ' The first row for a department id wins; later rows with the same id add nothing.
            If Not setting.Departman.Any(Function(i) i.Id = v.Id) Then
                setting.Departman.Add(New CashRegister.Abstract.Departman With {
                                      .Id = v.Id,
                                      .Name = v.Name,
                                      .Vat = vat})
            End If
        Next v

        Return setting
    End Function


    ''' <summary>
    ''' A trimmed length of 11 fills TCKN, any other length fills VKN; the untrimmed value is
    ''' stored, and the other field is left as it was.
    ''' </summary>
    Private Shared Sub SetVergiNumarasi(belge As BelgeTipi, ByRef receiptModel As CashRegister.ReceiptModel)
        If belge.VergiNumarasi.ExEmpty Then
            receiptModel.TCKN = ""
            receiptModel.VKN = ""
        Else
            If belge.VergiNumarasi.Trim.Length = 11 Then receiptModel.TCKN = belge.VergiNumarasi Else receiptModel.VKN = belge.VergiNumarasi
        End If
    End Sub

    Private Shared Sub SetBelgeTipi(belge As BelgeTipi, ByRef receiptModel As CashRegister.ReceiptModel)
        ' Any positive voucher amount forces the YemekCeki type, whatever belge's type is.
        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
            receiptModel.ReceiptType = CashRegister.ReceiptType.YemekCeki
        Else
            ' The helper returns the same model it was given; the assignment goes back through
            ' ByRef.
            receiptModel = _setBelgeTipi(belge, receiptModel)
        End If
    End Sub

    Private Shared Sub SetBelgeTipiData(fis As YenidenHesapla, belge As BelgeTipi, ByRef receiptModel As CashRegister.ReceiptModel)
        If fis.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
            receiptModel.ReceiptType = CashRegister.ReceiptType.YemekCeki
        Else
            receiptModel = _setBelgeTipi(belge, receiptModel)
        End If
    End Sub

    ''' <summary>
    ''' Maps the document type to the register type: E_YOLCU_BERABERINDE is sent as EFatura, both
    ''' e-archive kinds become EArsivFatura, and any unlisted type falls back to Fis.
    ''' </summary>
    Private Shared Function _setBelgeTipi(belge As BelgeTipi, receiptModel As CashRegister.ReceiptModel) As CashRegister.ReceiptModel
        Select Case belge.Tipi
            Case BelgeTipi.Tip.PAREKEDE_FIS
                receiptModel.ReceiptType = CashRegister.ReceiptType.Fis

            Case BelgeTipi.Tip.FATURA
                receiptModel.ReceiptType = CashRegister.ReceiptType.Fatura
            Case BelgeTipi.Tip.GIDER_PUSULASI
                receiptModel.ReceiptType = CashRegister.ReceiptType.Gider_Pusulasi
            Case BelgeTipi.Tip.E_FATURA
                receiptModel.ReceiptType = CashRegister.ReceiptType.EFatura
            Case BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                receiptModel.ReceiptType = CashRegister.ReceiptType.EArsivFatura
            Case BelgeTipi.Tip.IRSALIYE
                receiptModel.ReceiptType = CashRegister.ReceiptType.Irsaliye
            Case BelgeTipi.Tip.E_IRSALIYE
                receiptModel.ReceiptType = CashRegister.ReceiptType.EIrsaliye
            Case BelgeTipi.Tip.E_IRSALIYE_ARSIV
                receiptModel.ReceiptType = CashRegister.ReceiptType.EIrsaliyeArsiv
            Case BelgeTipi.Tip.E_YOLCU_BERABERINDE
                receiptModel.ReceiptType = CashRegister.ReceiptType.EFatura
            Case Else
                receiptModel.ReceiptType = CashRegister.ReceiptType.Fis
        End Select

        Return receiptModel
    End Function
End Class
