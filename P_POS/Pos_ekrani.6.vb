Imports Extensions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'Bol masasindan geliyorsa eger o bilgi burada set ediliyor

#Region "FIYAT"
    ''' <summary>
    ''' Changes the price of the selected lines in one of two ways. One is the FiyatSecFrm price
    ''' list dialog. The other is the amount typed into Aranan, which counts as a discount when it
    ''' is at or below ListeFiyati and as a markup when it is above. Each typed change is checked
    ''' against the percentage caps and, on a register, against the receipt limit.
    ''' </summary>
    Private Sub SatirFiyatiDegis_Click(sender As Object, e As EventArgs) Handles SATIR_FIYAT_DEGIS.Click
        If KontrolBelgeIslemeKapadi(True) Then
            Exit Sub
        End If
        ' When the user's permission allows price changes only from a defined price list, the
        ' typed amount is ignored and the dialog is always shown.
        If Sabitler.Yetki.SatirFiyatDegisimiTanimiFiyattan Then
            If Carii.OnOdemeliKart Then
                FiyatDegisikligiOnODemeliKartUyarisi()
                Exit Sub
            End If
            ' The current price id and the FIYAT_SEC caption are saved, because the dialog may
            ' replace them. Both are put back after the lines are updated.
            Dim eskiFiyatId As Long = GeciciFiyatId
            Dim FiyatSecText As String = FIYAT_SEC.Text
            Using daha = New FiyatSecFrm
                daha.ShowDialog()
                If GeciciFiyatId <> 0 Then
                    For Each p As Satir In urunlerPanel.Controls
                        ' Changes only selected lines that are not yet collected, pass
                        ' ExGarsoniyeUrunuDegil, and have IslemDurumu other than 1 or 7. Other
                        ' lines keep their price.
                        If Not IsNothing(p) AndAlso p.Secilimi AndAlso Not p.TahsilEdildi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(p.Barkod) AndAlso p.IslemDurumu <> 1 AndAlso p.IslemDurumu <> 7 Then
                            ' A line with a nonzero IkramOncesiFiyat gets the new list applied to
                            ' that stored price rather than to its current price.
                            If p.IkramOncesiFiyat = 0 Then
                                p.FiyatiUygula = GeciciFiyatId
                            Else
                                p.IkramOncesiFiyatiUygula = GeciciFiyatId
                            End If
                            p.Degisti()
                        End If
                    Next
                    AltToplamAlGoster()
                    GeciciFiyatId = eskiFiyatId
                    FIYAT_SEC.Text = FiyatSecText
                End If
            End Using
        Else
            ' A typed amount of zero or less falls through to the price list dialog in the Else
            ' branch.
            If ArananDecimal > 0 Then
                For Each p As Satir In urunlerPanel.Controls
                    If Not IsNothing(p) AndAlso p.Secilimi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(p.Barkod) AndAlso p.IslemDurumu <> 1 AndAlso p.IslemDurumu <> 7 Then
                        Dim tt = ArananDecimal
                        ' A typed amount equal to the list price takes the discount path with a 0%
                        ' discount.
                        If p.ListeFiyati >= tt Then
                            'Indirim yap
                            If Sabitler.IndirimYapilamazUrunler.Contains(p.Stok) Then
                                p.Secilimi = False
                                BarkodTemizle()
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_URUN_INDIRIME_KAPALI", String.Empty, False, 2000)
                                Return
                            End If
                            If KontrolIndirimYapabilir(True) Then
                                ' Only register devices check the receipt limit. Other devices go
                                ' straight to the percentage check.
                                If YazarKasaUtil.Marka.IsKasa Then
                                    ' This is the projected receipt total with this line repriced.
                                    ' Example: GenelToplam 900, typed 60, Miktar 2 and current
                                    ' Tutar 100 give 900 + 120 - 100 = 920, which is then compared
                                    ' with YazarKasaUtil.FisLimiti.
                                    Dim asti = (Toplamlar.GenelToplam + (ArananDecimal * p.Miktar)) - p.Tutar
                                    ' If the user declines, only an error is shown and this line
                                    ' keeps its price. The loop still moves on to the next
                                    ' selected line.
                                    If (Not FisLimitiAsmaOnayi) AndAlso asti > YazarKasaUtil.FisLimiti Then
                                        If Not Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", OnayKaraktericiVarmi:=True) Then
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", String.Empty, True, 2000)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            ' This is the discount percentage against the list
                                            ' price. Example: list 50, typed 40 gives 100 -
                                            ' 4000/50 = 20, so the change is allowed only if the
                                            ' cap is at least 20. Arttirim is cleared before the
                                            ' new price is set.
                                            If 100 - (ArananDecimal * 100) / p.ListeFiyati <= _geciciPosIskontoUstLimit Then
                                                p.Arttirim = 0
                                                p.Yenifiyat = ArananDecimal
                                                p.Degisti()
                                            Else
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                            End If
                                        End If
                                    Else
                                        ' Same discount percentage rule, applied when the
                                        ' projected total stays within the limit or the limit was
                                        ' already accepted.
                                        If 100 - (ArananDecimal * 100) / p.ListeFiyati <= _geciciPosIskontoUstLimit Then
                                            p.Arttirim = 0
                                            p.Yenifiyat = ArananDecimal
                                            p.Degisti()
                                        Else
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                        End If
                                    End If
                                Else
                                    If 100 - (ArananDecimal * 100) / p.ListeFiyati <= _geciciPosIskontoUstLimit Then
                                        p.Arttirim = 0
                                        p.Yenifiyat = ArananDecimal
                                        p.Degisti()
                                    Else
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                    End If
                                End If
                            End If
                        Else
                            'Arttır
                            If KontrolArttirimYapabilir Then
                                ' A line that fails the risk limit check is skipped without a
                                ' message from this method, and the other selected lines are still
                                ' processed.
                                If Not FiyatDegisikligiRiskLimitiKontrolunuGecti(p, ArananDecimal) Then
                                    Continue For
                                End If
                                If YazarKasaUtil.Marka.IsKasa Then
                                    Dim asti = (Toplamlar.GenelToplam + (ArananDecimal * p.Miktar)) - p.Tutar
                                    If (Not FisLimitiAsmaOnayi) AndAlso asti > YazarKasaUtil.FisLimiti Then
                                        If Not Sabitler.SorSoru("FIS_LIMITI_ASILDI_ONAY", OnayKaraktericiVarmi:=True) Then
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FIS_LIMITI_ASILDI", String.Empty, True, 2000)
                                        Else
                                            FisLimitiAsmaOnayi = True
                                            ' This is the markup percentage against the list
                                            ' price. Example: list 50, typed 60 gives (60 - 50) *
                                            ' 100 / 50 = 20, which is compared with the markup
                                            ' cap.
                                            If p.ListeFiyati = 0 OrElse ((Sabitler.CDec_(tt, 0) - p.ListeFiyati) * 100) / p.ListeFiyati <= _geciciPosArtirimUstLimit Then
                                                p.Arttirim = 0
                                                p.Yenifiyat = ArananDecimal
                                                p.Degisti()
                                            Else
                                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                            End If
                                        End If
                                    Else
                                        If p.ListeFiyati = 0 OrElse ((Sabitler.CDec_(tt, 0) - p.ListeFiyati) * 100) / p.ListeFiyati <= _geciciPosArtirimUstLimit Then
                                            p.Arttirim = 0
                                            p.Yenifiyat = ArananDecimal
                                            p.Degisti()
                                        Else
                                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                        End If
                                    End If
                                Else
                                    If p.ListeFiyati = 0 OrElse ((Sabitler.CDec_(tt, 0) - p.ListeFiyati) * 100) / p.ListeFiyati <= _geciciPosArtirimUstLimit Then
                                        p.Arttirim = 0
                                        p.Yenifiyat = ArananDecimal
                                        p.Degisti()
                                    Else
                                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ARTIRIM_UST_LIMITINI_ASTINIZ", String.Empty, False, 2000)
                                    End If
                                End If
                            End If
                        End If
                        AltToplamAlGoster()
                    ElseIf p.Secilimi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunu(p.Barkod) Then
                        p.Arttirim = 0
                        p.Iskonto = String.Empty
                        p.Miktar = 1
                        p.Yenifiyat = ArananDecimal
                        p.Degisti()
                        AltToplamAlGoster(True, False)
                    End If
                Next
            Else
                ' A prepaid card blocks changes from the price list. The typed amount path above
                ' does not check for one.
                If Carii.OnOdemeliKart Then
                    FiyatDegisikligiOnODemeliKartUyarisi()
                    Exit Sub
                End If
                Dim eskiFiyatId As Long = GeciciFiyatId
                Dim FiyatSecText As String = FIYAT_SEC.Text
                Using daha = New FiyatSecFrm
                    daha.ShowDialog()
                    If GeciciFiyatId <> 0 Then
                        For Each p As Satir In urunlerPanel.Controls
                            If Not IsNothing(p) AndAlso p.Secilimi AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(p.Barkod) AndAlso p.IslemDurumu <> 1 AndAlso p.IslemDurumu <> 7 Then
                                If p.IkramOncesiFiyat = 0 Then
                                    p.FiyatiUygula = GeciciFiyatId
                                Else
                                    p.IkramOncesiFiyatiUygula = GeciciFiyatId
                                End If
                                p.Degisti()
                            End If
                        Next
                        AltToplamAlGoster()
                        GeciciFiyatId = eskiFiyatId
                        FIYAT_SEC.Text = FiyatSecText
                    End If
                End Using
            End If
        End If
        ' Runs after both paths, except when the no-discount product rule returned early.
        SecimiKaldir()
        BarkodTemizle()
    End Sub

    Private Shared Sub FiyatDegisikligiOnODemeliKartUyarisi()
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ONODEMELI_KARTTA_FIYAT_DEGISIKLIGI_YAPILAMAZ", String.Empty, False, 2000)
    End Sub

    ''' <summary>
    ''' Reads the search box as a number through the Extensions ToDecimal helper. Both the price
    ''' change and the limit checks use it.
    ''' </summary>
    Private ReadOnly Property ArananDecimal As Decimal
        Get
            Return Aranan.Text.ToDecimal
        End Get
    End Property

    Private Sub SatirIndirim_Click(sender As Object, e As EventArgs) Handles INDIRIM.Click
        ' The price id that decides the restriction is the temporary list when one is set,
        ' otherwise the user's default list. Indirim_uygula checks each line's own FiyatId again.
        Dim t = If(GeciciFiyatId > 0, GeciciFiyatId, Sabitler.KullaniciFiyatId)
        If Sabitler.IndirimYapilamazFiyatlar.Contains(t) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", String.Empty, False, 2000)
            SecimiKaldir()
            BarkodTemizle()
            Return
        End If
        Indirim_uygula(True)
    End Sub

    ''' <summary>
    ''' Applies the percentage typed in Aranan, or indirimTutari when the box is empty, as the
    ''' Iskonto of the selected lines. A rate of 0 removes existing discounts. A positive rate is
    ''' accepted only if it fits in the cap that is left after the customer discount already on the
    ''' document.
    ''' </summary>
    Private Sub Indirim_uygula(satirmi As Boolean, Optional indirimTutari As String = "")
        If KontrolBelgeIslemeKapadi() Then
            Exit Sub
        End If
        ' "%-" and "-%" are removed, so an entry such as "%-10" is read as 10 and then tested with
        ' IsNumeric.
        Dim indirimOrani = If(Aranan.Text.ExNotEmpty, Aranan.Text, indirimTutari).Replace("%-", "").Replace("-%", "")
        If Not IsNumeric(indirimOrani) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_ORANI_GIRMELISINIZ", String.Empty, False, 2000)
            Exit Sub
        End If
        Try
            If Not KontrolIndirimYapabilir(satirmi) Then
                Exit Sub
            End If
            ' This is the customer discount as a percentage of the document amount. Example:
            ' CariIndirimTutari 10 on Tutar 200 gives 5, so with a cap of 20 the largest rate
            ' accepted below is 15.
            Dim toplamIndirimOran45 = (Toplamlar.CariIndirimTutari * 100) / Toplamlar.Tutar
            ' With a zero rate, only selected lines that already have an IskontoTutar are reset
            ' and deselected. Lines with IslemDurumu 1 are skipped.
            If Sabitler.CDec_(indirimOrani, 0) = 0 Then
                For Each p As Satir In urunlerPanel.Controls
                    If Not IsNothing(p) AndAlso p.Secilimi AndAlso p.IslemDurumu <> 1 AndAlso p.IskontoTutar > 0 Then
                        p.Iskonto = 0.ToString
                        p.Degisti()
                        p.Secilimi = False
                    End If
                Next
                AltToplamAlGoster()
            ElseIf Sabitler.CDec_(indirimOrani, 0) > 0 AndAlso (_geciciPosIskontoUstLimit - toplamIndirimOran45) >= Sabitler.CDec_(indirimOrani, 0) Then
                For Each p As Satir In urunlerPanel.Controls
                    If Not IsNothing(p) AndAlso p.Secilimi AndAlso p.IslemDurumu <> 1 AndAlso p.IslemDurumu <> 7 Then
                        ' A line priced from a restricted list keeps its discount and gets a
                        ' message, but it is still deselected along with the rest.
                        If Sabitler.IndirimYapilamazFiyatlar.Contains(p.FiyatId) Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", String.Empty, False, 2000)
                        Else
                            p.Iskonto = indirimOrani
                            p.Degisti()
                        End If
                        p.Secilimi = False
                    End If
                Next
                AltToplamAlGoster()
            Else
                SecimiKaldir()
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ISKONTO_US_LIMITINI_ASTINIZ", String.Empty, False, 2000)
            End If
        Finally
            ' These run on every path, including the early exit when KontrolIndirimYapabilir
            ' fails. The caps and the out-of-definition flag therefore apply to one attempt only.
            _geciciPosIskontoUstLimit = Nothing
            _geciciPosArtirimUstLimit = Nothing
            _geciciPosTanimdisiIndirim = False
            BarkodTemizle()
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Counts the distinct Sandalye values among the lines that pass ExGarsoniyeUrunuDegil and uses
    ''' that count to update the KISI_SAYISI caption.
    ''' </summary>
    Private Sub KisiSayisiniHesapla(Optional bolmu As Boolean = False)
        Dim sandalyeler As New ArrayList
        For Each p As Satir In urunlerPanel.Controls
            If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(p.Barkod) Then
                If sandalyeler.Contains(p.Sandalye) = False Then
                    sandalyeler.Add(p.Sandalye)
                End If
            End If
        Next
        ' A non-numeric caption is replaced by the seat count. A numeric one is only raised.
        ' Example: caption 2 with 3 seats becomes 3, while caption 5 with 3 seats stays 5.
        If IsNumeric(KISI_SAYISI.Text) = False Then
            KISI_SAYISI.Text = sandalyeler.Count.ToString
        Else
            If sandalyeler.Count > Sabitler.CInt_(KISI_SAYISI.Text, 0) Then
                KISI_SAYISI.Text = sandalyeler.Count.ToString
            End If
        End If
        ' When bolmu is True the seat count is used in every case, so the caption can also go
        ' down.
        If bolmu Then KISI_SAYISI.Text = sandalyeler.Count.ToString
    End Sub

