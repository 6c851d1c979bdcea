' Handles row-level actions on the point-of-sale screen's product panel: changing prices on
' selected rows, applying percentage discounts, moving selected rows to a new document, splitting
' multi-unit rows, and printing labels or an adisyon for selected rows. Each handler walks
' urunlerPanel.Controls as Satir rows and acts on those with Secilimi set. It calls Degisti on
' each row it changes, then AltToplamAlGoster to refresh the totals. Most handlers start with a
' KontrolBelgeIslemeKapadi or KontrolMasaKapandi guard and end by clearing the selection or the
' barcode entry. Aranan.Text is read as either a typed unit price or a discount rate, depending on
' the handler.
Imports P_POS.Fonksiyonlar
Imports P_POS.ClsPayment
Imports P_POS.Sabitler
Imports DRANOTRO.Ortak
Imports DRANOTRO.Cip
Imports DRANOTRO.FiscalPrinter.SYBENO
Imports P_POS.XtraFormAsync

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "Satir Islemleri"
#Region "Tan?mdan Al"
    ''' <summary>
    ''' Sets a new price on selected rows by one of two routes. If the user may only pick a defined
    ''' price, or has not typed a number in Aranan, the price is chosen from FiyatSecFrm. Otherwise
    ''' the typed number becomes the row's new price, checked against the discount or increase
    ''' limits.
    ''' </summary>
    Private Sub SatirFiyatiDegis_Click(sender As Object, e As EventArgs) Handles SATIR_FIYAT_DEGIS.Click
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub

        ' Defined-price-only route. The current GeciciFiyatId and FIYAT_SEC text are saved first,
        ' because the dialog's choice is read back through GeciciFiyatId and both must be put back
        ' afterwards.
        If Yetki.SatirFiyatDegisimiTanimiFiyattan Then
            Dim id = GeciciFiyatId
            Dim fiyatText = FIYAT_SEC.Text

            Using secimFormu As New FiyatSecFrm
                secimFormu.ShowDialog()
                ' A zero GeciciFiyatId after the dialog closes means no price was chosen, so no
                ' row is touched.
                If GeciciFiyatId <> 0 Then
                    '? olmussa yap?lacak is....
                    For Each ctrl As Satir In urunlerPanel.Controls
                        If IsNothing(ctrl) Then Continue For
                        If Not ctrl.Secilimi Then Continue For
                        ' Unlike the other two branches, this one also skips rows that are already
                        ' collected (TahsilEdildi).
                        If ctrl.TahsilEdildi Then Continue For
                        If ctrl.Barkod.Trim = PosGarsoniyeUrunu Then Continue For
                        If ctrl.IslemDurumu = Satir.SatirIslemDurumu.Mustereden_Istendi Then Continue For
                        If ctrl.IslemDurumu = Satir.SatirIslemDurumu.KOD_Verildi Then Continue For

                        ' A row with a nonzero IkramOncesiFiyat gets the chosen price on that
                        ' stored price instead of the live one.
                        If ctrl.IkramOncesiFiyat = 0 Then
                            ctrl.FiyatiUygula = GeciciFiyatId
                        Else
                            ctrl.IkramOncesiFiyatiUygula = GeciciFiyatId
                        End If
                        ctrl.Degisti()
                    Next

                    ' Totals are refreshed once after all rows change. The saved price id and
                    ' label are then restored, so the screen's own price choice is unchanged by
                    ' this one-off action.
                    AltToplamAlGoster(True, True, 1, True)
                    GeciciFiyatId = id
                    FIYAT_SEC.Text = fiyatText
                End If
            End Using
        Else
            If IsNumeric(Aranan.Text) Then

                For Each ctrl As Satir In urunlerPanel.Controls
                    If IsNothing(ctrl) Then Continue For

                    If Not ctrl.Secilimi Then Continue For
                    If ctrl.Barkod.Trim = PosGarsoniyeUrunu Then Continue For
                    If ctrl.IslemDurumu = 1 Then Continue For
                    If ctrl.IslemDurumu = Satir.SatirIslemDurumu.Mustereden_Istendi Then Continue For
                    Dim kullaniciTanimFiyat = CDec_(Aranan.Text, 0)
                    ' A typed price at or below the list price is treated as a discount and needs
                    ' discount permission. A price above the list price is treated as an increase
                    ' and needs increase permission.
                    If ctrl.ListeFiyati >= kullaniciTanimFiyat Then
                        ' indirim yapt?rman gerekiyor
                        If KontrolIndirimYapabilir() Then
                            Dim fisLimitiAsti As Boolean
                            ' The receipt limit is checked only when YazarkasaMarkasi is nonzero.
                            ' The projected total replaces this row's current amount with the
                            ' typed price times the quantity. Example: total 900, typed 40,
                            ' quantity 3, row amount 150 gives 900 + 120 - 150 = 870, compared
                            ' with FisLimiti.
                            If YazarkasaMarkasi <> 0 Then
                                fisLimitiAsti =
                                    Toplamlar.GetFisTotal +
                                    CDec_(Aranan.Text.Trim, 0) * ctrl.Miktar - ctrl.Tutar >
                                    FisLimiti
                                ' Once the user approves going over the limit, FisLimitiAsmaOnayi
                                ' stays True, so later rows and later calls do not ask again.
                                If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsti Then
                                    If Not SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True) Then
                                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    Else
                                        FisLimitiAsmaOnayi = True

                                        ' The discount percent is 100 minus the typed price as a
                                        ' percent of the list price. Example: list 50, typed 40
                                        ' gives 100 - 80 = 20, allowed only if
                                        ' _geciciPosIskontoUstLimit is at least 20.
                                        If 100 - (CDec_(Aranan.Text.Trim, 0) * 100 / ctrl.ListeFiyati) <=
                                           _geciciPosIskontoUstLimit Then

                                            ' Arttirim is zeroed before Yenifiyat is set, so the
                                            ' typed price replaces any earlier increase on the
                                            ' row.
                                            ctrl.Arttirim = 0
                                            ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                            ctrl.Degisti()
                                        Else
                                            Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        End If


                                    End If
                                Else
                                    If 100 - (CDec_(Aranan.Text.Trim, 0) * 100 / ctrl.ListeFiyati) <=
                                       _geciciPosIskontoUstLimit Then

                                        ctrl.Arttirim = 0
                                        ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                        ctrl.Degisti()
                                    Else
                                        Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    End If
                                End If

                            Else

                                If 100 - (CDec_(Aranan.Text.Trim, 0) * 100 / ctrl.ListeFiyati) <=
                                   _geciciPosIskontoUstLimit Then

                                    ctrl.Arttirim = 0
                                    ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                    ctrl.Degisti()
                                Else
                                    Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                End If
                            End If
                        End If
                    Else
                        '??render arttirim yapt?rman gerekiyor
                        If KontrolArttirimYapabilir() Then

                            If YazarkasaMarkasi <> 0 Then

                                ' The same receipt-limit projection as in the discount path, here
                                ' for a price above the list price.
                                Dim fisLimitiAsti = (Toplamlar.GetFisTotal + (CDec_(Aranan.Text.Trim, 0) * ctrl.Miktar)) -
                                                    ctrl.Tutar >
                                                    FisLimiti
                                If Not FisLimitiAsmaOnayi AndAlso fisLimitiAsti Then
                                    If Not SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True) Then
                                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    Else
                                        FisLimitiAsmaOnayi = True
                                        ' The increase percent is measured over the list price.
                                        ' Example: list 50, typed 60 gives (60 - 50) * 100 / 50 =
                                        ' 20, compared with _geciciPosArtirimUstLimit. A list
                                        ' price of zero passes at once, and OrElse keeps the
                                        ' division from running.
                                        If ctrl.ListeFiyati = 0 OrElse ((CDec_(kullaniciTanimFiyat, 0) - ctrl.ListeFiyati) * 100 / ctrl.ListeFiyati) <=
                                           _geciciPosArtirimUstLimit Then
                                            ctrl.Arttirim = 0
                                            ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                            ctrl.Degisti()
                                        Else
                                            Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                        End If
                                    End If
                                Else
                                    If ctrl.ListeFiyati = 0 OrElse ((CDec_(kullaniciTanimFiyat, 0) - ctrl.ListeFiyati) * 100 / ctrl.ListeFiyati) <=
                                       _geciciPosArtirimUstLimit Then
                                        ctrl.Arttirim = 0
                                        ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                        ctrl.Degisti()
                                    Else
                                        Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                    End If
                                End If
                            Else
                                If ctrl.ListeFiyati = 0 OrElse ((CDec_(kullaniciTanimFiyat, 0) - ctrl.ListeFiyati) * 100 / ctrl.ListeFiyati) <=
                                   _geciciPosArtirimUstLimit Then
                                    ctrl.Arttirim = 0
                                    ctrl.Yenifiyat = CDec_(Aranan.Text.Trim, 0)
                                    ctrl.Degisti()
                                Else
                                    Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                                End If
                            End If

                        End If
                    End If
                Next
                ' Runs only when a typed price was used. The dialog branches refresh the totals
                ' themselves.
                AltToplamAlGoster(True, True, 1, True)

            Else


                Dim id = GeciciFiyatId
                Dim fiyatText = FIYAT_SEC.Text

                Using secimFormu As New FiyatSecFrm
                    secimFormu.ShowDialog()
                    If GeciciFiyatId <> 0 Then
                        '? olmussa yap?lacak is....
                        For Each ctrl As Satir In urunlerPanel.Controls
                            If IsNothing(ctrl) Then Continue For

                            If Not ctrl.Secilimi Then Continue For
                            If ctrl.Barkod.Trim = PosGarsoniyeUrunu Then Continue For
                            If ctrl.IslemDurumu = Satir.SatirIslemDurumu.Mustereden_Istendi Then Continue For
                            If ctrl.IslemDurumu = Satir.SatirIslemDurumu.KOD_Verildi Then Continue For

                            If ctrl.IkramOncesiFiyat = 0 Then
                                ctrl.FiyatiUygula = GeciciFiyatId
                            Else
                                ctrl.IkramOncesiFiyatiUygula = GeciciFiyatId
                            End If
                            ctrl.Degisti()

                        Next

                        AltToplamAlGoster(True, True, 1, True)
                        GeciciFiyatId = id
                        FIYAT_SEC.Text = fiyatText
                    End If
                End Using

            End If
        End If

        ' Every path ends by clearing the row selection and the barcode entry, whether or not any
        ' row changed.
        SecimiKaldir()

        BarkodTemizle()
    End Sub

