' Handles the POS screen's line-item buttons for a product note, increasing, correcting and
' decreasing quantity, and marking rows complimentary, plus the sold-together products dialog and
' a risk-limit check for price changes. Each handler walks the Satir rows in urunlerPanel and acts
' only on selected rows. Before a row changes, it runs guards such as a closed document,
' kitchen-written rows in restaurant mode, customer limits, maximum sale count, stock level and
' the cash register receipt limit. A changed row then calls Degisti, and the totals are refreshed
' with AltToplamAlGoster and the barcode box is cleared. The typed amount comes from the shared
' Aranan text box. FisLimitiAsmaOnayi is form state, so once the cashier confirms going over the
' receipt limit, later changes are not asked again.
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits Form

#Region "Buttonlar"

    ''' <summary>
    ''' Handles only the first selected row it meets: after that row is processed its selection is
    ''' cleared and the method returns, so any other selected rows are not touched.
    ''' </summary>
    Private Sub UrunNotu_Click(sender As Object, e As EventArgs) Handles URUN_NOTU.Click
        If KontrolBelgeIslemeKapadi Then Exit Sub
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Secilimi Then
                If IsRestorant AndAlso Not urun.Yazildi Then
                    ' The flag is re-read from the local table only while the in-memory value is
                    ' False, so it can turn True here but is never reset; if it turned True,
                    ' Degisti redraws the row.
                    urun.Yazildi = DblLocal.GetBoolean("SELECT YAZILDI FROM POS_GECICI_DETAY WHERE ID = " & urun.Id)
                    If urun.Yazildi Then urun.Degisti()
                End If
                ' The sold-together dialog opens outside restaurant mode, or in restaurant mode
                ' only for rows not yet written, and only when BirlikteSatilanlarVarmiBtn reports
                ' companions for the row's stock.
                If IsRestorant = False OrElse urun.Yazildi = False Then
                    If BirlikteSatilanlarVarmiBtn(urun.Stok) Then
                        ' Nothing has changed the quantity yet, so the current integer quantity is
                        ' passed as the "before" quantity, and True marks the call as coming from
                        ' the button.
                        BirlikteSatilanlariAc(urun, urun.MiktarInt, True)
                        urun.Degisti()
                        AltToplamAlGoster(True, True, 1, True)
                    End If
                End If
                urun.Secilimi = False
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the sold-together dialog modally for one row and passes it the quantity from before
    ''' the change. On OK, the label text typed in the dialog is sent for printing. SonaKonumlan
    ''' runs whether or not the dialog was confirmed.
    ''' </summary>
    Private Sub BirlikteSatilanlariAc(urun As Satir, satirDegismedenOncekiMiktar As Integer, Optional butodanMiGeldi As Boolean = False)
        Using frm As New BirlikteSatilanUrunlerFrm
            frm.Urun = urun
            frm.SatirDegismedenOncekiMiktar = satirDegismedenOncekiMiktar
            frm.ButodanMiGeldi = butodanMiGeldi
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim AD_ETIKET As String = frm.ETKET_AD.Text
                AdEtiketYazUrunNotundan(urun, AD_ETIKET)
            End If
            SonaKonumlan()
        End Using
    End Sub

    ''' <summary>
    ''' Prints a name label only when text was entered; the form's document Id and the row Id are
    ''' passed, so an empty label text prints nothing.
    ''' </summary>
    Private Sub AdEtiketYazUrunNotundan(urun As Satir, adEtiketi As String)
        If adEtiketi.ExNotEmpty Then
            PrintFastReport.AddEtiketiYaz(Id, urun.Id.ToString, False, adEtiketi)
        End If
    End Sub

    Private Sub Arttir_Click(sender As Object, e As EventArgs) Handles ARTIR.Click
        Miktar_Arttir()
    End Sub

    ''' <summary>
    ''' Adds the typed amount to each selected row, after stripping '+'. A negative amount becomes
    ''' 0, and 0 then means "add one". For example, "+3" adds 3, while "-2" becomes 0 and adds 1.
    ''' </summary>
    Private Sub Miktar_Arttir()
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        Dim miktar As Decimal = CDec_(Aranan.Text.Replace("+", ""))
        If miktar < 0 Then miktar = 0
        For Each urun As Satir In urunlerPanel.Controls
            ' Rows whose amount is calculated from a duration are never increased by hand.
            If urun.PostaTutarSuredenHesaplanir Then Continue For
            If urun.Secilimi Then
                ' In restaurant mode, a row already written to the kitchen keeps its quantity; it
                ' is deselected and an error is shown.
                If IsRestorant AndAlso urun.Yazildi Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUTFAK_MIKTAR_DEGISMEZ", , True)
                Else
                    ' The tracked-product check gets the effective amount, so an amount of 0 is
                    ' checked as 1.
                    If PosTakipliUrunSatilamaz(If(miktar = 0, 1, miktar), urun.FiyatCarpani, urun.Barkod) Then
                        urun.Secilimi = False
                        Continue For
                    End If
                    ' A fractional amount on a unit that does not allow decimals stops the whole
                    ' method, so the total refresh and barcode clearing at the end do not run.
                    If NoktasizBirim.GetInstance.IsContinue(urun) = False AndAlso miktar <> CInt_(miktar) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM")
                        Exit Sub
                    End If
                    ' Limit checks apply only to a customer other than the default one. The row's
                    ' unit price is Tutar / Miktar. Example: Tutar 30, Miktar 3, amount 2 adds 20;
                    ' with Kalan 90 and Risk 100, 110 > 100 blocks the row.
                    If Carii.Id <> VarsayilanCari Then
                        If Carii.OnOdemeliKart Then
                            'On ödemeli kart kredi limiti kontrolu yapar
                            If Toplamlar.Kalan + (If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar)) > Carii.Risk Then
                                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & vbCrLf & Carii.Ad)
                                urun.Secilimi = False
                                Continue For
                            End If
                        Else
                            ' The daily limit compares the net total (Tutar minus the customer
                            ' discount) plus the added value against the remaining daily balance
                            ' for this document.
                            If Carii.GunlukSatisLimitKontrollu AndAlso
                               (Toplamlar.Tutar - Toplamlar.CariIndirimTutari) + (If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar)) > Carii.KalanGunlukSatisBakiyesi(Me.Id) Then
                                'Günlük Satış limiti kontrollu
                                Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.KalanGunlukSatisBakiyesi(Me.Id)) & "} " & vbCrLf & CariSecBtn.Text)
                                urun.Secilimi = False
                                Continue For
                            End If
                            ' Same comparison as the daily limit, but against the remaining
                            ' monthly balance; both limits can apply to the same customer.
                            If Carii.AylikSatisLimitKontrolu AndAlso
                               (Toplamlar.Tutar - Toplamlar.CariIndirimTutari) + (If(miktar = 0, 1, miktar) * (urun.Tutar / urun.Miktar)) > Carii.KalanAylikSatisBakiyesi(Me.Id) Then
                                'Aylık Satıs limiti kontrollu
                                Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.KalanAylikSatisBakiyesi(Me.Id)) & "} " & vbCrLf & CariSecBtn.Text)
                                urun.Secilimi = False
                                Continue For
                            End If
                        End If
                    End If
                    ' From here the amount is at least 1; the variable keeps this value for later
                    ' rows, which matches the "0 means one" rule anyway.
                    If miktar = 0 Then miktar = 1
                    'Tekrar tekrar png barkod basilarak maximum izin verilen satis adet degeri astirilmak istenirse engelleniyor
                    Dim max = MaximumSatisAdetKotrolu.Max(urun.Barkod)
                    If max > 0 AndAlso
                        urunlerPanel.FistekiKacAdetVar(urun.Barkod) + miktar > max Then
                        FistekiMaximumSatisAdetiniAstiMsg(urun.Ad, max)
                        urun.Secilimi = False
                    Else
                        ' When the stock-level check fails, the row is left unchanged.
                        If KontrolStokSeviyeAsilmiyor(urun.Barkod, miktar, urun.Stok) Then
                            ' For a fiscal cash register, the receipt total plus amount × unit
                            ' price must stay within the register's receipt limit unless the
                            ' cashier has already confirmed going over it. A declined confirmation
                            ' leaves the row unchanged.
                            If YazarKasaUtil.Marka.IsKasa Then
                                'Kasa toplamının kasa içinde girilen toplamdan büyük olup olmadığını kontrol eder
                                Dim FisLimitiAsildiMi As Boolean = (Toplamlar.GenelToplam + (miktar * urun.fiyat) > YazarKasaUtil.FisLimiti)
                                If FisLimitiAsmaOnayi = False AndAlso FisLimitiAsildiMi = True Then
                                    Dim value = SorSoru("FIS_LIMITI_ASILDI_ONAY", , , , , True)
                                    If value = False Then
                                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", , True)
                                    Else
                                        FisLimitiAsmaOnayi = True
                                        ' The quantity is captured before Artir so the
                                        ' sold-together dialog gets the quantity from before the
                                        ' change; the three branches below repeat the same steps.
                                        Dim oncekimiktar As Integer = urun.MiktarInt
                                        urun.Artir(miktar)
                                        urun.Degisti()
                                        If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                            BirlikteSatilanlariAc(urun, oncekimiktar)
                                        End If
                                    End If
                                Else
                                    Dim oncekimiktar As Integer = urun.MiktarInt
                                    urun.Artir(miktar)
                                    urun.Degisti()
                                    If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                        BirlikteSatilanlariAc(urun, oncekimiktar)
                                    End If
                                End If
                            Else
                                Dim oncekimiktar As Integer = urun.MiktarInt
                                urun.Artir(miktar)
                                urun.Degisti()
                                If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                    BirlikteSatilanlariAc(urun, oncekimiktar)
                                End If
                            End If

                        End If
                    End If
                End If
            End If
        Next
        ' Runs after the loop even when every row was skipped; only the Exit Sub paths above
        ' bypass it.
        AltToplamAlGoster(True, True, 1, True)
        BarkodTemizle(True)
    End Sub

    Private Sub MiktarDuzelt_Click(sender As Object, e As EventArgs) Handles MIKTAR_DUZELT.Click
        MiktariDuzelt()
    End Sub

    ''' <summary>
    ''' Sets each selected row to an absolute quantity, taken from Aranan if it has text and
    ''' otherwise from the parameter. A zero or negative value exits before any other check or
    ''' message.
    ''' </summary>
    Private Sub MiktariDuzelt(Optional miktar As String = "")
        Dim miktar0 As Decimal = CDec_(If(Aranan.Text.ExNotEmpty, Aranan.Text, miktar).Replace("+", ""))
        If miktar0 <= 0 Then Exit Sub
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If KontrolMiktarAzaltilabilir(True) Then Exit Sub
        ' If the user lacks the right to correct kitchen-written rows and a selected row is
        ' written, an extra password is asked for. Success sets the flag True so those rows pass
        ' the restaurant check below.
        Dim mutfaktanCikmisUrun = Yetki.MutfagaYazilmisMiktariDuzeltme
        If mutfaktanCikmisUrun = False AndAlso urunlerPanel.MutfagaYazdirilmisUrunVarmiSecililerden Then
            If KontrolEkSifreIleYetkisiVarmi("MUTFAGA_YAZILMIS_MIKTARI_DUZELTME", True, Yetki.MutfagaYazilmisMiktariDuzeltme) = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUTFAGA_YAZILMIS_MIKTARI_DUZELTME_YETKINIZ_YOK")
                BarkodTemizle(True)
                Return
            Else
                mutfaktanCikmisUrun = True
            End If
        End If
        ' Three states: 0 = not yet asked, 1 = granted, 2 = denied. This keeps the correction
        ' permission prompt to at most once per call, even when several rows are reduced.
        Dim duzeletmeyetkisivarmi As Integer
        For Each urun As Satir In urunlerPanel.Controls
            ' The decimal-unit check runs before the duration-row skip, so a duration row that is
            ' selected can still stop the method.
            If urun.Secilimi AndAlso NoktasizBirim.GetInstance.IsContinue(urun) = False AndAlso miktar0 <> CInt_(miktar0) Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "NOKTASIZ_BIRIM")
                Exit Sub
            End If
            If urun.PostaTutarSuredenHesaplanir Then Continue For
            If urun.Secilimi Then
                If IsRestorant AndAlso urun.Yazildi AndAlso mutfaktanCikmisUrun = False Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUTFAK_MIKTAR_DEGISMEZ", , True)
                Else
                    '   Miktar Arttırır
                    If miktar0 > urun.Miktar Then
                        If PosTakipliUrunSatilamaz(miktar0 - urun.Miktar, urun.FiyatCarpani, urun.Barkod) Then
                            urun.Secilimi = False
                            Continue For
                        End If
                        If Carii.Id <> VarsayilanCari Then
                            If Carii.OnOdemeliKart Then
                                'On ödemeli kart kredi limiti kontrolu yapar
                                If Toplamlar.Kalan + ((If(miktar0 = 0, 1, miktar0) * (urun.Tutar / urun.Miktar)) - urun.Tutar) > Carii.Risk Then
                                    Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & vbCrLf & Carii.Ad)
                                    urun.Secilimi = False
                                    Continue For
                                End If
                            Else
                                If Carii.GunlukSatisLimitKontrollu AndAlso
                                   (((Toplamlar.Tutar - Toplamlar.CariIndirimTutari) + (If(miktar0 = 0, 1, miktar0) * (urun.Tutar / urun.Miktar))) - urun.Tutar) > Carii.KalanGunlukSatisBakiyesi(Me.Id) Then
                                    'Günlük Satış limiti kontrollu
                                    Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.KalanGunlukSatisBakiyesi(Me.Id)) & "} " & vbCrLf & CariSecBtn.Text)
                                    urun.Secilimi = False
                                    Continue For
                                End If
                                If Carii.AylikSatisLimitKontrolu AndAlso
                                   (((Toplamlar.Tutar - Toplamlar.CariIndirimTutari) + (If(miktar0 = 0, 1, miktar0) * (urun.Tutar / urun.Miktar))) - urun.Tutar) > Carii.KalanAylikSatisBakiyesi(Me.Id) Then
                                    'Aylık Satıs limiti kontrollu
                                    Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.KalanAylikSatisBakiyesi(Me.Id)) & "} " & vbCrLf & CariSecBtn.Text)
                                    urun.Secilimi = False
                                    Continue For
                                End If
                            End If
                        End If
                    Else
                        '   Miktar Azaltır
                        If duzeletmeyetkisivarmi = 0 Then
                            If DuzeletmeYetkisiVar() Then
                                duzeletmeyetkisivarmi = 1
                            Else
                                duzeletmeyetkisivarmi = 2
                            End If
                        End If
                        If duzeletmeyetkisivarmi = 2 Then
                            Exit Sub
                        End If
                    End If
                    'Tekrar tekrar png barkod basilarak maximum izin verilen satis adet degeri astirilmak istenirse engelleniyor
                    Dim max = MaximumSatisAdetKotrolu.Max(urun.Barkod)
                    If max > 0 AndAlso
                        urunlerPanel.FistekiKacAdetVar(urun.Barkod) - urun.Miktar + miktar0 > max Then
                        FistekiMaximumSatisAdetiniAstiMsg(urun.Ad, max)
                        urun.Secilimi = False
                    Else
                        ' The difference is negative when reducing, so the stock check receives a
                        ' negative amount.
                        If KontrolStokSeviyeAsilmiyor(urun.Barkod, miktar0 - urun.Miktar, urun.Stok) Then
                            If YazarKasaUtil.Marka.IsKasa Then
                                'Kasa toplamının kasa içinde girilen toplamdan büyük olup olmadığını kontrol eder
                                Dim FisLimitiAsildiMi As Boolean = (Toplamlar.GenelToplam + (miktar0 * urun.fiyat) - urun.Tutar > YazarKasaUtil.FisLimiti)
                                If FisLimitiAsmaOnayi = False AndAlso FisLimitiAsildiMi = True Then
                                    Dim value = SorSoru("FIS_LIMITI_ASILDI_ONAY", , , , , True)
                                    If value = False Then
                                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", , True)
                                    Else
                                        FisLimitiAsmaOnayi = True
                                        Dim oncekimiktar As Integer = urun.MiktarInt
                                        urun.Duzelt(miktar0)
                                        urun.Degisti()
                                        If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                            BirlikteSatilanlariAc(urun, oncekimiktar)
                                        End If
                                    End If
                                Else
                                    Dim oncekimiktar As Integer = urun.MiktarInt
                                    urun.Duzelt(miktar0)
                                    urun.Degisti()
                                    If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                        BirlikteSatilanlariAc(urun, oncekimiktar)
                                    End If
                                End If
                            Else
                                Dim oncekimiktar As Integer = urun.MiktarInt
                                urun.Duzelt(miktar0)
                                urun.Degisti()
                                If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                                    BirlikteSatilanlariAc(urun, oncekimiktar)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        BarkodTemizle(True)
        AltToplamAlGoster(True, True, 1, True)
    End Sub

    Private Sub Azalt_Click(sender As Object, e As EventArgs) Handles AZALT.Click
        Miktar_Azalt()
    End Sub

    ''' <summary>
    ''' Asks for the correction permission, possibly through an extra password, and shows a
    ''' restricted message when it is refused.
    ''' </summary>
    Private Function DuzeletmeYetkisiVar() As Boolean
        If KontrolEkSifreIleYetkisiVarmi("DUZELT", False, Yetki.Duzelt) = False Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "DUZELTME_YETKINIZ_YOK")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reduces each selected row by one step; the correction permission is checked once, before any
    ''' row. The totals are refreshed only if at least one row changed, while the barcode box is
    ''' always cleared.
    ''' </summary>
    Private Sub Miktar_Azalt()
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If KontrolMiktarAzaltilabilir(False) Then Exit Sub
        If DuzeletmeYetkisiVar() = False Then Exit Sub
        Dim alttoplamver As Boolean
        For Each urun As Satir In urunlerPanel.Controls
            If urun.PostaTutarSuredenHesaplanir Then Continue For
            If urun.Secilimi Then
                Dim marked As Boolean = False
                Dim oncekimiktar As Integer = urun.MiktarInt
                ' A restaurant row not yet written is reduced without KotrolAzaltaBilir, and Azalt
                ' runs before AzaltIptal. Written rows and all non-restaurant rows need
                ' KotrolAzaltaBilir, and there AzaltIptal runs before Azalt.
                If IsRestorant Then
                    If urun.Yazildi = False Then
                        urun.Azalt()
                        AzaltIptal("Azalt butonuna basılarak", 1, urun)
                        marked = True
                        alttoplamver = True
                    Else
                        If KotrolAzaltaBilir() Then
                            AzaltIptal("Azalt butonuna basılarak", 1, urun)
                            urun.Azalt()
                            marked = True
                            alttoplamver = True
                        End If
                    End If
                Else
                    If KotrolAzaltaBilir() Then
                        AzaltIptal("Azalt butonuna basılarak", 1, urun)
                        urun.Azalt()
                        marked = True
                        alttoplamver = True
                    End If
                End If
                ' The quantity captured before the reduction goes to the sold-together dialog, so
                ' the dialog sees the quantity from before the change.
                If marked Then
                    urun.Degisti()
                    If (urun.Urunekleri.Count > 0 OrElse urun.UrunekleriBirlikteSatilanlar.Count > 0) Then
                        BirlikteSatilanlariAc(urun, oncekimiktar)
                    End If
                End If
            End If
        Next
        If alttoplamver Then AltToplamAlGoster(True, True, 1, True)
        BarkodTemizle(True)
    End Sub

    Private Sub Ikram_Click(sender As Object, e As EventArgs) Handles IKRAM.Click
        ' The button's visibility and enabled state are checked here, so the handler does nothing
        ' while the button is hidden or disabled.
        If IKRAM.Visible AndAlso IKRAM.Enabled Then
            SatiriIkramEt()
            BarkodTemizle(True)
        End If
    End Sub

    ''' <summary>
    ''' Marks selected rows as complimentary after the document, cancel/complimentary and permission
    ''' checks. The reason dialog is shown at most once per call, and its text is reused for every
    ''' row. If no reason is given, every row that needs one is deselected.
    ''' </summary>
    Private Sub SatiriIkramEt()
        If KontrolBelgeIslemeKapadi() Then Exit Sub
        Dim Mesaj = "TUM_URUNLERI_IKRAM_ETMEK_ICIN_FIS_IKRAMIN_KULLANIN"
        Dim kontrol As Boolean = False
        If KontrolIptalIkramBol(Mesaj, kontrol) Then Exit Sub
        If KontrolEkSifreIleYetkisiVarmi("IKRAM", True, Yetki.Ikram) = False Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_YETKINIZ_YOK")
            Exit Sub
        End If
        Dim nedenIkranEdilsinMi As Boolean
        Dim nedenIkranEdildi As Boolean
        Dim nedenIkranEdilenAciklama = ""
        ' Not soruldumu 
        For Each urun As Satir In urunlerPanel.Controls
            ' Rows with IslemDurumu 2 and unselected rows are only deselected, so the loop leaves
            ' no stray selection.
            If urun.Secilimi AndAlso urun.IslemDurumu <> 2 Then
                If IkramEdilemezUrunler.Contains(urun.Stok) Then
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "IKRAM_EDILEMEZ", , , , urun.Ad)
                    Continue For
                End If
                ' The remaining amount must cover the row's total. Otherwise the row is deselected
                ' and the method exits, skipping rows not yet reached and BelgeNotuGuncelle.
                If LabelKalan.NumericValue >= urun.Tutar Then
                    If urun.Promasyon > 0 Then
                        urun.Secilimi = False
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "PROMASYONU_URUN_IKRAM_EDILEMEZ")
                        Continue For
                    End If
                    If urun.IslemDurumu = 7 Then
                        urun.Secilimi = False
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ZAYI_URUN_IKRAM_EDILEMEZ")
                        Continue For
                    End If
                    ' With IkramOncesiFiyat at 0 a reason is required. Otherwise the row's
                    ' existing complimentary note is deleted before a new note is saved below.
                    If urun.IkramOncesiFiyat = 0 Then
                        If nedenIkranEdilenAciklama.ExEmpty Then
                            ' nedenIkranEdilsinMi stops the dialog from being shown again.
                            ' nedenIkranEdildi then decides each later row, including the
                            ' confirmation-only path where the text stays empty.
                            If nedenIkranEdilsinMi = False Then
                                nedenIkranEdildi = IkramSebebiOnaylandiSatir(nedenIkranEdilenAciklama)
                                nedenIkranEdilsinMi = True
                            End If
                            If nedenIkranEdildi = False Then urun.Secilimi = False
                        End If
                    Else
                        Notlar.DeleteIkram(urun.Id)
                    End If
                    If urun.Secilimi Then
                        Dim notInst As New Notlar
                        notInst.NewSave(Id, urun.Id, nedenIkranEdilenAciklama, urun.Ad, Notlar.Tip.IKRAM)
                        urun.Ikram()
                        urun.Degisti()
                    End If
                    ' Runs after every handled row, including one just deselected because no
                    ' reason was given.
                    AltToplamAlGoster(True, True, 1, True)
                Else
                    urun.Secilimi = False
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_TOPLAMINDAN_FAZLA_IKRAM")
                    Exit Sub
                End If
            Else
                urun.Secilimi = False
            End If
        Next
        BelgeNotuGuncelle()
    End Sub

    ''' <summary>
    ''' Loads the complimentary reasons with caching and shows the reason dialog. On OK the entered
    ''' text plus a space is returned through the ByRef argument, and the function returns False if
    ''' that text is still empty. When the query yields nothing, it falls back to a plain
    ''' confirmation where OK returns True and the text stays empty.
    ''' </summary>
    Private Function IkramSebebiOnaylandiSatir(ByRef nedenIkranEdildi As String) As Boolean
        Dim dt = DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "SELECT ID, AD FROM POS_IKRAM_SEBEBI", .GetCache = True, .SetCache = True})
        If dt.NotNothing Then
            Using frm = New IkramSebebiFrm
                frm.Dt = dt.Value
                frm.ShowDialog()
                'Çekilenin bir sebep verdi ise
                If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                    nedenIkranEdildi = frm.nottext.Text & " "
                End If
                'Açıklama girilmeden aç butonuna basıldı
                If nedenIkranEdildi.ExEmpty Then
                    Return False
                End If
                Return True
            End Using
        End If
        ' Using on the existing form instance disposes it when the block ends, on both return
        ' paths.
        Using SorMesajciFrm
            SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"
            If SorMesajciFrm.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Detaches the form's handlers from the row and disposes its second-screen counterpart before
    ''' disposing the row itself, so no handler is left pointing at a disposed control.
    ''' </summary>
    Private Sub UrunDispose(ByVal urun As Satir)
        RemoveHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
        RemoveHandler urun.DoubleClickEvent, AddressOf SatirDoubleClickEvent
        XIkinciEkranUrunDispose(urun)
        urun.Dispose()
    End Sub

    ''' <summary>
    ''' Projects the remaining total as Kalan + new price × quantity − current row total and
    ''' compares it with the customer's risk limit. Example: Kalan 80, Tutar 20, Miktar 2, Risk 100:
    ''' a price of 15 gives 90 and passes, while 25 gives 110. When over the limit the row is
    ''' deselected, a message is shown unless the behaviour is Kontrolsuz, and False is returned
    ''' only for Engelle.
    ''' </summary>
    Private Function FiyatDegisikligiRiskLimitiKontrolunuGecti(ByVal urun As Satir, ByVal yeniFiyat As Decimal) As Boolean
        If Carii.Id <> VarsayilanCari Then
            Dim yeniTutar = Toplamlar.Kalan + (yeniFiyat * urun.Miktar)
            If yeniTutar - urun.Tutar > Carii.Risk Then
                If Carii.RiskDavranisi <> ControlType.Kontrolsuz Then Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(Carii.Risk) & "} " & vbCrLf & Carii.Ad)
                urun.Secilimi = False
                Return Carii.RiskDavranisi <> ControlType.Engelle
            End If
        End If
        Return True
    End Function

#End Region

End Class
