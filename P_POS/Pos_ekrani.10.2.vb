' Turns one scanned or typed code on the point-of-sale form into an action on the open receipt.
' BarkoddanAra first sends the code to special handlers such as caller lookup, gift voucher, table
' card, parked receipt, price check, scale files, personnel and customer cards. Only a code none
' of them claims is read as a product. Scale barcodes set the quantity or price, a negative
' quantity cancels from existing lines, and a positive one may be merged into a matching line.
' Otherwise the stock record is fetched through a chain of price lists and a new Satir is saved
' and added to urunlerPanel, with totals, fiscal limits and customer limits checked afterwards.
' DisKoliBarkodKontrol is the last fallback, for case barcodes that expand into their inner
' barcodes.
Imports Deploy
Imports DevExpress.XtraEditors
Imports Extensions
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports P_POS.HazirOdemeler
Imports DevExpress.XtraGrid.Views.Grid
Imports CariHesaplar
Imports System.Data
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraGrid.Menu
Imports System.Runtime.Caching
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports IniFile
Imports System.Security.Permissions
Imports System.Drawing.Drawing2D
Imports CoreAudio
Imports Microsoft.VisualBasic.PowerPacks
Imports PCPOSOKC
Imports EFATURA_260


Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region " Değişkenler "

#End Region