#End Region
#Region "Tan?mdan]Al-Acilan Pencereden ismi"
    Private Sub SatirIndirim_Click(sender As Object, e As EventArgs) Handles INDIRIM.Click
        Indirim_uygula()
    End Sub

    ''' <summary>
    ''' Applies the typed percentage as Iskonto on the selected rows. A rate of zero removes
    ''' existing row discounts. A positive rate is accepted only while it fits under the discount
    ''' ceiling left after the customer's own discount.
    ''' </summary>
    Private Sub Indirim_uygula()


        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        ' Percent markers are stripped so that input such as "%-10" or "-%10" is read as 10.
        Dim fiyatText = Aranan.Text.Replace("%-", "").Replace("-%", "")

        If Not IsNumeric(fiyatText) Then
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "INDIRIM_ORANI_GIRMELISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If


        Try
            If KontrolIndirimYapabilir() Then

                'cari indirimini solda yaz'yorminis digere indirim eklemissiniz
                ' tekrar limiti asma yapiyor...
                Dim cariIndirimOnceMevcut = Toplamlar.CariIndirimTutari * 100 / Toplamlar.Tutar

                ' Zero rate: only selected rows that already carry a discount amount are reset,
                ' and each is deselected once done.
                If CDec_(fiyatText, 0) = 0 Then
                    For Each ctrl As Satir In urunlerPanel.Controls
                        If IsNothing(ctrl) Then Continue For
                        If ctrl.Secilimi AndAlso
                           ctrl.IslemDurumu <> 1 AndAlso
                           ctrl.IskontoTutar > 0 Then

                            ctrl.Iskonto = 0.ToString
                            ctrl.Degisti()
                            ctrl.Secilimi = False
                        End If
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                    Exit Sub

                ElseIf ((CDec_(fiyatText, 0)) > 0) AndAlso
                       (_geciciPosIskontoUstLimit - cariIndirimOnceMevcut >= CDec_(fiyatText, 0)) Then

                    For Each ctrl As Satir In urunlerPanel.Controls
                        If IsNothing(ctrl) Then Continue For
                        If ctrl.Secilimi AndAlso
                           ctrl.IslemDurumu <> 1 AndAlso
                           ctrl.IslemDurumu <> Satir.SatirIslemDurumu.Mustereden_Istendi Then

                            ' The rate text itself is assigned to Iskonto, and each row is
                            ' deselected so it is not discounted twice.
                            ctrl.Iskonto = fiyatText
                            ctrl.Degisti()
                            ctrl.Secilimi = False
                        End If
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                    Exit Sub
                End If
                ' Reached only when the rate is negative or above the remaining ceiling. The
                ' successful branches exit before this point.
                SecimiKaldir()
                Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        Finally
            ' Finally also runs on the early Exit Sub branches, so the temporary limits are
            ' cleared after every attempt, as is the barcode entry.
            _geciciPosIskontoUstLimit = Nothing
            _geciciPosArtirimUstLimit = Nothing
            _geciciPosTanimdisiIndirim = Nothing
            BarkodTemizle()
        End Try
    End Sub
#End Region
#Region "Bol-Parcala"
    ''' <summary>
    ''' Moves the selected rows out of the current document into a newly created one. The current
    ''' document is saved without them, the copies are added to the new document, a note records the
    ''' old table, and chair data is moved across by a stored procedure.
    ''' </summary>
    Private Sub Bol_Click(sender As Object, e As EventArgs) Handles BOL.Click

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        Dim bolMesaj = "TUM_URUNLER_BOLUNEMEZ_MASAYI_TASIMA_YAPINIZ"
        Dim ikramIptalOnay = False
        If KontrolIptalIkramBol(bolMesaj, ikramIptalOnay) Then Exit Sub

        Dim eskiId As Int64

        ' A document with one row or none cannot be split, and the user is directed to a table
        ' move instead.
        If urunlerPanel.Controls.Count <= 1 Then
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "TEK_URUN_MASAYI_TASIMA_YAPINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If

        ' A split needs either a non-default customer or a table. With the default customer and no
        ' table, there is nothing to tie the new document to.
        If Carii.Id = VarsayilanCari And _masa.GetId = 0 Then
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "CARI_MASA_SECILMEDDEN_BOUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If

        Bolunenler.Clear()
        ' Selected rows are collected in Bolunenler before anything is removed. If a garsoniye row
        ' is found, the whole action stops before any row has left the panel.
        For Each ctrl As Satir In urunlerPanel.Controls
            If ctrl.Secilimi Then
                If ctrl.Barkod.Trim <> PosGarsoniyeUrunu Then
                    Bolunenler.Add(ctrl)
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "GARSONIYE_URUNU_BOLUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Exit Sub
                End If
            End If
        Next

        ' Rows are removed from the last index down, so disposing a row does not shift the indexes
        ' still to be visited.
        For i = (urunlerPanel.Controls.Count - 1) To 0 Step -1
            Dim stir = TryCast(urunlerPanel.Controls(i), Satir)
            If stir.Secilimi = True Then
                UrunDisponse(stir)
            End If
        Next

        urunlerPanel.SeciliUrunSayisi = 0

        KisiSayisiniHesapla(True)
        AltToplamAlGoster(True, True, 1, False)

        ' The reduced original is saved under the order type that matches its table state. A table
        ' id of zero means a temporary order.
        If _masa.GetId = 0 Then

            PosSiparisTipi = Sabitler.PosSiparisTipiEnum.GeciciPos
            Kaydet(0, Nothing, "Bol-1")
        Else

            PosSiparisTipi = Sabitler.PosSiparisTipiEnum.MasadakiAcMasa
            Kaydet(0, Nothing, "Bol-2")

        End If

        ' The old Id and table label are captured before Yeni replaces the current document. They
        ' are needed afterwards for the split note, the chair transfer and the promotion
        ' recalculation.
        eskiId = Id
        Dim eskiMasaNotu = "(" & MasaSecBtn.Text & ")"
        Dim eskiId2 = Id

        Yeni(Nothing, 0, 0, -1, "")
        Dim sayac As Int32

        For Each s As Satir In Bolunenler
            Dim st As New Satir
            ' The new document's first row is saved through KaydetIlkSatir before any copy is
            ' added. If that fails, the copying stops and the remaining rows are not added.
            If sayac = 0 Then
                If Not KaydetIlkSatir("BOL") Then Exit Sub
            End If

            sayac += 1
            ' Copies keep the Id of the row they were taken from, unlike the rows made when
            ' splitting quantities.
            st.Id = s.Id
            UrunKopyala(s, st, Nothing, 0)


            urunlerPanel.Controls.Add(st)
            ' The second display is refreshed per row only when more than one screen is attached.
            If Screen.AllScreens.Count > 1 Then
                IkinciEkraniYenile(st)
            End If
            st.Degisti()

        Next
        Dim yeniNot = New Notlar
        yeniNot.NewSave(Id, eskiMasaNotu, Notlar.Tip.MASA_BOLME)


        ' Chair assignments are moved from the old document id to the new one, after the new
        ' document and its rows exist.
        Dim sqlTasi = "EXEC POS_GECICI_MASA_BOL_SANDALYE_TASI @ESKI=" & eskiId2 & ",@YENI=" & Id
        DblLocal.SaveRow(sqlTasi, True)

        KisiSayisiniHesapla(True)

        BelgeNotuGuncelle()
        AltToplamAlGoster(True, True, 1, True)

        ' When promotions apply, the old document is recalculated through FisiYenidenHesapla. Its
        ' work happens only in construction and disposal, because the Using block is empty.
        If _promasyonVarmi OrElse _promasyonVarmiToplam Then
            Using yenidenHesapla As New FisiYenidenHesapla(eskiId)

            End Using
        End If
    End Sub

    ''' <summary>
    ''' Sets KISI_SAYISI from the number of distinct chair values among the rows, ignoring the
    ''' garsoniye row. Normally the count only raises the field or fills it when it is not numeric.
    ''' With bolmu it always overwrites the field. Example: rows on chairs 1, 1 and 2 give 2, so a
    ''' field showing 4 stays 4 unless bolmu is set.
    ''' </summary>
    Private Sub KisiSayisiniHesapla(Optional bolmu As Boolean = False)
        Dim sandalye As New ArrayList
        For Each s As Satir In urunlerPanel.Controls
            If s.Barkod.Trim = PosGarsoniyeUrunu Then
                Continue For
            End If

            If sandalye.Contains(s.Sandalye) Then Continue For

            sandalye.Add(s.Sandalye)
        Next

        If Not IsNumeric(KISI_SAYISI.Text) Then
            KISI_SAYISI.Text = sandalye.Count.ToString
        Else
            If sandalye.Count > CInt_(KISI_SAYISI.Text, 0) Then
                KISI_SAYISI.Text = sandalye.Count.ToString
            End If
        End If

        If bolmu Then
            KISI_SAYISI.Text = sandalye.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' The UrnuParcalarken1Ebol setting chooses the split method. When set, rows are cut into
    ''' single units without asking. Otherwise a two-way split is asked for or derived.
    ''' </summary>
    Private Sub Parcala_Click(sender As Object, e As EventArgs) Handles PARCALA.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        If UrnuParcalarken1Ebol Then
            ParcalaSormadan()
        Else
            ParcalaSorarak()
        End If
    End Sub

