' Turns one scanned or typed code into an action on the open receipt. A chain of special code
' kinds is tried in a fixed order: phone numbers, the gift-voucher code, table cards, pending
' receipt ids, price-look mode, scale formats, customer cards and staff cards. The first kind that
' matches handles the code and returns. Anything left over is treated as a product code: an
' embedded quantity or price is decoded, the quantity is multiplied by ADET, and the result either
' merges into an existing line, removes quantity from existing lines when negative, or is looked
' up through a price-list fallback chain to build a new Satir line. FisLimitiAsmaOnayi carries the
' operator's receipt-limit approval across calls, and most exits reset the input through
' BarkodTemizle.
Imports P_POS
Namespace Global.QUALALIA
Partial Public Class Pos_ekrani
    Inherits Form

    ''' <summary>
    ''' Becomes True once the operator confirms going over FisLimiti. While it is True, neither the
    ''' merge path nor the new-line path asks again, and this method never sets it back to False.
    ''' </summary>
    Public FisLimitiAsmaOnayi As Boolean
    ''' <summary>
    ''' When True, any code that reaches the price-look step is shown through FiyatGor instead of
    ''' being sold. This method only reads it.
    ''' </summary>
    Private _fiyatGor As Boolean

    ''' <summary>
    ''' arananAdetmi takes the quantity from Aranan when that text is a positive number. A positive
    ''' iadeFiyati overrides the price of a new line. A non-zero teraziMiktar supplies the weight
    ''' for 7-digit scale codes instead of opening the weighing dialog. iademi clears the discount,
    ''' but only on a newly created line.
    ''' </summary>
    Public Sub BarkoddanAra(barkod As String, Optional arananAdetmi As Boolean = False, Optional iadeFiyati As Decimal = 0, Optional teraziMiktar As Decimal = 0, Optional iademi As Boolean = False)

        ' Reads the price multiplier, and a zero value is replaced by 1 so it stays neutral.
        ' Merging also requires an existing line to have this same FiyatCarpani.
        Dim crpn = Sabitler.BOLGESEL_SAYI(FIYAT_CARPANI.Text) : If crpn = 0 Then crpn = 1
        ' Checked before the code is trimmed, so a closed document leaves the input untouched.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        barkod = barkod.Trim

        ' A code that is empty after trimming is cleared and reported as not found, with an empty
        ' extra text.
        If barkod = "" Then
            BarkodTemizle()
            Using form = New BilgilendirFrm
                form.EkAcikalama = barkod
                form.METIN.Text = SabitText.BarkodBulunamadi
                form.ShowDialog()
            End Using
        Else
            ' Converts commas to dots so that the later CDec_ calls on ADET read the value
            ' consistently.
            ADET.Text = VirgulToNokta(ADET.Text)
            Try

                ' Runs before any code kind is tested, so even special codes can trigger the
                ' salesperson prompt.
                If IsSaticiSecilecek() Then PersonelSec()

                ' A phone-number code only opens the search form; nothing is sold.
                If IsTelefon(barkod) Then
                    AramaFormunuAc(barkod, Nothing)
                    BarkodTemizle()
                    Exit Sub
                End If

                ' The outer test keeps an empty configured gift-voucher code from ever matching.
                If HediyeCekiBarkodu <> "" Then
                    If HediyeCekiBarkodu = barkod Then
                        BarkodTemizle()
                        HediyeCekiSecimi()
                        Exit Sub
                    End If
                End If

                'NORMAL BARKOD
                '-------MASA BARKODU
                If IsMasaBarkodu(barkod) Then
                    ' Apostrophes are doubled so the card number stays inside the quoted SQL
                    ' literal. Any returned row means the card belongs to a table.
                    Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_MASAYI_KARTTAN_ARA @KART_NO='" & barkod.Replace("'", "''") & "'")
                        If dt.Rows.Count > 0 Then
                            MasaSecimTusunaBasildi(dt)
                        Else
                            Using form = New BilgilendirFrm
                                form.EkAcikalama = barkod
                                form.METIN.Text = SabitText.MasaBulunamadi
                                form.ShowDialog()
                            End Using
                        End If
                    End Using

                    BarkodTemizle()
                    Exit Sub
                End If

                '-------FATURALI FİŞ BARKODU
                If IsPosGeciciId(barkod) Then
                    ' For a pending receipt id, BekleyenFisiBul is tried first; if it succeeds,
                    ' the method returns without clearing the input. Otherwise IadeIcinEskiFisiBul
                    ' is tried, and a hit there clears the input and returns. If neither finds the
                    ' receipt, the code falls through and is handled like an ordinary code.
                    Aranan.Text = ""
                    If BekleyenFisiBul(Clng_(barkod)) = False Then
                        If IadeIcinEskiFisiBul(Clng_(barkod)) = True Then
                            BarkodTemizle()
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If

                '-------FİYAT GÖRÜNTÜLEME BARKODU
                If _fiyatGor Then
                    ' Price-look mode consumes every code that gets this far, product codes
                    ' included.
                    FiyatGor(barkod)
                    BarkodTemizle()

                    Exit Sub
                End If

                '-------DİGİRM60
                SON_SATIR.BackColor = Color.Black

                ' IsDigiRm60 is tested before IsDigiBarkod, so a code matching both goes to
                ' Rm60Dosyalar.
                If IsDigiRm60(barkod) Then
                    Rm60Dosyalar(barkod)
                    BarkodTemizle()

                    Exit Sub
                End If

                '-------DİGİBARKOD
                If IsDigiBarkod(barkod) Then
                    ' Every occurrence of "RM60" is removed before the rest is passed to Rm60.
                    Rm60(barkod.Replace("RM60", ""))
                    BarkodTemizle()

                    Exit Sub
                End If

                '-------BİZERBA
                If IsBizerba(barkod) Then
                    ' Bizerba-format codes are fully handled by Bizerba, and no further product
                    ' lookup follows.
                    Bizerba(barkod)
                    BarkodTemizle()

                    Exit Sub
                End If

                '-------CARİ
                If Yetki.CariSecemez = False Then
                    ' With the flag False, only codes that pass IsCari are looked up, and
                    ' processing stops even if the lookup fails. With it True, every code is tried
                    ' as a customer card and only a successful lookup stops processing, so product
                    ' codes still fall through.
                    If CariKartBaslangicKoduOlmadanCariArama = False Then
                        If IsCari(barkod) Then
                            CariBulKartNodan(barkod)
                            BarkodTemizle()

                            Exit Sub
                        End If
                    Else
                        If CariBulKartNodan(barkod) Then
                            BarkodTemizle()

                            Exit Sub
                        End If
                    End If
                End If

                '-------PERSONEL
                If IsPersonel(barkod) Then
                    ' A staff card sets the staff member and ends processing.
                    PersonelBulKartNodan(barkod)
                    BarkodTemizle()

                    Exit Sub
                End If

                ' When a customer is mandatory and the default customer is still selected, no
                ' product is handled. With Sabitler.YuzTanima set, the customer picker is opened
                ' as well.
                If Yetki.CariSecmekZorunlu AndAlso Carii.Id = VarsayilanCari Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Diger, "CARI_SECMELISINIZ", , , 2000, , , , Mesajci.MesajKonumu.Ustte)
                    BarkodTemizle()
                    If Sabitler.YuzTanima Then CariSecBtn.PerformClick()
                    Exit Sub
                End If

                '----ANA BARKOD
                If CDec_(ADET.Text) = 0 Then
                    ' A quantity of zero becomes 1, so the multiplication below never zeroes the
                    ' line.
                    ADET.Text = 1.ToString
                End If

                ' Aranan overrides ADET only when it is numeric and greater than zero; otherwise
                ' the current ADET stays.
                If arananAdetmi = True Then
                    If IsNumeric(Aranan.Text.Trim) Then
                        If CDec_(Aranan.Text.Trim) > 0 Then
                            ADET.Text = VirgulToNokta(Aranan.Text)
                        End If
                    End If
                End If
                ' The check digit is only computed for 13-character codes. For any other length it
                ' stays False, so only the 7-digit branches below can match those codes.
                Dim checkSumDurum As Boolean
                If barkod.Length = 13 Then
                    checkSumDurum = IsChecksumEan13(barkod)
                End If
                ' The first two characters select the scale format. Terazitartimbayragi is tested
                ' with Contains, while the other two flags are compared for equality.
                Dim teraziDurum = Mid(barkod, 1, 2)
                Dim terazimi = False

                Dim teraziverisi = New SatirYeniParameter

                If IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso Terazitartimbayragi.Contains(teraziDurum) AndAlso checkSumDurum.Equals(True) Then
                    ' Characters 7–11 hold the weight in thousandths. For example, "01250" gives
                    ' 1250 / 1000 = 1.25. The code is then cut to its first 7 characters for the
                    ' stock lookup, which drops the embedded digits and the check digit.
                    teraziverisi.Miktar = CDec_(barkod.Substring(7, 5)) / 1000
                    barkod = barkod.Substring(0, 7)
                    terazimi = True

                ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso teraziDurum = Terazitutarbayragi AndAlso checkSumDurum.Equals(True) Then
                    teraziverisi.Miktar = 1
                    ' Characters 7–11 hold the price in hundredths, with quantity 1. For example,
                    ' "01250" gives a price of 12.50.
                    teraziverisi.Fiyat = CDec_(barkod.Substring(7, 5)) / 100
                    barkod = barkod.Substring(0, 7)
                    terazimi = True

                ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso teraziDurum = Teraziadetbayragi AndAlso checkSumDurum.Equals(True) Then
                    ' Characters 7–11 hold a piece count, so "00003" gives 3. A count of 0 beeps
                    ' and falls back to 1.
                    teraziverisi.Miktar = CDec_(barkod.Substring(7, 5))
                    If teraziverisi.Miktar = 0 Then
                        Bep_()
                        teraziverisi.Miktar = 1
                    End If
                    barkod = barkod.Substring(0, 7)
                    terazimi = True

                ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso Terazitartimbayragi.Contains(teraziDurum) Then
                    ' A 7-digit code with a weight prefix carries no check digit. When the caller
                    ' passes no weight, a dialog receives the remaining amount and the code and
                    ' returns Miktar and Kap. A zero weight, including a cancelled dialog, ends
                    ' processing.
                    If teraziMiktar = 0 Then
                        Bep_()
                        SON_SATIR.Text = barkod
                        Using form = New TeraziTartimFormu

                            If IsNumeric(KalanLbl.Text) Then
                                form.FisTutar = CDec_(KalanLbl.Text)
                            End If
                            form.Barkod = barkod
                            form.ShowDialog()

                            teraziverisi.Miktar = form.Tartim.Miktar
                            teraziverisi.Kap = form.Tartim.Kap
                            If teraziverisi.Miktar = 0 Then
                                BarkodTemizle()
                                Exit Sub
                            End If
                        End Using
                    Else
                        teraziverisi.Miktar = teraziMiktar
                    End If
                    terazimi = True

                ElseIf IsNumeric(barkod) AndAlso barkod.Length = 7 AndAlso Teraziadetbayragi = teraziDurum AndAlso teraziMiktar > 0 Then
                    teraziverisi.Miktar = teraziMiktar
                    terazimi = True
                End If

                ' The final quantity is scaled by ADET, so a negative ADET turns the scan into a
                ' removal. For example, weight 1.25 × ADET 2 gives 2.5, and ADET -1 on an ordinary
                ' item gives a negative quantity.
                teraziverisi.Miktar *= CDec_(ADET.Text)
                If Not KontrolStokSeviyeAsilmiyor(barkod, teraziverisi.Miktar) Then Exit Sub

                ' Before removing anything, the quantities of all lines with this code are added
                ' up. For example, lines of 2 and 1 give 3: a request of -4 is refused as too
                ' many, and -3 is refused when it would empty a receipt that has only one line.
                If teraziverisi.Miktar < 0 Then
                    Dim urunbarkodiminiktopla As Decimal = 0
                    Dim urunAdi As String = String.Empty
                    For Each ctrl As Satir In urunlerPanel.Controls
                        If ctrl.Barkod = barkod Then
                            urunbarkodiminiktopla += ctrl.Miktar
                            urunAdi = ctrl.Ad
                        End If
                    Next

                    If urunbarkodiminiktopla = 0 Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "FISTEKI_OLMAYAN_URUN_IPTAL_EDILEMEZ",
                                           , , 2000, barkod, , , Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If

                    If urunbarkodiminiktopla < Math.Abs(teraziverisi.Miktar) Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "FISTEKI_ADET_DAHA_AZ",
                                           , , 2000, urunAdi, Math.Abs(teraziverisi.Miktar).ToString, urunbarkodiminiktopla.ToString, Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If

                    If urunbarkodiminiktopla = Math.Abs(teraziverisi.Miktar) And urunlerPanel.Controls.Count = 1 Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "SON_URUN_IPTALI",
                                           barkod, , 2000, , , , Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If

                ' Normalises the seat text to an integer, defaulting to 1, so the merge comparison
                ' and the new line use the same seat number.
                SANDALYE_X.Text = CInt_(SANDALYE_X.Text, 1).ToString
                Dim garsonObj = Kullanici
                Dim garsonObjAd = KullaniciAd

                ' The waiter defaults to the logged-in user. A positive PERSONEL.Tag that differs
                ' from the user replaces both the id and the name.
                If Clng_(PERSONEL.Tag) > 0 AndAlso Clng_(PERSONEL.Tag) <> Kullanici Then
                    garsonObj = Clng_(PERSONEL.Tag)
                    garsonObjAd = PERSONEL.Text.Trim
                End If

                ' Any selection is cleared before lines are changed.
                If urunlerPanel.SeciliUrunSayisi <> 0 Then SecimiKaldir()

                ' Returns without clearing the input when the tracked-product rule refuses this
                ' quantity.
                If PosTakipliUrunSatilamaz(teraziverisi.Miktar, crpn, barkod) Then
                    Exit Sub
                End If

                ' Merging follows the PostaSatirBirlestirme setting, but is turned off for a
                ' non-default customer with daily or monthly limit checks or RiskDavranisi 2. For
                ' such customers, positive scans always create new lines.
                Dim PostaSatirBirlestir As Boolean = False
                If PostaSatirBirlestirme Then PostaSatirBirlestir = True
                If Me.Carii.Id <> VarsayilanCari AndAlso (Me.Carii.GunlukSatisLimitKontrollu Or
                            Me.Carii.AylikSatisLimitKontrolu Or Me.Carii.RiskDavranisi = 2) Then PostaSatirBirlestir = False

                ' Starts at -1. It is passed to BirlikteSatilanlarVarmi during the merge scan; if
                ' it comes back with another value, the new-line path reuses it instead of
                ' checking again, and 1 opens the linked items.
                Dim BirlikteSatiliyorVarmiKontrolu As Integer = -1


                ' The merge path applies only to non-scale items with a positive quantity.
                If terazimi <> True AndAlso teraziverisi.Miktar > 0 AndAlso
                    PostaSatirBirlestirme AndAlso PostaSatirBirlestir Then

                    Dim urnBulundu As Boolean = False
                    ' Scans from the last line to the first, so the newest matching line receives
                    ' the added quantity.
                    For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                        Dim vrc = TryCast(urunlerPanel.Controls.Item(i), Satir)

                        ' Every condition must hold for a merge; any difference makes the scan
                        ' create a new line. BirlikteSatilanlarVarmi is evaluated last, so it only
                        ' runs for otherwise matching lines.
                        If vrc.Urunekleri.Count = 0 AndAlso
                            vrc.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso
                                vrc.Barkod.Trim = barkod.Trim AndAlso
                                vrc.IkramOncesiFiyat = 0 AndAlso
                                Not vrc.Paket AndAlso
                                vrc.StokBirimId <> FiyatSorulacakBirim AndAlso
                                    Not vrc.PostaTutarSuredenHesaplanir AndAlso
                                    vrc.Mars = 0 AndAlso
                                    Not vrc.TahsilEdildi AndAlso
                                    vrc.FiyatCarpani = crpn AndAlso
                                    Not vrc.Yazildi AndAlso
                                    vrc.Garson = garsonObj AndAlso
                                    vrc.Sandalye = CInt_(SANDALYE_X.Text, 0) AndAlso
                                     vrc.SerinoZorunlu = False AndAlso Not BirlikteSatilanlarVarmi(vrc.Stok, BirlikteSatiliyorVarmiKontrolu) Then

                            urnBulundu = True
                            urunlerPanel.UrunlerNormal()
                            ' The matching line is enlarged, then the vertical scroll is reset to
                            ' 0 and moved to the line's Top so the line comes into view.
                            CType(vrc, Satir).Buyuk()
                            urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
                            urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(vrc.Top))
                            SON_SATIR.Text = vrc.AdLabel
                            If YazarkasaMarkasi <> 0 Then

                                ' The projected total is the current receipt total plus line price
                                ' × ADET. For example, 900 + 50 × 3 = 1050 exceeds a FisLimiti of
                                ' 1000.
                                Dim _FisLimitiAsilacakmi As Boolean = Toplamlar.GetFisTotal + (vrc.Fiyat * CDec_(ADET.Text)) > FisLimiti

                                ' The operator is asked only once. A declined question shows the
                                ' error and leaves the loop with urnBulundu still True, so the
                                ' scan is cleared without adding anything.
                                If FisLimitiAsmaOnayi = False Then
                                    If _FisLimitiAsilacakmi AndAlso SorSoru("FIS_LIMITI_ASILDI_ONAY") Then
                                        FisLimitiAsmaOnayi = True
                                    End If
                                End If

                                If FisLimitiAsmaOnayi = False AndAlso _FisLimitiAsilacakmi Then
                                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", , True,
                                                  2000, , , , Mesajci.MesajKonumu.Ustte)
                                    Exit For
                                End If

                                ' Artir adds the quantity and container. A line that drops to zero
                                ' is removed when Sil succeeds; otherwise Degisti refreshes it.
                                vrc.Artir(teraziverisi.Miktar, teraziverisi.Kap)

                                If vrc.Miktar = 0 Then
                                    If vrc.Sil Then
                                        UrunDisponse(vrc)
                                    End If
                                Else
                                    vrc.Degisti()
                                End If

                                AltToplamAlGoster(True, True, 1, True)
                            Else
                                ' Same update as the branch above, without the receipt-limit
                                ' check.
                                vrc.Artir(teraziverisi.Miktar, teraziverisi.Kap)
                                If vrc.Miktar = 0 Then
                                    If vrc.Sil Then
                                        UrunDisponse(vrc)
                                    End If
                                Else
                                    vrc.Degisti()
                                End If

                                AltToplamAlGoster(True, True, 1, True)
                            End If
                            Exit For
                        End If
                    Next
                    ' When no line qualified for merging, execution continues to the stock lookup
                    ' and a new line.
                    If urnBulundu Then
                        BarkodTemizle()
                        Exit Sub
                    End If
                ElseIf teraziverisi.Miktar < 0 Then

                    Dim kalanMiktar = teraziverisi.Miktar
                    For a = urunlerPanel.Controls.Count - 1 To 0 Step -1
                        If kalanMiktar < 0 Then

                            Dim vrc = TryCast(urunlerPanel.Controls.Item(a), Satir)
                            If vrc.Barkod = barkod Then
                                If vrc.Miktar > Math.Abs(kalanMiktar) Then
                                    ' The integer quantity is captured before the reduction so
                                    ' that BirlikteSatilanlariAc receives the previous count.
                                    Dim miktarInt = vrc.MiktarInt
                                    ' In restaurant mode, a line already marked Yazildi cannot be
                                    ' partly reduced.
                                    If RestorantMi AndAlso vrc.Yazildi Then
                                        Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MUTFAGA_YAZILIMIS_IPTAL",
                                               , , 2000, , , , Mesajci.MesajKonumu.Ustte)
                                        BarkodTemizle()
                                        Exit Sub
                                    End If

                                    vrc.Artir(kalanMiktar, teraziverisi.Kap) 'eksi istekli
                                    If vrc.Miktar = 0 Then
                                        If vrc.Sil Then
                                            UrunDisponse(vrc)
                                        End If
                                    Else
                                        vrc.Degisti() 'eksi istekli
                                        If vrc.Urunekleri.Count > 0 OrElse vrc.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                            BirlikteSatilanlariAc(vrc, miktarInt, False)
                                        End If
                                    End If
                                    Exit For
                                ElseIf vrc.Miktar = Math.Abs(kalanMiktar) Then
                                    If urunlerPanel.Controls.Count > 1 Then
                                        If vrc.Sil Then
                                            UrunDisponse(vrc)
                                        End If
                                        Exit For
                                    Else
                                        ADET.Text = 1.ToString
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul,
                                               "SON_URUN_IPTALI",
                                                , , 2000, , , , Mesajci.MesajKonumu.Ustte)
                                        Exit For
                                    End If
                                Else
                                    ' When the line holds less than requested, the whole line is
                                    ' deleted and its quantity is added to the negative remainder,
                                    ' moving it toward zero.
                                    If urunlerPanel.Controls.Count > 1 Then
                                        kalanMiktar += vrc.Miktar
                                        If vrc.Sil Then
                                            UrunDisponse(vrc)
                                        End If
                                    Else
                                        ADET.Text = 1.ToString
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul,
                                               "SON_URUN_IPTALI",
                                                , , 2000, , , , Mesajci.MesajKonumu.Ustte)
                                        Exit For
                                    End If
                                End If

                            End If
                        End If
                    Next

                    ' The negative path always ends here and never creates a new line.
                    AltToplamAlGoster(True, True, 1, True)
                    BarkodTemizle()
                    Exit Sub
                End If

                ' In restaurant mode, a product closed for sale at this Lokasyon is refused, and
                ' only Aranan is cleared.
                If RestorantMi AndAlso DblLocal.IsFind("EXEC POS_URUN_SATISA_KAPALIMI @BARKOD ='" & barkod.Replace("'", "''") & "',@LOKASYON=" & Lokasyon) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "URUN_SATISA_KAPATILMIS", , True,
                                  2000, , , , Mesajci.MesajKonumu.Ustte)
                    Aranan.Text = ""
                    Exit Sub
                End If
                ' A non-zero FiyatId from HapyHouse puts that price list first in the lookup
                ' order.
                teraziverisi.HapyHours = New HapyHouse(barkod, Carii.Id)
                ' SUREDEN is 1 only in restaurant mode, and FIYAT_AD starts as the user's price
                ' list.
                Dim param As Hashtable = New Hashtable From {{"SUREDEN", If(RestorantMi, 1, 0)}, {"BARKOD", barkod}, {"FIYAT_AD", KullaniciFiyatId}}

                ' Each step runs only when the previous one returned no rows. Without a temporary
                ' list, the order is the user list, then the default list. With a temporary list,
                ' the order is temporary, user, then default. For example, temporary 5, user 3 and
                ' default 1 try 5, then 3, then 1.
                If teraziverisi.HapyHours.FiyatId = 0 Then
                    If GeciciFiyatId = 0 Then
                        teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                        If (IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0)) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                            param("FIYAT_AD") = VarsayilanFiyatId
                            teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                        End If
                    Else
                        param("FIYAT_AD") = GeciciFiyatId
                        teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                        If (IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0)) AndAlso GeciciFiyatId <> VarsayilanFiyatId Then
                            If GeciciFiyatId <> KullaniciFiyatId Then
                                param("FIYAT_AD") = KullaniciFiyatId
                                teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                            End If
                            If (IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0)) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                                param("FIYAT_AD") = VarsayilanFiyatId
                                teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                            End If
                        End If
                    End If


                Else
                    ' The happy-hour list is tried first; an empty result falls back through the
                    ' same temporary, user and default order.
                    param("FIYAT_AD") = teraziverisi.HapyHours.FiyatId
                    teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                    If IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0) Then
                        If GeciciFiyatId = 0 Then
                            param("FIYAT_AD") = KullaniciFiyatId
                            teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                            If (IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0)) AndAlso KullaniciFiyatId <> VarsayilanFiyatId Then
                                param("FIYAT_AD") = VarsayilanFiyatId
                                teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                            End If
                        Else
                            param("FIYAT_AD") = GeciciFiyatId
                            teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                            If IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0) Then
                                ' When the temporary list equals the default list, the fallback
                                ' stops after the temporary list.
                                If GeciciFiyatId <> KullaniciFiyatId And GeciciFiyatId <> VarsayilanFiyatId Then
                                    param("FIYAT_AD") = KullaniciFiyatId
                                    teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                                    If IsNothing(teraziverisi.Data) OrElse (Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count = 0) Then
                                        If KullaniciFiyatId <> VarsayilanFiyatId Then
                                            param("FIYAT_AD") = VarsayilanFiyatId
                                            teraziverisi.Data = DblLocal.GetDataTable(PosStokArama, param)
                                        End If

                                    End If
                                End If
                            End If

                        End If

                    End If
                End If

                ' When happy hours apply and do not earn points, the first row's PUAN is set to
                ' zero.
                If teraziverisi.HapyHours.IsVarmi AndAlso teraziverisi.HapyHours.IsPuanKazanma = False Then
                    teraziverisi.Data.Rows(0)("PUAN") = 0
                End If

                If RestorantMi Then
                    'yazıcı masanın üzerindeki bolum yazıcısına bağlanmak isteniyorsa
                    If _masa.GetId > 0 AndAlso Yetki.SecimliMutfakYazicisiSor = False Then
                        teraziverisi.DegisecekYazicilar = New Hashtable
                        Dim _masaHash1 As Hashtable = New Hashtable From {{"MASA", _masa.GetId}}
                        DblLocal.SetHashtableData("POS_BOLUM_YAZICI_DEGISIMLERI", _masaHash1, teraziverisi.DegisecekYazicilar)
                    End If

                    If Yetki.SecimliMutfakYazicisiSor Then
                        YaziciSecimiMutfak.ShowDialog()
                        teraziverisi.SecilmisYazici = YaziciSecimiMutfak.SecilenYazici
                    End If

                End If

                If Not IsNothing(teraziverisi.Data) AndAlso teraziverisi.Data.Rows.Count > 0 Then

                    ' For a non-default customer, a product whose group or id appears in the
                    ' customer's exclusion lists is refused. The stored value is shown as the
                    ' message text.
                    If Carii.Id <> Sabitler.VarsayilanCari AndAlso
                        Carii.SatisDisiGruplar.Contains(teraziverisi.Data.Rows(0)("STOK_GRUP")) Then

                        Msg.Mesajiver(Mesajci.MesajTuru.GrupDisiSatis, ,
                                Carii.SatisDisiGruplar(teraziverisi.Data.Rows(0)("STOK_GRUP")).ToString,
                                , 2000, , , , Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If

                    If Carii.Id <> Sabitler.VarsayilanCari AndAlso
                        Carii.SatisDisiUrunler.Contains(teraziverisi.Data.Rows(0)("ID")) Then

                        Msg.Mesajiver(Mesajci.MesajTuru.SatisDisiUrun, ,
                                Carii.SatisDisiUrunler(teraziverisi.Data.Rows(0)("ID")).ToString,
                                , 2000, , , , Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If

                    ' The first line of a receipt first needs KaydetIlkSatir to succeed; if it
                    ' fails, nothing is added.
                    If urunlerPanel.Controls.Count = 0 Then
                        If KaydetIlkSatir("BARKODDAN_ARA") = False Then
                            BarkodTemizle()
                            Exit Sub
                        End If
                    End If

                    If iadeFiyati > 0 Then
                        teraziverisi.Fiyat = iadeFiyati
                    End If

                    ' Serial-numbered products need the dialog confirmed with OK. The serial is
                    ' stored, and a quantity above 1 is reduced to 1 with a warning. Cancelling
                    ' ends the scan.
                    If CBool_(teraziverisi.Data.Rows(0)("SERINO_ZORUNLU")) = True Then
                        Using form = New SeriNoSorFrm
                            form.Id = Clng_(teraziverisi.Data.Rows(0)("ID"))
                            form.CariId = Carii.Id
                            form.ShowDialog()

                            If form.DialogResult = Windows.Forms.DialogResult.OK Then
                                teraziverisi.SeriNo = form.SERI_NO.Text
                                If teraziverisi.Miktar > 1 Then
                                    Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "SERINOLU_URUN_MIKTARLI_SATILAMAZ", , , 2000, , , , Mesajci.MesajKonumu.Ustte)
                                    teraziverisi.Miktar = 1
                                End If
                            Else
                                BarkodTemizle()
                                Exit Sub
                            End If
                        End Using
                    End If

                    ' Copies receipt state into the parameter: receipt id, table, seat (defaulting
                    ' to 1), multiplier and the customer's agreed products.
                    teraziverisi.PosGecici = Id
                    teraziverisi.Masa = _masa.GetId
                    teraziverisi.Sandalye = CInt_(SANDALYE_X.Text, 1)
                    teraziverisi.FiyatCarpani = crpn
                    teraziverisi.Anlasmalar = Carii.AnlasmaliUrunler

                    Dim cryn As New Satir With {.TabStop = False,
                                                .Garson = garsonObj,
                                            .GarsonAd = garsonObjAd}

                    ' When Yeni fails, a "save_error" dialog is shown, and both the line and the
                    ' parameter are disposed before returning.
                    If cryn.Yeni(teraziverisi) = False Then
                        Using form = New BilgilendirFrm
                            form.EkAcikalama = barkod
                            form.METIN.Text = "save_error"
                            form.ShowDialog()
                        End Using

                        UrunDisponse(cryn)

                        BarkodTemizle()
                        teraziverisi.Dispose()
                        Exit Sub
                    End If

                    If Not IsNothing(teraziverisi) Then teraziverisi.Dispose()

                    ' Only the newly created line loses its discount for iademi.
                    If iademi Then cryn.Iskonto = ""
                    UrunEvent(cryn)

                    ' A line with Id 0 was not recorded; it is reported and never added to the
                    ' panel.
                    If cryn.Id <> 0 Then
                        ' Reuses the linked-item answer from the merge scan when one was obtained;
                        ' otherwise it asks now.
                        If BirlikteSatiliyorVarmiKontrolu <> -1 Then
                            If BirlikteSatiliyorVarmiKontrolu = 1 Then BirlikteSatilanlariAc(cryn)
                        Else
                            If BirlikteSatilanlarVarmi(cryn.Stok) Then BirlikteSatilanlariAc(cryn)
                        End If
                        urunlerPanel.Controls.Add(cryn)
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, , , True, 2000, , , , Mesajci.MesajKonumu.Ustte)
                        BarkodTemizle()
                        Exit Sub
                    End If

                    SON_SATIR.Text = cryn.Ad + vbNewLine + cryn.FiyatLabel
                    ' This limit check runs after the line is added, using the real receipt total.
                    ' A declined confirmation removes the new line and refreshes the totals.
                    AltToplamAlGoster(True, True, 1, False)
                    If Sabitler.YazarkasaMarkasi <> 0 Then
                        If FisLimitiAsmaOnayi = False AndAlso Toplamlar.GetFisTotal > FisLimiti Then
                            If SorSoru("FIS_LIMITI_ASILDI_ONAY") = False Then
                                If cryn.Sil Then
                                    UrunDisponse(cryn)
                                End If
                                AltToplamAlGoster(True, True, 1, True)
                                BarkodTemizle()
                                Exit Sub
                            Else
                                FisLimitiAsmaOnayi = True
                            End If
                        End If
                    End If

                    If cryn IsNot Nothing Then
                        ' VB evaluates And before Or, so YazarkasaMarkasi 2 sends the 40-character
                        ' layout even without the display port. The layout is 12 name characters
                        ' padded right, 8 amount characters padded left, a 10-character label, and
                        ' 10 characters of the remaining amount padded left: 12 + 8 + 10 + 10 =
                        ' 40.
                        If Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 40 Or Sabitler.YazarkasaMarkasi = 2 Then
                            SendSerialData(Mid(cryn.AdLabel, 1, 12).PadRight(12, " ") _
                                            & Mid(cryn.TutarLabel, 1, 8).PadLeft(8, " ") _
                                            & SabitText.GostergeToplam.ToString.PadRight(10, " ") _
                                            & Mid(KalanLbl.Text, 1, 10).PadLeft(10, " "))
                        ElseIf Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 8 Then
                            ' An 8-character display receives only the remaining amount text.
                            SendSerialData(KalanLbl.Text)
                        End If
                    End If

                    ' Limit checks run only for a non-default customer: prepaid cards use the
                    ' prepaid risk check, and all others use the limit check.
                    If Carii.Id <> VarsayilanCari Then

                        If Carii.OnOdemeliKart Then
                            OnOdemeliKartRiskAsimiVarmi(cryn)
                        Else
                            LimitAsimKotrol(cryn)
                        End If

                    End If
                Else
                    ' No stock row was found under any price list tried.
                    BarkodTemizle()
                    Using form = New BilgilendirFrm
                        form.EkAcikalama = barkod
                        form.METIN.Text = SabitText.BarkodBulunamadi
                        form.ShowDialog()
                    End Using
                End If

                ' Reached after a successful add or a not-found report.
                BarkodTemizle()
            Catch ex As Exception
                ' Any exception is logged and the totals are redrawn. The input is not cleared on
                ' this path.
                GetLog(GetType(Pos_ekrani).ToString).WriteError(ex)
                Me.AltToplamAlGoster(True, True, 1, False)
            End Try
        End If
    End Sub

End Class
End Namespace
