' Part of the point-of-sale form: it reprints selected receipt lines, selects and applies a
' customer, and splits selected lines into a new document. Print actions read the Secilimi flag of
' each Satir in urunlerPanel, send the selected line ids to Sabitler.PrintFastReport, and then
' clear every selection. A customer can be chosen by card number, by the face dialog, from the
' list or through the edit form. Each route ends in CariSecildi, which replaces Carii, reprices
' lines, reapplies discounts, shows the balance, saves, and may pull in the customer's pending
' document. Most steps read the shared Carii, Me.Id and Sabitler state.
Imports System.Security.Claims
Imports DevExpress.XtraGrid.Views.Grid
Imports EFaturaUtil
Imports FastReport
Imports Ortak
Imports IntegrationCore
Imports System.Data.SqlClient
Imports System.Text
Imports Utility
Imports Extensions
Imports P_POS.Database.Cari

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Private Sub YazildiOlarakIsaretleMarsVarmi(yazilanlarMars As List(Of Integer))
        ' A Nothing or empty list means no printer reported output, so no line is changed.
        If IsNothing(yazilanlarMars) = False AndAlso yazilanlarMars.Count > 0 Then
            For Each grs As Satir In urunlerPanel.Controls
                ' Only lines still at Mars 1 whose printer is in the returned list move to Mars 2
                ' and are flagged as written. Lines already at 2 are left alone, so a repeated
                ' call changes nothing.
                If grs.Mars = 1 AndAlso YaziciVarmi(yazilanlarMars, grs) Then
                    grs.Mars = 2
                    grs.Ad = grs.Ad
                    grs.Yazildi = True
                    grs.Degisti(False)
                End If
            Next
        End If
    End Sub

    Private Sub YazMutfagaTekrar(Optional isDizayn As Boolean = False)
        ' Reprinting is skipped only when PaketServisMutfagaYazilmaz is set and the receipt has no
        ' table (GetMasaId is 0).
        If Sabitler.PaketServisMutfagaYazilmaz = False OrElse GetMasaId() <> 0 Then
            Dim seciliGrsSatirlar = New List(Of String)
            For Each t As Satir In urunlerPanel.Controls
                If t.Secilimi Then
                    seciliGrsSatirlar.Add(t.Id.ToString)
                End If
            Next

            ' The selected line ids go as one joined string. The call returns the printer ids that
            ' actually produced output, and that list decides which lines get marked below.
            Dim yazilanlarMars = Sabitler.PrintFastReport.MutfagaYazTekrar(Sabitler.ListToString(seciliGrsSatirlar), Me.Id, isDizayn)
            If IsNothing(yazilanlarMars) = False AndAlso yazilanlarMars.Count > 0 Then
                For Each grs As Satir In urunlerPanel.Controls
                    If (grs.Secilimi) Then
                        ' A line counts as printed if any of its three printer slots appears in
                        ' the returned list.
                        If yazilanlarMars.Contains(grs.Yazici) OrElse yazilanlarMars.Contains(grs.Yazici2) OrElse yazilanlarMars.Contains(grs.Yazici3) Then
                            grs.Yazildi = True
                            grs.Degisti(False)
                        End If
                    End If
                Next
            End If
            ' Selection is cleared even when nothing was printed, so the next action starts with
            ' no lines selected.
            For Each gr As Satir In urunlerPanel.Controls
                gr.Secilimi = False
            Next
        End If
    End Sub

    Private Sub YazDegisimFisi(Optional isDizayn As Boolean = False)

        ' Same collect, print and clear pattern as the kitchen reprint, but no line is flagged as
        ' written afterwards.
        Dim seciliGrsSatirlar = New List(Of String)
        For Each t As Satir In urunlerPanel.Controls
            If t.Secilimi Then
                seciliGrsSatirlar.Add(t.Id.ToString)
            End If
        Next
        ' The current table id from _masa goes along with the document Id and the selected line
        ' ids.
        Sabitler.PrintFastReport.DegisimFisiYaz(Id, Sabitler.ListToString(seciliGrsSatirlar), _masa.GetId(), isDizayn)
        For Each gr As Satir In urunlerPanel.Controls
            gr.Secilimi = False
        Next

    End Sub

    Private Sub YazAdEtiketi(isDizayn As Boolean, adi As String)

        Dim seciliGrsSatirlar = New List(Of String)
        For Each t As Satir In urunlerPanel.Controls
            If t.Secilimi Then
                seciliGrsSatirlar.Add(t.Id.ToString)
            End If
        Next
        ' The free text adi is passed through to the label print together with the selected line
        ' ids.
        Sabitler.PrintFastReport.AddEtiketiYaz(Id, Sabitler.ListToString(seciliGrsSatirlar), isDizayn, adi)
        For Each gr As Satir In urunlerPanel.Controls
            gr.Secilimi = False
        Next

    End Sub

    Private Function CariBulKartNodan(kartNo As String) As Boolean
        ' Single quotes in the card number are doubled before it is placed into the EXEC text, so
        ' a quote cannot end the literal early.
        Dim c As KartNodanAranaCariDto = DataDapper.GetValue(Of KartNodanAranaCariDto)("EXEC POS_CARI_KARTTAN_ARA @KART_NO='" & kartNo.Trim.Replace("'", "''") & "'", False, 120, "LOCAL")
        If IsNothing(c) = False Then
            ' A card marked as usable once a day is refused when the second procedure finds a use
            ' today. The function still returns True, because the card was recognised.
            If c.GUNDE_BIR_KEZ_KULLANILIR AndAlso Sabitler.DblLocal.Has("EXEC POS_KARTNO_BUGUN_KULANIMISMI @KART_NO='" & kartNo.Trim.Replace("'", "''") & "'", False, 120, "LOCAL") Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KART_BUGUN_KULLANILMIS", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return True
            Else
                CariSecildi(c.Id, kartNo)

                ' After the customer is selected, each barcode linked to this card is added as a
                ' receipt line. If the card is also set for closing, the credit collection step
                ' runs right after.
                If KartaOtomatikUrun.GetInstance.Has Then
                    Dim stoklar As List(Of String) = KartaOtomatikUrun.GetInstance.GetBarkod(kartNo)
                    If stoklar.ExNotEmptyList Then
                        For Each stok In stoklar
                            BarkoddanAra(stok, False, 0D, 0D, False, True, "")
                        Next
                        If KartaOtomatikUrun.GetInstance.HasKapama(kartNo) Then
                            VeresiyeTahsilatIslemi()
                        End If
                    End If
                End If

                Return True
            End If
        Else
            ' False only when no customer matches the card number, so the caller can treat the
            ' input as something else.
            Return False
        End If
    End Function

    Private Sub CariSec_Click(sender As Object, e As EventArgs) Handles CariSecBtn.Click


        ' Users without the customer-selection right only get the restriction message.
        If Not Sabitler.Yetki.CariSecemez Then
            If KontrolBelgeIslemeKapadi(False) Then Exit Sub

            ' With face recognition on, OK selects the recognised customer and stops there unless
            ' it resolved to the default customer. Ignore resets to the default customer. Any
            ' other result falls through to the list or edit step below.
            If Sabitler.YuzTanima Then
                Using frm As MagicFaceFrm = New MagicFaceFrm
                    frm.ShowDialog()
                    Select Case frm.DialogResult
                        Case DialogResult.OK
                            CariSecildi(frm.CariId, frm.KartNo)
                            If Carii.Id <> Sabitler.VarsayilanCari Then Exit Sub
                        Case DialogResult.Ignore
                            CariSecildi(Sabitler.VarsayilanCari)
                            Exit Sub
                    End Select
                End Using
            End If
            Try
                ' The button stays disabled while a dialog is open, so a second click cannot open
                ' another one. Finally turns it back on even if the dialog throws.
                CariSecBtn.Enabled = False
                ' A real customer already on the receipt opens its edit form; the default customer
                ' opens the selection list.
                If Carii.Id <> Sabitler.VarsayilanCari Then
                    CariEdit()
                Else
                    CariListeAc()

                End If

            Finally
                CariSecBtn.Enabled = True
            End Try
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

    Private Sub CariListeAc()
        Using frm As CariSecFrm = New CariSecFrm()
            frm.ShowDialog()
            ' Only an OK result with a positive id selects a customer. Cancelling refreshes the
            ' customer display and clears the info line.
            If frm.DialogResult = DialogResult.OK AndAlso Sabitler.Clng_(frm.Id, 0) > 0 Then
                CariSecildi(frm.Id, "", frm.AdresId)
            Else
                CariDegisti()
                SON_SATIR.Text = String.Empty
            End If
        End Using
    End Sub

    Private Sub CariEdit()
        Using frm As New Carifrm()
            ' The edit form starts on the current customer and address. Abort from it falls back
            ' to the selection list.
            frm.Id = Carii.Id
            frm.TempAdres = Carii.CariAdresId
            frm.ShowDialog()
            If frm.DialogResult = DialogResult.OK AndAlso frm.Id > 0 Then
                CariSecildi(frm.Id, "", frm.Bilgi.Adres)
            Else

                If frm.DialogResult = DialogResult.Abort Then
                    CariListeAc()
                End If
            End If
        End Using
    End Sub

    Private Sub CariSecildi(secilenCari As Long, Optional kartno As String = "", Optional adresId As Long = 0)
        ' Nothing happens when the user declines to replace the existing customer.
        If CariDegistirmeIzni(secilenCari) Then
            Dim oncekiCariId = Carii.Id
            Dim oncekiGeciciIskonto = Carii.GeciciIskonto
            ' The risk and limit check decides which customer is actually applied, so Carii.Id may
            ' differ from secilenCari. Every later step compares against oncekiCariId.
            Carii = KontrolRiskLimitiAsimiVarmiGunlukAylik(secilenCari, oncekiCariId, kartno)
            If oncekiCariId <> Carii.Id Then Notlar.Delete(Me.Id, Notlar.Tip.CARI_FIS_NOTU)
            ' For a prepaid card, the open amount is the total minus the customer discount minus
            ' collections. For example, 100 − 10 − 20 = 70. If the prepaid balance is 50, the
            ' warning shows and the default customer is restored.
            If Carii.OnOdemeliKart AndAlso (Toplamlar.Tutar - Toplamlar.CariIndirimTutari - Toplamlar.GetTahsilatTotal) > Carii.OnOdemeBakiyesi() Then
                VeresiyeLimitUyarisi()
                Carii = New Cari() With {.Id = Sabitler.VarsayilanCari}
                Exit Sub
            End If

            If adresId > 0 AndAlso Carii.CariAdresId <> adresId Then
                Carii.CariAdresId = adresId
            End If

            ' The repricing, discount, display, save and pending-document steps below run only
            ' when the customer really changed. Reselecting the same customer only renames the
            ' button in the Else branch.
            If oncekiCariId <> Carii.Id Then
                FIYAT_SEC.Text = Carii.StokFiyatAd
                ' AndAlso binds tighter than OrElse. Lines are repriced when a temporary price
                ' list is set and differs from the customer's, or when none is set and the user
                ' default differs, or when discount definitions are in use.
                If (GeciciFiyatId <> 0 AndAlso GeciciFiyatId <> Carii.StokFiyatId) OrElse (GeciciFiyatId = 0 AndAlso Sabitler.KullaniciFiyatId <> Carii.StokFiyatId OrElse Sabitler.IskontoTanimlariKullanilirmi) Then
                    For Each gr As Satir In urunlerPanel.Controls
                        ' Empty entries and units whose price is asked at sale time keep their
                        ' current price.
                        If IsNothing(gr) OrElse Sabitler.FiyatSorulacakBirim.Contains(gr.StokBirimId) Then
                        Else
                            ' A line whose price differs from its list price was changed by hand,
                            ' so the user confirms before the customer's price list overwrites it.
                            ' Garsoniye items skip the question.
                            If gr.ListeFiyati <> gr.Fiyat AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(gr.Barkod) Then
                                Using frm As New SorMesajciFrm
                                    frm.MesajBasligi = gr.Ad
                                    frm.MesajMetni = "URUNDE_FIYAT_ELLE_DEGISTRILMIS"
                                    frm.ShowDialog()
                                    If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                                        gr.FiyatiUygula = Carii.StokFiyatId
                                        gr.Degisti(False)
                                    End If
                                End Using
                            Else
                                gr.FiyatiUygula = Carii.StokFiyatId
                                gr.Degisti(False)
                            End If

                        End If

                    Next


                End If


                ' Every line is refreshed once more after repricing, including lines that kept
                ' their price.
                For Each gr As Satir In urunlerPanel.Controls
                    gr.Degisti(False)
                Next


            ' If the new customer has its own discount, the earlier temporary discount is
            ' reapplied only after confirmation. Without a customer discount, it is reapplied
            ' silently.
            If Util.IndirimYuzdesi(Carii.Iskonto) > 0 Then
                If oncekiGeciciIskonto > 0 Then
                    Using frm2 = New SorMesajciFrm
                        frm2.MesajBasligi = Util.IskontoDuzenle(Carii.Iskonto)
                        frm2.MesajMetni = "CARI_ISKONTOSU_VAR_GEÇICI_ISKONTOYU"

                        frm2.ShowDialog()
                        If frm2.DialogResult = Windows.Forms.DialogResult.OK Then
                            CariGeciciIndirimiUygulaOran(oncekiGeciciIskonto)
                        End If
                    End Using
                End If
            Else
                CariGeciciIndirimiUygulaOran(oncekiGeciciIskonto)
            End If
            ' Stored so the next customer change compares against this price list.
            GeciciFiyatId = Carii.StokFiyatId
            AltToplamAlGoster(True, True, 1, False)
            Gosterge.GetInstance.PosCariSecildi(Carii)

            If Carii.OzelGun.ExNotEmpty AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad) + vbCrLf + Carii.OzelGun
            ElseIf Carii.Id <> Sabitler.VarsayilanCari Then
                If Sabitler.Yetki.CariBakiye Then
                    If Sabitler.Yetki.PersonelBakiyesiniGormez AndAlso Sabitler.DblLocal.Has("EXEC PERSONEL_MI @ID=" & Carii.Id, True, 120, "LOCAL") Then
                        SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad)
                    Else
                        Dim bakiye As String
                        ' The sign of the balance picks the label: −150 shows Borcu with 150, +150
                        ' shows Alacagi with 150, and 0 shows no balance text.
                        If Carii.Bakiye < 0 Then
                            bakiye = Sabitler.SabitText.Borcu & " : " & Sabitler.Yuvarla(Math.Abs(Carii.Bakiye))
                        ElseIf Carii.Bakiye > 0 Then
                            bakiye = Sabitler.SabitText.Alacagi & " : " & Sabitler.Yuvarla(Math.Abs(Carii.Bakiye))
                        Else
                            bakiye = String.Empty
                        End If

                        SON_SATIR.Text = SonsatirBilgiKisalt(Carii.Ad) + vbCrLf + bakiye
                    End If
                Else
                    SON_SATIR.Text = Carii.Ad
                End If
            Else
                SON_SATIR.Text = String.Empty
            End If
            ' The document is saved before the pending-document lookup, so a merge below works on
            ' a stored document.
            Kaydet(0, Nothing, "CariSecildi", Nothing)
            CariDegisti()
            BekleyenPaketVarmi()
            KayitsizFisCariNotu()
            Else
                CariButtonSetName()
            End If
        End If
    End Sub
    Private Function SonsatirBilgiKisalt(value As String) As String
        ' Appends " ..." after the first 40 characters only when the name is longer.
        If Len(value) <= 40 Then Return Mid(value, 1, 40)
        Return Mid(value, 1, 40) + " ..."
    End Function

    Private Sub KayitsizFisCariNotu()
        ' The customer's receipt note is pre-filled only on an unsaved receipt for a real
        ' customer.
        If Me.Id = 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.CariPosFisNotu.ExNotEmpty Then
            LabelBelgeNotu.Text = Carii.CariPosFisNotu
        End If
    End Sub

    Private Sub CariNotuKaydet()
        If Carii.CariPosFisNotu.ExNotEmpty Then
            Dim n As New Notlar
            n.NewSave(Me.Id, Carii.CariPosFisNotu, Notlar.Tip.CARI_FIS_NOTU)
        End If
    End Sub
    Private Sub BekleyenPaketVarmi()
        ' Only real customers are searched. Me.Id = 0 means the current receipt is not saved yet.
        If Carii.Id <> Sabitler.VarsayilanCari Then
            If Id = 0 Then
                ' With card scanning set to search packages, the customer's open non-table
                ' document (MASA=0) is loaded without asking.
                If Sabitler.KartOkutuldugundaPaketteAra Then
                    Dim paketId = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE MASA=0 AND KAPANDI=0 AND CARI=" & Carii.Id)
                    If paketId > 0 Then
                        Bul(paketId)
                    End If
                ElseIf Sabitler.BekleyenleriBirlestirYapilmaz = False Then
                    Dim paketId = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND CARI=" & Carii.Id)
                    ' Otherwise any open document of the customer is offered. If accepted, it is
                    ' loaded and then removed from the pending list.
                    If paketId > 0 AndAlso Sabitler.SorSoru("CARIYE_AIT_BEKLEYEN_BELGEYI_EKRANA_ALAYIIMI", Carii.Ad, "", False, False, True, "EVET", "HAYIR", 0) Then
                        Bul(paketId)
                        BekleyenlerdenSil(paketId)
                        BekleyenBotunuRenkKotrolu()
                    End If


                End If
            Else
                If Sabitler.BekleyenleriBirlestirYapilmaz = False AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                    Dim paketId As Long
                    If Sabitler.KartOkutuldugundaPaketteAra Then
                        ' For a saved receipt, its own Id is excluded so the document is never
                        ' merged into itself.
                        paketId = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE MASA=0 AND KAPANDI=0 AND ID <>" & Me.Id & " AND CARI=" & Carii.Id)
                    Else
                        paketId = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND ID <>" & Me.Id & " AND CARI=" & Carii.Id)
                    End If

                    If paketId > 0 Then
                        ' The question is skipped when BekleyenleriBirlestirmeSorusu is off. The
                        ' other document's lines are copied in, the result is saved and totalled,
                        ' and then the source is removed from pending.
                        If (Not Sabitler.BekleyenleriBirlestirmeSorusu) OrElse
                            Sabitler.SorSoru("CARIYE_AIT_BEKLEYEN_BELGEILE_BIRLESTIREYIM_MI", Carii.Ad, "", False, True, True, "EVET", "HAYIR", 0) Then
                            FisIceriginiAl(paketId)
                            Kaydet(0, Nothing, "CariSecimi", Nothing)
                            AltToplamAlGoster(True, True, 1, True)
                            BekleyenlerdenSil(paketId)
                            BekleyenBotunuRenkKotrolu()
                        End If
                    End If
                End If

            End If

        End If
    End Sub

    Private Function CariDegistirmeIzni(yeniSecilenCari As Long) As Boolean

        ' Confirmation is needed only when a saved receipt with lines already has a different real
        ' customer. False is returned only if the user answers no.
        If Me.Id > 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.Id <> yeniSecilenCari AndAlso urunlerPanel.Controls.Count > 0 AndAlso
           Sabitler.SorSoru("BELGENIN_CARISINI_DEGISTIRMEK_ISTIYORMUSUNUZ", "DIKKAT", Carii.Ad, False, True, True, "EVET", "HAYIR", 0) = False Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub CariSec_TextChanged(sender As Object, e As EventArgs) Handles CariSecBtn.TextChanged
        ' Button text changes after every customer change, so points, colour and the park button
        ' follow the current customer.
        If Carii.Id <> Sabitler.VarsayilanCari Then
            CariPuanParaVeIstihbaratinaBak()
        Else
            PuanPara = 0
        End If
        CariYazisiDegisti()
        ParkEnable()

    End Sub

    Private Sub CariPuanParaVeIstihbaratinaBak()
        If Carii.Id = Sabitler.VarsayilanCari Then Exit Sub
        ' The points value is the point count times PuaninParasalKarsiligi. For example, 200
        ' points × 0.05 gives 10.
        PuanPara = Sabitler.DblLocal.GetDecimal("CARI_PUN_VER @ID=" & Carii.Id) * Sabitler.PuaninParasalKarsiligi
        If Sabitler.Yetki.CariIstihbaratlariGorur Then

            Dim istihbarat As String = Sabitler.DblLocal.GetString("SELECT  [dbo].[HTML_TO_TEXT](AD) AS ACIKLAMA FROM ISTIHBARAT   WHERE ID=" & Carii.Id).Trim
            If String.IsNullOrWhiteSpace(istihbarat) = False Then
                ' Only the first 200 characters of the customer's note text are shown.
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, Sabitler.FirmaAdi, Mid(istihbarat, 1, 200).ExReplaceTabAndEnter, True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the stock card of a product on the receipt: the stock quantity screen of its line.
    ''' sayfa is the card's page to open; the quantity screen has only one.
    ''' </summary>
    Private Sub Stok_Kart_Goster(stokId As Long, sayfa As Integer)
        ' Only the first line with this stock opens the quantity screen, fed with that line's
        ' barcode and name.
        For Each satir As Satir In urunlerPanel.Controls
            If satir.Stok = stokId Then
                StokMiktarFrm.Barkod = satir.Barkod
                StokMiktarFrm.Ad = satir.Ad
                StokMiktarFrm.ShowDialog()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub StokIstihbaratiGoster(stok As Satir)

        ' Runs only when the setting allows it and at least one product has a note. The first
        ' matching note is shown, and clicking the alert opens the stock card.
        If Sabitler.PosStokIstihbaratiDegisebilirmi AndAlso
           IsNothing(Sabitler.IstihbaratiOlanUrunler) = False AndAlso Sabitler.IstihbaratiOlanUrunler.Count <> 0 Then
            For Each tpl As IdAdDto In Sabitler.IstihbaratiOlanUrunler
                If tpl.Id = stok.Stok Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "", Mid(tpl.Ad, 1, 200).ExReplaceTabAndEnter, True, 4000, "", "", "", Mesajci.MesajKonumu.USTTE, "",
                                             Sub(fr As DevExpress.XtraBars.Alerter.AlertForm)
                                                 Stok_Kart_Goster(stok.Stok, 1)
                                             End Sub, Nothing)
                    Exit Sub
                End If
            Next
        End If
    End Sub
    Private Sub CariYazisiDegisti()
        ' An empty customer button uses CornflowerBlue, and one with text uses DarkSlateBlue.
        If String.IsNullOrWhiteSpace(CariSecBtn.Text) Then
            CariSecBtn.BackColor = Color.CornflowerBlue
        Else
            CariSecBtn.BackColor = Color.DarkSlateBlue
        End If
    End Sub

    Private Sub ParkEnable()
        ' Parking needs either a real customer or a table.
        If Carii.Id <> Sabitler.VarsayilanCari OrElse _masa.GetId > 0 Then
            PARK.Enabled = True
        Else
            PARK.Enabled = False
        End If
    End Sub

    Private Sub MasaSec_Click(sender As Object, e As EventArgs) Handles MasaSecBtn.Click
        Try
            If Not IsNothing(_masa) Then
                ' The current table id is published while table selection runs. Finally resets it
                ' to 0 and re-enables the button even if selection fails.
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
        If KontrolDatabaseBaglantisi() = False Then Exit Sub

        If Sabitler.IsRestorant AndAlso MasaBaskasindaAcik() = True Then Exit Sub
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        Dim b = "TUM_URUNLER_BOLUNEMEZ_MASAYI_TASIMA_YAPINIZ"
        Dim sonuc As Boolean = False

        If KontrolIptalIkramBol(b, sonuc, False) Then Exit Sub

        ' Splitting needs at least two lines and either a real customer or a table. A single line
        ' is redirected to moving the table.
        If urunlerPanel.Controls.Count > 1 Then
            If Not (Carii.Id = Sabitler.VarsayilanCari) Or _masa.GetId <> 0 Then
                Sabitler.Bolunenler.Clear()
                ' Selected lines are collected first. Any selected garsoniye item stops the split
                ' before any line is removed.
                For Each gr As Satir In urunlerPanel.Controls
                    If gr.Secilimi Then
                        If Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(gr.Barkod) Then
                            Sabitler.Bolunenler.Add(gr)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSONIYE_URUNU_BOLUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Return
                        End If
                    End If
                Next

                ' Lines are removed from the last index down, so removals do not shift controls
                ' that have not been visited yet.
                For k As Integer = urunlerPanel.Controls.Count - 1 To 0 Step -1
                    Dim g As Satir = TryCast(urunlerPanel.Controls(k), Satir)
                    If g.Secilimi Then
                        UrunDispose(g)
                    End If
                Next
                urunlerPanel.SeciliUrunSayisi = 0
                KisiSayisiniHesapla(True)


                If Sabitler.IsRestorant AndAlso Sabitler.PosKisisayisiZorunlu AndAlso Sabitler.CInt_(KISI_SAYISI.Text, 0) = 1 Then
                    KisiSayisiSor()
                End If
                AltToplamAlGoster(True, True, 1, False)
                ' The reduced source document is saved with order type 3 without a table and 2
                ' with a table.
                If _masa.GetId = 0 Then
                    PosSiparisTipi = 3
                    Kaydet(0, Nothing, "Bol-1", Nothing)
                Else
                    PosSiparisTipi = 2
                    Kaydet(0, Nothing, "Bol-2", Nothing)
                End If

                Dim sourceBelgeId = Me.Id
                Dim eskiGecici = "(" & MasaSecBtn.Text & ")"
                ' Taken before Yeni, so it still holds the source document's Id despite its name.
                ' After Yeni, Me.Id points to the new document.
                Dim kaynakMasaId = Me.Id
                Yeni(Nothing, 0, 0, -1, "", "")
                Dim i As Integer = 0
                For Each c As Satir In Sabitler.Bolunenler
                    Dim yeniSatir = New Satir
                    ' The first line of the new document is saved before any line is copied. If
                    ' that save fails, the split stops with the lines already removed from the
                    ' source.
                    If i = 0 AndAlso KaydetIlkSatir("BOL") = False Then
                        Exit Sub
                    End If
                    i += 1
                    ' Copied lines keep their original Id, which carries them into the new
                    ' document.
                    yeniSatir.Id = c.Id
                    Pos_Ekrani_Method.UrunKopyala(Me.Id, c, yeniSatir, Nothing, 0D, Nothing)
                    urunlerPanel.Controls.Add(yeniSatir)
                    XIkinciEkraniYenile(yeniSatir)
                    yeniSatir.Degisti(False)
                Next

                Dim n As New Notlar
                ' The new document gets a note holding the old table button text in parentheses,
                ' for example "(5)".
                n.NewSave(Me.Id, eskiGecici, Notlar.Tip.MASA_BOLME)
                ' The procedure receives the source Id as ESKI and the new Id as YENI.
                Sabitler.DblLocal.SaveRow("EXEC POS_GECICI_MASA_BOL_SANDALYE_TASI @ESKI=" & kaynakMasaId & ",@YENI=" & Me.Id, True)
                KisiSayisiniHesapla(True)
                BelgeNotuGuncelle()
                AltToplamAlGoster(True, True, 1, True)

                If _hasPromosyonUrun OrElse _hasPromosyonToplam Then
                    ' With promotions present, a YenidenHesapla object is created for the source
                    ' document and disposed at once. Nothing else is done with it here.
                    Using sy = New YenidenHesapla(sourceBelgeId)

                    End Using
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CARI_MASA_SECILMEDDEN_BOUNEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "TEK_URUN_MASAYI_TASIMA_YAPINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

End Class
