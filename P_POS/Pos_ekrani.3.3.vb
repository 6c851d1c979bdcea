' Handles the quantity, complimentary (Ikram) and cancellation actions on the rows selected in
' urunlerPanel. Each action first checks KontrolBelgeIslemeKapadi, then walks
' urunlerPanel.Controls as Satir rows and acts only on rows whose Secilimi is set. A row that is
' refused is deselected with a message, so the other selected rows still get handled. Before a
' quantity grows, the code runs PosTakipliUrunSatilamaz, then the customer limits when Carii is
' not VarsayilanCari, then KontrolStokSeviyeAsilmiyor, and, under YazarkasaMarkasi, the receipt
' limit, whose confirmation is kept in FisLimitiAsmaOnayi. A changed row calls Degisti and, when
' it has attached items, BirlikteSatilanlariAc with its old quantity; AltToplamAlGoster and
' BarkodTemizle then refresh the totals and the input.
Imports System.ServiceModel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "TOPLAM SATIR İŞLEMLERİ"

    ''' <summary>
    ''' Adds the number typed in Aranan, or one unit when that number is 0, to every selected row.
    ''' Each row passes its own checks, so one refused row does not stop the rest of the selection.
    ''' </summary>
    Private Sub Miktar_Arttir()
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        ' Empty, unparsable or negative text gives 0, which the checks and the increase treat as one unit.
        Dim carpan As Decimal = Sabitler.CDec_(Aranan.Text.Replace("+", ""), 0D)
        If carpan < 0 Then carpan = 0D

        For Each secilisatir As Satir In urunlerPanel.Controls
            ' Rows with PostaTutarSuredenHesaplanir are passed over in every action in this
            ' region: they are neither changed nor deselected.
            If Not secilisatir.PostaTutarSuredenHesaplanir AndAlso secilisatir.Secilimi Then
                ' In restaurant mode a row that is already Yazildi cannot grow here; it is
                ' deselected and a message is shown.
                If Sabitler.RestorantMi AndAlso secilisatir.Yazildi Then
                    secilisatir.Secilimi = False
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "MUTFAK_MIKTAR_DEGISMEZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Else
                    ' A zero multiplier is passed as 1, so the check sees the one unit that will
                    ' actually be added.
                    If PosTakipliUrunSatilamaz(If(carpan = 0, 1, carpan), secilisatir.FiyatCarpani, secilisatir.Barkod) Then
                        secilisatir.Secilimi = False
                    Else
                        ' The customer limits apply only when the current customer differs from
                        ' VarsayilanCari.
                        If Carii.Id <> Sabitler.VarsayilanCari Then
                            If Carii.OnOdemeliKart Then
                                ' The projected balance is the receipt total, minus the customer
                                ' discount, minus what has been collected, plus the added units
                                ' times the unit price Tutar/Miktar. Example: total 100, collected
                                ' 20, a row of 3 units worth 30 and carpan 2 give 80 + 2×10 = 100.
                                ' That passes when Risk is 100, because only a strictly greater
                                ' value fails.
                                If ((Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatTotal) + (If(carpan = 0, 1, carpan) * (secilisatir.Tutar / secilisatir.Miktar))) > Carii.Risk Then
                                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.RisklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.Risk) & "} " & vbNewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    secilisatir.Secilimi = False
                                    Continue For
                                End If
                            Else
                                ' Customers that are not prepaid are checked against the daily and
                                ' the monthly remaining balances separately, and either failure
                                ' skips the row. Unlike the prepaid check, collections are not
                                ' subtracted here.
                                If Carii.GunlukSatisLimitKontrollu Then
                                    If ((Toplamlar.Tutar - CariIndirimTutari) + (If(carpan = 0, 1, carpan) * (secilisatir.Tutar / secilisatir.Miktar))) > Carii.KalanGunlukSatisBakiyesi(Id) Then
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.GunluklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        secilisatir.Secilimi = False
                                        Continue For
                                    End If
                                End If
                                If Carii.AylikSatisLimitKontrolu Then
                                    If ((Toplamlar.Tutar - CariIndirimTutari) + (If(carpan = 0, 1, carpan) * (secilisatir.Tutar / secilisatir.Miktar))) > Carii.KalanAylikSatisBakiyesi(Id) Then
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.AyliklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        secilisatir.Secilimi = False
                                        Continue For
                                    End If
                                End If
                            End If
                        End If
                        ' Both branches below do the same steps. This one adds carpan units; the
                        ' other adds exactly one unit and checks stock for one unit.
                        If carpan > 0 Then
                            If KontrolStokSeviyeAsilmiyor(secilisatir.Barkod, carpan) Then
                                If Sabitler.YazarkasaMarkasi Then
                                    ' The receipt limit is tested on GetFisTotal plus the added
                                    ' units times Fiyat, not on the customer-discounted total used
                                    ' above.
                                    Dim fisLimitiAsilacakmi As Boolean = (((Toplamlar.GetFisTotal + (carpan * secilisatir.Fiyat)) > Sabitler.FisLimiti))
                                    ' Once the cashier confirms, FisLimitiAsmaOnayi is set to
                                    ' True, and no further prompt is shown while it stays True.
                                    If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsilacakmi Then
                                        Dim onaygeldimi As Boolean = Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True)
                                        ' A refusal leaves the row unchanged but still selected.
                                        If Not onaygeldimi Then
                                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            ' The old quantity is read before Artir so that
                                            ' BirlikteSatilanlariAc gets the quantity from before
                                            ' the change.
                                            Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                            secilisatir.Artir(carpan, 0)
                                            secilisatir.Degisti()
                                            ' Attached-item handling runs only for rows that have
                                            ' Urunekleri or UrunekleriBirlikteSatilanlar.
                                            If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                                BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                            End If
                                        End If
                                    Else
                                        Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                        secilisatir.Artir(carpan, 0)
                                        secilisatir.Degisti()
                                        If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                            BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                        End If
                                    End If
                                Else
                                    Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                    secilisatir.Artir(carpan, 0)
                                    secilisatir.Degisti()
                                    If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                        BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                    End If
                                End If
                            End If
                        Else
                            ' Same flow as the carpan branch above, with a fixed step of one unit.
                            If KontrolStokSeviyeAsilmiyor(secilisatir.Barkod, 1) Then
                                If Sabitler.YazarkasaMarkasi Then
                                    Dim fisLimitiAsilacakmi As Boolean = (((Toplamlar.GetFisTotal + secilisatir.Fiyat) > Sabitler.FisLimiti))
                                    If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsilacakmi Then
                                        Dim onaygeldimi As Boolean = Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True)
                                        If Not onaygeldimi Then
                                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                            secilisatir.Artir(1, 0)
                                            secilisatir.Degisti()
                                            If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                                BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                            End If
                                        End If
                                    Else
                                        Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                        secilisatir.Artir(1, 0)
                                        secilisatir.Degisti()
                                        If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                            BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                        End If
                                    End If
                                Else
                                    Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                    secilisatir.Artir(1, 0)
                                    secilisatir.Degisti()
                                    If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                        BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Totals are recomputed once after the loop, even when no row changed.
        AltToplamAlGoster(True, True, 1, True)
        BarkodTemizle()
    End Sub

    Private Sub Azalt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AZALT.Click
        Miktar_Azalt()
    End Sub

    ''' <summary>
    ''' Lowers each selected row through Azalt. When KontrolMiktarAzaltilabilir(False) returns True,
    ''' the whole action stops before any row is touched.
    ''' </summary>
    Private Sub Miktar_Azalt()
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If KontrolMiktarAzaltilabilir(False) Then Exit Sub
        Dim degistiMi As Boolean
        For Each secilisatir As Satir In urunlerPanel.Controls
            ' satirDegisti tracks the current row and degistiMi tracks whether any row changed.
            ' Totals are recomputed only in the second case, while BarkodTemizle always runs.
            Dim satirDegisti As Boolean = False
            If Not secilisatir.PostaTutarSuredenHesaplanir AndAlso secilisatir.Secilimi Then
                Dim eskimiktar As Integer = secilisatir.MiktarInt()
                ' In restaurant mode a row that is not yet Yazildi can be lowered freely. A
                ' Yazildi row, and every row outside restaurant mode, needs KotrolAzaltaBilir,
                ' which is called again for each such row.
                If Sabitler.RestorantMi Then
                    If Not secilisatir.Yazildi Then
                        secilisatir.Azalt()
                        satirDegisti = True
                        degistiMi = True
                    ElseIf KotrolAzaltaBilir() Then
                        secilisatir.Azalt()
                        satirDegisti = True
                        degistiMi = True
                    End If
                Else
                    If KotrolAzaltaBilir() Then
                        secilisatir.Azalt()
                        satirDegisti = True
                        degistiMi = True
                    End If
                End If
                If satirDegisti Then
                    secilisatir.Degisti()
                    If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                        BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                    End If
                End If
            End If
        Next
        If degistiMi Then AltToplamAlGoster(True, True, 1, True)
        BarkodTemizle()
    End Sub

    Private Sub MiktarDuzelt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MIKTAR_DUZELT.Click
        Miktar_Duzelt_Sub()
    End Sub

    ''' <summary>
    ''' Sets each selected row to the absolute quantity typed in Aranan. Zero, negative or
    ''' unparsable input leaves at once, before the document and permission checks run.
    ''' </summary>
    Private Sub Miktar_Duzelt_Sub()
        Dim miktar As Decimal = Sabitler.CDec_(Aranan.Text.Replace("+", ""), 0D)
        If miktar <= 0 Then Exit Sub
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If KontrolMiktarAzaltilabilir(True) Then Exit Sub

        ' izinVar starts from the user's permission. If the panel holds any row written to the
        ' kitchen, the extra password check can grant it, and a failure aborts the whole action.
        Dim izinVar As Boolean = Sabitler.Yetki.MutfagaYazilmisMiktariDuzeltme
        If urunlerPanel.MutfagaYazilmisMi() Then
            If KontrolEkSifreYetkisiVarmi("MUTFAGA_YAZILMIS_MIKTARI_DUZELTME", True, Sabitler.Yetki.MutfagaYazilmisMiktariDuzeltme, "") Then
                izinVar = True
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MUTFAGA_YAZILMIS_MIKTARI_DUZELTME_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                BarkodTemizle()
                Exit Sub
            End If
        End If

        For Each secilisatir As Satir In urunlerPanel.Controls
            If Not secilisatir.PostaTutarSuredenHesaplanir AndAlso secilisatir.Secilimi Then
                ' With izinVar, Yazildi rows in restaurant mode can be corrected too.
                If Sabitler.RestorantMi AndAlso secilisatir.Yazildi AndAlso Not izinVar Then
                    secilisatir.Secilimi = False
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "MUTFAK_MIKTAR_DEGISMEZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Else
                    ' The sale and customer-limit checks run only when the new quantity is above
                    ' the current one; lowering a row skips them. PosTakipliUrunSatilamaz gets
                    ' only the difference, for example 5 − 2 = 3 when a 2-unit row is set to 5.
                    If miktar > secilisatir.Miktar Then
                        If PosTakipliUrunSatilamaz(miktar - secilisatir.Miktar, secilisatir.FiyatCarpani, secilisatir.Barkod) Then
                            secilisatir.Secilimi = False
                            Continue For
                        ElseIf Carii.Id <> Sabitler.VarsayilanCari Then
                            If Carii.OnOdemeliKart Then
                                ' The projection adds the new line total (miktar × unit price) and
                                ' removes the current Tutar, so only the difference counts.
                                ' Example: 3 units worth 30 set to 5 gives 5×10 − 30 = 20 more.
                                If ((Toplamlar.Tutar - CariIndirimTutari - Toplamlar.GetTahsilatTotal) + ((If(miktar = 0, 1, miktar) * (secilisatir.Tutar / secilisatir.Miktar)) - secilisatir.Tutar)) > Carii.Risk Then
                                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.RisklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.Risk) & "} " & vbNewLine & Carii.Ad, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    secilisatir.Secilimi = False
                                    Continue For
                                End If
                            Else
                                If Carii.GunlukSatisLimitKontrollu Then
                                    If ((Toplamlar.Tutar - CariIndirimTutari) + (If(miktar = 0, 1, miktar) * (secilisatir.Tutar / secilisatir.Miktar)) - secilisatir.Tutar) > Carii.KalanGunlukSatisBakiyesi(Id) Then
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.GunluklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        secilisatir.Secilimi = False
                                        Continue For
                                    End If
                                End If
                                If Carii.AylikSatisLimitKontrolu Then
                                    If ((Toplamlar.Tutar - CariIndirimTutari) + (If(miktar = 0, 1, miktar) * (secilisatir.Tutar / secilisatir.Miktar)) - secilisatir.Tutar) > Carii.KalanAylikSatisBakiyesi(Id) Then
                                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.AyliklimitiAsildi, "KULLANILABILIR_BAKIYE", "{" & Sabitler.YuvarlaAlt(Carii.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & CariSecBtn.Text, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        secilisatir.Secilimi = False
                                        Continue For
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The stock check gets the signed difference, so lowering a row from 5 to 2
                    ' passes −3.
                    If KontrolStokSeviyeAsilmiyor(secilisatir.Barkod, miktar - secilisatir.Miktar) Then
                        If Sabitler.YazarkasaMarkasi Then
                            ' The receipt projection is GetFisTotal plus miktar × Fiyat minus the
                            ' row's current Tutar.
                            Dim fisLimitiAsilacakmi As Boolean = ((Toplamlar.GetFisTotal + (miktar * secilisatir.Fiyat)) - secilisatir.Tutar > Sabitler.FisLimiti)
                            If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsilacakmi Then
                                Dim onaygeldimi As Boolean = Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True)
                                If Not onaygeldimi Then
                                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                Else
                                    FisLimitiAsmaOnayi = True
                                    Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                    ' Duzelt replaces the quantity rather than adding to it; the
                                    ' rest mirrors the increase flow.
                                    secilisatir.Duzelt(miktar)
                                    secilisatir.Degisti()
                                    If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                        BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                    End If
                                End If
                            Else
                                Dim eskimiktar As Integer = secilisatir.MiktarInt()
                                secilisatir.Duzelt(miktar)
                                secilisatir.Degisti()
                                If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                    BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                                End If
                            End If
                        Else
                            Dim eskimiktar As Integer = secilisatir.MiktarInt()
                            secilisatir.Duzelt(miktar)
                            secilisatir.Degisti()
                            If secilisatir.Urunekleri.Count > 0 OrElse secilisatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                                BirlikteSatilanlariAc(secilisatir, eskimiktar, False)
                            End If
                        End If
                    End If
                End If
            End If
        Next
        BarkodTemizle()
        AltToplamAlGoster(True, True, 1, True)
    End Sub

    Private Sub Ikram_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IKRAM.Click
        ' The visibility and enabled state are checked again here, so the handler does nothing
        ' while the button is hidden or disabled.
        If IKRAM.Visible AndAlso IKRAM.Enabled Then
            SatiriIkramEt()
            BarkodTemizle()
        End If
    End Sub

    ''' <summary>
    ''' Marks the selected rows as complimentary once the document, KontrolIptalIkramBol and the
    ''' Ikram permission checks pass. Selected rows in Iptal state are deselected without a message.
    ''' </summary>
    Private Sub SatiriIkramEt()
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If KontrolIptalIkramBol("TUM_URUNLERI_IKRAM_ETMEK_ICIN_FIS_IKRAMIN_KULLANIN") Then Exit Sub
        If Not KontrolEkSifreYetkisiVarmi("IKRAM", True, Sabitler.Yetki.Ikram, "") Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IKRAM_YETKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        Dim IkramSebebi As String = String.Empty
        For Each satir As Satir In urunlerPanel.Controls
            If satir.Secilimi AndAlso satir.IslemDurumu <> Arac.IslemDurumu.Iptal Then
                ' Reads IKRAM_EDILEMEZ from STOK for the row's Stok id, once per row. A NULL value
                ' counts as 0, so an item with no flag can be made complimentary.
                If Not Sabitler.DblLocal.GetBoolean("SELECT ISNULL(IKRAM_EDILEMEZ,0) AS IKRAM_EDILEMEZ FROM STOK WHERE ID=" & satir.Stok) Then
                    ' A row's Tutar may not exceed the remaining amount shown in KalanLbl.
                    ' Otherwise the whole loop ends, the later selected rows stay untouched, and
                    ' BelgeNotuGuncelle is skipped. Example: Kalan 50 and a 60 row stop here.
                    If Sabitler.CDec_(KalanLbl.Text.Trim, 0D) >= satir.Tutar Then
                        ' Rows with a promotion are deselected and skipped.
                        If satir.Promasyon > 0 Then
                            satir.Secilimi = False
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "PROMASYONU_URUN_IKRAM_EDILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            Continue For
                        End If
                        If satir.IslemDurumu <> Arac.IslemDurumu.Zayi Then
                            If satir.IkramOncesiFiyat = 0 Then '######### 06.04.2018 Ikram öncesi fiyat sıfır olan satırlara ikram notu girişi yaptırılıyor.
                                ' The reason is asked at most once per call and reused for later
                                ' rows. After OK the reason holds text plus a space, so it is not
                                ' empty. After Cancel it stays empty: the note is saved without a
                                ' reason and the question comes back for the next row. An abort
                                ' leaves the method, and rows already handled keep their change.
                                If IkramSebebi = String.Empty Then
                                    If IkramSebebiSorSatirCik(IkramSebebi) Then Exit Sub
                                End If
                                Dim Not_ As New Notlar
                                Not_.NewSave(Id, satir.Id, IkramSebebi, satir.Ad, Notlar.Tip.IKRAM)
                            Else
                                ' Rows whose IkramOncesiFiyat is not zero have their Ikram note
                                ' removed instead of a new one being saved.
                                Notlar.DeleteIkram(satir.Id)
                            End If '######### 06.04.2018 Ikram öncesi fiyat sıfır olan satırlara ikram notu girişi yaptırılıyor.
                            satir.Ikram()
                            satir.Degisti()
                            ' Totals are recomputed inside the loop, once per row that is made
                            ' complimentary.
                            AltToplamAlGoster(True, True, 1, True)
                        Else
                            satir.Secilimi = False
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ZAYI_URUN_IKRAM_EDILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    Else
                        satir.Secilimi = False
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_TOPLAMINDAN_FAZLA_IKRAM", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        Exit Sub
                    End If
                Else
                    satir.Secilimi = False
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "IKRAM_EDILEMEZ", "", False, 2000, satir.Ad, "", "", Mesajci.MesajKonumu.Ustte)
                End If
            Else
                satir.Secilimi = False
            End If
        Next
        ' The note refresh runs only when the loop finishes without an early exit.
        BelgeNotuGuncelle()
    End Sub

    ''' <summary>
    ''' Returns True when the caller should abort. When POS_IKRAM_SEBEBI has rows, OK writes the
    ''' note text plus a trailing space into the ByRef argument. Cancel returns False and leaves the
    ''' argument unchanged, and any other dialog result returns True. When the table is empty or
    ''' Nothing, only a confirmation is asked: anything but OK returns True, and OK returns False
    ''' with no reason set.
    ''' </summary>
    Private Function IkramSebebiSorSatirCik(ByRef nedenIkranEdildi As String) As Boolean
        Dim dt As DataTable = Sabitler.DblLocal.GetDataTable("SELECT ID, AD FROM POS_IKRAM_SEBEBI ")
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            Using form As New IkramSebebiFrm
                form.Dt = dt
                form.ShowDialog()
                Select Case form.DialogResult
                    Case DialogResult.OK
                        nedenIkranEdildi = form.nottext.Text & " "
                    Case DialogResult.Cancel
                    Case Else
                        Return True
                End Select
            End Using
        Else
            Using SorMesajciFrm
                SorMesajciFrm.MesajMetni = "IKRAM_ONAYI"
                If SorMesajciFrm.ShowDialog() <> DialogResult.OK Then
                    Return True
                End If
            End Using
        End If

        Return False

    End Function

    Private Sub SatirIptal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SATIR_IPTAL.Click
        ' Cancels the selected rows, or marks them Zayi when the reason dialog asks for it, then
        ' saves the cancellation through Kaydetiptal.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        Dim sonurun As Boolean
        If KontrolIptalIkramBol("SON_URUN_IPTALI", sonurun) Then Exit Sub
        Dim eklenebilir As Boolean
        ' Outside restaurant mode, cancelling always needs the SATIR_IPTAL permission. In
        ' restaurant mode it is needed only when sonurun is True; otherwise the action is allowed
        ' without a check.
        If Not Sabitler.RestorantMi Then
            eklenebilir = KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal, "")
        ElseIf sonurun = True Then
            eklenebilir = KontrolEkSifreYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal, "")
        Else
            eklenebilir = True
        End If

        If Not eklenebilir Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        Dim iptalSebebi As String = String.Empty
        Dim zayi As Boolean
        Dim kayitayristList As New ArrayList
        ' The reason dialog appears only when sonurun is True and POS_IPTAL_SEBEBI has rows. OK
        ' supplies the reason and the ZAYI choice, Cancel keeps an empty reason, and any other
        ' result clears the selection and aborts. With no rows in the table, the reason stays
        ' empty and zayi stays False.
        If sonurun Then
            Dim dt As DataTable = Sabitler.DblLocal.GetDataTable("SELECT ID, AD FROM POS_IPTAL_SEBEBI ")
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                Using FRM As iptalsebebiFRM = New iptalsebebiFRM()
                    FRM.Dt = dt
                    FRM.ShowDialog()
                    If FRM.DialogResult = DialogResult.OK Then
                        iptalSebebi = FRM.nottext.Text
                        zayi = FRM.ZAYI.Checked
                    ElseIf FRM.DialogResult = DialogResult.Cancel Then
                        iptalSebebi = ""
                    Else
                        SecimiKaldir()
                        Exit Sub
                    End If
                End Using
            End If
        End If
        Dim iptalToplami As Decimal
        ' The loop runs from last to first because UrunDisponse disposes the row, which removes it
        ' from urunlerPanel.Controls. A forward loop would skip the control that moves into the
        ' freed index.
        For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim satir As Satir = TryCast(urunlerPanel.Controls.Item(i), Satir)
            If satir.Secilimi Then
                ' A Yazildi row cannot be cancelled while it is the only row in the panel; it is
                ' deselected and a message is shown.
                If satir.Yazildi AndAlso urunlerPanel.Controls.Count = 1 Then
                    satir.Secilimi = False
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                ElseIf zayi Then
                    If satir.IslemDurumu <> Arac.IslemDurumu.Ikram Then
                        satir.Zayi()
                        satir.Degisti()
                    Else
                        satir.Secilimi = False
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "IKRAM_URUNU_ZAYI_ISARETLENEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                Else
                    ' Tutar and KayitSetiVerIptal are read before UrunDisponse, because the row
                    ' object is disposed right after. Example: cancelling rows of 15 and 25 sends
                    ' 40 as iptalToplami.
                    If satir.Sil(True, iptalSebebi) Then
                        iptalToplami += satir.Tutar
                        kayitayristList.Add(satir.KayitSetiVerIptal())
                        UrunDisponse(satir)
                    End If
                End If
            End If
        Next
        ' After the loop, the totals, the selected-row count and the left button panel are reset.
        ' Kaydetiptal then gets the reason, the collected records and the summed amount.
        AltToplamAlGoster(True, True, 1, True)
        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle(1, 0)
        Kaydetiptal(iptalSebebi, kayitayristList, True, iptalToplami)
    End Sub


#End Region

    ''' <summary>
    ''' Disposes a removed row. When more than one screen exists and IkinciEkranFrm is open, that
    ''' form is first told to drop the row by Id, and SatirTextChanged is detached; outside that
    ''' case the handler is not detached before Dispose.
    ''' </summary>
    Private Sub UrunDisponse(ByVal urun As Satir)
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.FormAcikmi("IkinciEkranFrm") Then
            My.Forms.IkinciEkranFrm.UrunIptal(urun.Id)
            RemoveHandler urun.TextChanged, AddressOf SatirTextChanged
            RemoveHandler urun.TextChanged, AddressOf SatirTextChanged
        End If
        urun.Dispose()
    End Sub


End Class