#Region "RestorantBol"
    ''' <summary>
    ''' Splits each selected row with a whole quantity above 1. Rows without bundled items become
    ''' two rows whose quantities come from the pair stored in Tag. Rows with bundled items become
    ''' one row per unit.
    ''' </summary>
    Private Sub ParcalaSorarak()


        ' Both flags stay off while rows are removed and re-added, and Finally turns them back on
        ' even after an early Return.
        _urunlerAdd = False
        _urunlerRemove = False

        Try
            Bolunenler.Clear()
            For Each ctrl As Satir In urunlerPanel.Controls
                Dim miktarlar(2) As Integer
                miktarlar(0) = 1
                miktarlar(1) = 1
                ' Rows priced by elapsed time are never split and are deselected here so the
                ' removal loop below ignores them.
                If ctrl.PostaTutarSuredenHesaplanir Then
                    ctrl.Secilimi = False
                    Continue For
                End If

                If Not ctrl.Secilimi Then Continue For

                Dim miktar As Decimal = Int(ctrl.Miktar)
                ' Fractional or single quantities are deselected. Example: 2.5 gives Int 2 < 2.5,
                ' so the row is skipped.
                If miktar <= 1 OrElse miktar < ctrl.Miktar Then
                    ctrl.Secilimi = False
                    Continue For
                End If

                ' Quantity 2 splits into 1 and 1, and 3 into 2 and 1. From 4 upward the user
                ' enters both parts in ParcalaSorarakFrm, and cancelling deselects the row.
                Select Case miktar
                    Case 2
                        miktarlar(0) = 1
                        miktarlar(1) = 1
                    Case 3
                        miktarlar(0) = 2
                        miktarlar(1) = 1
                    Case Else
                        If ctrl.Miktar > 2 Then
                            Using parcalaformu As New ParcalaSorarakFrm
                                parcalaformu.GelenAdet = CInt_(ctrl.Miktar, 0)
                                parcalaformu.URUN_ADIX.Text = ctrl.AdLabel
                                parcalaformu.ShowDialog()
                                If parcalaformu.DialogResult = Windows.Forms.DialogResult.OK Then
                                    miktarlar(0) = CInt_(parcalaformu.B1.Text, 0)
                                    miktarlar(1) = CInt_(parcalaformu.B2.Text, 0)
                                Else
                                    ctrl.Secilimi = False
                                End If
                            End Using
                        End If
                End Select
                If Not ctrl.Secilimi Then Continue For
                ' Only elements 0 and 1 of the pair are read later, one for each new row.
                ctrl.Tag = miktarlar
                Bolunenler.Add(ctrl)

            Next

            For i = (urunlerPanel.Controls.Count - 1) To 0 Step -1
                Dim stir = TryCast(urunlerPanel.Controls(i), Satir)
                ' Removal repeats the selection and whole-quantity test, so only the rows kept in
                ' Bolunenler are deleted. If Sil returns False, the method returns with the
                ' remaining rows untouched and nothing re-added.
                If stir.Secilimi AndAlso
                   Int(stir.Miktar) > 1 AndAlso
                   Int(stir.Miktar) = stir.Miktar Then
                    Dim ssl As Boolean = stir.Sil(False, "")
                    If ssl Then
                        UrunDisponse(stir)
                    Else
                        Return
                    End If
                End If
            Next
            urunlerPanel.SeciliUrunSayisi = 0


            For Each s As Satir In Bolunenler

                ' The source row's Id is cleared before it serves as the copy template.
                s.Id = 0

                If s.UrunekleriBirlikteSatilanlar.Count = 0 Then

                    Dim aktarilacak As Integer = 0
                    ' Runs exactly twice, index 0 then 1, giving one new row for each part of the
                    ' stored pair.
                    Do
                        Dim st As New Satir
                        Dim bolPan = CType(s.Tag, Integer())
                        UrunKopyala(s, st, Nothing, CDec(bolPan(aktarilacak)))
                        st.Degisti()


                        urunlerPanel.Controls.Add(st)
                        UrunEvent(st)
                        aktarilacak += 1
                    Loop Until aktarilacak > 1
                Else

                    ' The bundled-item list is shared by every per-unit copy and is used up by
                    ' ParcalaBirlikteSatilanlar, then cleared.
                    Dim _urunekleri = s.UrunekleriBirlikteSatilanlar

                    Dim miktar = CInt_(s.Miktar, 0)


                    For i = 1 To miktar

                        Dim st As New Satir

                        Dim _birlikteSatilanlar = ParcalaBirlikteSatilanlar(_urunekleri, s.MiktarInt)
                        UrunKopyala(s, st, _birlikteSatilanlar, 1)
                        st.Degisti()

                        urunlerPanel.Controls.Add(st)
                        UrunEvent(st)

                    Next
                    _urunekleri.Clear()
                End If

            Next

            AltToplamAlGoster(True, True, 1, True)
        Finally
            _urunlerAdd = True
            _urunlerRemove = True
            Bolunenler.Clear()
            SonaKonumlan()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the bundled-item list for one unit of a split row. Ungrouped items get their quantity
    ''' divided by the row quantity. From each selection group, one unit of the first item found is
    ''' taken and removed from the shared list, so successive calls hand out grouped choices one at
    ''' a time.
    ''' </summary>
    Private Function ParcalaBirlikteSatilanlar(ByRef satilanlar As ArrayList, urunMiktar As Int32) As ArrayList
        Dim _yeniliste = New ArrayList
        Dim _kontrol = New ArrayList
        ' Walks backwards so RemoveAt on the current index does not skip the next element.
        For i = satilanlar.Count - 1 To 0 Step -1

            Dim _burada = TryCast(satilanlar(i), BirlikteSatilanlar)
            If _burada.SecimGrubu = 0 Then
                Dim yeniekle As New BirlikteSatilanlar With
                    {
                        .Ad = _burada.Ad,
                        .Barkod = _burada.Barkod,
                        .Fiyat = _burada.Fiyat,
                        .IkramOncesiFiyat = _burada.IkramOncesiFiyat,
                        .Ind = _burada.Ind,
                        .SecimGrubu = _burada.SecimGrubu,
                        .Miktar = CLng(_burada.Miktar) \ urunMiktar
                    }

                _yeniliste.Add(yeniekle)

            Else
                If _burada.Miktar > 0 Then
                    ' _kontrol allows one item per selection group in each call, even when several
                    ' items of that group remain.
                    If _kontrol.Contains(_burada.SecimGrubu) Then Continue For

                    Dim yeniekle As New BirlikteSatilanlar With
                        {
                            .Ad = _burada.Ad,
                            .Barkod = _burada.Barkod,
                            .Fiyat = _burada.Fiyat,
                            .IkramOncesiFiyat = _burada.IkramOncesiFiyat,
                            .Ind = _burada.Ind,
                            .SecimGrubu = _burada.SecimGrubu,
                            .Miktar = 1
                        }
                    _yeniliste.Add(yeniekle)
                    _kontrol.Add(_burada.SecimGrubu)

                    ' The taken unit is subtracted from the shared item, which leaves the list
                    ' through the ByRef argument once it reaches zero. Example: a group item with
                    ' quantity 2 is handed to the first two calls only.
                    _burada.Miktar -= 1
                    If _burada.Miktar <= 0 Then satilanlar.RemoveAt(i)
                End If
            End If
        Next
        Return _yeniliste
    End Function

#End Region

    ''' <summary>
    ''' Splits each selected whole-quantity row into single-unit rows with no dialog, sharing the
    ''' bundled items out through ParcalaBirlikteSatilanlar. The guards and removal match
    ''' ParcalaSorarak.
    ''' </summary>
    Private Sub ParcalaSormadan()
        _urunlerAdd = False
        _urunlerRemove = False
        Try
            Bolunenler.Clear()
            For Each ctrl As Satir In urunlerPanel.Controls
                If ctrl.PostaTutarSuredenHesaplanir Then
                    ctrl.Secilimi = False
                    Continue For
                End If
                If Not ctrl.Secilimi Then Continue For

                Dim miktar As Decimal = Int(ctrl.Miktar)
                If miktar <= 1 OrElse miktar < ctrl.Miktar Then
                    ctrl.Secilimi = False
                    Continue For
                End If
                If ctrl.Secilimi Then
                    Bolunenler.Add(ctrl)
                End If
            Next

            For i = (urunlerPanel.Controls.Count - 1) To 0 Step -1
                Dim stir = TryCast(urunlerPanel.Controls(i), Satir)
                If stir.Secilimi AndAlso
                   Int(stir.Miktar) > 1 AndAlso
                   Int(stir.Miktar) = stir.Miktar Then
                    Dim ssl As Boolean = stir.Sil(False, "")
                    If ssl Then
                        UrunDisponse(stir)
                    Else
                        Return
                    End If
                End If
            Next
            urunlerPanel.SeciliUrunSayisi = 0

            For Each s As Satir In Bolunenler

                s.Id = 0


                Dim _urunekleri = s.UrunekleriBirlikteSatilanlar

                Dim miktar = CInt_(s.Miktar, 0)

                ' One new row per unit. Example: quantity 4 becomes four rows of 1, each taking
                ' its own share of the bundled items.
                For i = 1 To miktar

                    Dim st As New Satir
                    Dim _birlikteSatilanlar = ParcalaBirlikteSatilanlar(_urunekleri, s.MiktarInt)

                    UrunKopyala(s, st, _birlikteSatilanlar, 1)

                    st.Degisti()
                    urunlerPanel.Controls.Add(st)
                    UrunEvent(st)
                Next
                _urunekleri.Clear()
            Next

            AltToplamAlGoster(True, True, 1, True)
        Finally
            ' Like ParcalaSorarak, this leaves both flags True.
            _urunlerAdd = True
            _urunlerRemove = True
            Bolunenler.Clear()
            SonaKonumlan()
        End Try
    End Sub
