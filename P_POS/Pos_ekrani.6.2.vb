' Lets the point-of-sale form change prices on selected lines in three ways: from a price-list
' dialog, from an amount typed into the Aranan box, or as a percentage discount. It also splits
' selected lines into several rows and sends selected lines to adisyon, label or kitchen printing.
' Lines are the Satir controls in urunlerPanel, and each is picked through its Secilimi flag.
' Price and discount edits depend on form state: the temporary limit fields, GeciciFiyatId and
' FisLimitiAsmaOnayi. Most paths finish by recomputing totals with AltToplamAlGoster, then
' clearing the selection and the barcode box. Splitting turns off the _urunlerAdd/_urunlerRemove
' flags while it deletes and rebuilds rows, and restores them in a Finally block.
Imports Extensions
Imports ImpProSimDLLNet
Imports Newtonsoft.Json
Imports Utility
Imports YemekSepetiDto.Model

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses one of three paths. If the permission requires price changes to come from a defined
    ''' price list, the picker dialog is always used. Otherwise a positive typed amount becomes a
    ''' direct price on each selected line, and an empty or non-numeric entry falls back to the
    ''' picker. Paths that end normally clear the selection and the barcode box at the bottom.
    ''' </summary>
    Private Sub SatirFiyatiDegis_Click(sender As Object, e As EventArgs) Handles SATIR_FIYAT_DEGIS.Click
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        If Sabitler.Yetki.SatirFiyatDegisimiTanimiFiyattan Then
            ' For a prepaid-card account, the warning exits straight away, so the selection and
            ' barcode box stay as they are.
            If Carii.OnOdemeliKart Then
                FiyatDegisikligiOnODemeliKartUyarisi()
                Exit Sub
            End If

            ' Keeps the current temporary price id and the visible price name so both can be put
            ' back after the chosen list has been applied to the selected lines.
            Dim gecicifiyat = GeciciFiyatId
            Dim gecicifiyatAdi = FIYAT_SEC.Text
            Using fiyatSecForm As New FiyatSecFrm
                fiyatSecForm.ShowDialog()
                ' After the dialog closes, a non-zero GeciciFiyatId is taken to mean a price list
                ' was chosen.
                If GeciciFiyatId <> 0 Then

                    For Each urun As Satir In urunlerPanel.Controls
                        ' This loop also skips lines that are already collected (TahsilEdildi).
                        ' Lines with IslemDurumu 1 or 7 are skipped on every price path here.
                        If Not IsNothing(urun) AndAlso urun.Secilimi AndAlso Not urun.TahsilEdildi AndAlso ExGarsoniyeUrunuDegil(urun.Barkod) AndAlso urun.IslemDurumu <> 1 AndAlso urun.IslemDurumu <> 7 Then
                            ' A line with a non-zero IkramOncesiFiyat gets the list through
                            ' IkramOncesiFiyatiUygula rather than FiyatiUygula.
                            If urun.IkramOncesiFiyat = 0 Then
                                urun.FiyatiUygula = GeciciFiyatId
                            Else
                                urun.IkramOncesiFiyatiUygula = GeciciFiyatId
                            End If
                            urun.Degisti(False)
                        End If
                    Next
                    ' Totals are recomputed once, after all lines have changed. The saved id and
                    ' label are then restored, so the chosen list affects only these lines.
                    AltToplamAlGoster(True, True, 1, True)
                    GeciciFiyatId = gecicifiyat
                    FIYAT_SEC.Text = gecicifiyatAdi
                End If
            End Using
        Else
            ' ArananDecimal is 0 for empty or non-numeric text, so those entries fall through to
            ' the picker branch further down.
            If ArananDecimal > 0 Then

                For Each urun As Satir In urunlerPanel.Controls
                    If Not IsNothing(urun) AndAlso urun.Secilimi AndAlso ExGarsoniyeUrunuDegil(urun.Barkod) AndAlso urun.IslemDurumu <> 1 AndAlso urun.IslemDurumu <> 7 Then
                        Dim _geciciDecimalFiyat As Decimal = ArananDecimal

                        ' A typed price at or below the list price is handled as a discount, and a
                        ' higher one as an increase. Example: list 50 and typed 40 takes the
                        ' discount branch; typed 60 takes the increase branch.
                        If urun.ListeFiyati >= _geciciDecimalFiyat Then

                            ' One restricted stock stops the whole handler. Lines after it stay
                            ' unchanged, and SecimiKaldir at the bottom is not reached.
                            If Sabitler.IndirimYapilamazUrunler.Contains(urun.Stok) Then
                                urun.Secilimi = False
                                BarkodTemizle(True)
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YAPILAMAZ_URUN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                Exit Sub
                            End If
                            If KontrolIndirimYapabilir(True) Then
                                ' The receipt-limit check applies only when the configured
                                ' register brand is a fiscal register.
                                If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                                    ' Projects the grand total with this line's amount replaced by
                                    ' the typed price times its quantity. Example: GenelToplam
                                    ' 900, line Tutar 100, quantity 2, typed 40 gives 900 + 80 -
                                    ' 100 = 880, which is then compared with FisLimiti.
                                    Dim CariIndirimVar = Toplamlar.GenelToplam + (ArananDecimal * urun.Miktar) - urun.Tutar > YazarKasaUtil.FisLimiti

                                    ' FisLimitiAsmaOnayi is a form field. Once the user approves
                                    ' going over the limit, later lines and later calls skip the
                                    ' question. If the user declines, this line keeps its price
                                    ' and the loop moves on.
                                    If Not FisLimitiAsmaOnayi AndAlso CariIndirimVar Then
                                        If Not Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0) Then
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            ' Discount percent is 100 minus typed × 100 / list
                                            ' price. Example: list 50, typed 40 gives 20, which is
                                            ' accepted only if it is at most
                                            ' _geciciPosIskontoUstLimit.
                                            If (100 - ((ArananDecimal * 100) / urun.ListeFiyati)) <= _geciciPosIskontoUstLimit Then
                                                ' Arttirim is reset before the new price is set, so
                                                ' an earlier increase does not stack on top of it.
                                                urun.Arttirim = 0
                                                urun.Yenifiyat = ArananDecimal
                                                urun.Degisti(False)
                                            Else
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                            End If
                                        End If
                                    Else
                                        If (100 - ((ArananDecimal * 100) / urun.ListeFiyati)) <= _geciciPosIskontoUstLimit Then
                                            urun.Arttirim = 0
                                            urun.Yenifiyat = ArananDecimal
                                            urun.Degisti(False)
                                        Else
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                        End If
                                    End If
                                Else
                                    If (100 - ((ArananDecimal * 100) / urun.ListeFiyati)) <= _geciciPosIskontoUstLimit Then
                                        urun.Arttirim = 0
                                        urun.Yenifiyat = ArananDecimal
                                        urun.Degisti(False)
                                    Else
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                    End If
                                End If
                            End If
                        Else
                            ' The increase path needs its own permission. A line that fails the
                            ' risk-limit check is skipped with Continue For, which also skips the
                            ' totals refresh for that line.
                            If KontrolArttirimYapabilir() Then

                                If Not FiyatDegisikligiRiskLimitiKontrolunuGecti(urun, ArananDecimal) Then Continue For

                                If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                                    Dim CariArttirimGeciliyor = Toplamlar.GenelToplam + (ArananDecimal * urun.Miktar) - urun.Tutar > YazarKasaUtil.FisLimiti

                                    If Not FisLimitiAsmaOnayi AndAlso CariArttirimGeciliyor Then
                                        If Not Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", "", "", False, False, True, "EVET", "HAYIR", 0) Then
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            ' Increase percent is (typed - list) × 100 / list
                                            ' price. Example: list 50, typed 60 gives 20, checked
                                            ' against _geciciPosArtirimUstLimit. A list price of 0
                                            ' short-circuits through OrElse and accepts any price.
                                            If urun.ListeFiyati = 0 OrElse (((CDec_(_geciciDecimalFiyat, 0) - urun.ListeFiyati) * 100) / urun.ListeFiyati) <= _geciciPosArtirimUstLimit Then
                                                urun.Arttirim = 0
                                                urun.Yenifiyat = ArananDecimal
                                                urun.Degisti(False)
                                            Else
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                            End If
                                        End If
                                    Else
                                        If urun.ListeFiyati = 0 OrElse (((CDec_(_geciciDecimalFiyat, 0) - urun.ListeFiyati) * 100) / urun.ListeFiyati) <= _geciciPosArtirimUstLimit Then
                                            urun.Arttirim = 0
                                            urun.Yenifiyat = ArananDecimal
                                            urun.Degisti(False)
                                        Else
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                        End If
                                    End If
                                Else
                                    If urun.ListeFiyati = 0 OrElse (((CDec_(_geciciDecimalFiyat, 0) - urun.ListeFiyati) * 100) / urun.ListeFiyati) <= _geciciPosArtirimUstLimit Then
                                        urun.Arttirim = 0
                                        urun.Yenifiyat = ArananDecimal
                                        urun.Degisti(False)
                                    Else
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                                    End If
                                End If
                            End If
                        End If

                        ' Totals are recomputed after each eligible line rather than once after
                        ' the loop.
                        AltToplamAlGoster(True, True, 1, True)
                    ElseIf urun.Secilimi AndAlso ExGarsoniyeUrunu(urun.Barkod) Then
                        urun.Arttirim = 0
                        urun.Iskonto = String.Empty
                        urun.Miktar = 1
                        urun.Yenifiyat = ArananDecimal
                        urun.Degisti(False)
                        AltToplamAlGoster(True, False, 1, True)
                    End If
                Next
            Else

                ' Same picker flow as the first path, used when no positive amount was typed.
                If Carii.OnOdemeliKart Then
                    FiyatDegisikligiOnODemeliKartUyarisi()
                    Exit Sub
                End If

                Dim gecicifiyat = GeciciFiyatId
                Dim gecicifiyatAdi = FIYAT_SEC.Text

                Using Form As New FiyatSecFrm
                    Form.ShowDialog()
                    If GeciciFiyatId <> 0 Then

                        For Each urun As Satir In urunlerPanel.Controls
                            If Not IsNothing(urun) AndAlso urun.Secilimi AndAlso ExGarsoniyeUrunuDegil(urun.Barkod) AndAlso urun.IslemDurumu <> 1 AndAlso urun.IslemDurumu <> 7 Then
                                If urun.IkramOncesiFiyat = 0 Then
                                    urun.FiyatiUygula = GeciciFiyatId
                                Else
                                    urun.IkramOncesiFiyatiUygula = GeciciFiyatId
                                End If

                                urun.Degisti(False)
                            End If
                        Next
                        AltToplamAlGoster(True, True, 1, True)
                        GeciciFiyatId = gecicifiyat
                        FIYAT_SEC.Text = gecicifiyatAdi
                    End If
                End Using
            End If
        End If

        ' Shared exit for paths that were not left early: clear the selection and the barcode box.
        SecimiKaldir()

        BarkodTemizle(True)
    End Sub

    ''' <summary>
    ''' Shared warning used by both picker paths in SatirFiyatiDegis_Click.
    ''' </summary>
    Private Shared Sub FiyatDegisikligiOnODemeliKartUyarisi()
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ONODEMELI_KARTTA_FIYAT_DEGISIKLIGI_YAPILAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Parses the Aranan box with a default of 0, so any unparsable text reads as no amount.
    ''' </summary>
    Private ReadOnly Property ArananDecimal As Decimal
        Get
            Return Aranan.Text.ToDecimal(0D)
        End Get
    End Property

    ''' <summary>
    ''' The effective price id is the temporary one when positive, otherwise the user's default. A
    ''' restricted id blocks the discount for every line at once.
    ''' </summary>
    Private Sub SatirIndirim_Click(sender As Object, e As EventArgs) Handles INDIRIM.Click
        Dim fiyatid = If(GeciciFiyatId > 0, GeciciFiyatId, Sabitler.KullaniciFiyatId)
        If Sabitler.IndirimYapilamazFiyatlar.Contains(fiyatid) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            SecimiKaldir()
            BarkodTemizle(True)
            Return
        End If
        Indirim_uygula(True)
    End Sub

    ''' <summary>
    ''' satirmi is passed on to KontrolIndirimYapabilir. indirimTutari is used only when the Aranan
    ''' box is empty.
    ''' </summary>
    Private Sub Indirim_uygula(ByVal satirmi As Boolean, Optional indirimTutari As String = "")
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        ' Strips the "%-" and "-%" markers, so "%-10" and "10-%" both become "10" before the
        ' numeric check.
        Dim _gecici As String = If(Aranan.Text.ExNotEmpty, Aranan.Text, indirimTutari).Replace("%-", "").Replace("-%", "")
        If (Not IsNumeric(_gecici)) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_ORANI_GIRMELISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Try
            If KontrolIndirimYapabilir(satirmi) Then
                ' Existing cart discount as a percent of the total. Example: CariIndirimTutari 30
                ' on Tutar 300 gives 10.
                Dim toplamYuzde = ((Toplamlar.CariIndirimTutari * 100) / Toplamlar.Tutar)

                ' A zero rate removes the discount from selected lines that have a positive
                ' IskontoTutar, and deselects them.
                If (CDec_(_gecici, 0) = 0) Then
                    For Each _pnlUrunler As Satir In urunlerPanel.Controls
                        If (Not IsNothing(_pnlUrunler)) AndAlso ((_pnlUrunler.Secilimi)) AndAlso (_pnlUrunler.IslemDurumu <> 1) AndAlso (_pnlUrunler.IskontoTutar > 0) Then
                            _pnlUrunler.Iskonto = 0.ToString()
                            _pnlUrunler.Degisti(False)
                            _pnlUrunler.Secilimi = False
                        End If
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                    Exit Sub
                ElseIf (CDec_(_gecici, 0) > 0 AndAlso _geciciPosIskontoUstLimit - toplamYuzde >= CDec_(_gecici, 0)) Then
                    For Each _pnlUrunler As Satir In urunlerPanel.Controls
                        If (Not IsNothing(_pnlUrunler)) AndAlso ((_pnlUrunler.Secilimi)) AndAlso (_pnlUrunler.IslemDurumu <> 1) AndAlso (_pnlUrunler.IslemDurumu <> 7) Then
                            ' A line with a restricted price id gets a message, but the other
                            ' lines are still discounted. Each matching line is deselected either
                            ' way.
                            If Sabitler.IndirimYapilamazFiyatlar.Contains(_pnlUrunler.FiyatId) Then
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Else
                                _pnlUrunler.Iskonto = _gecici
                                _pnlUrunler.Degisti(False)
                            End If
                            _pnlUrunler.Secilimi = False
                        End If
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                    Exit Sub
                End If
                ' Reached when the rate is negative or exceeds the headroom.
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Finally
            ' Runs on every exit from the Try, including the Exit Sub statements inside it. The
            ' temporary limits therefore have to be set again before the next discount. The Exit
            ' Sub statements above the Try do not reset them.
            _geciciPosIskontoUstLimit = Nothing
            _geciciPosArtirimUstLimit = Nothing
            _geciciPosTanimdisiIndirim = False
            BarkodTemizle(True)
        End Try
    End Sub

    ''' <summary>
    ''' Counts distinct Sandalye values on lines for which ExGarsoniyeUrunuDegil holds. The person
    ''' count only rises, unless bolmu forces it. Example: KISI_SAYISI "5" with 3 seats stays 5, but
    ''' becomes 3 when bolmu is True.
    ''' </summary>
    Private Sub KisiSayisiniHesapla(Optional bolmu As Boolean = False)
        Dim dizilim As New ArrayList
        For Each v As Satir In urunlerPanel.Controls
            If ExGarsoniyeUrunuDegil(v.Barkod) AndAlso Not dizilim.Contains(v.Sandalye) Then
                dizilim.Add(v.Sandalye)
            End If
        Next
        If Not (IsNumeric(KISI_SAYISI.Text)) Then
            KISI_SAYISI.Text = dizilim.Count.ToString()
        ElseIf dizilim.Count > CInt_(KISI_SAYISI.Text, 0) Then
            KISI_SAYISI.Text = dizilim.Count.ToString()
        End If
        If bolmu Then KISI_SAYISI.Text = dizilim.Count.ToString()
    End Sub

    Private Sub Parcala_Click(sender As Object, e As EventArgs) Handles PARCALA.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        Dim yetkiVarmi = True
        If Not Sabitler.Yetki.Parcala Then
            ' Without the Parcala permission, an extra password prompt can grant it.
            ' KontrolBelgeIslemeKapadi is checked again after that prompt.
            yetkiVarmi = KontrolEkSifreIleYetkisiVarmi(NameOf(PARCALA), True, Sabitler.Yetki.Parcala, "")
        End If
        If yetkiVarmi AndAlso Not KontrolBelgeIslemeKapadi(False) Then
            ' Layout is suspended while many rows are removed and added, then resumed once at the
            ' end.
            urunlerPanel.SuspendLayout()
            If Sabitler.UrnuParcalarken1Ebol Then
                ParcalaSormadan()
            Else
                ParcalaSorarak()
            End If
            urunlerPanel.ResumeLayout()
        End If
    End Sub

    Private Sub ParcalaSorarak()
        ' Turns off the add/remove flags while rows are deleted and rebuilt. The Finally block
        ' turns them back on.
        _urunlerAdd = False : _urunlerRemove = False
        Try
            Sabitler.Bolunenler.Clear()

            For Each v As Satir In urunlerPanel.Controls
                ' The array has three slots (upper bound 2). Only the first two hold the
                ' quantities for the two parts, and both default to 1.
                Dim adetler(2) As Decimal : adetler(0) = 1 : adetler(1) = 1
                ' Lines whose amount is calculated from time are never split and are deselected.
                If v.PostaTutarSuredenHesaplanir Then
                    v.Secilimi = False
                ElseIf v.Secilimi Then
                    If v.Miktar > 0 Then
                        Using fr As New ParcalaSorarakFrm
                            fr.GelenAdet = CDec_(v.Miktar, 0)
                            fr.URUN_ADIX.Text = v.AdLabel
                            fr.ShowDialog()
                            If fr.DialogResult = DialogResult.OK Then
                                adetler(0) = CDec_(fr.B1.Text, 0)
                                adetler(1) = CDec_(fr.B2.Text, 0)
                            Else
                                v.Secilimi = False
                            End If
                        End Using
                        If v.Secilimi Then
                            ' The two quantities ride along in Tag and are read back after the
                            ' original row has been deleted.
                            v.Tag = adetler
                            Sabitler.Bolunenler.Add(v)
                        End If
                    Else
                        v.Secilimi = False
                    End If
                End If
            Next

            ' Walks backwards because removing a control shifts the indexes after it. If Sil
            ' fails, the whole split stops, but the Finally block still runs.
            For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim sat = TryCast(urunlerPanel.Controls(i), Satir)
                If sat.Secilimi AndAlso sat.Miktar > 0 Then
                    If sat.Sil(New DeleteInfo("Parcalama", "ParcalaSormadan") With {.Yaz = False}) Then
                        UrunDispose(sat)
                    Else
                        Exit Sub
                    End If
                End If
            Next

            urunlerPanel.SeciliUrunSayisi = 0
            For Each v As Satir In Sabitler.Bolunenler
                ' Keeps the original Id for the kitchen copy step, then zeroes it so the copies
                ' are treated as new rows.
                Dim urunnoteid = v.Id : v.Id = 0
                ' A simple line, with no items sold together and a note quantity that matches,
                ' becomes exactly two rows using the dialog's quantities. Any other line is split
                ' into Miktar rows of 1 each, ignoring the dialog. Example: quantity 3 with extras
                ' gives three rows of 1.
                If v.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso Not UrunNotuMiktariUrunMiktarindanFaklMi(v) Then
                    For i As Integer = 0 To 1
                        Dim yenisatir As New Satir
                        Dim adetler() As Decimal = CType(v.Tag, Decimal())
                        UrunKopyala(Id, v, yenisatir, Nothing, adetler(i), Nothing)
                        yenisatir.Degisti(False)
                        urunlerPanel.Controls.Add(yenisatir) : UrunEvent(yenisatir)

                        MutfakUygulamasinaYaz(urunnoteid, yenisatir)
                    Next
                Else
                    Dim ekler As List(Of UrunEki) = GetUrunEkleri(v)
                    Dim uyekleriBirliketeSatilanlar = v.UrunekleriBirlikteSatilanlar
                    For i As Integer = 1 To CInt_(v.Miktar, 0)
                        Dim yenisatir As New Satir
                        ' Each copy gets its share of the items sold together and one unit's worth
                        ' of extras.
                        Dim urunlerBirlikte As List(Of BirlikteSatilan) =
                            ParcalaBirlikteSatilanlar(uyekleriBirliketeSatilanlar, v.MiktarInt)
                        Dim uyekleri As List(Of UrunEki) =
                            ParcalaUrunEkleri(ekler, 1)
                        UrunKopyala(Id, v, yenisatir, urunlerBirlikte, 1, uyekleri)
                        yenisatir.Degisti(False)
                        urunlerPanel.Controls.Add(yenisatir) : UrunEvent(yenisatir)

                        MutfakUygulamasinaYaz(urunnoteid, yenisatir)
                    Next
                    ' The source lists are cleared only after every copy has been built from them.
                    uyekleriBirliketeSatilanlar.Clear()
                    ekler.Clear()
                End If
            Next
            AltToplamAlGoster(True, True, 1, True)
        Finally
            _urunlerAdd = True : _urunlerRemove = True
            Sabitler.Bolunenler.Clear()
            SonaKonumlan()
        End Try
    End Sub

    ''' <summary>
    ''' Splits each selected line with a whole quantity above 1 into single-unit rows. Example:
    ''' quantity 4 becomes four rows of 1. Lines with quantity 2.5 or 1 are deselected and left
    ''' alone.
    ''' </summary>
    Private Sub ParcalaSormadan()

        _urunlerAdd = False : _urunlerRemove = False
        Try
            Sabitler.Bolunenler.Clear()

            For Each v As Satir In urunlerPanel.Controls
                If v.PostaTutarSuredenHesaplanir Then
                    v.Secilimi = False
                ElseIf v.Secilimi Then
                    If v.MiktarInt > 1 AndAlso Int(v.Miktar) = v.Miktar Then
                        If v.Secilimi Then
                            Sabitler.Bolunenler.Add(v)
                        End If
                    Else
                        v.Secilimi = False
                    End If
                End If
            Next

            For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim sat = TryCast(urunlerPanel.Controls(i), Satir)
                ' Uses the same whole-quantity-above-1 test as the selection loop, so only the
                ' lines collected in Bolunenler are deleted.
                If sat.Secilimi AndAlso Int(sat.Miktar) > 1 AndAlso Int(sat.Miktar) = sat.Miktar Then
                    If sat.Sil(New DeleteInfo("Parcalama", "ParcalaSorarak") With {.Yaz = False}) Then
                        UrunDispose(sat)
                    Else
                        Exit Sub
                    End If
                End If
            Next
            urunlerPanel.SeciliUrunSayisi = 0
            Dim liste As New List(Of Satir)
            ' _bulDanGeldi stays True while the copies are built. DoEvents handles pending window
            ' messages first.
            _bulDanGeldi = True
            Application.DoEvents()
            For Each v As Satir In Sabitler.Bolunenler
                Dim urunnoteid = v.Id : v.Id = 0
                Dim ekler As List(Of UrunEki) = GetUrunEkleri(v)
                Dim uyekleriBirliketeSatilanlar = v.UrunekleriBirlikteSatilanlar
                For i As Integer = 1 To CInt_(v.Miktar, 0)
                    Dim urunlerBirlikte As List(Of BirlikteSatilan) =
                            ParcalaBirlikteSatilanlar(uyekleriBirliketeSatilanlar, v.MiktarInt)
                    Dim uyekleri As List(Of UrunEki) =
                            ParcalaUrunEkleri(ekler, 1)

                    Dim yenisatir As New Satir
                    UrunKopyala(Id, v, yenisatir, urunlerBirlikte, 1, uyekleri)
                    yenisatir.Degisti(False)
                    liste.Add(yenisatir) : UrunEvent(yenisatir)

                    MutfakUygulamasinaYaz(urunnoteid, yenisatir)
                Next
                ' Copies are added in one AddRange batch rather than one at a time. The second
                ' screen is then refreshed with all products.
                urunlerPanel.Controls.AddRange(liste.ToArray)
                _bulDanGeldi = False
                XIkinciEkranaTumUrunleriEkle()

                uyekleriBirliketeSatilanlar.Clear()
            Next
            AltToplamAlGoster(True, True, 1, True)
        Finally
            _urunlerAdd = True : _urunlerRemove = True
            Sabitler.Bolunenler.Clear()
            SonaKonumlan()
        End Try
    End Sub

    ''' <summary>
    ''' Copies a kitchen record. If the original row id exists in POS_GECICI_MUTFAK, a row is
    ''' inserted for the new id with the database server's current time. This happens only in
    ''' restaurant mode, and only when both ids are non-zero and different.
    ''' </summary>
    Private Sub MutfakUygulamasinaYaz(urunId As Long, urunYeni As Satir)
        If Sabitler.IsRestorant AndAlso urunId <> 0 AndAlso urunYeni.Id <> 0 AndAlso urunId <> urunYeni.Id Then
            Dim r = Sabitler.DblLocal.HasResult("SELECT ID FROM POS_GECICI_MUTFAK WHERE ID = " & urunId)
            If Not r.IsError AndAlso r.Value Then
                Sabitler.DblLocal.SaveRow("INSERT INTO POS_GECICI_MUTFAK(ID,TARIH)" &
                                                       "VALUES(" & urunYeni.Id & ",GETDATE())", True)
            End If
        End If
    End Sub

    Private Sub SecilenlereAdisyon_Click(sender As Object, e As EventArgs) Handles FK_ADISYON.Click
        ' A button named "ETIKET" prints labels instead of an adisyon.
        If FK_ADISYON.Name = "ETIKET" Then
            YazEtiket()
        Else
            If KontrolMasaKapandi() Then Exit Sub
            ' The button is disabled while saving and printing, so it cannot be clicked again
            ' meanwhile. The adisyon prints only in restaurant mode after a successful save.
            FK_ADISYON.Enabled = False
            If Kaydet(Nothing, Nothing, "FkAdisyon_Click", Nothing) Then
                If Sabitler.IsRestorant AndAlso YazAdisyonSecilenler() Then
                    AdisyonYazildiEkraniAyarla()
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
            FK_ADISYON.Enabled = True
        End If
        SecimiKaldir()
    End Sub

    ''' <summary>
    ''' Prints one label for each selected line, then clears the selection.
    ''' </summary>
    Private Sub YazEtiket(Optional isDizayn As Boolean = False)
        For Each v As Satir In urunlerPanel.Controls
            If v.Secilimi Then
                EtiketYaz(v, isDizayn)
            End If
        Next
        SecimiKaldir()
    End Sub

    Private Sub EtiketYaz(urun As Satir, isDizayn As Boolean)
        Sabitler.PrintFastReport.EtiketYaz(urun.Barkod, urun.Miktar, urun.ListeFiyati, isDizayn, urun.Id)
    End Sub

    ''' <summary>
    ''' Collects the Ids of the selected lines, joins them with ListToString and passes them with
    ''' the document Id and table id. The print call's result is returned.
    ''' </summary>
    Private Function YazAdisyonSecilenler(Optional isDizayn As Boolean = False) As Boolean
        Dim urunIdler As New List(Of String)
        For Each v As Satir In urunlerPanel.Controls
            If v.Secilimi Then
                urunIdler.Add(v.Id.ToString)
            End If
        Next
        Return Sabitler.PrintFastReport.AdisyonYazSecilenler(Id,
                                                            ListToString(urunIdler),
                                                            _masa.GetId,
                                                            isDizayn,
                                                            0)
    End Function

    Private Sub FkMutfak_Click(sender As Object, e As EventArgs) Handles FK_MUTFAK.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        ' When IsMars is true, only the selected lines are sent. Otherwise the form is saved and
        ' the kitchen print is repeated.
        If IsMars() Then
            YazMutfagaMarsVar()
            Return
        End If
        If Kaydet(Nothing, Nothing, NameOf(FkMutfak_Click), Nothing) Then
            YazMutfagaTekrar(False)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Exits early for a package-service document with no table when the PaketServisMutfagaYazilmaz
    ''' setting is on, leaving the selection as it is.
    ''' </summary>
    Private Sub YazMutfagaMarsVar(Optional isDizayn As Boolean = False)
        If Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0 Then
            Exit Sub
        End If

        Dim marslar As New List(Of Satir)
        For Each v As Satir In urunlerPanel.Controls
            If v.Secilimi Then
                ' Mars 2 marks a line that was sent before. It is sent again only if the user
                ' confirms; a declined line is deselected.
                If v.Mars = 2 AndAlso
                    Not Sabitler.SorSoru("DAHA_ONCE_MARSLANMIS_YENIDEN_GONDERILSINMI",
                                         "DIKKAT",
                                         v.Ad, False, False, True, "EVET", "HAYIR", 0) Then
                    v.Secilimi = False
                Else
                    ' Each chosen line gets Mars 1 and is saved before printing. The printer
                    ' returns the list of ids handed to YazildiOlarakIsaretleMarsVarmi.
                    v.Mars = 1
                    v.Degisti(False)
                    marslar.Add(v)
                End If
            End If
        Next
        If Kaydet(Nothing, Nothing, "MutfagaYazMarsVar", Nothing) Then
            Dim _idList As List(Of Integer) = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, isDizayn)
            YazildiOlarakIsaretleMarsVarmi(_idList)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

        ' Deselects the chosen lines whether or not the save succeeded.
        For Each v In marslar
            v.Secilimi = False
        Next
    End Sub
End Class
