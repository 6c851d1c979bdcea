' Turns what the cashier types or scans on the sales screen into sale lines, returns, price checks
' and limit checks. Entry and keypad events route text through REnter_Click, which sends it either
' to BarkoddanAra or to the return dialogs (IadeIcinEskiFisiBul, or server lookup by document
' number). Helpers run around each added line: mergeability, closed-for-sale, tracked stock, and
' assorted outer-box expansion. Risk and limit helpers remove the offending line and may cancel
' the whole receipt. Shared state is the ADET quantity box, the Aranan entry box, the urunlerPanel
' rows, the Carii customer and the receipt Id; ADET is set before each BarkoddanAra call and reset
' to one afterwards.
Imports System.IO
Imports ErgosisReader
Imports Extensions
Imports Getir
Imports SybenoMobil
Imports IntegrationCore.Models.JObj
Imports IntegrationCore.Models.Universal
Imports MigrosYemek
Imports P_POS.Enums
Imports Trendyol
Imports Utility
Imports YemekSepetiDto

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "metodlar"
    ''' <summary>
    ''' Doubles every single quote so the text can be embedded between quotes in the query strings
    ''' built below; Nothing becomes an empty string instead of throwing.
    ''' </summary>
    Private Shared Function SqlMetni(deger As String) As String
        Return If(deger, String.Empty).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each inner barcode is added with the current quantity multiplied by its box quantity. For
    ''' example, ADET 2 and MIKTAR 6 give 12. Rows with an empty barcode are skipped.
    ''' </summary>
    Private Sub _icBarkodlariEkle(icBarkodlar As List(Of KoliIciBarkod))
        Dim carpan = ADET.NumericValue(1)

        For Each kb In icBarkodlar

            If kb.BARKOD.ExNotEmpty Then
                ADET.SetText = (carpan * CDec(kb.MIKTAR)).ToString
                BarkoddanAra(kb.BARKOD, False, 0, 0, False, True, "")
            End If
        Next


        ' Resets the quantity box so the next scan starts from one instead of reusing the last
        ' inner quantity.
        ADET.SetText = "1"
    End Sub

    ''' <summary>
    ''' Returns True only when the setting is on and the barcode yields at least one inner row. The
    ''' inner barcodes are added here, so True tells the caller the outer barcode has already been
    ''' handled.
    ''' </summary>
    Private Function AsortiliDisKoliBarkoduMu(barkod As String) As Boolean
        If Not Sabitler.AsortiliUrunSatilincaAltBarkodlarSatilir Then Return False
        Dim icBarkodlar = DataDapper.GetList(Of KoliIciBarkod)($"EXEC ASORTI_KOLI_BARKODUNDAN_ARA @BARKOD = '{SqlMetni(barkod)}'")

        If icBarkodlar.Count > 0 Then
            _icBarkodlariEkle(icBarkodlar)
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' A negative cancel amount is made positive before building the cancel record, so -2 and 2
    ''' cancel the same quantity; miktar starts at zero and is handed to both calls.
    ''' </summary>
    Private Sub AzaltIptal(nerden As String, miktarIptal As Decimal, urun As Satir)
        Dim miktar As Decimal
        Dim kayitList = New ArrayList From {urun.KayitSetiVerIptal(Math.Abs(miktarIptal), miktar)}

        Kaydetiptal(nerden, kayitList, True, miktar)
    End Sub
    ''' <summary>
    ''' Clears the pending barcode and shows the per-receipt maximum in a modal dialog; the Msg
    ''' variant below shows the same limit as a timed message instead.
    ''' </summary>
    Private Sub FistekiMaximumSatisAdetiniAsti(barkod As String, maxAdet As Integer)
        BarkodTemizle()
        Using frm = New BilgilendirFrm
            frm.metinLabel.Text = String.Format(Sabitler.Dil.Cevir("BIR_FISTEKI_MAX_ADET"), barkod, maxAdet)
            frm.ShowDialog()
        End Using
    End Sub
    Private Sub FistekiMaximumSatisAdetiniAstiMsg(barkod As String, maxAdet As Integer)
        BarkodTemizle()
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BIR_FISTEKI_MAX_ADET_AD", "", True, 2000, barkod, maxAdet.ToString)
    End Sub

    ''' <summary>
    ''' The customer's discount is always cleared first, so a member with Indirim 0 ends with no
    ''' discount and an unchanged button.
    ''' </summary>
    Private Sub SetObbevexCari(item As ApiCariDto)
        Carii.SetIskonto(0)
        If item.Indirim > 0 Then
            Carii.AidatIndirim = item.Indirim
            Carii.AidatAdi = item.UyeNo & " " & item.Adi
            Carii.AidatBorcu = item.AidatBorcu
            ' The member rate applies only while the API's limit is above the member's debt. For
            ' example, a limit of 500 with a debt of 200 applies the rate, while a debt of 600
            ' applies 0.
            If FactoryApiCari.GetInstance.Api.IndirimLimit > item.AidatBorcu Then
                CariGeciciIndirimiUygulaOran(Carii.AidatIndirim)
            Else
                CariGeciciIndirimiUygulaOran(0)
            End If
            CariSecBtn.Text = Carii.AidatAdi
        End If
    End Sub

    ''' <summary>
    ''' Checked only in restaurant mode. When the query finds the item closed at this location, it
    ''' shows a message, clears the barcode and returns True so the scan is dropped.
    ''' </summary>
    Private Function UrunSatisaKapali(barkod As String) As Boolean

        If Sabitler.IsRestorant Then
            Dim res = Sabitler.DblLocal.Has($"EXEC POS_URUN_SATISA_KAPALIMI @BARKOD ='{SqlMetni(barkod)}',@LOKASYON={Sabitler.Lokasyon}", True)
            If res Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "URUN_SATISA_KAPATILMIS", "", True, 2000, "", "", "")
                BarkodTemizle()
                Return True
            End If

        End If

        Return False
    End Function

    ''' <summary>
    ''' A new scan may merge into an existing row only when every condition holds. Because of
    ''' AndAlso short-circuiting, the ByRef flag is written by BirlikteSatilanlarVarmi only if all
    ''' earlier conditions were true; otherwise it keeps the caller's value.
    ''' </summary>
    Private Function UrunBirlestirilebelirmi(barkod As String, fiyatCarpani As Decimal, garsonGecici As Long, ByRef posUrunEkiVarmiKontrolEdildi As Integer, urun As Satir) As Boolean
        Return urun.Barkod.Equals(barkod) AndAlso
                      (urun.Urunekleri.Count = 0) AndAlso
                      (urun.UrunekleriBirlikteSatilanlar.Count = 0) AndAlso
                      urun.IkramOncesiFiyat = 0 AndAlso
                      Not urun.Paket AndAlso
                      Not Sabitler.FiyatSorulacakBirim.Contains(urun.StokBirimId) AndAlso
                      Not urun.PostaTutarSuredenHesaplanir AndAlso
                      urun.Mars = 0 AndAlso
                      urun.TahsilEdildi = False AndAlso
                      urun.FiyatCarpani = fiyatCarpani AndAlso
                      Not urun.Yazildi AndAlso
                      urun.Garson = garsonGecici AndAlso
                      urun.Sandalye = Sabitler.CInt_(SANDALYE_X.Text) AndAlso
                      Not urun.SerinoZorunlu AndAlso
                      Not BirlikteSatilanlarVarmi(urun, posUrunEkiVarmiKontrolEdildi)
    End Function

    Private Sub UrunuGorunurYap(urun As Satir)
        ' AutoScrollPosition reads back negative coordinates, hence Math.Abs. Scrolling to the top
        ' first makes urun.Top the row's unscrolled position, which the second assignment then
        ' scrolls to.
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), 0)
        urunlerPanel.AutoScrollPosition = New Point(Math.Abs(urunlerPanel.AutoScrollPosition.X), Math.Abs(urun.Top))
    End Sub

    ''' <summary>
    ''' Applies only to items with a tracked quantity above zero; untracked items return False. The
    ''' already sold amount plus this sale is compared with the tracked total. For example, 10
    ''' tracked, 8 sold and 3×1 requested gives 11 &gt; 10, so the sale is blocked and 2 is reported
    ''' as on hand.
    ''' </summary>
    Private Function PosTakipliUrunSatilamaz(miktar As Decimal, fiyatCarpani As Decimal, barkod As String) As Boolean
        Dim urunMiktari = TakipliUrunler.GetInstance().GetMiktar(barkod)
        If urunMiktari > 0 Then
            Dim satilanMiktar = Sabitler.DblLocal.GetInt($"EXEC POS_TAKIPLI_STOK @BARKOD='{SqlMetni(barkod)}'")

            Dim kalan = (satilanMiktar + (miktar * fiyatCarpani))

            Dim eldekiMiktar = urunMiktari - satilanMiktar


            If kalan > urunMiktari Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ELDE_YETERLI_MIKTARDA_URUN_YOK", $"{Sabitler.Dil.Cevir("ELDEKI_URUN_SAYISI", True)} = {eldekiMiktar}", False, 2000, "", "", "")
                BarkodTemizle()
                Return True
            End If
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' The scanned text is treated as a file path; it counts as this scale type only when a file
    ''' exists there.
    ''' </summary>
    Private Function IsBizerba(barkod As String) As Boolean
        Return File.Exists(barkod)
    End Function

    ''' <summary>
    ''' Needs non-numeric text starting with RM60 and a configured Digi folder; IsDigiRm60 instead
    ''' requires the configured numeric prefix.
    ''' </summary>
    Private Function IsDigiBarkod(barkod As String) As Boolean
        Return Not IsNumeric(barkod) AndAlso barkod.StartsWith("RM60") AndAlso Not String.IsNullOrWhiteSpace(Sabitler.DigiDosyaYolu)
    End Function

    Private Function IsDigiRm60(barkod As String) As Boolean
        Return IsNumeric(Sabitler.DigiDosyaBaslangici) AndAlso barkod.StartsWith(Sabitler.DigiDosyaBaslangici) AndAlso Not String.IsNullOrWhiteSpace(Sabitler.DigiDosyaYolu)
    End Function

    ''' <summary>
    ''' The text counts only if it converts and exceeds the fixed threshold; for example,
    ''' 8000000000000000001 gives 1 and is accepted. A conversion error is swallowed and treated as
    ''' False.
    ''' </summary>
    Private Function IsPosGeciciId(value As String) As Boolean
        Try
            Return IsNumeric(value) AndAlso (Sabitler.Clng_(value) - 8000000000000000000) > 0
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' When the remaining total exceeds the customer's risk amount, the line just added is removed.
    ''' Totals are refreshed only if the deletion succeeded.
    ''' </summary>
    Private Sub OnOdemeliKartRiskAsimiVarmi(satir As Satir)
        If Toplamlar.Kalan > Carii.Risk Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & vbCrLf & Carii.Ad)

            If satir.Sil(New DeleteInfo("RiskAsimi", "OnOdemeliKartRiskAsimiVarmi")) Then
                UrunDispose(satir)
                Application.DoEvents()
                AltToplamAlGoster()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks the daily limit first; the monthly check runs only when the daily one did not trip.
    ''' An exceeding line is deleted and its cancel record is passed on, which may cancel the whole
    ''' receipt.
    ''' </summary>
    Private Sub LimitAsimKotrol(urun As Satir)

        Dim limitAsildi As Boolean = False

        If Carii.GunlukSatisLimitKontrollu AndAlso Not limitAsildi Then
            Dim gunlukKalanBakiye = Carii.KalanGunlukSatisBakiyesi(Id)
            If Toplamlar.GenelToplam > gunlukKalanBakiye Then

                limitAsildi = True

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(gunlukKalanBakiye) & "} " & vbCrLf & CariSecBtn.Text)

                If urun.Sil(New DeleteInfo("GunlukLimitAsimi", "LimitAsimKotrol")) Then
                    Dim kayitArr = New ArrayList From {urun.KayitSetiVerIptal()}
                    UrunDispose(urun)
                    LimitAsimKotrolFisIptal(kayitArr, "GunlukSatisLimitKontrollu")
                End If
            End If
        End If

        If Not limitAsildi AndAlso Carii.AylikSatisLimitKontrolu Then
            Dim aylikKalanBakiye = Carii.KalanAylikSatisBakiyesi(Id)

            If Toplamlar.GenelToplam > aylikKalanBakiye Then

                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(aylikKalanBakiye) & "} " & vbCrLf & CariSecBtn.Text)

                If urun.Sil(New DeleteInfo("AylikLimitAsimi", "LimitAsimKotrol")) Then
                    Dim kayitArr = New ArrayList From {urun.KayitSetiVerIptal()}
                    UrunDispose(urun)
                    LimitAsimKotrolFisIptal(kayitArr, "AylikSatisLimitKontrolu")
                End If
            End If
        End If

        If Not limitAsildi Then


            ' With risk behaviour 2, totals are recalculated before the credit-collection warning
            ' so the warning sees the current total.
            If Carii.RiskDavranisi = 2 Then
                AltToplamAlGoster(, , , False)
                VeresiyeTahsilatLimitiUyarisi()
            End If

        End If
        If limitAsildi Then
            AltToplamAlGoster()
        End If
    End Sub


    ''' <summary>
    ''' Builds markup text with size tags. Both remaining figures subtract the current receipt
    ''' total; for example, a balance of 500 and a total of 120 show 380.
    ''' </summary>
    Private Sub GunlukLimitleriGoster()
        If Not Carii.GunlukSatisLimitKontrollu Then Return
        Dim kalanGunlukBakiye = Carii.KalanGunlukSatisBakiyesi(Id)
        Dim bakiye As String = Sabitler.Yuvarla(Carii.Bakiye).ToString

        Dim kalan As String = ("<size=15>" & Sabitler.Yuvarla(Carii.Bakiye - Toplamlar.GenelToplam).ToString & "</size>")
        Dim gunlukKalan As String = ("<size=15>" & Sabitler.Yuvarla(kalanGunlukBakiye - Toplamlar.GenelToplam).ToString & "</size>")

        SON_SATIR.Text = "<size=10>" & Sabitler.Dil.Cevir("BAKIYE") & " : " & bakiye & " </size><br><size=12>" & Sabitler.Dil.Cevir("KALAN") & "</size> : " & kalan & "<size=12> " & Sabitler.Dil.Cevir("GUNLUK_KALAN") & "</size> : " & gunlukKalan

    End Sub

    ''' <summary>
    ''' Cancels the whole receipt only when no rows remain on screen and none are saved in the
    ''' detail table. The customer is captured before Kaydetiptal so the same customer can be
    ''' reselected afterwards.
    ''' </summary>
    Private Sub LimitAsimKotrolFisIptal(urunIptalValueArray As ArrayList, nerden As String)
        If urunlerPanel.Controls.Count = 0 AndAlso
            Not Sabitler.DblLocal.HasResult($"SELECT ID FROM POS_GECICI_DETAY WHERE POS_GECICI={Id}").Value Then

            Dim c = Carii
            Kaydetiptal(nerden, urunIptalValueArray)
            CariSecildi(c.Id, c.Kartno, c.CariAdresId)

        ElseIf urunlerPanel.Controls.Count = 1 Then

            If Not IsNothing(TryCast(urunlerPanel.Controls(0), Satir)) Then
                Dim urun = DirectCast(urunlerPanel.Controls(0), Satir)
                If ExGarsoniyeUrunuEski(urun.Barkod) Then
                    SilLimitAsimKotrolFisIptal(Sabitler.GarsoniyeBarkodu, urun, urunIptalValueArray, nerden)
                End If

                If ExGarsoniyeUrunuKisiSayisindan(urun.Barkod) Then
                    SilLimitAsimKotrolFisIptal(Sabitler.GarsoniyeKisiSayisiBarkodu, urun, urunIptalValueArray, nerden)
                End If
            End If

        End If
    End Sub

    Private Sub SilLimitAsimKotrolFisIptal(barkod As String, urun As Satir, urunIptalValueArray As ArrayList, nerden As String)
        ' Proceeds only when that barcode is saved exactly once for this receipt; its cancel
        ' record is appended to the others before the receipt is cancelled.
        If Sabitler.DblLocal.GetInt($"SELECT COUNT(ID) AS SAYI FROM POS_GECICI_DETAY WHERE BARKOD ='{SqlMetni(barkod)}' AND POS_GECICI={Id}") = 1 Then
            If urun.Sil(New DeleteInfo("AylikLimitAsimi", nerden)) Then
                urunIptalValueArray.Add(urun.KayitSetiVerIptal)
                Dim c = Carii
                Kaydetiptal(nerden, urunIptalValueArray)
                CariSecildi(c.Id, c.Kartno, c.CariAdresId)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Excluded barcodes never report notes. Stock notes, then group notes if set to open
    ''' automatically, then companion items decide True; the group set is checked with the stock id.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(urun As Satir) As Boolean

        If Sabitler.NotlarinGosterilmeyecegiBarkodlar.Contains(urun.Barkod) Then
            Return False
        End If
        If Sabitler.StokEkNotuVarmi Then
            If Sabitler.StokEkNotuOlanStoklar.Contains(urun.Stok) Then
                Return True
            End If

            If Sabitler.GrupNotlariOtomatikAcilir Then

                If Sabitler.StokEkNotuOlanGruplar.Contains(urun.Stok) Then
                    Return True
                End If
            End If
        End If

        If Sabitler.StokBirlikteSatilaniOlanStoklar.Contains(urun.Stok) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Button variant: any enabled note feature returns True whatever the stock; otherwise only the
    ''' companion set decides.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmiBtn(stok As Long) As Boolean
        If Sabitler.StokEkNotuVarmi Then
            Return True
        End If
        If Sabitler.StokBirlikteSatilaniOlanStoklar.Contains(stok) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same answer as the one-argument overload, mirrored into kontrol as 1 or 0 for callers that
    ''' keep an integer flag.
    ''' </summary>
    Private Function BirlikteSatilanlarVarmi(urun As Satir, ByRef kontrol As Integer) As Boolean
        Dim urunvar As Boolean = BirlikteSatilanlarVarmi(urun)
        If urunvar Then
            kontrol = 1
        Else
            kontrol = 0
        End If
        Return urunvar
    End Function

    Private Sub FiyatGor(barkod As String)
        ' The price lookup is logged as a permission action before anything else, even if no price
        ' is found.
        Sabitler.KaydetPosYetkiIslemleri(Id, _masa.GetId(), False, "", Sabitler.Kullanici, "Fiyat Gör", barkod)
        SesVerEnt.GetInstance.SesVerDing()

        Dim checksum As Boolean

        If barkod.Length = 13 Then
            checksum = Sabitler.BarkodChecksumEan13(barkod)
        End If

        Dim kontrol As String = Mid(barkod, 1, 2)

        ' A valid 13-digit scale label whose first two digits match a flag is cut to its first
        ' seven characters, so the price lookup uses the item prefix instead of the embedded
        ' weight or amount.
        If IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso Sabitler.TeraziTartimBayragi.Contains(kontrol) AndAlso checksum Then
            barkod = barkod.Substring(0, 7)
        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso kontrol = Sabitler.TeraziTutarBayragi AndAlso checksum Then
            barkod = barkod.Substring(0, 7)
        ElseIf IsNumeric(barkod) AndAlso barkod.Length = 13 AndAlso kontrol = Sabitler.TeraziAdetBayragi Then
            If checksum Then
                barkod = barkod.Substring(0, 7)
            End If
        End If

        Dim _fiyat As New FiyatGor

        ' Price lists are tried in order: the temporary list, then the user's list, then the
        ' default list if it differs. The first positive price wins.
        If GeciciFiyatId > 0 Then
            _fiyat = DataDapper.GetValue(Of FiyatGor)($"EXEC POS_STOK_FIYAT_GOR @FIYAT_AD={GeciciFiyatId},@BARKOD='{SqlMetni(barkod)}'",, 120)
        End If

        If IsNothing(_fiyat) OrElse _fiyat.Fiyat <= 0 Then
            _fiyat = DataDapper.GetValue(Of FiyatGor)($"EXEC POS_STOK_FIYAT_GOR @FIYAT_AD={Sabitler.KullaniciFiyatId},@BARKOD='{SqlMetni(barkod)}'",, 120)
        End If

        If IsNothing(_fiyat) OrElse _fiyat.Fiyat <= 0 Then
            If Sabitler.KullaniciFiyatId <> Sabitler.VarsayilanFiyatId Then
                _fiyat = DataDapper.GetValue(Of FiyatGor)($"EXEC POS_STOK_FIYAT_GOR @FIYAT_AD={Sabitler.VarsayilanFiyatId},@BARKOD='{SqlMetni(barkod)}'",, 120)
            End If
        End If

        If Not IsNothing(_fiyat) AndAlso _fiyat.Fiyat > 0D Then
            Dim fiyat As Decimal

            ' Net prices get retail VAT added; for example, 100 with 18 gives 118. Other
            ' currencies are then converted with the stored rate.
            If Not _fiyat.KdvDahilmi Then
                fiyat = _fiyat.Fiyat / 100 * (100 + _fiyat.KdvParekende)
            Else
                fiyat = _fiyat.Fiyat
            End If

            Dim toplam As Decimal
            Dim iskontoluTutar As Decimal


            Dim dovizId = _fiyat.DovizId


            If dovizId <> 1 Then
                fiyat = Sabitler.YuvarlaSatir(Sabitler.DblLocal.GetKur(dovizId) * fiyat)
            End If

            ' The discount adds a percentage part and a fixed amount. For example, if 118 has a
            ' percentage of 10 and no fixed amount, the total is 106.2 after rounding.
            iskontoluTutar = Sabitler.YuvarlaSatir((fiyat * 1 / 100) * Util.IndirimYuzdesi(_fiyat.Iskonto))
            iskontoluTutar += _fiyat.IskontoTutar
            toplam = Sabitler.YuvarlaSatir(fiyat - iskontoluTutar)


            If _fiyat.Fiyat > 0 Then
                If fiyat = toplam Then
                    SON_SATIR.Text = SonsatirBilgiKisalt(_fiyat.Ad) & vbCrLf & Sabitler.SabitText.Fiyat & " : " & Sabitler.YuvarlaSatir(fiyat) & " " & Sabitler.SabitText.Ytl
                Else
                    SON_SATIR.Text = SonsatirBilgiKisalt(_fiyat.Ad) & vbCrLf & Sabitler.SabitText.Fiyat & " : " & Sabitler.YuvarlaSatir(fiyat) & " " & Sabitler.SabitText.IskontoluFiyat & " : " & toplam & " " & Sabitler.SabitText.Ytl
                End If

                Dim carpan = ADET.NumericValue

                ' When the quantity box holds one or less, the number typed in the entry box is
                ' used instead. Above one, a line total is appended, such as 3 × 106.2 = 318.6.
                If carpan <= 1 Then carpan = Sabitler.Conv.CDec_(Aranan.Text)
                If carpan > 1 Then
                    Dim g = (carpan * (If(toplam > 0, toplam, fiyat)))
                    SON_SATIR.Text += " " & Sabitler.Dil.Cevir("MIKTAR") & " : " & carpan & " " + " " + Sabitler.SabitText.Tutar & " : " & Sabitler.YuvarlaSatir(g) & " " & Sabitler.SabitText.Ytl
                End If
            End If
        Else
            SesVerEnt.GetInstance.SesVer()
        End If
        ' Price-check mode ends after every lookup, found or not, and the last-line colour is
        ' restored.
        _fiyatGor = False
        SON_SATIR.BackColor = Color.Black
    End Sub

    ''' <summary>
    ''' Needs the server connection. It returns True whenever the server returns data for the
    ''' receipt, even if the dialog is cancelled, and False without a connection or data, with no
    ''' not-found message.
    ''' </summary>
    Private Function IadeIcinEskiFisiBul(eskiFisId As Long) As Boolean

        If Sabitler.DblServer.HasConnectDatabase Then
            Using dt = Sabitler.DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI_FIS_NO", New Hashtable From {{"FISNO", eskiFisId.ToString}})
                If dt.NotNothing Then

                    Using frm = New IadeSecimiFrm
                        frm.Dt = dt.Value
                        frm.BelgeNo = eskiFisId.ToString
                        frm.ShowDialog()
                        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                            ' Marks the receipt as an expense document before lines are added; the
                            ' flag is cleared again if nothing ended up on the panel.
                            _geciciBelgeTipiGiderPusulasimi = True
                            For Each o As IadeSecim In frm.Arr
                                ADET.SetText = o.Miktar.ToString
                                Dim oldMiktar As Decimal = 0
                                ' Scale items are added with quantity 1 and the returned weight
                                ' passed separately as oldMiktar.
                                If TeraziUrunumu(o.Barkod) Then
                                    ADET.SetText = "1"
                                    oldMiktar = o.Miktar
                                End If

                                BarkoddanAra(o.Barkod.Trim, False, o.Fiyat, oldMiktar, True)
                                Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, eskiFisId.ToString)
                                BelgeNotuGuncelle()
                            Next
                            If urunlerPanel.Controls.Count > 0 Then
                                TahsilatMenuDegis()
                            Else
                                _geciciBelgeTipiGiderPusulasimi = False
                            End If
                            UrunlerPanelZeminRengi()
                            Application.DoEvents()

                        End If
                    End Using
                    Return True
                End If
            End Using
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000)
        End If

        Return False
    End Function


    ''' <summary>
    ''' Anything shorter than seven characters is never a scale barcode; otherwise the first two
    ''' characters are matched against the weight, amount and quantity flags.
    ''' </summary>
    Private Function TeraziUrunumu(barkod As String) As Boolean
        If barkod.Length >= 7 Then

            Dim kontrol As String = Mid(barkod, 1, 2)

            If Sabitler.TeraziTartimBayragi.Contains(kontrol) Then
                Return True
            End If

            If kontrol.In(Sabitler.TeraziTutarBayragi, Sabitler.TeraziAdetBayragi) Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub PersonelBulKartNodan(kartNo As String)
        ' With staff type 6, the logged-in user becomes the salesperson without the
        ' closed-document and permission checks.
        If Sabitler.PersonelTur = 6 Then
            PERSONEL.Text = Sabitler.KullaniciAd
            PERSONEL.Tag = Sabitler.Kullanici
            Exit Sub
        End If

        If KontrolBelgeIslemeKapadi() Then Exit Sub
        If Not KontrolEkSifreIleYetkisiVarmi("SATICI_SEC", False, Sabitler.Yetki.SaticiSec) Then Exit Sub

        ' Only the first returned row is used if the card number matches several staff.
        Using dt = Sabitler.DblLocal.GetDataTable($"EXEC POS_KARTNODAN_PERSONEL_BUL @LOKASYON={Sabitler.Lokasyon},@KARTNO ='{SqlMetni(kartNo.Trim)}'")
            If dt.NotNothing Then
                PERSONEL.Text = dt.Value.Rows(0).Item("AD").ToString
                PERSONEL.Tag = dt.Value.Rows(0).Item("ID")
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATICITANIMIYOK", "", False, 2000)

            End If
        End Using
    End Sub

