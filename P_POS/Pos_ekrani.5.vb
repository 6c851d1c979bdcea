Imports Devexpress.Inpos.ExtentionTypes
Imports Extensions
Imports Utility

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Değişkenler"
#End Region

    ''' <summary>
    ''' Adds the typed quantity to each selected line, or 1 when the box is empty or zero. Each line
    ''' goes through the checks in a fixed order: tracked-product sale, whole-unit rule, customer
    ''' credit, daily and monthly limits, maximum sale count, stock level and fiscal receipt limit.
    ''' Most failures deselect the line and move on to the next one. The totals are refreshed once,
    ''' after all lines.
    ''' </summary>
    Private Sub Miktar_Arttir()

        If KontrolBelgeIslemeKapadi(True) Then
            Exit Sub
        End If

        ' A text that fails to parse, or a negative one, yields 0, which the checks below and the
        ' reassignment further down treat as a quantity of 1.
        Dim miktar As Decimal = Sabitler.CDec_(Aranan.Text.Replace("+", ""), 0)
        If miktar < 0 Then miktar = 0
        For Each urun As Satir In urunlerPanel.Controls
            If Not urun.PostaTutarSuredenHesaplanir AndAlso urun.Secilimi Then
                ' In restaurant mode, a line already written to the kitchen cannot be increased
                ' here. MiktariDuzelt allows this with an extra permission.
                If IsRestorant AndAlso urun.Yazildi Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUTFAK_MIKTAR_DEGISMEZ", "", True)
                Else
                    If PosTakipliUrunSatilamaz(If(miktar = 0, 1, miktar), urun.FiyatCarpani, urun.Barkod) Then
                        urun.Secilimi = False
                        Continue For
                    End If

                    ' A fractional quantity on a unit that IsContinue rejects ends the whole
                    ' method. Earlier lines keep their increase, but the totals refresh and
                    ' BarkodTemizle at the end are not reached.
                    If Not NoktasizBirim.GetInstance().IsContinue(urun) AndAlso miktar <> Sabitler.CInt_(miktar, 0) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM")
                        Exit Sub
                    End If

#Region "Kredi Limiti Kontrolü"
                    If Carii.Id <> VarsayilanCari Then

                        ' The added amount is the quantity times the line's unit price, Tutar /
                        ' Miktar. Example: Tutar 30 for Miktar 2 gives 15 each, so adding 3 adds
                        ' 45. With Kalan 100 and Risk 120, the projected 145 is over the limit and
                        ' the line is deselected.
                        If Carii.OnOdemeliKart Then
                            If Toplamlar.Kalan + ((If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar))) > Carii.Risk Then
                                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
                                urun.Secilimi = False
                                Continue For
                            End If
                        Else

                            ' The daily and monthly limits compare the receipt total, less the
                            ' customer discount, plus the same added amount, with the balance left
                            ' for that period.
                            If Carii.GunlukSatisLimitKontrollu Then
                                If Toplamlar.Tutar - Toplamlar.CariIndirimTutari + ((If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar))) > Carii.KalanGunlukSatisBakiyesi(Id) Then
                                    Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
                                    urun.Secilimi = False
                                    Continue For
                                End If
                            End If

                            If Carii.AylikSatisLimitKontrolu Then
                                If Toplamlar.Tutar - Toplamlar.CariIndirimTutari + ((If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar))) > Carii.KalanAylikSatisBakiyesi(Id) Then
                                    Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
                                    urun.Secilimi = False
                                    Continue For
                                End If

                            End If
                        End If

                    End If
#End Region

                    ' From here on the quantity is at least 1. The reassignment also carries over
                    ' to the remaining lines of the loop.
                    miktar = If(miktar = 0, 1, miktar)

                    'Satır Miktar Bitti
                    Dim maksimumSatis As ResultMS = MaximumSatisAdetKotrolu.Max(urun.Barkod, Carii.Id, Me.UniqId)
                    ' The count already on the receipt for this barcode plus the added quantity
                    ' may not exceed the maximum. Example: 4 on the receipt, adding 2, with a
                    ' maximum of 5 gives 6, so the line is rejected.
                    If maksimumSatis.Has Then
                        If urunlerPanel.FistekiKacAdetVar(urun.Barkod) + miktar > maksimumSatis.Miktar Then
                            FistekiMaximumSatisAdetiniAstiMsg(urun.Ad, maksimumSatis.Miktar)
                            urun.Secilimi = False
                            Continue For
                        End If
                    End If

                    ' A line that fails the stock check is left unchanged and still selected, with
                    ' no further step.
                    If KontrolStokSeviyeAsilmiyor(urun.Barkod, miktar, urun.Stok) Then
                        If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                            ' This uses the list price, not the unit price taken from Tutar.
                            ' Example: GenelToplam 9,950 plus 2 × 40 is 10,030, which is over a
                            ' limit of 10,000, so the cashier is asked.
                            Dim kasaLimitiAsildi = Toplamlar.GenelToplam + (miktar * urun.Fiyat) > YazarKasaUtil.FisLimiti

                            If FisLimitiAsmaOnayi = False AndAlso kasaLimitiAsildi Then
                                ' On refusal the line keeps its old quantity and stays selected.
                                If Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "DIKKAT") = False Then
                                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True)
                                Else
                                    FisLimitiAsmaOnayi = True
                                    ' The quantity is taken before Artir, so BirlikteSatilanlariAc
                                    ' receives the old value for the line's add-ons and items sold
                                    ' together.
                                    Dim oncekiMiktar = urun.MiktarInt
                                    urun.Artir(miktar)
                                    urun.Degisti()
                                    If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                        BirlikteSatilanlariAc(urun, oncekiMiktar)
                                    End If
                                End If
                            Else
                                Dim oncekiMiktar = urun.MiktarInt
                                urun.Artir(miktar)
                                urun.Degisti()
                                If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                    BirlikteSatilanlariAc(urun, oncekiMiktar)
                                End If
                            End If
                        Else
                            Dim oncekiMiktar = urun.MiktarInt
                            urun.Artir(miktar)
                            urun.Degisti()
                            If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                BirlikteSatilanlariAc(urun, oncekiMiktar)
                            End If
                        End If
                    End If
                End If

            End If
        Next
        AltToplamAlGoster(True, True)
        BarkodTemizle()
    End Sub


    Private Sub MiktarDuzelt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIKTAR_DUZELT.Click
        MiktariDuzelt()
    End Sub

    ''' <summary>
    ''' Sets each selected line to an absolute quantity. The typed text wins over the optional
    ''' argument, which is used only when the box is empty. A parsed value of zero or less does
    ''' nothing, not even clearing the box. Increases go through the same sale and credit checks as
    ''' Miktar_Arttir, and decreases need the DUZELT right.
    ''' </summary>
    Private Sub MiktariDuzelt(Optional miktar As String = "")
        Dim tempMiktar = If(Aranan.Text.ExNotEmpty(), Aranan.Text, miktar)
        Dim miktarc As Decimal = Sabitler.CDec_(tempMiktar.Replace("+", ""), 0)
        If miktarc > 0 Then

            If KontrolBelgeIslemeKapadi(True) Then
                Exit Sub
            End If

            If KontrolMiktarAzaltilabilir(True) Then
                Exit Sub
            End If

            ' Without the kitchen-edit right, one extra password prompt covers all selected
            ' kitchen-printed lines. Refusing it aborts the whole edit before any line changes.
            Dim mutfagaYazilmisUrunleriDuzeltmeYetkisi = Yetki.MutfagaYazilmisMiktariDuzeltme

            If Not mutfagaYazilmisUrunleriDuzeltmeYetkisi Then
                If urunlerPanel.MutfagaYazdirilmisUrunVarmiSecililerden Then
                    If KontrolEkSifreIleYetkisiVarmi("MUTFAGA_YAZILMIS_MIKTARI_DUZELTME", True, Sabitler.Yetki.MutfagaYazilmisMiktariDuzeltme, "") Then
                        mutfagaYazilmisUrunleriDuzeltmeYetkisi = True
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUTFAGA_YAZILMIS_MIKTARI_DUZELTME_YETKINIZ_YOK")
                        BarkodTemizle()
                        Exit Sub
                    End If
                End If
            End If

            Dim miktarKontrolluMu As Ortak.Enums.EBoolean
            For Each urun As Satir In urunlerPanel.Controls
                ' This check and the zero-total check below run before the selection test, so any
                ' selected line can stop the edit. Their Exit Sub also skips the final clear
                ' and totals refresh.
                If urun.Secilimi AndAlso Not NoktasizBirim.GetInstance().IsContinue(urun) AndAlso Sabitler.CInt_(miktarc, 0) <> miktarc Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM")
                    Exit Sub
                End If

                ' Example: a price of 0 gives a line total of 0, and the edit stops for every
                ' line.
                Dim satirtoplam = Sabitler.YuvarlaSatir(urun.Fiyat * miktarc)
                If urun.Secilimi AndAlso satirtoplam <= 0 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TUTAR_SIFIR_OLAMAZ")
                    Exit Sub
                End If

                If Not urun.PostaTutarSuredenHesaplanir AndAlso urun.Secilimi Then
                    ' mutfagaYazilmisUrunleriDuzeltmeYetkisi is true here if either the role or
                    ' the extra password granted it. Kitchen-printed lines are deselected only
                    ' when it is false.
                    If IsRestorant AndAlso urun.Yazildi AndAlso Not mutfagaYazilmisUrunleriDuzeltmeYetkisi Then
                        urun.Secilimi = False
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUTFAK_MIKTAR_DEGISMEZ", "", True)
                    Else

                        ' Only the difference from the current quantity is sold and checked.
                        ' Example: Miktar 2 set to 5 gives miktarf 3, while set to 1 gives −1 and
                        ' goes to the permission branch below.
                        Dim miktarf = miktarc - urun.Miktar
                        If miktarf > 0 Then
                            If PosTakipliUrunSatilamaz(miktarf, urun.FiyatCarpani, urun.Barkod) Then
                                urun.Secilimi = False
                                Continue For
                            End If

#Region "Kredi Limiti Kontrolü"
                            If Carii.Id <> VarsayilanCari Then
                                If Carii.OnOdemeliKart Then
                                    ' The new amount is the target quantity times the unit price,
                                    ' minus the current Tutar. Example: Tutar 40 for 2, set to 5,
                                    ' gives 5 × 20 − 40, which adds 60 to Kalan before it is
                                    ' compared with Risk.
                                    If Toplamlar.Kalan + (If(miktarc = 0, 1, miktarc) * (urun.Tutar / urun.Miktar) - urun.Tutar) > Carii.Risk Then
                                        Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
                                        urun.Secilimi = False
                                        Continue For
                                    End If
                                Else
                                    If Carii.GunlukSatisLimitKontrollu Then
                                        If Toplamlar.Tutar - Toplamlar.CariIndirimTutari + (If(miktarc = 0, 1, miktarc) * (urun.Tutar / urun.Miktar)) - urun.Tutar > Carii.KalanGunlukSatisBakiyesi(Id) Then
                                            Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
                                            urun.Secilimi = False
                                            Continue For
                                        End If
                                    End If

                                    If Carii.AylikSatisLimitKontrolu Then
                                        If Toplamlar.Tutar - Toplamlar.CariIndirimTutari + (If(miktarc = 0, 1, miktarc) * (urun.Tutar / urun.Miktar)) - urun.Tutar > Carii.KalanAylikSatisBakiyesi(Id) Then
                                            Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text)
                                            urun.Secilimi = False
                                            Continue For
                                        End If
                                    End If
                                End If
                            End If
#End Region
                        Else
                            ' The DUZELT answer is kept in miktarKontrolluMu. Once it holds Has or
                            ' Not_Has, later lowered lines reuse it instead of prompting again.
                            If miktarKontrolluMu = Ortak.Enums.EBoolean.Not_Set Then
                                If DuzeletmeYetkisiVar() Then
                                    miktarKontrolluMu = Ortak.Enums.EBoolean.Has
                                Else
                                    miktarKontrolluMu = Ortak.Enums.EBoolean.Not_Has
                                End If
                            End If

                            ' A refusal ends the whole method, and lines already changed keep
                            ' their new quantities.
                            If miktarKontrolluMu = Ortak.Enums.EBoolean.Not_Has Then
                                Exit Sub
                            End If
                        End If

                        'Satır Miktar Bitti
                        Dim maksimumSatis As ResultMS = MaximumSatisAdetKotrolu.Max(urun.Barkod, Carii.Id, Me.UniqId)
                        If maksimumSatis.Has Then
                            ' This line's own quantity is removed first, because the target
                            ' replaces it. Example: 4 on the receipt with 2 on this line leaves 2,
                            ' and a target of 5 makes 7 against the maximum.
                            Dim fiziki = urunlerPanel.FistekiKacAdetVar(urun.Barkod) - urun.Miktar
                            If fiziki + miktarc > maksimumSatis.Miktar Then
                                FistekiMaximumSatisAdetiniAstiMsg(urun.Ad, maksimumSatis.Miktar)
                                urun.Secilimi = False
                                Continue For
                            End If
                        End If

                        ' The difference is passed, and it is negative when lowering.
                        If KontrolStokSeviyeAsilmiyor(urun.Barkod, miktarc - urun.Miktar, urun.Stok) Then

                            If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                                ' In the projected grand total, the target quantity times the list
                                ' price replaces the line's current Tutar.
                                Dim kasaLimitiAsildi = Toplamlar.GenelToplam + (miktarc * urun.Fiyat) - urun.Tutar > YazarKasaUtil.FisLimiti

                                If FisLimitiAsmaOnayi = False AndAlso kasaLimitiAsildi Then
                                    If Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "DIKKAT") = False Then
                                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True)
                                    Else
                                        FisLimitiAsmaOnayi = True
                                        ' Taken before Duzelt, so the add-on handling sees the
                                        ' quantity the line had.
                                        Dim oncekiMiktar = urun.MiktarInt
                                        urun.Duzelt(miktarc)
                                        urun.Degisti()
                                        If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                            BirlikteSatilanlariAc(urun, oncekiMiktar)
                                        End If
                                    End If
                                Else
                                    Dim oncekiMiktar = urun.MiktarInt
                                    urun.Duzelt(miktarc)
                                    urun.Degisti()
                                    If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                        BirlikteSatilanlariAc(urun, oncekiMiktar)
                                    End If
                                End If
                            Else
                                Dim oncekiMiktar = urun.MiktarInt
                                urun.Duzelt(miktarc)
                                urun.Degisti()
                                If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                    BirlikteSatilanlariAc(urun, oncekiMiktar)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            BarkodTemizle()
            AltToplamAlGoster(True, True)
        End If
    End Sub

    Private Sub Azalt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AZALT.Click
        Miktar_Azalt()
    End Sub

    ''' <summary>
    ''' Asks for the DUZELT right through KontrolEkSifreIleYetkisiVarmi and shows the restricted
    ''' message on refusal. Callers stop on False.
    ''' </summary>
    Private Function DuzeletmeYetkisiVar() As Boolean
        Dim duzeltme = KontrolEkSifreIleYetkisiVarmi("DUZELT", False, Sabitler.Yetki.Duzelt, "")
        If Not duzeltme Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "DUZELTME_YETKINIZ_YOK")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lowers every selected line by one, after the document check, the decrease check and the
    ''' DUZELT right. In restaurant mode, a line not yet written to the kitchen is lowered freely;
    ''' otherwise KotrolAzaltaBilir is asked for each line. Every decrease is recorded through
    ''' AzaltIptal with a quantity of 1. Totals are refreshed only if some line was lowered.
    ''' </summary>
    Private Sub Miktar_Azalt()
        If KontrolBelgeIslemeKapadi(True) Then
            Exit Sub
        End If

        If KontrolMiktarAzaltilabilir(False) Then
            Exit Sub
        End If
        If Not DuzeletmeYetkisiVar() Then Exit Sub

        Dim azaltilabilir As Boolean
        For Each urun As Satir In urunlerPanel.Controls
            If Not urun.PostaTutarSuredenHesaplanir AndAlso urun.Secilimi Then

                ' Taken before Azalt, so BirlikteSatilanlariAc compares against the old quantity.
                Dim oncekiMiktar = urun.MiktarInt
                ' Declared inside the loop for each line, so Degisti and the add-on handling run
                ' only for lines actually lowered.
                Dim sepettekMiktarAzaltildi As Boolean = False

                If IsRestorant Then
                    If Not urun.Yazildi Then
                        urun.Azalt()
                        AzaltIptal("Azalt butonuna basılarak", 1, urun)
                        sepettekMiktarAzaltildi = True
                        azaltilabilir = True
                    Else
                        If KotrolAzaltaBilir() Then
                            AzaltIptal("Azalt butonuna basılarak", 1, urun)
                            urun.Azalt()
                            sepettekMiktarAzaltildi = True
                            azaltilabilir = True
                        End If
                    End If
                Else
                    If KotrolAzaltaBilir() Then
                        AzaltIptal("Azalt butonuna basılarak", 1, urun)
                        urun.Azalt()
                        sepettekMiktarAzaltildi = True
                        azaltilabilir = True
                    End If
                End If

                If sepettekMiktarAzaltildi Then
                    urun.Degisti()
                    If urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0 Then
                        BirlikteSatilanlariAc(urun, oncekiMiktar)
                    End If
                End If

            End If
        Next

        If azaltilabilir Then
            AltToplamAlGoster(True, True)
        End If

        BarkodTemizle()
    End Sub

    ''' <summary>
    ''' Runs only while the button is visible and enabled; reaching this handler in any other state
    ''' does nothing.
    ''' </summary>
    Private Sub Ikram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IKRAM.Click
        If IKRAM.Visible AndAlso IKRAM.Enabled Then
            SatiriIkramEt()
            BarkodTemizle()
        End If
    End Sub

    ''' <summary>
    ''' Marks selected lines as complimentary, after the document check, the split and whole-receipt
    ''' check, and the IKRAM permission. A selected line is rejected and deselected if its status is
    ''' 2, it is on the not-complimentary list, it costs more than the remaining amount, or it has a
    ''' promotion. A reason is asked for at most once per call and saved as an IKRAM note before the
    ''' line is changed. The receipt note is updated at the end.
    ''' </summary>
    Private Sub SatiriIkramEt()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        Const tumUrunleriIkramEtmekIcinFisIkraminiKullanin = "TUM_URUNLERI_IKRAM_ETMEK_ICIN_FIS_IKRAMIN_KULLANIN"
        Dim promosyonDahilBolunmusMu = False

        If KontrolIptalIkramBol(tumUrunleriIkramEtmekIcinFisIkraminiKullanin, promosyonDahilBolunmusMu, False) Then Exit Sub
        Dim ikram As Boolean = KontrolEkSifreIleYetkisiVarmi("IKRAM", True, Sabitler.Yetki.Ikram, "")

        If Not ikram Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_YETKINIZ_YOK")
        Else
            Dim nedenIkranEdildi As String = String.Empty
            Dim ikramSebebiBakildiMi, ikramSebebiOnaylanmisMi As Boolean

            For Each urun As Satir In urunlerPanel.Controls
                If Not urun.Secilimi Then
                    urun.Secilimi = False
                    Continue For
                End If

                If urun.IslemDurumu = 2 Then
                    urun.Secilimi = False
                    Continue For
                End If

                If Sabitler.IkramEdilemezUrunler.Contains(urun.Stok) Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "IKRAM_EDILEMEZ", "", False, 2000, urun.Ad)
                    Continue For
                End If

                ' Return leaves the whole method, so the following lines stay untouched and
                ' BelgeNotuGuncelle is not called.
                If LabelKalan.NumericValue < urun.Tutar Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_TOPLAMINDAN_FAZLA_IKRAM")
                    Return
                End If

                If urun.Promasyon > 0 Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "PROMASYONU_URUN_IKRAM_EDILEMEZ")

                    Continue For
                End If

                If urun.IslemDurumu <> 7 Then

                    ' A reason is asked for only when IkramOncesiFiyat is 0. Otherwise
                    ' Notlar.DeleteIkram is called for the line, and a new note is saved with
                    ' whatever reason is currently held.
                    If urun.IkramOncesiFiyat = 0 Then
                        If nedenIkranEdildi.ExEmpty() Then
                            ' ikramSebebiBakildiMi makes the reason dialog appear at most once per
                            ' call. Example: if the plain confirmation path returns True with no
                            ' reason text, nedenIkranEdildi stays empty, and later lines reuse the
                            ' stored answer instead of asking again.
                            If ikramSebebiBakildiMi = False Then
                                ikramSebebiOnaylanmisMi = IkramSebebiOnaylandiSatir(nedenIkranEdildi)
                                ikramSebebiBakildiMi = True
                            End If

                            If Not ikramSebebiOnaylanmisMi Then
                                urun.Secilimi = False
                            End If
                        End If
                    Else
                        Notlar.DeleteIkram(urun.Id)
                    End If

                    ' A line deselected by a refused reason gets no note and is not changed.
                    If urun.Secilimi Then
                        Dim yeniNot = New Notlar()
                        yeniNot.NewSave(Id, urun.Id, nedenIkranEdildi, urun.Ad, Notlar.Tip.IKRAM)
                        urun.Ikram()
                        urun.Degisti()
                    End If

                    ' Totals are refreshed after every line that reaches this point, not once
                    ' after the loop.
                    AltToplamAlGoster(True, True)
                Else
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ZAYI_URUN_IKRAM_EDILEMEZ")
                End If
            Next

            BelgeNotuGuncelle()
        End If
    End Sub

    ''' <summary>
    ''' Satır için ikram sebebi seçtirir
    ''' </summary>
    ''' <param name="nedenIkranEdildi">Seçilen nedeni döner</param>
    ''' <returns>True ise ikram onaylandı</returns>
    Private Function IkramSebebiOnaylandiSatir(ByRef nedenIkranEdildi As String) As Boolean
        ' The reason list is read with caching on both read and write, so repeated prompts reuse
        ' the same table.
        Dim res = Sabitler.DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "SELECT ID, AD FROM POS_IKRAM_SEBEBI", .GetCache = True, .SetCache = True})

        If res.NotNothing() Then
            Using frm As New IkramSebebiFrm()
                frm.Dt = res.Value
                frm.ShowDialog()

                If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                    ' A space is appended to the chosen text, so a confirmed reason is never empty
                    ' and the function returns True.
                    nedenIkranEdildi = frm.nottext.Text & " "
                End If

                ' Closing the dialog without OK leaves the reason as it was; an empty reason
                ' returns False.
                If nedenIkranEdildi.ExEmpty() Then
                    Return False
                Else
                    Return True
                End If
            End Using
        Else
            ' When no reason table is returned, a confirmation is shown instead and the reason is
            ' left unchanged.
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"

                If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                    Return True
                End If

                Return False
            End Using
        End If
    End Function

    ''' <summary>
    ''' Detaches the form's mouse-capture and double-click handlers and calls
    ''' XIkinciEkranUrunDispose before disposing the line.
    ''' </summary>
    Private Sub UrunDispose(ByVal urun As Satir)
        RemoveHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
        RemoveHandler urun.DoubleClickEvent, AddressOf SatirDoubleClickEvent

        XIkinciEkranUrunDispose(urun)

        urun.Dispose()
    End Sub


    Private Sub SatirlariTemizle()
        ' The lines are copied to a list first, because Controls.Clear empties the collection that
        ' the loop then walks.
        Dim urunler = urunlerPanel.Controls.OfType(Of Satir)().ToList()
        urunlerPanel.Controls.Clear()

        For Each urun As Satir In urunler
            RemoveHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
            RemoveHandler urun.DoubleClickEvent, AddressOf SatirDoubleClickEvent
            ' Unlike UrunDispose, this also detaches TextChangedEvent but does not call
            ' XIkinciEkranUrunDispose.
            RemoveHandler urun.TextChangedEvent, AddressOf SatirTextChangedEvent
            urun.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Checks a price change against the customer's risk limit; the projection replaces the line's
    ''' Tutar with the new price times Miktar. Example: Kalan 500 and a line of 2 × 50 = 100 with a
    ''' new price of 80 gives 500 + 160 − 100 = 560, over a Risk of 550. Any overrun deselects the
    ''' line.
    ''' </summary>
    Private Function FiyatDegisikligiRiskLimitiKontrolunuGecti(ByVal urun As Satir, ByVal yeniFiyat As Decimal) As Boolean

        If Carii.Id <> VarsayilanCari Then
            If Toplamlar.Kalan + (yeniFiyat * urun.Miktar) - urun.Tutar > Carii.Risk Then
                ' The message is skipped when RiskDavranisi is 3.
                If Carii.RiskDavranisi <> 3 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Yuvarla(Carii.Risk) & "} " & vbNewLine & Carii.Ad)
                End If

                urun.Secilimi = False

                ' An overrun returns False only when RiskDavranisi is 2. Any other value lets the
                ' change pass after the line has been deselected.
                Return Carii.RiskDavranisi <> 2
            End If
        End If

        Return True
    End Function

End Class