#Region "Parcala"
    ''' <summary>
    ''' Splits the selected lines. When Sabitler.UrnuParcalarken1Ebol is set, whole quantities are
    ''' split into lines of 1 without asking. Otherwise the user is asked for the amounts of two
    ''' parts.
    ''' </summary>
    Private Sub Parcala_Click(sender As Object, e As EventArgs) Handles PARCALA.Click
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If
        Dim yetki As Boolean = True
        If Not Sabitler.Yetki.Parcala Then
            ' Without the Parcala permission, the user is prompted through
            ' KontrolEkSifreIleYetkisiVarmi, and the split runs only if that returns True.
            yetki = KontrolEkSifreIleYetkisiVarmi("PARCALA", True, Sabitler.Yetki.Parcala)
        End If
        If yetki Then
            ' The document state is checked again after the permission prompt and before any line
            ' is changed.
            If KontrolBelgeIslemeKapadi(False) Then
                Exit Sub
            End If
            ' Layout is suspended so the panel lays out once after all removals and additions.
            urunlerPanel.SuspendLayout()
            If Sabitler.UrnuParcalarken1Ebol Then
                ParcalaSormadan()
            Else
                ParcalaSorarak()
            End If
            urunlerPanel.ResumeLayout()
        End If

    End Sub

    ''' <summary>
    ''' Works in three steps. It collects the selected lines together with their two part amounts,
    ''' removes those lines from the panel, then adds copies for each part and links them to the
    ''' kitchen record of the old line.
    ''' </summary>
    Private Sub ParcalaSorarak()
        _urunlerAdd = False
        _urunlerRemove = False

        Try
            Sabitler.Bolunenler.Clear()
            For Each p As Satir In urunlerPanel.Controls
                ' Holds the default amounts for the two parts. The dialog overwrites the first two
                ' entries from B1 and B2, and the array is kept in the line's Tag until the copies
                ' are made.
                Dim adetBol As Decimal() = New Decimal() {1, 1, Nothing}
                If p.PostaTutarSuredenHesaplanir = False Then
                    If p.Secilimi Then
                        If p.Miktar > 0 Then
                            Using yNA = New ParcalaSorarakFrm
                                yNA.GelenAdet = Sabitler.CDec_(p.Miktar, 0)
                                yNA.URUN_ADIX.Text = p.AdLabel
                                yNA.ShowDialog()
                                ' A cancelled dialog deselects the line, so the removal loop below
                                ' leaves it in place.
                                If yNA.DialogResult = DialogResult.OK Then
                                    adetBol(0) = Sabitler.CDec_(yNA.B1.Text, 0)
                                    adetBol(1) = Sabitler.CDec_(yNA.B2.Text, 0)
                                Else
                                    p.Secilimi = False
                                End If
                            End Using
                            If p.Secilimi Then
                                p.Tag = adetBol
                                Sabitler.Bolunenler.Add(p)
                            End If
                        Else
                            p.Secilimi = False
                        End If
                    End If
                Else
                    p.Secilimi = False
                End If
            Next

            ' Removal runs from the last index down, so deleting a control does not move the ones
            ' still to be visited.
            For X = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim p As Satir = TryCast(urunlerPanel.Controls(X), Satir)
                If p.Secilimi Then
                    If p.Miktar > 0 Then
                        ' If any deletion is refused, the method returns at once. Lines already
                        ' removed stay removed, and the Finally still clears Sabitler.Bolunenler.
                        If Not p.Sil(New DeleteInfo("Parcalama", "ParcalaSormadan") With {.Yaz = False}) Then
                            Return
                        Else
                            UrunDispose(p)
                        End If
                    End If
                End If
            Next
            urunlerPanel.SeciliUrunSayisi = 0
            For Each p As Satir In Sabitler.Bolunenler
                ' The old Id is kept so MutfakUygulamasinaYaz can carry its kitchen record over to
                ' each copy. Id is then zeroed on the source line before copying.
                Dim yenid = p.Id
                p.Id = 0
                ' A plain line becomes two copies using the dialog amounts, so quantity 5 with B1
                ' = 2 and B2 = 3 gives lines of 2 and 3.
                If p.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso Pos_Ekrani_Method.UrunNotuMiktariUrunMiktarindanFaklMi(p) = False Then
                    For ts = 0 To 1
                        Dim yeniSatir = New Satir
                        Dim bolunen = CType(p.Tag, Decimal())
                        Pos_Ekrani_Method.UrunKopyala(Id, p, yeniSatir, Pos_Ekrani_Method.BirlikteSatilanKopyalari(p), bolunen(ts), Pos_Ekrani_Method.UrunEkiKopyalari(p, bolunen(ts)))
                        yeniSatir.Degisti()
                        urunlerPanel.Controls.Add(yeniSatir)
                        UrunEvent(yeniSatir)
                        MutfakUygulamasinaYaz(yenid, yeniSatir)
                    Next
                Else
                    Dim ok As List(Of UrunEki) = Pos_Ekrani_Method.GetUrunEkleri(p)
                    Dim Kopyalanacaknotlar = p.UrunekleriBirlikteSatilanlar
                    ' A line with co-sold items, or with note quantities that differ from its own,
                    ' ignores the dialog amounts and becomes Miktar lines of 1. Each copy gets its
                    ' share from ParcalaBirlikteSatilanlar and ParcalaUrunEkleri.
                    For cx As Integer = 1 To Sabitler.CInt_(p.Miktar, 0)
                        Dim yeniSatir = New Satir
                        'Parcalama BirlikteSatilan
                        Dim KarsiyaCikan As List(Of BirlikteSatilan) = Pos_Ekrani_Method.ParcalaBirlikteSatilanlar(Kopyalanacaknotlar, p.MiktarInt)
                        Dim KarsiyaCikanUrunEkleri As List(Of UrunEki) = Pos_Ekrani_Method.ParcalaUrunEkleri(ok, 1)
                        Pos_Ekrani_Method.UrunKopyala(Id, p, yeniSatir, KarsiyaCikan, 1, KarsiyaCikanUrunEkleri)
                        yeniSatir.Degisti()
                        urunlerPanel.Controls.Add(yeniSatir)
                        UrunEvent(yeniSatir)
                        MutfakUygulamasinaYaz(yenid, yeniSatir)
                    Next
                    ' The source line's co-sold list and add-on list are cleared once all the
                    ' copies have been built.
                    Kopyalanacaknotlar.Clear()
                    ok.Clear()
                End If
            Next
            AltToplamAlGoster(True)
        Finally
            ' The flags and the split list are reset even when the method returned early.
            _urunlerAdd = True
            _urunlerRemove = True
            Sabitler.Bolunenler.Clear()
            SonaKonumlan()
        End Try
    End Sub

    ''' <summary>
    ''' Splits each selected line with a whole quantity above 1 into that many lines of 1. Example:
    ''' 3 becomes three lines of 1, while 2.5 or 1 is deselected and left unchanged.
    ''' </summary>
    Private Sub ParcalaSormadan()
        _urunlerAdd = False
        _urunlerRemove = False
        Try
            Sabitler.Bolunenler.Clear()
            For Each p As Satir In urunlerPanel.Controls
                If p.PostaTutarSuredenHesaplanir = False Then
                    'Secim yoksa eklenemez
                    If p.Secilimi Then

                        If p.MiktarInt > 1 AndAlso Int(p.Miktar) = p.Miktar Then
                            If p.Secilimi Then
                                Sabitler.Bolunenler.Add(p)
                            End If
                        Else
                            p.Secilimi = False
                        End If
                    End If
                Else
                    p.Secilimi = False
                End If
            Next
            For X = urunlerPanel.Controls.Count - 1 To 0 Step -1
                Dim p As Satir = TryCast(urunlerPanel.Controls(X), Satir)
                If p.Secilimi Then
                    ' Same whole-quantity test as in the collection loop, so only lines that were
                    ' collected are deleted.
                    If Int(p.Miktar) > 1 AndAlso Int(p.Miktar) = p.Miktar Then
                        If Not p.Sil(New DeleteInfo("Parcalama", "ParcalaSorarak") With {.Yaz = False}) Then
                            Return
                        End If
                        UrunDispose(p)
                    End If
                End If
            Next
            urunlerPanel.SeciliUrunSayisi = 0
            Dim kapakBostuMu As Boolean
            Dim yeni As New List(Of Satir)

            ' True when at least one line is split, which decides whether the second screen is
            ' refilled afterwards.
            kapakBostuMu = Sabitler.Bolunenler.Count > 0
            ' Both flags are cleared in the inner Finally even if copying throws. _bulDanGeldi is
            ' also cleared after the first AddRange.
            _bulDanGeldi = True
            _ikinciEkranKurulacak = True
            Try
                For Each p As Satir In Sabitler.Bolunenler
                    Dim a = p.Id
                    p.Id = 0
                    Dim ok As List(Of UrunEki) = Pos_Ekrani_Method.GetUrunEkleri(p)
                    Dim Kopyalanacaknotlar = p.UrunekleriBirlikteSatilanlar

                    For cx As Integer = 1 To Sabitler.CInt_(p.Miktar, 0)
                        'Parcalama BirlikteSatilan
                        Dim KarsiyaCikan As List(Of BirlikteSatilan) = Pos_Ekrani_Method.ParcalaBirlikteSatilanlar(Kopyalanacaknotlar, p.MiktarInt)
                        Dim KarsiyaCikanUrunEkleri As List(Of UrunEki) = Pos_Ekrani_Method.ParcalaUrunEkleri(ok, 1)
                        Dim yeniSatir = New Satir
                        Pos_Ekrani_Method.UrunKopyala(Id, p, yeniSatir, KarsiyaCikan, 1, KarsiyaCikanUrunEkleri)
                        yeniSatir.Degisti()
                        yeni.Add(yeniSatir)
                        UrunEvent(yeniSatir)
                        MutfakUygulamasinaYaz(a, yeniSatir)
                    Next

                    ' The copies are collected in the list yeni and added with AddRange.
                    urunlerPanel.Controls.AddRange(yeni.ToArray)
                    _bulDanGeldi = False

                    Kopyalanacaknotlar.Clear()
                Next
            Finally
                _bulDanGeldi = False
                _ikinciEkranKurulacak = False
            End Try
            ' Refills the second screen with all lines, but only when something was split.
            If kapakBostuMu Then XIkinciEkranaTumUrunleriEkle()

            AltToplamAlGoster(True)
        Finally
            ' Like ParcalaSorarak, this method leaves both flags set True when it finishes.
            _urunlerAdd = True
            _urunlerRemove = True
            Sabitler.Bolunenler.Clear()
            SonaKonumlan()
            NativeMethods.BirikmisDokunuslariAt()
        End Try

    End Sub

    ''' <summary>
    ''' Works only in restaurant mode, and only when both ids are nonzero and different. If the old
    ''' line id has a row in POS_GECICI_MUTFAK, a row for the new id with the current server time is
    ''' added. Otherwise nothing is written.
    ''' </summary>
    Private Sub MutfakUygulamasinaYaz(urunId As Long, urunYeni As Satir)
        If Sabitler.IsRestorant AndAlso urunId <> 0 AndAlso urunYeni.Id <> 0 AndAlso urunId <> urunYeni.Id Then
            ' The ids are Long values concatenated into the SQL. A query error or a missing row
            ' means nothing is inserted.
            Dim A1 = Sabitler.DblLocal.HasResult("SELECT ID FROM POS_GECICI_MUTFAK WHERE ID = " & urunId)
            If Not A1.IsError AndAlso A1.Value Then Sabitler.DblLocal.SaveRow("INSERT INTO POS_GECICI_MUTFAK(ID,TARIH)VALUES(" & urunYeni.Id & ",GETDATE())", True)
        End If
    End Sub
#End Region

#Region "ADISYON"
    Private Sub SecilenlereAdisyon_Click(sender As Object, e As EventArgs) Handles FK_ADISYON.Click
        ' A button whose Name is "ETIKET" prints labels for the selected lines instead of the
        ' order slip.
        If FK_ADISYON.Name = "ETIKET" Then
            YazEtiket()
        Else
            If KontrolMasaKapandi(BelgeDurumuOku) Then Return
            ' The button is disabled during the save and print and re-enabled afterwards, whatever
            ' the outcome.
            FK_ADISYON.Enabled = False
            If Kaydet(0, Nothing, "FkAdisyon_Click", Nothing, Date.MinValue, False) Then
                If Sabitler.IsRestorant Then
                    ' The screen is adjusted only when printing the selected lines returns True.
                    ' Outside restaurant mode the click only saves.
                    If YazAdisyonSecilenler() Then AdisyonYazildiEkraniAyarla()
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, String.Empty, String.Empty, False, 2000)
            End If
            FK_ADISYON.Enabled = True
        End If
        ' Runs on both the label path and the slip path, including when the table is closed.
        SecimiKaldir()
    End Sub

    Private Sub YazEtiket(Optional isDizayn As Boolean = False)
        For Each p As Satir In urunlerPanel.Controls
            If p.Secilimi Then
                EtiketYaz(p, isDizayn)

            End If
        Next
        SecimiKaldir()
    End Sub

    Private Sub EtiketYaz(urun As Satir, isDizayn As Boolean)
        Sabitler.PrintFastReport.EtiketYaz(urun.Barkod, urun.Miktar, urun.ListeFiyati, isDizayn, urun.Id)
    End Sub


    ''' <summary>
    ''' Builds the list of selected line ids and passes it, joined by ListToString, with the
    ''' document Id and the table id. Callers save with Kaydet first.
    ''' </summary>
    Private Function YazAdisyonSecilenler(Optional isDizayn As Boolean = False) As Boolean
        Dim aidiyas As New List(Of String)
        For Each p As Satir In urunlerPanel.Controls
            If p.Secilimi Then
                aidiyas.Add(p.Id.ToString)
            End If
        Next
        Return Sabitler.PrintFastReport.AdisyonYazSecilenler(Id, Sabitler.ListToString(aidiyas), _masa.GetId, isDizayn, 0)
    End Function
#End Region

#Region "MUTFAK"
    Private Sub FkMutfak_Click(sender As Object, e As EventArgs) Handles FK_MUTFAK.Click
        If KontrolBelgeIslemeKapadi(False) Then
            Exit Sub
        End If
        ' When IsMars is true, only the selected lines are sent. Otherwise the document is saved
        ' and the kitchen print is repeated.
        If IsMars() Then
            YazMutfagaMarsVar()
        ElseIf Kaydet(0, Nothing, "FkMutfak_Click", Nothing, Date.MinValue, False) Then
            YazMutfagaTekrar()
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, String.Empty, String.Empty, False, 2000)
        End If

    End Sub

    Private Sub YazMutfagaMarsVar(Optional isDizayn As Boolean = False)
        ' When PaketServisMutfagaYazilmaz is set, a document with no table (id 0) is never sent.
        If (Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0) Then Return
        Dim marsaGidecekler As New List(Of Satir)

        For Each p As Satir In urunlerPanel.Controls
            If p.Secilimi Then
                ' A line with Mars = 2 is sent again only if the user confirms. Otherwise it is
                ' deselected and skipped.
                If p.Mars = 2 Then
                    If Not Sabitler.SorSoru("DAHA_ONCE_MARSLANMIS_YENIDEN_GONDERILSINMI", "DIKKAT", p.Ad, False, False, True, "EVET", "HAYIR") Then
                        p.Secilimi = False
                        Continue For
                    End If
                End If
                ' The line is marked Mars = 1 and Degisti is called so the save below stores the
                ' mark before printing.
                p.Mars = 1
                p.Degisti()
                marsaGidecekler.Add(p)
            End If
        Next

        ' The save and print run even when no line was marked. The result of the print is passed
        ' on to mark what was written.
        If Kaydet(0, Nothing, "MutfagaYazMarsVar", Nothing, Date.MinValue, False) Then
            Dim torba = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, isDizayn)
            YazildiOlarakIsaretleMarsVarmi(torba)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, String.Empty, String.Empty, False, 2000)
        End If
        For Each a In marsaGidecekler
            ' The save or print may have disposed some of these controls, so only the ones still
            ' alive are deselected.
            If Not a.IsDisposed Then
                a.Secilimi = False
            End If
        Next
    End Sub

#End Region

End Class