#End Region

#Region "----> Events <---- "

    ''' <summary>
    ''' Non-numeric button text is ignored; focus returns to the entry box either way so scanning
    ''' can continue.
    ''' </summary>
    Private Sub FiyatCarpani_Click(sender As Object, e As EventArgs) Handles FiyatCarpani05.Click, FiyatCarpani1.Click, FiyatCarpani15.Click, FiyatCarpani2.Click, FiyatCarpani0200.Click, FiyatCarpani0350.Click, FiyatCarpani0750.Click
        Dim btn = TryCast(sender, Button)
        If IsNumeric(btn.Text) Then
            FiyatCarpaniText(btn.Text)
        End If
        Aranan.Focus()
    End Sub

    ''' <summary>
    ''' Appends the pressed key's text and moves the caret to the end so further typing appends.
    ''' </summary>
    Private Sub Rakam_Click(sender As Object, e As EventArgs) Handles r7.Click, r0.Click, r9.Click, r8.Click, rN.Click, r1.Click, r2.Click, r3.Click, r4.Click, r5.Click, r6.Click
        Aranan.Text += (TryCast(sender, Button).Text)
        Aranan.Focus()
        Aranan.SelectionStart = Aranan.Text.Length
    End Sub
    ''' <summary>
    ''' A numeric entry sets the quantity for the next scan; other text opens stock search if
    ''' permitted. The entry box is cleared in every case.
    ''' </summary>
    Private Sub Yildiz_Click(sender As Object, e As EventArgs) Handles Yildiz.Click
        If IsNumeric(Aranan.Text.Trim) Then
            ADET.SetText = Aranan.Text
        ElseIf Sabitler.Yetki.UrunArama Then
            Using frm = New StokAramafrm
                frm.Aranan = Aranan.Text.Trim
                frm.ShowDialog()
                If frm.Barkod.Count > 0 Then
                    For Each Barkod As String In frm.Barkod
                        BarkoddanAra(Barkod.Trim, False)
                    Next

                End If

            End Using

        End If

        Aranan.Text = String.Empty

    End Sub


    ''' <summary>
    ''' Resets quantity and multiplier to one and removes the last typed character, if any.
    ''' </summary>
    Private Sub RClear_Click(sender As Object, e As EventArgs) Handles RClear.Click
        ADET.SetOne()
        FiyatCarpaniText("1")
        If Aranan.Text.Trim.Length > 0 Then
            Aranan.Text = Mid(Aranan.Text, 1, Aranan.Text.Length - 1)
        End If

    End Sub

    Private Sub REnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles REnter.Click
        If Not Aranan.Text.ExNotEmpty() Then Return

        ' Numbers below the threshold are barcodes, and those above it are old receipt ids for
        ' returns. A value exactly equal to the threshold matches neither branch and is searched
        ' as a barcode.
        If IsNumeric(Aranan.Text.Trim) AndAlso Sabitler.Clng_(Aranan.Text.Trim) - 8000000000000000000 < 0 Then

            ' This fixed entry runs WbKontrol and closes the form instead of searching.
            If Aranan.Text = "880203033" Then
                WbKontrol()
                Me.Close()

                Exit Sub

            Else

                BarkoddanAra(Aranan.Text.Trim, False)

            End If

        ElseIf IsNumeric(Aranan.Text.Trim) AndAlso Sabitler.Clng_(Aranan.Text.Trim) - 8000000000000000000 > 0 Then
            Dim eskiFisId = Sabitler.Clng_(Aranan.Text)
            Aranan.Text = String.Empty
            IadeIcinEskiFisiBul(eskiFisId)

        ElseIf Mid(Aranan.Text.Trim, 1, 4) = "PRI:" Or Mid(Aranan.Text.Trim, 1, 4) = ",,,," Or Mid(Aranan.Text.Trim, 1, 4) = "...." Then
            ' Both punctuation prefixes become PRI: and the remaining commas or periods become
            ' hyphens. For example, ",,,,12,34" becomes "PRI:12-34".
            Dim belgeNo As String = Aranan.Text.Replace(",,,,", "PRI:").Replace("....", "PRI:").Replace(",", "-").Replace(".", "-")

            Aranan.Text = String.Empty


            If Sabitler.DblServer.HasConnectDatabase Then
                Using dt = Sabitler.DblServer.GetDataTableServer("POS_IADE_FIS_SECIMI", New Hashtable From {{"BELGE_NO", belgeNo}})
                    If dt.NotNothing Then
                        Using frm = New IadeSecimiFrm
                            frm.Dt = dt.Value
                            frm.BelgeNo = belgeNo
                            frm.ShowDialog()
                            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                                For Each o As IadeSecim In frm.Arr
                                    ' Each line is added with its own returned quantity, as in IadeIcinEskiFisiBul.
                                    ADET.SetText = o.Miktar.ToString
                                    Dim oldMiktar As Decimal = 0
                                    If TeraziUrunumu(o.Barkod) Then
                                        ADET.SetText = "1"
                                        oldMiktar = o.Miktar
                                    End If
                                    ' Unlike the receipt-id path, the fifth argument is left out,
                                    ' and the expense-document flag is not set here.
                                    BarkoddanAra(o.Barkod.Trim, False, o.Fiyat, oldMiktar)
                                    Notlar.NotuGuncelle(Id, Notlar.Tip.BELGE_NOTU, belgeNo)
                                    BelgeNotuGuncelle()

                                Next
                            End If
                        End Using
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_BULUNAMADI", "", False, 2000)
                    End If
                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000)

                Return
            End If
        Else
            BarkoddanAra(Aranan.Text.Trim, False)

        End If
    End Sub

#End Region
End Class
