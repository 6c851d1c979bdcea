Imports Extensions
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves lines with Mars = 1 whose printer is in the list to Mars = 2 and marks them printed;
    ''' lines with any other Mars value are left alone, and a Nothing or empty list changes nothing.
    ''' </summary>
    Private Sub YazildiOlarakIsaretleMarsVarmi(ByVal yazilanlarMars As List(Of Integer))
        If Not IsNothing(yazilanlarMars) AndAlso yazilanlarMars.Count > 0 Then
            For Each urun As Satir In urunlerPanel.Controls
                If urun.Mars = 1 Then
                    If YaziciVarmi(yazilanlarMars, urun) Then
                        urun.Mars = 2

                        urun.Ad = urun.Ad

                        urun.Yazildi = True
                        urun.Degisti(False)

                    End If

                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reprints the selected lines to the kitchen. For takeaway (GetMasaId() = 0) it returns at
    ''' once when Sabitler.PaketServisMutfagaYazilmaz is set. The selected line ids are joined with
    ''' ListToString and sent with the receipt Id; the returned list holds the printers that
    ''' printed.
    ''' </summary>
    Private Sub YazMutfagaTekrar(Optional isDizayn As Boolean = False)
        If Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0 Then Return
        Dim secilenler As New List(Of String)
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Secilimi Then secilenler.Add(urun.Id.ToString)
        Next
        Dim yazilanlar As List(Of Integer) = Sabitler.PrintFastReport.MutfagaYazTekrar(Sabitler.ListToString(secilenler), Id, isDizayn)
        If Not IsNothing(yazilanlar) AndAlso yazilanlar.Count > 0 Then
            For Each urun As Satir In urunlerPanel.Controls
                If urun.Secilimi Then
                    ' A line counts as printed if any of its three printer fields is in the
                    ' returned list; for example Yazici = 3 with a returned list of {3, 5} marks
                    ' the line printed even when Yazici2 and Yazici3 match nothing.
                    If yazilanlar.Contains(urun.Yazici) OrElse yazilanlar.Contains(urun.Yazici2) OrElse yazilanlar.Contains(urun.Yazici3) Then
                        urun.Yazildi = True
                        urun.Degisti(False)
                    End If
                End If
            Next
        End If
        ' Selection is cleared on every line whatever the print result, so the next action starts
        ' with no lines selected.
        For Each urun As Satir In urunlerPanel.Controls
            urun.Secilimi = False
        Next
    End Sub

    ''' <summary>
    ''' Prints an exchange slip for the selected lines, with the receipt Id and table id; unlike the
    ''' kitchen reprint, no line is marked printed. The selection is cleared afterwards.
    ''' </summary>
    Private Sub YazDegisimFisi(Optional isDizayn As Boolean = False)

        Dim secilenler As New List(Of String)
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Secilimi Then secilenler.Add(urun.Id.ToString)
        Next
        Sabitler.PrintFastReport.DegisimFisiYaz(Id, Sabitler.ListToString(secilenler), _masa.GetId(), isDizayn)
        For Each urun As Satir In urunlerPanel.Controls
            urun.Secilimi = False
        Next

    End Sub

    ''' <summary>
    ''' Prints name labels for the selected lines with the given name, then clears the selection the
    ''' same way as the other reprint methods.
    ''' </summary>
    Private Sub YazAdEtiketi(isDizayn As Boolean, adi As String)
        Dim secilenler As New List(Of String)
        For Each urun As Satir In urunlerPanel.Controls
            If urun.Secilimi Then secilenler.Add(urun.Id.ToString)
        Next
        Sabitler.PrintFastReport.AddEtiketiYaz(Id, Sabitler.ListToString(secilenler), isDizayn, adi)
        For Each urun As Satir In urunlerPanel.Controls
            urun.Secilimi = False
        Next
    End Sub

    ''' <summary>
    ''' Looks up a customer by card number with the LOCAL connection, doubling single quotes so the
    ''' number stays inside the SQL literal. Returns False only when no customer is found. Every
    ''' other path returns True, including a payment in progress and a card already used today,
    ''' where no customer is selected, so True means the card was recognised, not that it was
    ''' applied.
    ''' </summary>
    Private Function CariBulKartNodan(ByVal kartNo As String) As Boolean
        Dim cariInf As KartNodanAranaCariDto = DataDapper.GetValue(Of KartNodanAranaCariDto)("EXEC POS_CARI_KARTTAN_ARA @KART_NO='" & kartNo.Trim.Replace("'", "''") & "'", False, 120, "LOCAL")
        If Not IsNothing(cariInf) Then
            If _tahsilatSuruyor Then
                Return True
            End If
            ' Cards limited to one use a day are checked against today's use; if one is found, a
            ' restriction message shows for 2000 ms and the card is not applied.
            If cariInf.GUNDE_BIR_KEZ_KULLANILIR Then
                If Sabitler.DblLocal.Has("EXEC POS_KARTNO_BUGUN_KULANIMISMI @KART_NO='" & kartNo.Trim.Replace("'", "''") & "'", False, 120, "LOCAL") Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KART_BUGUN_KULLANILMIS", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return True
                End If
            End If
            ' The card's customer is selected with the card number and no address (0).
            CariSecildi(cariInf.ID, kartNo, 0)
            ' When automatic products are set up, each barcode linked to the card is added through
            ' BarkoddanAra. Only when that list is not empty is the card's closing flag checked,
            ' and if it is set the credit collection runs with True.
            If KartaOtomatikUrun.GetInstance.Has Then
                Dim stokBarkodlari As List(Of String) = KartaOtomatikUrun.GetInstance.GetBarkod(kartNo)
                If stokBarkodlari.ExNotEmptyList Then
                    For Each stokBarkod As String In stokBarkodlari
                        BarkoddanAra(stokBarkod, False, 0, 0, False, True, "")
                    Next
                    If KartaOtomatikUrun.GetInstance.HasKapama(kartNo) Then
                        VeresiyeTahsilatIslemi(True)
                    End If
                End If
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Order of checks: permission, then closed document, then optional face recognition, then
    ''' either editing the current customer or opening the customer list.
    ''' </summary>
    Private Sub CariSec_Click(sender As Object, e As EventArgs) Handles CariSecBtn.Click
        If Sabitler.Yetki.CariSecemez Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If Sabitler.YuzTanima Then
            Using yuzTanimaFrm = New MagicFaceFrm()
                yuzTanimaFrm.ShowDialog()
                ' On OK the recognised customer is selected, and the method stops if Carii is then
                ' a real customer; if it is still the default customer, it falls through to the
                ' list. Ignore resets to the default customer and stops. Any other result
                ' continues to the normal flow.
                Select Case yuzTanimaFrm.DialogResult
                    Case System.Windows.Forms.DialogResult.OK
                        CariSecildi(yuzTanimaFrm.CariId, yuzTanimaFrm.KartNo, 0)
                        If Carii.Id <> Sabitler.VarsayilanCari Then Exit Sub
                    Case System.Windows.Forms.DialogResult.Ignore
                        CariSecildi(Sabitler.VarsayilanCari, "", 0)
                        Exit Sub
                End Select
            End Using
        End If
        Try
            ' The button is disabled while the dialog is open so repeated clicks cannot open it
            ' again; Finally re-enables it even if an exception is thrown.
            CariSecBtn.Enabled = False
            If Carii.Id <> Sabitler.VarsayilanCari Then
                CariEdit()
            Else
                CariListeAc()
            End If
        Finally
            CariSecBtn.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' OK with an Id above zero selects that customer with the chosen address. CLng_ with default 0
    ''' makes a missing or non-numeric Id behave like a cancel, which only runs CariDegisti and
    ''' clears the info label.
    ''' </summary>
    Private Sub CariListeAc()
        Using cars As New CariSecFrm()
            cars.ShowDialog()
            If cars.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso Sabitler.CLng_(cars.Id, 0) > 0 Then
                CariSecildi(cars.Id, "", cars.AdresId)
            Else
                CariDegisti()
                SON_SATIR.Text = String.Empty
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the current customer with its address. OK with Id &gt; 0 selects the customer again,
    ''' so edits are reloaded through CariSecildi; Abort switches to the customer list; any other
    ''' result does nothing.
    ''' </summary>
    Private Sub CariEdit()
        Using fc As New Carifrm
            fc.Id = Carii.Id
            fc.TempAdres = Carii.CariAdresId
            fc.ShowDialog()
            If fc.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso fc.Id > 0 Then
                CariSecildi(fc.Id, "", fc.Bilgi.Adres)
            ElseIf fc.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                CariListeAc()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Order: permission, remember the old customer and temporary discount, load the new customer
    ''' through the risk-limit check, delete the receipt's customer note if it changed, prepaid
    ''' check, address.
    ''' Only if the customer actually changed does it reprice, apply discounts, refresh totals and
    ''' display, save and look for pending orders; otherwise it only refreshes the button name.
    ''' </summary>
    Private Sub CariSecildi(ByVal secilenCari As Long, Optional ByVal kartno As String = "", Optional adresId As Long = 0)
        If Not CariDegistirmeIzni(secilenCari) Then Exit Sub
        Dim eskiCari As Long = Carii.Id
        Dim gIskonto As Decimal = Carii.GeciciIskonto
        ' Carii takes the value returned by the limit check, so the change test below compares
        ' eskiCari with that customer rather than with secilenCari.
        Carii = KontrolRiskLimitiAsimiVarmiGunlukAylik(secilenCari, eskiCari, kartno)
        ' The note goes only when the customer changes, before the prepaid check can reject it.
        If eskiCari <> Carii.Id Then Notlar.Delete(Id, Notlar.Tip.CARI_FIS_NOTU)
        If Carii.OnOdemeliKart Then
            ' Remaining amount = total - customer discount - payments taken. Example: 150 - 10 -
            ' 40 = 100; with a prepaid balance of 80, 100 > 80 shows the limit warning, sets the
            ' default customer and exits before any repricing.
            Dim kalanBakiye As Decimal = Me.Toplamlar.Tutar - Me.Toplamlar.CariIndirimTutari - Me.Toplamlar.GetTahsilatTotal
            If (kalanBakiye > Carii.OnOdemeBakiyesi()) Then
                VeresiyeLimitUyarisi()
                Carii = New Cari With {.Id = Sabitler.VarsayilanCari}
                Exit Sub
            End If
        End If
        ' An address is only overwritten when a positive id is passed; 0 keeps the customer's own
        ' address.
        If adresId > 0 Then
            If Carii.CariAdresId <> adresId Then
                Carii.CariAdresId = adresId
            End If
        End If
        If eskiCari <> Carii.Id Then
            FIYAT_SEC.Text = Carii.StokFiyatAd
            ' Reprices when no temporary price list is set and the user's list differs from the
            ' customer's, or when a temporary list is set and differs from it, or always when
            ' discount definitions are in use. Example: GeciciFiyatId = 0, KullaniciFiyatId = 1,
            ' customer list 2 gives a reprice.
            If (GeciciFiyatId = 0 AndAlso Sabitler.KullaniciFiyatId <> Carii.StokFiyatId) _
                OrElse (GeciciFiyatId <> 0 AndAlso GeciciFiyatId <> Carii.StokFiyatId) _
            OrElse Sabitler.IskontoTanimlariKullanilirmi Then
                'fiyat gecici fiyat seçilmemis ve kullanici fiyati ile carinin fiyati eşit değilse
                'veya gecici fiyat seçilmisse ve gecici fiyat carinin fiyatı ile eşit değilse
                For Each urun As Satir In urunlerPanel.Controls
                    If Not IsNothing(urun) Then
                        ' Lines whose unit is in FiyatSorulacakBirim keep the price entered at
                        ' sale.
                        If Not Sabitler.FiyatSorulacakBirim.Contains(urun.StokBirimId) Then
                            ' A line whose price differs from its list price and is not a service
                            ' charge line is only repriced after the user confirms with OK; all
                            ' other lines are repriced without asking.
                            If urun.ListeFiyati <> urun.Fiyat AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(urun.Barkod) Then
                                Using sma As New SorMesajciFrm
                                    sma.MesajBasligi = urun.Ad
                                    sma.MesajMetni = "URUNDE_FIYAT_ELLE_DEGISTRILMIS"
                                    sma.ShowDialog()
                                    If sma.DialogResult = System.Windows.Forms.DialogResult.OK Then
                                        urun.FiyatiUygula = Carii.StokFiyatId
                                        urun.Degisti(False)
                                    End If
                                End Using
                            Else
                                urun.FiyatiUygula = Carii.StokFiyatId
                                urun.Degisti(False)
                            End If
                        End If
                    End If
                Next
            End If
            ' Every line is refreshed here, even when no repricing took place.
            For Each urun As Satir In urunlerPanel.Controls
                urun.Degisti(False)
            Next
            ' If the new customer has a percentage discount and a temporary discount existed, the
            ' user chooses whether to keep the temporary one. If the customer has no discount, the
            ' old temporary rate is reapplied without asking, even when it is 0.
            If Utility.Util.IndirimYuzdesi(Carii.Iskonto) > 0 Then
                If gIskonto > 0 Then
                    Using sma As New SorMesajciFrm

                        sma.MesajBasligi = Utility.Util.IskontoDuzenle(Carii.Iskonto)
                        sma.MesajMetni = "CARI_ISKONTOSU_VAR_GEÇICI_ISKONTOYU"
                        sma.ShowDialog()
                        If sma.DialogResult = System.Windows.Forms.DialogResult.OK Then
                            CariGeciciIndirimiUygulaOran(gIskonto)
                        End If
                    End Using
                End If
            Else
                CariGeciciIndirimiUygulaOran(gIskonto)
            End If

            ' Stored so the next customer change compares against this customer's price list.
            GeciciFiyatId = Carii.StokFiyatId
            AltToplamAlGoster(True, True, 1, False)
            Gosterge.GetInstance.PosCariSecildi(Carii)
            ' A special-day text takes priority over the balance; the default customer clears the
            ' label.
            If Carii.OzelGun.ExNotEmpty AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad) & vbNewLine & Carii.OzelGun
            ElseIf Carii.Id <> Sabitler.VarsayilanCari Then
                If Sabitler.Yetki.CariBakiye Then
                    ' With balance permission, staff balances are still hidden when
                    ' PersonelBakiyesiniGormez is set and PERSONEL_MI finds the customer.
                    If Sabitler.Yetki.PersonelBakiyesiniGormez AndAlso Sabitler.DblLocal.Has("EXEC PERSONEL_MI @ID=" & Carii.Id, True, 120, "LOCAL") Then
                        SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad)
                    Else
                        Dim txtBaky As String
                        ' A negative balance is shown as Borcu and a positive one as Alacagi, both
                        ' as absolute values; for example -25.5 gives "Borcu : " followed by the
                        ' rounded 25.5. A zero balance leaves an empty second line.
                        If Carii.Bakiye < 0 Then
                            txtBaky = Sabitler.SabitText.Borcu & " : " & Sabitler.Yuvarla(Math.Abs(Carii.Bakiye))
                        ElseIf Carii.Bakiye > 0 Then
                            txtBaky = Sabitler.SabitText.Alacagi & " : " & Sabitler.Yuvarla(Math.Abs(Carii.Bakiye))
                        Else
                            txtBaky = String.Empty
                        End If
                        SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad) & vbNewLine & txtBaky
                    End If
                Else
                    ' Without balance permission the name is shown in full, not shortened.
                    SON_SATIR.Text = Carii.Ad
                End If
            Else
                SON_SATIR.Text = String.Empty
            End If
            ' The receipt is saved with the new customer before CariDegisti and BekleyenPaketVarmi
            ' run.
            Kaydet(0, Nothing, "CariSecildi", Nothing, DateTime.MinValue, False)
            Call CariDegisti()
            Call BekleyenPaketVarmi()
            KayitsizFisCariNotu()
        Else
            CariButtonSetName()
        End If

    End Sub

    ''' <summary>
    ''' Keeps the first 40 characters and appends " ..." only when the name is longer.
    ''' </summary>
    Private Function SonsatirBilgiKisalt(value As String) As String
        If Len(value) <= 40 Then Return Mid(value, 1, 40)
        Return Mid(value, 1, 40) & " ..."
    End Function

    ''' <summary>
    ''' Shows the customer's receipt note on the label only for a receipt with Id = 0 and a real
    ''' customer; otherwise the label is left as it is.
    ''' </summary>
    Private Sub KayitsizFisCariNotu()
        If Id = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.CariPosFisNotu.ExNotEmpty Then
            LabelBelgeNotu.Text = Carii.CariPosFisNotu
        End If
    End Sub

    ''' <summary>
    ''' Saves the customer's receipt note under the receipt Id as a CARI_FIS_NOTU note; an empty
    ''' note saves nothing.
    ''' </summary>
    Private Sub CariNotuKaydet()
        If Carii.CariPosFisNotu.ExNotEmpty Then
            Dim nt As New Notlar
            nt.NewSave(Id, Carii.CariPosFisNotu, Notlar.Tip.CARI_FIS_NOTU)
        End If
    End Sub

    ''' <summary>
    ''' With Id = 0, card-package mode loads the customer's open takeaway order (MASA = 0) through
    ''' Bul without asking. Otherwise, unless merging is disabled, it asks, loads any open order and
    ''' removes it from the pending list. For a saved receipt, another open order is merged in with
    ''' FisIceriginiAl.
    ''' </summary>
    Private Sub BekleyenPaketVarmi()
        If Carii.Id = Sabitler.VarsayilanCari Then Exit Sub
        If Id = 0 Then
            Dim idGetir As Long
            If Sabitler.KartOkutuldugundaPaketteAra Then
                ' An id of 0 from GetLong is treated as no open order.
                idGetir = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE MASA=0 AND KAPANDI=0 AND CARI=" & Carii.Id)
                If idGetir > 0 Then
                    Bul(idGetir)
                End If
            Else
                If Not Sabitler.BekleyenleriBirlestirYapilmaz Then
                    idGetir = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND CARI=" & Carii.Id)

                    If idGetir > 0 AndAlso Sabitler.SorSoru("CARIYE_AIT_BEKLEYEN_BELGEYI_EKRANA_ALAYIIMI", Carii.Ad, "", False, False, True, "EVET", "HAYIR", 0, False) Then
                        Call Bul(idGetir)
                        BekleyenlerdenSil(idGetir)
                        BekleyenBotunuRenkKotrolu()
                    End If
                End If
            End If
            'Bu cariye ait bekleyen bir paket varmı baklmalı
            'Varsa var mı diye sormalı ve içeriğini getirmeli
            'içeriği getirirkende hem ekrana alan hem sonra kapatılan olabilir
        Else
            'bekleyenleri birleştirme yapılmicak ise hic bir sey yapma . Acik belgeyi üzersine bir sey eklenmez
            'bir paket varmı ise bu pakette kullan

            If Not Sabitler.BekleyenleriBirlestirYapilmaz AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                Dim idGetir As Long
                If Sabitler.KartOkutuldugundaPaketteAra Then
                    ' ID <> Id keeps the current receipt from being merged into itself.
                    idGetir = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE MASA=0 AND KAPANDI=0 AND ID <>" & Id & " AND CARI=" & Carii.Id)
                Else
                    idGetir = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND ID <>" & Id & " AND CARI=" & Carii.Id)
                End If

                ' When BekleyenleriBirlestirmeSorusu is off the merge runs without asking;
                ' short-circuiting means the question is only asked when it is on.
                If idGetir > 0 AndAlso (Not Sabitler.BekleyenleriBirlestirmeSorusu OrElse Sabitler.SorSoru("CARIYE_AIT_BEKLEYEN_BELGEILE_BIRLESTIREYIM_MI", Carii.Ad, "", False, True, True, "EVET", "HAYIR", 0, False)) Then
                    Call FisIceriginiAl(idGetir)
                    ' After the merge the other order's table lock is released, the receipt is
                    ' saved, totals are refreshed, and the other order is removed from the pending
                    ' list.
                    MobilKasaManage.Instance.MasaKilidiKaldir(idGetir)

                    Kaydet(0, Nothing, "CariSecimi", Nothing, DateTime.MinValue, False)
                    AltToplamAlGoster(True, True, 1, True)
                    BekleyenlerdenSil(idGetir)
                    BekleyenBotunuRenkKotrolu()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks only when a saved receipt with lines has a real customer and a different one is chosen;
    ''' in every other case the change is allowed, so a new receipt (Id = 0) never asks.
    ''' </summary>
    Private Function CariDegistirmeIzni(yeniSecilenCari As Long) As Boolean
        If Id > 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.Id <> yeniSecilenCari AndAlso urunlerPanel.Controls.Count > 0 Then
            If Not Sabitler.SorSoru("BELGENIN_CARISINI_DEGISTIRMEK_ISTIYORMUSUNUZ", "DIKKAT", Carii.Ad, False, True, True, "EVET", "HAYIR", 0, False) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Any change to the button text reloads the points and intelligence note, recolours the button
    ''' and updates PARK.
    ''' </summary>
    Private Sub CariSec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CariSecBtn.TextChanged
        If Carii.Id <> Sabitler.VarsayilanCari Then
            CariPuanParaVeIstihbaratinaBak()
        Else
            PuanPara = 0
        End If
        CariYazisiDegisti()
        ParkEnable()

    End Sub

    Private Sub CariPuanParaVeIstihbaratinaBak()
        If Carii.Id <> Sabitler.VarsayilanCari Then
            ' Example: 120 points with a money value of 0.05 per point gives PuanPara = 6.
            PuanPara = (Sabitler.DblLocal.GetDecimal("CARI_PUN_VER @ID=" & Carii.Id)) * Sabitler.PuaninParasalKarsiligi
            If Sabitler.Yetki.CariIstihbaratlariGorur Then
                Dim aciklama As String
                aciklama = Sabitler.DblLocal.GetString("SELECT  [dbo].[HTML_TO_TEXT](AD) AS ACIKLAMA FROM ISTIHBARAT   WHERE ID=" & Carii.Id).Trim
                If String.IsNullOrWhiteSpace(aciklama) Then Exit Sub
                ' Shows at most the first 200 characters, with tabs and line breaks replaced, as
                ' an error-type message for 2000 ms; blank text shows nothing.
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, Sabitler.FirmaAdi, Mid(aciklama, 1, 200).ExReplaceTabAndEnter, True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)


            End If
        End If

    End Sub
    ''' <summary>
    ''' Exits when the feature flag is off or the list is Nothing or empty; only the first product
    ''' whose Id matches stok.Stok shows its note, for 4000 ms.
    ''' </summary>
    Private Sub StokIstihbaratiGoster(ByVal stok As Satir)

        If Not Sabitler.PosStokIstihbaratiDegisebilirmi OrElse IsNothing(Sabitler.IstihbaratiOlanUrunler) OrElse Sabitler.IstihbaratiOlanUrunler.Count = 0 Then Exit Sub
        For Each su In Sabitler.IstihbaratiOlanUrunler
            If su.Id = stok.Stok Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "", Mid(su.Ad, 1, 200).ExReplaceTabAndEnter, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
        Next
    End Sub

    Private Sub CariYazisiDegisti()
        If String.IsNullOrWhiteSpace(CariSecBtn.Text) Then
            CariSecBtn.BackColor = Color.CornflowerBlue
        Else
            CariSecBtn.BackColor = Color.DarkSlateBlue
        End If
    End Sub

    ''' <summary>
    ''' Parking is allowed only with a real customer or a selected table.
    ''' </summary>
    Private Sub ParkEnable()
        If Carii.Id <> Sabitler.VarsayilanCari OrElse _masa.GetId() > 0 Then
            PARK.Enabled = True
        Else
            PARK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The open table id is published in Sabitler.MasaSuAnAcikOlan while the selection runs;
    ''' Finally resets it to 0 and re-enables the button even on an exception.
    ''' </summary>
    Private Sub MasaSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasaSecBtn.Click
        Try
            If Not IsNothing(_masa) Then
                Sabitler.MasaSuAnAcikOlan = _masa.GetId
            End If
            MasaSecBtn.Enabled = False
            MasaSecimTusunaBasildi(Nothing)
        Finally
            Sabitler.MasaSuAnAcikOlan = 0
            MasaSecBtn.Enabled = True
        End Try
    End Sub

    Private Sub Bol_Click(sender As Object, e As EventArgs) Handles BOL.Click
        BolMethod()
    End Sub

    ''' <summary>
    ''' Moves the selected lines into a new receipt. Guards in order: database connection, table
    ''' open elsewhere (restaurants), closed document, then the cancel/complimentary check with its
    ''' message key. It needs more than one line and either a real customer or a table.
    ''' </summary>
    Private Sub BolMethod()
        Dim isAnythingWhithDokunus As Boolean = False
        Try
            If Not KontrolDatabaseBaglantisi() Then Exit Sub
            If Sabitler.IsRestorant AndAlso MasaBaskasindaAcik() Then Return
            If KontrolBelgeIslemeKapadi(False) Then Exit Sub
            Dim msgKey As String = "TUM_URUNLER_BOLUNEMEZ_MASAYI_TASIMA_YAPINIZ"
            If KontrolIptalIkramBol(msgKey, False, False) Then Exit Sub
            If urunlerPanel.Controls.Count > 1 Then
                ' Total before the split, saved as a MASA_BOLME note on the old receipt; for
                ' example 200 - 20 gives a note ending in 180.
                Dim eskiToplam As Decimal = Toplamlar.Tutar - Toplamlar.CariIndirimTutari

                'eger cari varsa veya masa boş degilse
                If Carii.Id <> Sabitler.VarsayilanCari Or _masa.GetId <> 0 Then
                    ' Sabitler.Bolunenler is shared, so it is cleared first; one selected service
                    ' charge line stops the whole split before any line is removed.
                    Sabitler.Bolunenler.Clear()
                    For Each urn As Satir In urunlerPanel.Controls
                        If urn.Secilimi Then
                            If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(urn.Barkod) Then
                                Sabitler.Bolunenler.Add(urn)
                            Else
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSONIYE_URUNU_BOLUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                Exit Sub
                            End If
                        End If
                    Next

                    ' Runs backwards because UrunDispose removes controls from the collection; a
                    ' forward loop would skip lines as indices shift.
                    For i As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                        Dim urn As Satir = TryCast(urunlerPanel.Controls(i), Satir)
                        If urn.Secilimi Then UrunDispose(urn)
                    Next
                    urunlerPanel.SeciliUrunSayisi = 0
                    KisiSayisiniHesapla(True)
                    ' In restaurants with a required guest count, the count is asked again when it
                    ' comes out as 1.
                    If Sabitler.IsRestorant AndAlso Sabitler.PosKisisayisiZorunlu AndAlso Sabitler.CInt_(KISI_SAYISI.Text, 0) = 1 Then KisiSayisiSor()

                    AltToplamAlGoster(True, True, 1, False)
                    Refnumber = 0
                    RefnumberText = ""
                    Dim ntt As New Notlar
                    ntt.NewSave(Id, Sabitler.Dil.Cevir("BOLUNMEDEN_ONCEKI_TUTAR", False) & eskiToplam, Notlar.Tip.MASA_BOLME)


                    ' The old receipt is saved as order type 3 without a table and type 2 with
                    ' one.
                    If _masa.GetId = 0 Then
                        PosSiparisTipi = 3
                        'mobil masaya bölmede gidiyor zaten mobil tarafindan yazılacak
                        Kaydet(0, Nothing, "Bol-1", Nothing, DateTime.MinValue, True)
                    Else
                        PosSiparisTipi = 2
                        Kaydet(0, Nothing, "Bol-2", Nothing, DateTime.MinValue, True)
                    End If

                    ' Id and the table text are captured before Yeni replaces them; the text is
                    ' later saved as a note on the new receipt.
                    Dim eskiid As Long = Id
                    Dim txt As String = "(" & MasaSecBtn.Text & ")"

                    ' Set before Yeni so the Finally block discards queued touches from this point
                    ' on, even if an exception is thrown.
                    isAnythingWhithDokunus = True

                    'Yeni eski bileti silmeden bölünürse acikdi2 işaretli masa sorulur 
                    Call Yeni(Nothing, 0, 0, -1, "", "", True)

                    bolunenMasaId = eskiid

                    ' u counts the copied lines; the first one triggers KaydetIlkSatir("BOL"), and
                    ' a failed save returns before any line is added.
                    Dim u As Integer
                    For Each bs As Satir In Sabitler.Bolunenler
                        Dim yeniUrun As New Satir
                        If u = 0 Then
                            If Not KaydetIlkSatir("BOL") Then Exit Sub
                        End If
                        u += 1
                        ' The copy keeps the original line Id, and UrunKopyala fills it for the
                        ' new receipt Id.
                        yeniUrun.Id = bs.Id
                        Pos_Ekrani_Method.UrunKopyala(Id, bs, yeniUrun, Nothing, 0, Nothing)
                        'başkalarının satırlarını fiyat hesaplama gibi 
                        'eventleri çağırmadan yüklesin diye
                        'eventlerden sonra ekliyoruz
                        urunlerPanel.Controls.Add(yeniUrun)
                        Call XIkinciEkraniYenile(yeniUrun)
                        yeniUrun.Degisti(False)
                        UrunEvent(yeniUrun)
                    Next

                    Dim ntx As New Notlar
                    ntx.NewSave(Id, txt, Notlar.Tip.MASA_BOLME)

                    ' Seats are moved from the old receipt to the new one.
                    Sabitler.DblLocal.SaveRow("EXEC POS_GECICI_MASA_BOL_SANDALYE_TASI @ESKI=" & bolunenMasaId & ",@YENI=" & Id, True)
                    Call KisiSayisiniHesapla(True)
                    Call BelgeNotuGuncelle()
                    AltToplamAlGoster(True, True, 1, True)
                    ' With promotions present, the old receipt is recalculated; all the work
                    ' happens when YenidenHesapla is created and disposed, so the Using block is
                    ' empty.
                    If _hasPromosyonUrun OrElse _hasPromosyonToplam Then
                        Using New YenidenHesapla(bolunenMasaId, False)

                        End Using
                    End If
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CARI_MASA_SECILMEDDEN_BOUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TEK_URUN_MASAYI_TASIMA_YAPINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        Finally
            If isAnythingWhithDokunus Then
                NativeMethods.BirikmisDokunuslariAt()
            End If
        End Try
    End Sub

End Class
