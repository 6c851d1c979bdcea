' Drives a fiscal cash register through the Kasa object: pairing, writing a sale as a receipt or
' invoice, sending departments and printing reports. Every device call returns text split on "|":
' field 0 is the status ("0" success, "1" error), field 1 is an error code or message, and field 2
' after finishing a receipt lists the payments. Fis runs the sale in order: pair, resume or reset
' an unfinished receipt, start the document, write items, discount, payments, finish, then record
' payments locally and close. HataGosterCiksinMi shows device errors and tells callers whether to
' abort or to ping the device and carry on.
Imports GmpSampleSim
Public Class SybenoMain
    ''' <summary>
    ''' One device connection per instance, built from the serial number and IP in Sabitler; its
    ''' pairing state (Eslesti) and reference number are shared by every method below.
    ''' </summary>
    Dim Kasa As New SYBENO.Sybeno(Sabitler.YazarkasaSerino, Sabitler.YazarkasaIp)

    ''' <summary>
    ''' Reports success only when the status field of the pairing reply is "0"; any exception also
    ''' yields False, and the splash screen is closed on every path.
    ''' </summary>
    Public Function Esles(Optional ByVal iptal As Boolean = False) As Boolean
        Try
            SplashScreenManagerr.OpenSplashScreen()
            SplashScreenManagerr.SetDescriptionSplashScreen("Kasa ile eşleşiliyor")
            Dim res = Kasa.Esles(iptal).ToString().Split("|"c)
            If (res(0) = "0") Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the document was completed, cancelled on request, or already completed
    ''' earlier on the device; returns False on any aborted step. The POS screen is disabled for the
    ''' whole call and re-enabled in Finally.
    ''' </summary>
    Public Function Fis(ByVal bt As BelgeTipi) As Boolean
        Dim SayimVar As Boolean = False
        Dim sonuc As Object = Nothing
        Try
            Pos_ekrani.Enabled = False
            '1-Eğer eşleşmediyse oturum aç
            If Not Kasa.Eslesti Then Esles(Pos_ekrani.Refnumber = 0)
            SplashScreenManagerr.OpenSplashScreen()
            '1-Bitmemiş fiş varmı 

            If Kasa.Eslesti Then
                ' A positive Refnumber means a document was already started for this sale, so the
                ' device is asked whether it is still open; the total goes in hundredths, e.g.
                ' 125.40 becomes 12540.
                If (Pos_ekrani.Refnumber > 0) Then
' Payment error 1803 below jumps back here, so this check also runs again in the middle of a sale.
BitmemisFisKontrol:
                    sonuc = Kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, Pos_ekrani.Toplamlar.GetFisTotal * 100)
                    ' On a non-zero status the device is pinged and asked once more; the second
                    ' reply is used whatever it says.
                    If (sonuc.ToString().Split("|"c)(0) <> "0") Then
                        Kasa.Ping_Eco()
                        sonuc = Kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, Pos_ekrani.Toplamlar.GetFisTotal * 100)
                    End If
                    ' Status "0" with field 1 "0" means the device already completed this sale, so
                    ' item writing is skipped and the stored reply is handled at BitmisFisVar as a
                    ' finished receipt.
                    If (sonuc.ToString().Split("|"c)(0) = "0" AndAlso sonuc.ToString().Split("|"c)(1) = "0") Then
                        Kasa.ReferansNumarasi = Pos_ekrani.Refnumber
                        GoTo BitmisFisVar
                    Else
                        ' Field 1 "-1" means a bank payment is already on the open receipt; the
                        ' sale stops so the cashier can remove items added afterwards.
                        If sonuc.ToString().Split("|"c)(1) = "-1" Then
                            HataGosterCiksinMi("Fişte banka ödemesi var <br><b>Fişe SONRADAN eklediğiniz ürünleri<br><color=#ff0000>FİŞTEN ÇIKARINIZ<color></b>")
                            Return False
                        End If
                        ' In any other case the old reference is dropped on both sides and a new
                        ' document is started with a new reference.
                        Kasa.ReferansNumarasi = 0
                        Pos_ekrani.Refnumber = 0
                    End If
                End If
                Pos_ekrani.Toplamlar.Ozet = Nothing
                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş başlatılıyor")
                '4-Yeni bir fiş açmamız lazım. Proforma mı başlatcaz yoksa normal fiş
                If (Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar = 0) Then
                    Select Case bt.Tipi
                        Case BelgeTipi.Tip.Fis, BelgeTipi.Tip.Irsaliye
                            sonuc = Kasa.FisBaslat(TTicketType.cPOSITIVE_SALE)
                        Case BelgeTipi.Tip.Fatura
                            ' An 11-character tax number goes in the third argument and any other
                            ' length in the fourth; the same split is repeated for each invoice
                            ' kind below.
                            If bt.VergiNumarasi.Length = 11 Then
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.NormalFatura, bt.SeriNo & bt.FisNumarasi, bt.VergiNumarasi, "", False)
                            Else
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.NormalFatura, bt.SeriNo & bt.FisNumarasi, "", bt.VergiNumarasi, False)
                            End If
                            ' Only Fatura and EArsiv set FaturaYazilacakMi; EFatura and
                            ' EArsivElektronik leave it unchanged.
                            bt.FaturaYazilacakMi = True
                        Case BelgeTipi.Tip.EFatura
                            If bt.VergiNumarasi.Length = 11 Then
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eFatura, bt.SeriNo & bt.FisNumarasi, bt.VergiNumarasi, "", False)
                            Else
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eFatura, bt.SeriNo & bt.FisNumarasi, "", bt.VergiNumarasi, False)
                            End If
                        Case BelgeTipi.Tip.EArsiv
                            If bt.VergiNumarasi.Length = 11 Then
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eArsiv, bt.SeriNo & bt.FisNumarasi, bt.VergiNumarasi, "", False)
                            Else
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eArsiv, bt.SeriNo & bt.FisNumarasi, "", bt.VergiNumarasi, False)
                            End If
                            bt.FaturaYazilacakMi = True
                        Case BelgeTipi.Tip.EArsivElektronik
                            If bt.VergiNumarasi.Length = 11 Then
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eArsiv, bt.SeriNo & bt.FisNumarasi, bt.VergiNumarasi, "", False)
                            Else
                                sonuc = Kasa.FaturaBaslat(SYBENO.Sybeno.FaturaTipi.eArsiv, bt.SeriNo & bt.FisNumarasi, "", bt.VergiNumarasi, False)
                            End If
                        ' Any other document type leaves sonuc as Nothing, which ends the sale at
                        ' the "Fiş başlatılamadı" message.
                        Case Else
                    End Select
                Else
                    sonuc = Kasa.FisBaslat(TTicketType.cSALES_INVOICE_PREREP)
                End If
                '5-Puan veya hediye ceki varmi kontrol et
                '6-Urunleri bas
                Dim GuncellemeMesaji As String = ""
                Dim CagriNumarasiMesaji As String = ""
                ' Nothing means no start call was made; a non-zero status from the start call is
                ' shown and the sale ends.
                If Not IsNothing(sonuc) Then
                    If (sonuc.ToString().Split("|"c)(0) = "0") Then
                        Dim ikramIskontoKalemToplami As Decimal = 0
                        ' Points and gift voucher totals are taken before writing and reused for
                        ' the finishing message and, for points, the bottom discount.
                        Dim KalanPuan As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
                        Dim KalanHediyeCeki As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
                        ' A new reference from the device is stored in POS_GECICI right away, so a
                        ' later retry of this sale takes the unfinished-document branch above.
                        If (Pos_ekrani.Refnumber = 0) Then
                            Pos_ekrani.Refnumber = Kasa.ReferansNumarasi
                            DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
                        End If
                        Dim siraNo As UShort
                        If KalanPuan > 0 Then GuncellemeMesaji = "Puan : " & YuvarlaSatir(KalanPuan).ToString()
                        If KalanHediyeCeki > 0 Then GuncellemeMesaji &= " H.Çeki : " & YuvarlaSatir(KalanHediyeCeki).ToString()
                        ' The call number is only printed when the setting for writing to the
                        ' register after collection is on.
                        If Sabitler.TahsilattanSonraKasayaYaz Then
                            CagriNumarasiMesaji = "Çağrıno: " & bt.GunNo
                        End If
                        SplashScreenManagerr.SetDescriptionSplashScreen("Ürünler yazılıyor")
                        siraNo = 0
                        ' Normally each row is written as its own item; when DevamliDepartmanSat
                        ' is set, rows are summed per department below.
                        If Not DevamliDepartmanSat Then
                            ' Every control in the panel is cast to Satir; any other control type
                            ' throws and the sale ends through Catch with False.
                            For Each sat As Satir In Pos_ekrani.urunlerPanel.Controls
                                Dim NormalFiyat As Decimal
                                Dim ToplamFiyat As Decimal
                                Dim Departman As Integer
                                Dim UrunAdi As String
                                Dim ikramSatirIndirimleri As Decimal

                                ' Rows with a negative amount are not sent as items; their
                                ' absolute value goes into the bottom discount total instead.
                                If (sat.Tutar >= 0) Then
                                    '@Fiyat: çarpanlı fiyat + miktar başına ek fiyatlar
                                    NormalFiyat = YuvarlaSatir(((sat.Fiyat * sat.FiyatCarpani) + ((sat.EkfiyatToplami + sat.EkfiyatToplamiBirlikteSatilanlar) / sat.Miktar)))
                                    ' The unrounded price is kept to see whether rounding changed
                                    ' it: price 10 with 1 of extras over quantity 3 gives
                                    ' 10.333..., and if YuvarlaSatir changes that, the row is
                                    ' resent below as one unit at its row total.
                                    ToplamFiyat = ((sat.Fiyat * sat.FiyatCarpani) + ((sat.EkfiyatToplami + sat.EkfiyatToplamiBirlikteSatilanlar) / sat.Miktar))
                                    '@Departman
                                    Departman = CInt_(sat.Departman, 0)
                                    '@Urun adi
                                    UrunAdi = Mid(sat.AdLabel, 1, 21)
                                    '@Iskonto- Kalem iskontosu ve promosyonlari toplayip yolluyorum
                                    ikramSatirIndirimleri = (sat.IskontoTutar + sat.Promasyon)
                                    Dim Barkod As String = ""
                                    Dim MiktarKusurat As Decimal = sat.Miktar
                                    If (Sabitler.KasadanBarkodYazdir) Then
                                        Barkod = sat.Barkod
                                    End If

                                    ' Quantities go to the device as whole numbers with a
                                    ' multiplier: a scale barcode prefix sends 0.750 kg as 750,
                                    ' and a fractional count sends 1.5 as 150.
                                    Dim tartilabilirUrunMu As Byte = 0
                                    Dim birimTuru As Byte = 0
                                    Dim MiktarCarpani As Integer = 1
                                    If Sabitler.Terazitartimbayragi.Contains(Mid(sat.Barkod, 1, 2).ToString()) Then
                                        '@Tartilabilir urun, kilogram
                                        tartilabilirUrunMu = 2
                                        birimTuru = 3
                                        MiktarCarpani = 1000
                                    ElseIf CInt_(MiktarKusurat, 0) <> MiktarKusurat Then
                                        '@Kusuratli miktar
                                        birimTuru = 2
                                        MiktarCarpani = 100
                                    End If

                                    '@Miktar,Fiyat,Ekfiyat,EkiskontoTutar
                                    If (NormalFiyat <> ToplamFiyat) Then
                                        tartilabilirUrunMu = 0
                                        birimTuru = 0
                                        MiktarCarpani = 1
                                        '@Yuvarlanamayan fiyatlarda satir toplam tutari tek miktar olarak yaziliyor
                                        NormalFiyat = (sat.Tutar + ikramSatirIndirimleri)
                                        MiktarKusurat = 1
                                        If (sat.Miktar <> 1) Then
                                            UrunAdi = "{0}{1}{2}"
                                            UrunAdi = String.Format(UrunAdi, sat.MiktarLabel, "x", sat.AdLabel)
                                        End If
                                    End If
                                    ' The name is cleaned after the quantity prefix is added, so
                                    ' the prefix is cleaned too.
                                    UrunAdi = TemizleKasa(UrunAdi, False)

                                    ' A free item with an earlier price is sent at that price with
                                    ' an equal discount, e.g. earlier price 5 and quantity 2 give
                                    ' price 500 and discount 1000, so it nets to zero.
                                    If (sat.Fiyat = 0 And sat.IkramOncesiFiyat > 0) Then
                                        sonuc = Kasa.UrunYaz(siraNo, Departman, sat.IkramOncesiFiyat * 100, MiktarKusurat * MiktarCarpani, UrunAdi, Barkod, tartilabilirUrunMu, CInt_((sat.Miktar * sat.IkramOncesiFiyat) * 100, 0), birimTuru)
                                    ElseIf (sat.Fiyat = 0) Then
                                        ' A free item with no earlier price is sent at price 1
                                        ' with a discount of 1 per unit of quantity in device
                                        ' units, so it also nets to zero.
                                        sonuc = Kasa.UrunYaz(siraNo, Departman, 1, MiktarKusurat * MiktarCarpani, UrunAdi, Barkod, tartilabilirUrunMu, CInt_(MiktarKusurat, 0), birimTuru)
                                    Else
                                        ' The line discount is item discount plus promotion, sent
                                        ' in hundredths.
                                        sonuc = Kasa.UrunYaz(siraNo, Departman, NormalFiyat * 100, MiktarKusurat * MiktarCarpani, UrunAdi, Barkod, tartilabilirUrunMu, CInt_((ikramSatirIndirimleri) * 100, 0), birimTuru)
                                    End If
                                    ' On an item error, HataGosterCiksinMi returning True ends the
                                    ' sale; otherwise the device is pinged and the next row is
                                    ' written without retrying this one.
                                    If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                        If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                            Return False
                                        Else
                                            Kasa.Ping_Eco()
                                        End If
                                    End If
                                Else
                                    ikramIskontoKalemToplami += Math.Abs(sat.Tutar)
                                End If
                                ' The line number also advances for negative rows, so sent items
                                ' can have gaps in their numbering.
                                siraNo += 1
                            Next

                            ' Skips the per-department block so both modes meet at UrunlerBitti.
                            GoTo UrunlerBitti
                        End If
                        ' Marks that rows were sent as department totals; the flag is passed on
                        ' when the document is finished on the POS side.
                        SayimVar = True
                        ' Sums row amounts per department, so negative rows lower their
                        ' department's total, e.g. rows of 10 and 5.5 in one department give
                        ' 15.50.
                        Dim DepartmanToplam As New Collections.Hashtable
                        For Each sat As Satir In Pos_ekrani.urunlerPanel.Controls
                            If Not DepartmanToplam.Contains(sat.Departman) Then
                                DepartmanToplam.Add(sat.Departman, sat.Tutar)
                            Else
                                Dim tut As Decimal = CDec_(DepartmanToplam(sat.Departman), 0) + sat.Tutar
                                DepartmanToplam(sat.Departman) = tut
                            End If
                        Next
                        siraNo = 0
                        For Each x As DictionaryEntry In DepartmanToplam
                            ' Only positive totals are sent, as quantity 1 with the amount in
                            ' hundredths (15.50 becomes 1550) and no name, barcode or discount.
                            If CDec_(x.Value, 0) > 0 Then
                                sonuc = Kasa.UrunYaz(siraNo, CInt_(x.Key, 0), CDec_(x.Value, 0) * 100, 1, "", "", 0, 0, 0)
                                If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                    If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                        Return False
                                    Else
                                        sonuc = Kasa.Ping_Eco()
                                    End If
                                End If
                                siraNo += 1
                            End If
                        Next

UrunlerBitti:
                        ' The status of this call decides whether the sale goes on to discounts
                        ' and payments.
                        sonuc = Kasa.BachYaz("YAZ", "Ürün")

                        If (sonuc.ToString().Split("|"c)(0) = "1") Then
                            If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                Return False
                            Else
                                ' After a non-aborting error the ping reply replaces sonuc, so its
                                ' status decides whether the sale continues.
                                sonuc = Kasa.Ping_Eco()
                            End If
                        End If

                        If (sonuc.ToString().Split("|"c)(0) = "0") Then
                            'odemeler yazıyoruz
                            If (bt.Iptal) Then
                                Kasa.FisIptal(0)
                                Return True
                            End If
                            ' The bottom discount sums the customer discount, collection
                            ' discounts, the negative rows skipped above and the remaining points.
                            Dim TopIndirim = Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + ikramIskontoKalemToplami + KalanPuan

                            If TopIndirim > 0 Then
                                SplashScreenManagerr.SetDescriptionSplashScreen("İndirim yazılıyor")
                                ' Rounded and sent in hundredths, e.g. 12.5 becomes 1250.
                                sonuc = Kasa.AltIndirim(CInt_((YuvarlaSatir(TopIndirim) * 100), 0))
                                If (sonuc.ToString().Split("|"c)(0) <> "0") Then
                                    If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                        Return False
                                    Else
                                        Kasa.Ping_Eco()
                                    End If
                                End If
                            End If


                            SplashScreenManagerr.SetDescriptionSplashScreen("Tahsilatlar yazılıyor")
                            ' A meal voucher amount is written as the only payment; its result is
                            ' not checked and no other payment is sent.
                            If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                                Kasa.OdemeYemekCeki(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar * 100, &HCD8B)

                            Else
                                'Yemek çeki yoksa
                                If (Pos_ekrani.Toplamlar.Ozet.Veresiye > 0) Then
                                    sonuc = Kasa.OdemeNakitDiger(Pos_ekrani.Toplamlar.Ozet.Veresiye * 100, EPaymentTypes.DebtPayment)
                                    If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                        If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                            Kasa.FisIptal(0)
                                            Kasa.FisiKapat(0)
                                            Return False
                                        Else
                                            Kasa.Ping_Eco()
                                        End If
                                    End If
                                End If
                                ' BURAYA NAKİT YAZIYOR

                                If bt.Para > Pos_ekrani.Toplamlar.Ozet.Nakit And bt.Para > Pos_ekrani.Toplamlar.Tutar And Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count = 0 Then
                                    sonuc = Kasa.OdemeNakitDiger(bt.Para * 100, EPaymentTypes.Cash)
                                    If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                        If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                            Kasa.FisIptal(0)
                                            Kasa.FisiKapat(0)
                                            Return False
                                        Else
                                            Kasa.Ping_Eco()

                                        End If
                                    End If
                                Else

                                    If Pos_ekrani.Toplamlar.Ozet.Nakit > 0 Then
                                        ' Otherwise only the cash part is sent and the handed
                                        ' amount and change are zeroed, so the change is not
                                        ' subtracted again when payments are read back.
                                        bt.Para = 0
                                        bt.ParaUstu = 0
                                        sonuc = Kasa.OdemeNakitDiger(Pos_ekrani.Toplamlar.Ozet.Nakit * 100, EPaymentTypes.Cash)
                                        If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                            If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                                Kasa.FisIptal(0)
                                                Kasa.FisiKapat(0)
                                                Return False
                                            Else
                                                Kasa.Ping_Eco()
                                            End If
                                        End If
                                    End If
                                End If
                                ' Counts replies with error code 1803; the first one jumps back to
                                ' the unfinished-document check and later ones skip that card.
                                Dim TaksitYazildiMi As Integer
                                If Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
                                    For Each banka As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                                        ' Each card amount goes in hundredths with its installment
                                        ' count.
                                        sonuc = Kasa.OdemeBanka(banka.Tutar * 100, 0, banka.TaksitSayisi)
                                        If (sonuc.ToString().Split("|"c)(0) = "1") Then
                                            If (sonuc.ToString().Split("|"c)(1) = "1803") Then
                                                TaksitYazildiMi += 1
                                                If TaksitYazildiMi > 1 Then
                                                    Continue For
                                                End If
                                                GoTo BitmemisFisKontrol
                                            ElseIf HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                                Kasa.FisIptal(0)
                                                Kasa.FisiKapat(0)
                                                Return False
                                            Else
                                                Kasa.Ping_Eco()
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                            '10- Fişi bitiriyoruz.
                            SplashScreenManagerr.SetDescriptionSplashScreen("Fiş bitiriliyor")
                            ' The points or gift voucher message and the call number message are
                            ' printed when the receipt is finished.
                            sonuc = Kasa.FisBitir(GuncellemeMesaji, CagriNumarasiMesaji)

                            ' If the finish fails and the error does not end the sale, the device
                            ' is pinged and asked about the unfinished document, and that reply
                            ' decides the branch below.
                            If sonuc.ToString().Split("|"c)(0) <> "0" Then
                                If Not HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                                    Kasa.Ping_Eco()
                                    sonuc = Kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, Pos_ekrani.Toplamlar.GetFisTotal * 100)
                                End If
                            End If

' Reached both from a normal finish and from the unfinished-document check; in both cases field 2
' of sonuc holds the payment list.
BitmisFisVar:
                            If sonuc.ToString().Split("|"c)(0) = "0" Then
                                ' Marks the sale as written to the register and stores the
                                ' reference, Z number and receipt number reported by the device.
                                DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & CInt_(Kasa.ZNo, 0) & ",KASA_FIS=" & CInt_(Kasa.FNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString(), True)
                                Dim liste As New List(Of Tahsilat)

                                ' Payments are separated by ";" and each has comma fields type,
                                ' amount in hundredths, bank number and installment flag.
                                Dim Sonuclar As String() = sonuc.ToString().Split("|"c)(2).Split(";"c)

                                If Sonuclar.Length > 0 AndAlso Sonuclar(0) <> "" Then
                                    ' The collection discount is put on the first payment row
                                    ' only; each case sets it to zero after use.
                                    Dim cariIndirimleri As Decimal = Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal
                                    For Each odeme As String In Sonuclar
                                        ' An empty entry, such as after a trailing ";", ends the
                                        ' parsing.
                                        If odeme = "" Then Exit For
                                        'Tip,Tutar,BankaNo,Taksitimi
                                        Dim dizi() As String = Split(odeme, ",")
                                        Dim tip As Integer = dizi(0)
                                        Select Case tip
                                            Case 1, 8
                                                ' Change is taken off the cash amount, e.g. 20000
                                                ' reported with 35 change gives 165; a zero or
                                                ' negative result adds no row.
                                                Dim toplamTutar = (CDec_(dizi(1), 0) / 100) - bt.ParaUstu
                                                If (toplamTutar <= 0) Then
                                                    Continue For
                                                End If
                                                'nakit
                                                Dim nakitId As Long
                                                Dim nakitAd As String
                                                ' With a meal voucher the cash amount is booked to
                                                ' the voucher's card instead of the user's cash
                                                ' register.
                                                If (Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar = 0) Then
                                                    nakitId = KullaniciKasasi
                                                    nakitAd = Sabitler.SabitText.Nakit
                                                Else
                                                    nakitId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                                                    nakitAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                                                End If
                                                Dim snk As New Tahsilat With {.Id = 0, .KartId = nakitId, .Ad = nakitAd, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = toplamTutar, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = cariIndirimleri}
                                                cariIndirimleri = 0
                                                liste.Add(snk)
                                            Case 4 'banka
                                                Dim BankaNo As Integer = CInt_(dizi(2), 0)
                                                Dim bb As AdId = New AdId()
                                                ' The bank number is mapped through BankaAqDanId; an
                                                ' unknown number, or an entry without a positive Id,
                                                ' books the payment to the user's cash register as
                                                ' cash.
                                                If BankaAqDanId.Contains(BankaNo) Then
                                                    bb = TryCast(BankaAqDanId(BankaNo), AdId)
                                                End If
                                                Dim BankaId As Long
                                                Dim BankaAd As String
                                                If bb.Id > 0 Then
                                                    BankaId = bb.Id
                                                    BankaAd = bb.Ad
                                                Else
                                                    BankaId = KullaniciKasasi
                                                    BankaAd = Sabitler.SabitText.Nakit
                                                End If
                                                Dim krd As New Tahsilat With {.Id = 0, .KartId = BankaId, .Ad = BankaAd,
                                                                              .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = (CDec_(dizi(1), 0) / 100), .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = cariIndirimleri}
                                                cariIndirimleri = 0
                                                liste.Add(krd)
                                            Case 8192  ' veresiye
                                                ' Credit payments are booked to card -1, with the
                                                ' amount taken from the local summary rather than
                                                ' from the device.
                                                Dim vrsid As Long = -1
                                                Dim vrsad As String = Sabitler.SabitText.Veresiye
                                                Dim krd As New Tahsilat With {.Id = 0, .KartId = vrsid, .Ad = vrsad, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = Pos_ekrani.Toplamlar.Ozet.Veresiye, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = cariIndirimleri}
                                                cariIndirimleri = 0
                                                liste.Add(krd)
                                        End Select
                                    Next
                                Else
                                    ' With no payment list, no rows are built and no existing
                                    ' collection rows are deleted.
                                    HataGosterCiksinMi("ODEME_BILGILERI_KASADAN_ALINAMADI")

                                End If
                                ' When the device reported payments, earlier collection rows for
                                ' this sale are deleted first, so retries do not duplicate them.
                                If Sonuclar(0) <> "" Then Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
                                ' Each assignment to SetTahsilat adds one collection row for the
                                ' sale.
                                For Each tahsilatSatiri As Tahsilat In liste
                                    Pos_ekrani.Toplamlar.SetTahsilat = tahsilatSatiri
                                Next
                                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş kapatılıyor")
                                ' The receipt is closed last; on a close error the message is
                                ' shown and the POS-side finishing is skipped, but True is still
                                ' returned.
                                sonuc = Kasa.FisiKapat(0)
                                If (sonuc.ToString().Split("|"c)(0) <> "0") Then
                                    HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1))
                                Else
                                    Pos_ekrani.YazarKasaBelgesiniBitir(bt, SayimVar)
                                End If
                                Return True
                            Else
                                HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1))
                                Return False
                            End If
                        Else
                            HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1))
                            Return False
                        End If
                    Else
                        HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1))
                        Return False
                    End If
                Else
                    HataGosterCiksinMi("Fiş başlatılamadı")
                    Return False
                End If
            Else
                HataGosterCiksinMi("Kasa ile eşleşilemedi")
                Return False
            End If
        Catch ex As Exception
            ' Any exception, including a cast failure or a missing reply field, is logged and
            ' reported as False.
            Sabitler.GetLog(GetType(SybenoMain).ToString).WriteError(ex)
            Return False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
            Pos_ekrani.Enabled = True
        End Try
    End Function
    ''' <summary>
    ''' Returns False for the two codes it explains, after the user closes the dialog, so callers
    ''' ping the device and continue; any other text is shown as is and True is returned, which
    ''' callers use to abort.
    ''' </summary>
    Public Function HataGosterCiksinMi(ByVal hata As String) As Boolean
        Dim hta As String = hata.ToString().Trim
        Select Case hta
            ' This message asks the user to restore the register connection before closing the
            ' dialog.
            Case "61447"
                Using frm As New BilgilendirFrm
                    frm.BASLIK_X.Text = "I N G E N I C O".ToString
                    frm.METIN.Text = "<size=12>Kasadan bilgi alınamıyor <br><b>lütfen <color=#ff0000>kasa bağlantısını</color> sağladıktan <br><color=#ff0000><size=24>SONRA</size></color></b><br> bu ekranı kapatınız</size>".ToString
                    frm.ShowDialog()
                End Using
                Return False
            ' This message asks the user to load paper before closing the dialog.
            Case "32"
                Using frm As New BilgilendirFrm
                    frm.BASLIK_X.Text = "I N G E N I C O".ToString
                    frm.METIN.Text = "<size=12>Kasada kağıt bitti <br><b>lütfen <color=#ff0000>KAĞIT</color> taktıktan <br><color=#ff0000><size=24>SONRA</size></color></b><br> bu ekranı kapatınız</size>".ToString
                    frm.ShowDialog()
                End Using
                Return False
            Case Else
                Using frm As New BilgilendirFrm
                    frm.BASLIK_X.Text = "I N G E N I C O".ToString
                    ' Unknown codes and plain messages are shown unchanged.
                    frm.METIN.Text = hata
                    frm.ShowDialog()
                End Using
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Reads name, retail VAT rate and register department number from STOK_VERGI and sends them
    ''' with the given headers and the receipt limit in hundredths, e.g. a limit of 500 becomes
    ''' "50000".
    ''' </summary>
    Public Function DepartmanYolla(ByVal basliklar() As String) As Boolean
        Dim deparmanlar As DataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE, KASA_DEPARTMAN_NO FROM STOK_VERGI ")
        ' Pairs only when needed, without the cancel flag; the result of pairing is not checked
        ' before sending.
        If Not Kasa.Eslesti Then Esles(False)
        Dim res = Kasa.DepartmanGonder(deparmanlar, basliklar, (CInt_(Sabitler.FisLimiti, 0) * 100).ToString(), "0000")
        ' Only an error that HataGosterCiksinMi treats as ending returns False; otherwise the
        ' completion message is shown and True is returned.
        If (res.ToString().Split("|"c)(0) = "1") Then
            If HataGosterCiksinMi(res.ToString().Split("|"c)(1)) Then
                Return False
            End If
        End If
        Msg.Mesajiver(Mesajci.MesajTuru.Diger, "İşlem sırası tamamlandı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        Return True
    End Function
    ''' <summary>
    ''' Asks the device for report type tip over a Z number range and, optionally, a date range.
    ''' </summary>
    Public Function Raporlar(ByVal tip As Integer, Optional ByVal ilkZno As Integer = 0, Optional ByVal sonZno As Integer = 0, Optional ByVal tarihKotrolu As Boolean = False, Optional ByVal baslangicTarihi As DateTime = Nothing, Optional ByVal bitisTarihi As DateTime = Nothing) As Boolean
        Dim sonuc As Object
        If tarihKotrolu Then
            ' The date range is passed only when date checking is on; otherwise both dates go as
            ' Nothing.
            sonuc = Kasa.Raporlar(tip, "0000", ilkZno, sonZno, tarihKotrolu, baslangicTarihi, bitisTarihi)
        Else
            sonuc = Kasa.Raporlar(tip, "0000", ilkZno, sonZno, False, Nothing, Nothing)
        End If
        ' On an error only the ending case returns False; after a non-ending error True is still
        ' returned.
        If (sonuc.ToString().Split("|"c)(0) = "1") Then
            If HataGosterCiksinMi(sonuc.ToString().Split("|"c)(1)) Then
                Return False
            End If
        Else
            ' After a successful type 2 report the POS is told that this report was taken from the
            ' register.
            If tip = 2 Then
                ' son -z alindi. Postanda sorma
                Sabitler.KasadanZRaporuAlindiPostanRaporAl()
            End If

        End If
        Return True
    End Function
End Class