#End Region
#End Region

#Region "Adisyon"

    ''' <summary>
    ''' A button named ETIKET prints labels for the selected rows instead of an adisyon and skips
    ''' saving.
    ''' </summary>
    Private Sub SecilenlereAdisyon_Click(sender As Object, e As EventArgs) Handles FK_ADISYON.Click

        If FK_ADISYON.Name = "ETIKET" Then
            YazEtiket(False)
            SecimiKaldir()
            Exit Sub
        End If


        If KontrolMasaKapandi() Then Exit Sub

        ' The button stays disabled while the document is saved and printed, which blocks repeated
        ' clicks. It is enabled again on every path after the attempt.
        FK_ADISYON.Enabled = False

        Dim kaydetTamam = Kaydet(0, Nothing, "FkAdisyon_Click")

        If kaydetTamam Then

            ' The adisyon is printed only in restaurant mode and only after a successful save. The
            ' screen switches to the printed state only when printing reports success.
            If RestorantMi Then

                If YazAdisyonSecilenler(False) Then AdisyonYazildiEkraniAyarla()

            End If
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
        FK_ADISYON.Enabled = True

        SecimiKaldir()

    End Sub

    ''' <summary>
    ''' Sends one label per selected row, carrying its barcode, quantity, list price and row Id,
    ''' through a single report object that is disposed after the loop.
    ''' </summary>
    Private Sub YazEtiket(Optional dizaynMi As Boolean = False)

        Using raporlayici As New FastreportClas
            For Each ctrl As Satir In urunlerPanel.Controls
                If ctrl.Secilimi = False Then Continue For
                raporlayici.EtiketYaz(ctrl.Barkod, ctrl.Miktar, ctrl.ListeFiyati, dizaynMi, ctrl.Id)
            Next
        End Using

        SecimiKaldir()
    End Sub

#End Region

#Region "Listele-Fisler-TahsilEdilmemisler vs yazdir"
    ''' <summary>
    ''' Joins the Ids of the selected rows with ListToString and prints an adisyon for just those
    ''' rows of the current document and table. It returns the report call's result, and the report
    ''' object is still disposed on return.
    ''' </summary>
    Private Function YazAdisyonSecilenler(Optional dizaynMi As Boolean = False) As Boolean
        Dim lStrSatirId As New List(Of String)
        For Each ctrl As Satir In urunlerPanel.Controls
            If ctrl.Secilimi = False Then Continue For
            lStrSatirId.Add(ctrl.Id.ToString)
        Next

        Using raporlayici As New FastreportClas
            Return raporlayici.AdisyonYazSecilenler(Id, ListToString(lStrSatirId), _masa.GetId, dizaynMi, 0)
        End Using
    End Function

#End Region
End Class