#Region " Arama "

    ''' <summary>
    ''' Each handler that claims the code exits, so the order of the checks below decides which one
    ''' wins when a code fits more than one pattern. arananTextiniTemizle is passed to every
    ''' BarkodTemizle call, so a caller can keep the search text. teraziMiktar supplies a weight for
    ''' 7-digit scale codes, iadeFiyati overrides the price when positive, iademi clears the line
    ''' discount, and serNo seeds the serial-number dialog.
    ''' </summary>
    Public Sub BarkoddanAra(barkod As String, Optional arananAdetmi As Boolean = False, Optional iadeFiyati As Decimal = 0, Optional teraziMiktar As Decimal = 0, Optional iademi As Boolean = False, Optional arananTextiniTemizle As Boolean = True, Optional ByVal serNo As String = "")

        ' These first exits happen before SuspendLayout, so they need no matching ResumeLayout.
        If LisansYokVeUrunSayisi3UAsti() Then
            Exit Sub
        End If

        ' The code is normalised in two steps: GetTarimBarkod first, then control characters are
        ' stripped, before any pattern test sees it.
        barkod = GetTarimBarkod(barkod)
        barkod = barkod.TrimControlChar

        ' Read once here and reused for merging, the tracked-product check and the new line, so
        ' all of them see the same multiplier even if the field changes during the call.
        Dim FiyatCarpani As Decimal = FIYAT_CARPANI.NumericValue(1)

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        barkod = barkod.Trim

        ' An empty code after trimming still reports "not found" instead of silently doing
        ' nothing.
        If Not barkod.ExNotEmpty() Then
            BarkodBulunaMadiAsync(barkod)
            Exit Sub
        End If

        ' Paired with ResumeLayout in the Finally block. Every exit after this point is inside the
        ' Try, so layout is always resumed.
        urunlerPanel.SuspendLayout()

        ADET.CheckDecimalPoint()

        Try

            If IsSaticiSecilecek() Then
                PersonelSec()
            End If

            ' A phone-number code opens the caller screen and never reaches the product lookup.
            If IsTelefon(barkod) Then
                CallerManeger.GetInstance.Open(barkod, False, Nothing, Nothing, 1, Nothing)
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            ' The gift-voucher code is compared only when one is configured. An empty setting
            ' therefore cannot match an empty or short code.
            If Sabitler.HediyeCekiBarkodu.ExNotEmpty Then
                If Sabitler.HediyeCekiBarkodu = barkod Then
                    BarkodTemizle(arananTextiniTemizle)
                    HediyeCekiSecimi()
                    Exit Sub
                End If
            End If

            If Sabitler.IsRestorant Then
                Dim kartMasa = MasaKartNo.GetInstance().Has(barkod)
                If Not IsNothing(kartMasa) Then
                    MasaSecimTusunaBasildi(kartMasa)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
            End If

            ' Parked receipt lookup. BekleyenAl is tried first. Only if it fails while no receipt
            ' is open (Id = 0) is Bul tried, and then IadeIcinEskiFisiBul for a return. The error
            ' shows only when all three fail. A success in Bul sets the flag instead.
            If IsPosGeciciId(barkod) Then  'Bekleyen Fiş islemi
                Aranan.Text = String.Empty
                If Not BekleyenAl(Clng_(barkod, 0)) AndAlso Id = 0 Then
                    If Not Bul(Sabitler.Conv.Clng_(CObj(barkod), 0)) Then
                        If Not IadeIcinEskiFisiBul(Clng_(barkod, 0)) Then
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Else
                        masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = True
                    End If
                End If
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            ' In price-check mode the code is only shown with its price and nothing is added to
            ' the receipt.
            If _fiyatGor Then
                FiyatGor(barkod)
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            ' Reset before the scale and product branches, which may write new text into
            ' SON_SATIR.
            SON_SATIR.BackColor = Color.Black

            If IsDigiRm60(barkod) Then
                Rm60Dosyalar(barkod)
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            ' The "RM60" marker is removed before Rm60 receives the code.
            If IsDigiBarkod(barkod) Then
                Rm60(barkod.Replace("RM60", ""))
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            If IsBizerba(barkod) Then
                Bizerba(barkod)
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            If IsPersonel(barkod) Then
                PersonelBulKartNodan(barkod)
                BarkodTemizle(arananTextiniTemizle)
                Exit Sub
            End If

            ' When the setting is off, only codes that IsCari recognises are looked up as customer
            ' cards. When it is on, every remaining code is tried as a customer card first, and
            ' only a miss continues to the product lookup.
            If Not Sabitler.CariKartBaslangicKoduOlmadanCariArama Then
                If IsCari(barkod) Then
                    CariBulKartNodan(barkod)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
            Else
                If CariBulKartNodan(barkod) Then
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
            End If

            ' Products cannot be added while the default customer is selected if choosing a
            ' customer is required. With face recognition enabled, the customer selection is
            ' opened right away.
            If Yetki.CariSecmekZorunlu AndAlso Carii.Id = VarsayilanCari Then
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "CARI_SECMELISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                BarkodTemizle(arananTextiniTemizle)
                If YuzTanima Then
                    CariSecBtn.PerformClick()
                End If
                Exit Sub
            End If

            ' A zero quantity field is reset to one. Otherwise, when the call asks for it and the
            ' search text holds a positive number, that number becomes the quantity.
            If ADET.NumericValue() = 0 Then
                ADET.SetOne()
            Else
                If arananAdetmi AndAlso ArananDecimal > 0 Then
                    ADET.SetText = Aranan.Text
                End If
            End If

            Dim barkodChecksumEan13 As Boolean = False

            ' The EAN-13 checksum is only tested for 13-digit numeric codes. Every 13-digit scale
            ' branch below depends on it passing.
            If IsNumeric(barkod) AndAlso barkod.Length = 13 Then
                barkodChecksumEan13 = Sabitler.BarkodChecksumEan13(barkod)
            End If
            ' Mid is 1-based, so this is the first two characters, compared with the scale flag
            ' settings.
            Dim prefix = Mid(barkod, 1, 2)
            Dim teraziBarkodu As Boolean = False

            Dim parametre = New SatirYeniParameter
            ' Weighed label: characters 8 to 12 hold the weight in thousandths. For example, when
            ' the checksum passes and the prefix is a weighed flag, Substring(7,5) of
            ' "1234567012505" is "01250", giving Miktar 1.25. The code is cut to its first seven
            ' characters, which are used as the product code.
            If barkodChecksumEan13 AndAlso TeraziTartimBayragi.Contains(prefix) Then
                parametre.Miktar = CDec_(barkod.Substring(7, 5), 0) / 1000
                barkod = barkod.Substring(0, 7)
                teraziBarkodu = True
            ElseIf barkodChecksumEan13 AndAlso prefix = TeraziTutarBayragi Then
                parametre.Miktar = 1
                parametre.Fiyat = CDec_(barkod.Substring(7, 5), 0) / 100
                barkod = barkod.Substring(0, 7)
                teraziBarkodu = True
            ElseIf barkodChecksumEan13 AndAlso prefix = TeraziAdetBayragi Then
                parametre.Miktar = CDec_(barkod.Substring(7, 5), 0)
                If parametre.Miktar = 0 Then
                    SesVerEnt.GetInstance.Bep_()
                    parametre.Miktar = 1
                End If
                barkod = barkod.Substring(0, 7)
                teraziBarkodu = True
            ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso TeraziTartimBayragi.Contains(prefix) Then
                If teraziMiktar = 0 Then
                    SesVerEnt.GetInstance.Bep_()
                    SON_SATIR.Text = barkod

                    If TeraziyiEkransizKullan AndAlso TeraziEkransizKullanilaBilirmi Then
                        parametre.Miktar = CDec_(teraziInfo.Text, 0)
                        parametre.Kap = 0
                        If parametre.Miktar = 0 Then Exit Sub
                    Else
                        Using tartimFormu As New TeraziTartimFormu
                            If IsNumeric(LabelKalan.Text) Then
                                tartimFormu.FisTutar = LabelKalan.NumericValue
                            End If
                            tartimFormu.Barkod = barkod
                            tartimFormu.Carii = Carii
                            tartimFormu.ShowDialog()
                            ' A dialog closed without a result leaves Tartim empty. Every weighing
                            ' field is zeroed, so the check below stops the scan.
                            If Not IsNothing(tartimFormu.Tartim) Then
                                parametre.Miktar = tartimFormu.Tartim.Miktar
                                parametre.Kap = tartimFormu.Tartim.Kap
                                parametre.Dara = tartimFormu.Tartim.Dara
                                parametre.EtiketYaz = tartimFormu.Tartim.EtiketYaz
                            Else
                                parametre.Miktar = 0
                                parametre.Kap = 0
                                parametre.EtiketYaz = False
                                parametre.Dara = 0
                            End If
                            If parametre.Miktar = 0 Then
                                BarkodTemizle(arananTextiniTemizle)
                                Exit Sub
                            End If
                        End Using
                    End If
                Else
                    parametre.Miktar = teraziMiktar
                End If
                teraziBarkodu = True
            ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso TeraziAdetBayragi = prefix Then
                If teraziMiktar > 0 Then
                    parametre.Miktar = teraziMiktar
                    teraziBarkodu = True
                End If
            End If

            ' Assorted outer-case codes are only tested for non-scale codes. When the test returns
            ' True, it has handled the code and the scan ends here.
            If Not teraziBarkodu Then
                If AsortiliDisKoliBarkoduMu(barkod) Then
                    Exit Sub
                End If
            End If

            ' Whatever quantity the barcode or scale produced is scaled by the quantity field. For
            ' example, a 1.25 kg label with ADET 2 becomes 2.5, and a negative ADET turns the scan
            ' into a cancellation.
            parametre.Miktar *= ADET.NumericValue(1)

            If UrunSatisaKapali(barkod) Then
                Exit Sub
            End If

            ' The stock check and the per-receipt maximum below both use the final scaled
            ' quantity.
            If Not KontrolStokSeviyeAsilmiyor(barkod, parametre.Miktar, 0) Then Exit Sub

            Dim MaximumSatisAdeti = Sabitler.MaximumSatisAdetKotrolu.Max(barkod, Carii.Id, UniqId)

            ' The quantity already on the receipt plus the new one must not exceed the maximum.
            ' For example, with a maximum of 3, 2 on the receipt and a scan of 2, the total 4 is
            ' refused.
            If MaximumSatisAdeti.Has Then
                If urunlerPanel.FistekiKacAdetVar(barkod) + parametre.Miktar > MaximumSatisAdeti.Miktar Then
                    FistekiMaximumSatisAdetiniAsti(barkod, MaximumSatisAdeti.Miktar)
                    Exit Sub
                End If
            End If

            ' Checks before a cancellation. All lines with this barcode are summed. It is an error
            ' when none exist, or when fewer exist than the amount to cancel. Cancelling the whole
            ' amount is also refused when it is the only line on the receipt, so the last product
            ' cannot be removed this way.
            If parametre.Miktar < 0 Then
                Dim fistekiAdet = 0D
                Dim fistekiUrunAd = String.Empty
                For Each fisSatiri As Satir In urunlerPanel.Controls
                    If fisSatiri.Barkod = barkod Then
                        fistekiAdet += fisSatiri.Miktar
                        fistekiUrunAd = fisSatiri.Ad
                    End If
                Next
                If fistekiAdet = 0 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FISTEKI_OLMAYAN_URUN_IPTAL_EDILEMEZ", "", False, 2000, barkod, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
                If fistekiAdet < Math.Abs(parametre.Miktar) Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FISTEKI_ADET_DAHA_AZ", "", False, 2000, fistekiUrunAd, Math.Abs(parametre.Miktar).ToString(), fistekiAdet.ToString(), Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
                If fistekiAdet = Math.Abs(parametre.Miktar) And urunlerPanel.Controls.Count = 1 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", barkod, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If
            End If

            ' The seat field is normalised to a whole number, with 1 as the default for empty or
            ' non-numeric text.
            SANDALYE_X.Text = CInt_(SANDALYE_X.Text, 1).ToString

            Dim kullaniciId = Kullanici
            Dim personelAd = KullaniciAd

            ' When a different staff member is selected in PERSONEL, the line is credited to them
            ' instead of the logged-in user. Merging also compares against this id.
            If Clng_(PERSONEL.Tag, 0) > 0 AndAlso Clng_(PERSONEL.Tag, 0) <> Kullanici Then
                kullaniciId = Clng_(PERSONEL.Tag, 0)
                personelAd = PERSONEL.Text.Trim
            End If

            ' Any selected lines are deselected before the receipt changes.
            If urunlerPanel.SeciliUrunSayisi <> 0 Then
                SecimiKaldir()
            End If

            If PosTakipliUrunSatilamaz(parametre.Miktar, FiyatCarpani, barkod) Then
                Exit Sub
            End If

            Dim birlestirmeAcik As Boolean = Sabitler.PostaSatirBirlestirme

            ' Merging is turned off for customers under daily or monthly sales limits or with
            ' RiskDavranisi 2. Each scan then becomes a new line, which reaches the limit checks
            ' at the end that the merge path skips.
            If birlestirmeAcik AndAlso Carii.Id <> VarsayilanCari Then
                If Carii.GunlukSatisLimitKontrollu OrElse Carii.AylikSatisLimitKontrolu OrElse Carii.RiskDavranisi = 2 Then
                    birlestirmeAcik = False
                End If
            End If

            ' Starts at -1 and is passed to UrunBirlestirilebelirmi. After the lookup, -1 sends
            ' the co-sold decision to BirlikteSatilanlarVarmi, while 1 opens the co-sold items
            ' directly.
            Dim Birlestirilebelirmi As Integer = -1
            If urunlerPanel.Controls.Count > 0 Then
                ' Only positive, non-scale scans may merge. Lines are searched from the newest
                ' (last control) back, and the first line UrunBirlestirilebelirmi accepts is used.
                If Not teraziBarkodu AndAlso parametre.Miktar > 0 AndAlso Sabitler.PostaSatirBirlestirme AndAlso birlestirmeAcik = True Then
                    Dim BirlestirildiMi As Boolean = False
                    For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                        Dim eskistr = TryCast(urunlerPanel.Controls.Item(i), Satir)
                        If UrunBirlestirilebelirmi(barkod, FiyatCarpani, kullaniciId, Birlestirilebelirmi, eskistr) Then
                            ' When the unit of the matched line does not allow fractions, a
                            ' fractional quantity is refused and the scan stops.
                            If Not NoktasizBirim.GetInstance().IsContinue(eskistr) Then
                                If parametre.Miktar <> CInt_(parametre.Miktar, 0) Then
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                    Return
                                End If
                            End If

                            BirlestirildiMi = True
                            urunlerPanel.UrunlerNormal()
                            eskistr.Buyuk()
                            UrunuGorunurYap(eskistr)

                            SON_SATIR.Text = eskistr.AdLabel

                            If YazarKasaUtil.Marka.IsKasa Then
                                ' On a fiscal cash register, merging must not push the receipt
                                ' over its limit. The projected total is the grand total plus one
                                ' more unit price times the quantity field. Once the cashier
                                ' approves, FisLimitiAsmaOnayi stops further questions.
                                Dim fisLimitiAsildi As Boolean = Toplamlar.GenelToplam + eskistr.Fiyat * ADET.NumericValue(1) > YazarKasaUtil.FisLimiti
                                If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsildi AndAlso SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0) Then
                                    FisLimitiAsmaOnayi = True
                                End If
                                If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsildi Then
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                    ' A refusal ends the merge; older matching lines are not offered.
                                    Exit For
                                Else
                                    ' Artir adds the scanned quantity and tare. A line that
                                    ' reaches zero is deleted, and is disposed only if the delete
                                    ' succeeds. Otherwise Degisti records the change.
                                    eskistr.Artir(parametre.Miktar, parametre.Kap)
                                    If eskistr.Miktar = 0 Then
                                        If eskistr.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAra")) Then
                                            UrunDispose(eskistr)
                                        End If
                                    Else
                                        eskistr.Degisti(False)
                                    End If
                                    AltToplamAlGoster(True, True, 1, True)
                                    Exit For
                                End If
                            Else
                                eskistr.Artir(parametre.Miktar, parametre.Kap)
                                If eskistr.Miktar = 0 Then
                                    If eskistr.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAraFalse")) Then
                                        UrunDispose(eskistr)
                                    End If
                                Else
                                    eskistr.Degisti(False)
                                End If
                                AltToplamAlGoster(True, True, 1, True)
                                Exit For
                            End If
                        End If
                    Next
                    ' A merged scan ends here, so none of the lookup, saving or limit steps below
                    ' run for it.
                    If BirlestirildiMi Then
                        SesVerEnt.GetInstance.SesverBarkodOkundu()
                        BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                Else
                    ' Cancellation by negative quantity. Matching lines are used up from the
                    ' newest back until iptalMiktar reaches zero. For example, with lines of 2 and
                    ' 3 (newest) and a scan of -4, the 3 is deleted and iptalMiktar becomes -1.
                    ' The older 2 then drops to 1.
                    If parametre.Miktar < 0 Then
                        Dim iptalMiktar = parametre.Miktar
                        For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                            If iptalMiktar >= 0 Then
                                Exit For
                            Else
                                Dim eskistr = TryCast(urunlerPanel.Controls.Item(i), Satir)
                                If eskistr.Barkod = barkod Then
                                    ' Partial reduction of a line. In a restaurant, a line already
                                    ' sent to the kitchen cannot be reduced. miktarInt is taken
                                    ' before Artir, so BirlikteSatilanlariAc gets the count from
                                    ' before the change.
                                    If eskistr.Miktar > Math.Abs(iptalMiktar) Then
                                        Dim miktarInt = eskistr.MiktarInt
                                        If Sabitler.IsRestorant AndAlso eskistr.Yazildi Then
                                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUTFAGA_YAZILIMIS_IPTAL", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                            BarkodTemizle(arananTextiniTemizle)
                                            Exit Sub
                                        End If
                                        eskistr.Artir(iptalMiktar, parametre.Kap)
                                        AzaltIptal("- Miktar girilerek", iptalMiktar, eskistr)
                                        If eskistr.Miktar = 0 Then
                                            If eskistr.Sil(New DeleteInfo("MiktarSifiraDustu", "BarkoddanAraArtir")) Then
                                                UrunDispose(eskistr)
                                            Else
                                                Exit For
                                            End If
                                        Else
                                            eskistr.Degisti(False)
                                            If eskistr.Urunekleri.Count > 0 OrElse eskistr.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                                BirlikteSatilanlariAc(eskistr, miktarInt, False)
                                            End If
                                        End If
                                        Exit For
                                    Else
                                        ' An exact match deletes the line, but not when it is the
                                        ' only line on the receipt. In that case the quantity
                                        ' field resets to 1 and an error is shown.
                                        If eskistr.Miktar = Math.Abs(iptalMiktar) Then
                                            If urunlerPanel.Controls.Count > 1 Then
                                                If eskistr.Sil(New DeleteInfo("MiktarIptalMiktarinaEsit", "BarkoddanAraaiptal")) Then
                                                    AzaltIptal("- Miktar girilerek", iptalMiktar, eskistr)
                                                    UrunDispose(eskistr)
                                                End If
                                                Exit For
                                            Else
                                                ADET.SetOne()
                                                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                                Exit For
                                            End If
                                        Else
                                            ' A line smaller than what is left to cancel is
                                            ' removed whole, and its quantity is added back to
                                            ' iptalMiktar so the loop continues with older lines.
                                            If urunlerPanel.Controls.Count > 1 Then
                                                Dim silinenMiktar = eskistr.Miktar
                                                iptalMiktar += silinenMiktar
                                                If eskistr.Sil(New DeleteInfo("azalt", "BarkoddanAra")) Then
                                                    AzaltIptal("- Miktar girilerek", -silinenMiktar, eskistr)
                                                    UrunDispose(eskistr)
                                                End If
                                            Else
                                                ADET.SetOne()
                                                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                                Exit For
                                            End If
                                        End If

                                    End If

                                End If
                            End If
                        Next
                        ' A cancellation always ends here, whether or not the full amount was
                        ' found.
                        AltToplamAlGoster(True, True, 1, True)
                        BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                End If
            End If

            ' Price list lookup. The list in effect (happy hour, then the temporary list, then the
            ' user's list) is tried first, followed by each fallback in order, ending with the
            ' default list. Each step runs only while nothing was found and the next list differs
            ' from the one just tried.
            parametre.HapyHours = New HapyHouse(barkod, Carii.Id)
            Dim stokSorguModel = New StokAramaParametter(PosStokArama, barkod) With {
                .Sureden = Sabitler.IsRestorant,
                .FiyatId = Sabitler.KullaniciFiyatId
            }

            If parametre.HapyHours.FiyatId = 0 Then
                If GeciciFiyatId = 0 Then
                    parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                    If IsNothing(parametre.StokInfo) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                        stokSorguModel.FiyatId = VarsayilanFiyatId
                        parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                    End If
                Else
                    stokSorguModel.FiyatId = GeciciFiyatId
                    parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                    If IsNothing(parametre.StokInfo) AndAlso GeciciFiyatId <> VarsayilanFiyatId Then
                        ' A temporary list equal to the user's list skips the user's list but still falls back
                        ' to the default list.
                        If GeciciFiyatId <> KullaniciFiyatId Then
                            stokSorguModel.FiyatId = KullaniciFiyatId
                            parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                        End If
                        If IsNothing(parametre.StokInfo) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                            stokSorguModel.FiyatId = VarsayilanFiyatId
                            parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                        End If
                    End If
                End If
            Else
                stokSorguModel.FiyatId = parametre.HapyHours.FiyatId
                parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                If IsNothing(parametre.StokInfo) Then
                    If GeciciFiyatId = 0 Then
                        stokSorguModel.FiyatId = KullaniciFiyatId
                        parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                        If IsNothing(parametre.StokInfo) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                            stokSorguModel.FiyatId = VarsayilanFiyatId
                            parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                        End If
                    Else
                        stokSorguModel.FiyatId = GeciciFiyatId
                        parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                        If IsNothing(parametre.StokInfo) AndAlso GeciciFiyatId <> VarsayilanFiyatId Then
                            ' A temporary list equal to the user's list skips the user's list but still falls back
                            ' to the default list.
                            If GeciciFiyatId <> KullaniciFiyatId Then
                                stokSorguModel.FiyatId = KullaniciFiyatId
                                parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                            End If
                            If IsNothing(parametre.StokInfo) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                                stokSorguModel.FiyatId = VarsayilanFiyatId
                                parametre.StokInfo = DataDapper.GetValue(Of StokArama)(stokSorguModel.ToString(), True, 5, "LOCAL")
                            End If
                        End If
                    End If
                End If
            End If

            If Not IsNothing(parametre.StokInfo) Then

                ' Items sold at a happy-hour price that does not earn points get zero points.
                If parametre.HapyHours.IsVarmi AndAlso Not parametre.HapyHours.IsPuanKazanma Then
                    parametre.StokInfo.Puan = 0
                End If

                ' For a restaurant table, the kitchen printers to switch are taken from the
                ' table's parent unless the cashier is asked to choose a printer.
                If IsRestorant AndAlso _masa.GetId() > 0 AndAlso Not Yetki.SecimliMutfakYazicisiSor Then
                    parametre.DegisecekYazicilar = BolumYazicilari.GetInstance.GetDegisecekYazicilar(_masa.UstId)
                End If

                ' Only a selected customer can block a stock group or a single product. The
                ' message shows the reason stored for that group or product.
                If Carii.Id <> VarsayilanCari Then
                    If Carii.SatisDisiGruplar.Contains(parametre.StokInfo.StokGrup) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.GRUP_DISI_SATIS, "", Carii.SatisDisiGruplar(parametre.StokInfo.StokGrup).ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                    If Carii.SatisDisiUrunler.Contains(parametre.StokInfo.Id) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SATIS_DISI_URUN, "", Carii.SatisDisiUrunler(parametre.StokInfo.Id).ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                End If

                ' The first line of a receipt requires the receipt itself to be saved first. If
                ' that fails, nothing is added.
                If urunlerPanel.Controls.Count = 0 Then
                    If Not KaydetIlkSatir("BARKODDAN_ARA") Then
                        BarkodTemizle(arananTextiniTemizle)
                        Exit Sub
                    End If
                End If

                If iadeFiyati > 0 Then
                    parametre.Fiyat = iadeFiyati
                End If

                ' Serial-numbered products require a serial number from the dialog, and cancelling
                ' the dialog ends the scan. They are also limited to one unit per line, so a
                ' larger quantity is reduced to 1 with a notice.
                If CBool_(parametre.StokInfo.SerinoZorunlu, False) Then
                    Using seriNoFrm As New SeriNoSorFrm(_geciciBelgeTipiGiderPusulasimi, serNo)
                        seriNoFrm.Id = parametre.StokInfo.Id
                        seriNoFrm.CariId = Carii.Id
                        seriNoFrm.ShowDialog()
                        If seriNoFrm.DialogResult = DialogResult.OK Then
                            parametre.SeriNo = seriNoFrm.SERI_NO.Text
                            If parametre.Miktar > 1 Then
                                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SERINOLU_URUN_MIKTARLI_SATILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                parametre.Miktar = 1
                            End If
                        Else
                            BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                    End Using
                End If

                ' The new line is tied to the open receipt, table, seat, price multiplier and the
                ' customer's agreed-price products.
                parametre.PosGecici = Id
                parametre.Masa = _masa.GetId()
                parametre.Sandalye = CInt_(SANDALYE_X.Text, 1)
                parametre.FiyatCarpani = FiyatCarpani
                parametre.Anlasmalar = Carii.AnlasmaliUrunler

                Dim urn = New Satir With {.TabStop = False, .Garson = kullaniciId, .GarsonAd = personelAd}
                Dim hatamesaji As String = String.Empty
                ' Yeni builds and saves the line from parametre. On failure, its error text or the
                ' "save_error" key is shown along with the barcode, and the unsaved line is
                ' disposed.
                If IsNothing(parametre.StokInfo) OrElse Not urn.Yeni(parametre, hatamesaji) Then
                    Using frm As New BilgilendirFrm
                        frm.EkAcikalama = barkod
                        frm.metinLabel.Text = If(hatamesaji.ExNotEmpty, hatamesaji, "save_error")
                        frm.ShowDialog()
                    End Using
                    UrunDispose(urn)
                    BarkodTemizle(arananTextiniTemizle)
                    parametre.Dispose()
                    Exit Sub
                Else
                    If Not IsNothing(parametre) Then
                        ' Products flagged as complimentary are marked as a treat immediately, and
                        ' the change is recorded.
                        If parametre.StokInfo.PosIkram Then
                            urn.Ikram()
                            urn.Degisti(False)
                        End If
                        parametre.Dispose()
                    End If
                End If

                ' Returns carry no line discount.
                If iademi Then urn.Iskonto = String.Empty

                ' A line left with Id 0 after Yeni counts as not saved and is not added to the
                ' receipt.
                If urn.Id <> 0 Then

                    ' The co-sold items are only opened here when the setting is False. If the
                    ' merge lookup ran and gave 1 they open directly. If it did not run (-1),
                    ' BirlikteSatilanlarVarmi decides.
                    If Not Sabitler.BirlikteSatlanlariOtomatikAcma Then
                        If Birlestirilebelirmi <> -1 Then
                            If Birlestirilebelirmi = 1 Then
                                BirlikteSatilanlariAc(urn, 0, False)
                            End If
                        Else
                            If BirlikteSatilanlarVarmi(urn) Then
                                BirlikteSatilanlariAc(urn, 0, False)
                            End If
                        End If
                    End If

                    ' The line joins the panel only after the co-sold handling. UrunEvent and the
                    ' stock information then work on a line that is on the receipt.
                    urunlerPanel.Controls.Add(urn)
                    UrunEvent(urn)
                    StokIstihbaratiGoster(urn)
                    If parametre.EtiketYaz Then
                        EtiketYaz(urn, False)
                    End If
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    BarkodTemizle(arananTextiniTemizle)
                    Exit Sub
                End If

                SON_SATIR.Text = SonsatirBilgiKisalt(urn.Ad) & vbNewLine & urn.FiyatLabel

                ' The fiscal limit is checked on the new total, after the line is already on the
                ' receipt. Refusing deletes the line. If that delete fails, the totals are
                ' refreshed and processing continues with the line kept.
                AltToplamAlGoster(True, True, 1, False)

                If YazarKasaUtil.Marka.IsKasa AndAlso Not FisLimitiAsmaOnayi AndAlso Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                    If SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0) = False Then
                        If urn.Sil(New DeleteInfo("FisLimitiAsimi", "BarkoddanAra")) Then
                            UrunDispose(urn)
                            AltToplamAlGoster(True, True, 1, True)
                            BarkodTemizle(arananTextiniTemizle)
                            Exit Sub
                        End If
                        AltToplamAlGoster(True, True, 1, True)
                    Else
                        FisLimitiAsmaOnayi = True
                    End If
                End If

                SesVerEnt.GetInstance.SesverBarkodOkundu()

                GostergePusUrun(urn)

                ' Only a selected customer is limit-checked. Prepaid cards get a risk check
                ' against the new line, and other customers get the sales limit check.
                If Carii.Id <> VarsayilanCari Then
                    If Carii.OnOdemeliKart Then
                        OnOdemeliKartRiskAsimiVarmi(urn)
                    Else
                        LimitAsimKotrol(urn)
                    End If
                End If

            Else
                ' A code with no stock record is then tried as a case barcode. Only when that also
                ' finds nothing is "not found" reported.
                If Not DisKoliBarkodKontrol(barkod) Then
                    BarkodBulunaMadiAsync(barkod)
                End If
            End If

            BarkodTemizle(arananTextiniTemizle)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            AltToplamAlGoster(True, True, 1, False)
        Finally
            urunlerPanel.ResumeLayout()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Looks up inner barcodes for a case barcode through the KOLI_BARKODUNDAN_ARA procedure. Any
    ''' rows found are passed to _icBarkodlariEkle and True is returned. An empty result returns
    ''' False so the caller can report the code as not found.
    ''' </summary>
    Private Function DisKoliBarkodKontrol(barkod As String) As Boolean
        ' Single quotes in the barcode are doubled so the value stays inside the quoted parameter
        ' of the built command text.
        Dim listem = DataDapper.GetList(Of KoliIciBarkod)("EXEC KOLI_BARKODUNDAN_ARA @BARKOD = '" & barkod.Replace("'", "''") & "'", True, 120, "LOCAL", False)
        If listem.Count > 0 Then
            _icBarkodlariEkle(listem)
            Return True
        End If
        Return False
    End Function


End Class
