' Handles a restaurant POS sales form's kitchen printing, change receipt, package toggle, customer
' selection and table selection. Product lines are the Satir controls in urunlerPanel, and the
' user marks lines for an action by setting Secilimi. Printing actions call Kaydet first and print
' only when it returns True. The form-wide Carii, _masa and Id are read and replaced across these
' handlers, and most changes end with Kaydet and AltToplamAlGoster to store and redraw totals.
' Customer and table changes can also load or merge another open document from POS_GECICI.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography
Imports IntegrationCore.Classes
Imports Newtonsoft.Json


Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


#Region "Mutfak Olayları"


#Region "Mutfak"
    ''' <summary>
    ''' Nothing happens when KontrolBelgeIslemeKapadi reports the document as closed. MarsVar picks
    ''' the marked-send flow; otherwise the document is saved first and the selected lines are
    ''' reprinted only if the save succeeded.
    ''' </summary>
    Private Sub FkMutfak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FK_MUTFAK.Click
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        If MarsVar Then
            YazMutfagaMarsVar(False)
        Else
            If Kaydet(0, Nothing, "FkMutfak_Click") Then YazMutfagaTekrar(False) Else Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

        End If

    End Sub

    ''' <summary>
    ''' Uses Mars as a small state on each selected line: 2 marks a line already sent, and 1 marks a
    ''' line queued for this send. Lines reach 2 only after both the save and the print succeed, so
    ''' a failed print leaves them at 1.
    ''' </summary>
    Private Sub YazMutfagaMarsVar(Optional dizaynMi As Boolean = False)
        Dim changedItems As New List(Of Satir)
        For Each item As Satir In urunlerPanel.Controls
            If item.Secilimi Then
                ' A line at 2 needs a confirmation before it is sent again. If the user declines,
                ' the line is deselected at once so it takes no part in this send; lines at any
                ' other value are queued without asking.
                If item.Mars = 2 AndAlso SorSoru("DAHA_ONCE_MARSLANMIS_YENIDEN_GONDERILSINMI", "DIKKAT", item.Ad, False, False, True) = False Then
                    item.Secilimi = False
                Else

                    item.Mars = 1

                    item.Degisti()
                    changedItems.Add(item)
                End If

            End If
        Next

        ' The print call gets only the document Id and not changedItems, so the Mars = 1 marks
        ' reach it through what Kaydet stores. This is why the save comes before the print.
        If Kaydet(0, Nothing, "MutfagaYazMarsVar") Then
            Using fsti As New FastreportClas

                ' Only a True result promotes the queued lines to 2 and sets Yazildi. On False
                ' they stay at 1.
                If fsti.MutfagaYazMarsVar(Id, dizaynMi) = True Then
                    For Each item In changedItems
                        item.Mars = 2
                        item.Yazildi = True
                        item.Degisti()

                    Next

                End If
            End Using

        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

        End If


        ' Clears selection only on lines queued in this call, whether or not the save and print
        ' worked. Declined lines were deselected above, and unselected lines are not touched.
        For Each item In changedItems
            item.Secilimi = False
        Next

    End Sub

    ''' <summary>
    ''' Reprints the selected lines, passing their Id values joined by ListToString. Yazildi is set
    ''' before the print call and its result is not checked, so lines count as written even if
    ''' printing fails. An empty selection still calls the printer with an empty list.
    ''' </summary>
    Private Sub YazMutfagaTekrar(Optional ByVal dizaynMi As Boolean = False)
        Dim satirIdDizi As New List(Of String)
        For Each urunPanel As Satir In urunlerPanel.Controls
            If urunPanel.Secilimi Then
                satirIdDizi.Add(urunPanel.Id.ToString())
                If urunPanel.Yazildi = False Then
                    urunPanel.Yazildi = True
                    urunPanel.Degisti()
                End If
            End If
        Next
        Using fsti As New FastreportClas
            fsti.MutfagaYazTekrar(ListToString(satirIdDizi), Id, dizaynMi)
        End Using
        ' Clears the selection on every line, not just the printed ones.
        For Each urunPanel As Satir In urunlerPanel.Controls
            urunPanel.Secilimi = False
        Next
    End Sub
#End Region
#Region "Değişim Fişi"
    ''' <summary>
    ''' Uses KontrolMasaKapandi as its guard instead of the document-closed check used by the
    ''' kitchen and package buttons. Printing still waits for a successful Kaydet.
    ''' </summary>
    Private Sub DegisimFisi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FK_DEGISIM_FISI.Click
        If KontrolMasaKapandi() Then Exit Sub
        If Kaydet(0, Nothing, "DegisimFisi_Click") Then YazDegisimFisi(False) Else Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

    End Sub

    ''' <summary>
    ''' Passes the document Id, the selected line Ids and the current table Id to the report. No
    ''' line state changes here, and afterwards every line is deselected.
    ''' </summary>
    Private Sub YazDegisimFisi(Optional ByVal dizaynMi As Boolean = False)

        Dim satirIdDizi As New List(Of String)

        For Each urunPanel As Satir In urunlerPanel.Controls
            If urunPanel.Secilimi Then
                satirIdDizi.Add(urunPanel.Id.ToString())
            End If
        Next
        Using fsti As New FastreportClas
            fsti.DegisimFisiYaz(Id, ListToString(satirIdDizi), _masa.GetId(), dizaynMi)
        End Using

        For Each urunPanel As Satir In urunlerPanel.Controls
            urunPanel.Secilimi = False
        Next

    End Sub

#End Region
#Region "PaketButonu"
    ''' <summary>
    ''' Toggles Paket on each selected line separately instead of setting one value for all. For
    ''' example, a packed line and an unpacked line selected together swap their states. Totals are
    ''' then redrawn.
    ''' </summary>
    Private Sub PAKET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PAKET.Click

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        For Each urunPanel As Satir In urunlerPanel.Controls
            If urunPanel.Secilimi Then
                urunPanel.Paket = Not urunPanel.Paket
                urunPanel.Degisti()
            End If
        Next
        AltToplamAlGoster(False, True, 1, True)
    End Sub
#End Region

#End Region


    ''' <summary>
    ''' Finds a customer by card number through POS_CARI_KARTTAN_ARA. The number is trimmed and
    ''' single quotes are doubled to keep the SQL literal intact. A nonzero result selects that
    ''' customer with no address and returns True; zero returns False and changes nothing.
    ''' </summary>
    Private Function CariBulKartNodan(ByVal kartNo As String) As Boolean
        Dim cariId As Long = DblLocal.GetId("EXEC POS_CARI_KARTTAN_ARA @KART_NO='" + kartNo.Trim.Replace("'", "''") + "'")
        If cariId <> 0 Then
            CariSecildi(cariId, kartNo, 0)
            CariBulKartNodan = True
        Else
            CariBulKartNodan = False
        End If

    End Function

#Region "Cari"

    ''' <summary>
    ''' The permission check and the closed-document check come before any dialog opens.
    ''' </summary>
    Private Sub CariSec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CariSecBtn.Click
        If Yetki.CariSecemez Then
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "YETKI_KISITI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        ' In the face recognition step, OK selects the returned customer and stops unless that
        ' customer is the default one, in which case flow goes on to the list. Ignore resets to
        ' the default customer and stops. Any other result falls through.
        If YuzTanima Then
            Using msc As New MagicFaceFrm
                msc.ShowDialog()
                If msc.DialogResult = Windows.Forms.DialogResult.OK Then
                    CariSecildi(msc.CariId, msc.KartNo, 0)
                    If Carii.Id <> VarsayilanCari Then
                        Exit Sub
                    End If
                ElseIf msc.DialogResult = Windows.Forms.DialogResult.Ignore Then
                    CariSecildi(VarsayilanCari, "", 0)
                    Exit Sub
                End If
            End Using
        End If
        ' Users with CariSecmekZorunlu stop here, so the edit and list forms are never opened for
        ' them.
        If Yetki.CariSecmekZorunlu Then Exit Sub
        ' The button is disabled while a dialog is open to block a second click, and Finally
        ' re-enables it even if the dialog throws.
        Try
            CariSecBtn.Enabled = False
            If Carii.Id <> VarsayilanCari Then CariEdit() Else CariListeAc()
        Finally
            CariSecBtn.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Clng_ turns a non-numeric Id into 0, so only OK with a positive Id selects a customer.
    ''' Cancelling still calls CariDegisti and clears the SON_SATIR line.
    ''' </summary>
    Private Sub CariListeAc()
        Using fcsf As New CariSecFrm

            fcsf.ShowDialog()
            If fcsf.DialogResult = Windows.Forms.DialogResult.OK AndAlso Clng_(fcsf.Id, 0) > 0 Then
                CariSecildi(fcsf.Id, "", fcsf.AdresId)

            Else
                CariDegisti()
                SON_SATIR.Text = ""
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Refuses to open the customer card while syncing is on and the main form's server indicator
    ''' is red. Abort from the card means the user wants another customer, so the list opens.
    ''' </summary>
    Private Sub CariEdit()
        If EszamanlamaVarmi AndAlso My.Forms.AnaFrm.SERVER_BAGALNTI_VARMI.BackColor = Color.Red Then
            Msg.Mesajiver(Mesajci.MesajTuru.Gul, "OFLINE_CARI_ACAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        Using cf As New Carifrm
            cf.Id = Carii.Id
            cf.TempAdres = Carii.CariAdres
            cf.ShowDialog()
            If cf.DialogResult = Windows.Forms.DialogResult.OK AndAlso cf.Id > 0 Then
                CariSecildi(cf.Id, "", cf.Bilgi.Adres)
            ElseIf cf.DialogResult = Windows.Forms.DialogResult.Abort Then
                CariListeAc()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Only confirms a change of customer for a saved document that has lines; the other cases go
    ''' straight through. The old Id and temporary discount are kept because Carii is replaced by
    ''' KontrolRiskLimitiAsimiVarmiGunlukAylik, which may return a customer other than the one
    ''' requested. All later work runs only when the resulting Id differs from the old one.
    ''' </summary>
    Private Sub CariSecildi(ByVal secilenCari As Long, Optional ByVal kartno As String = "", Optional ByVal adresId As Long = 0)
        If CariDegistirmeIzni(secilenCari) = False Then Exit Sub

        Dim tempid As Long = Carii.Id
        Dim gecicisk As Decimal = Carii.GeciciIskonto
        Carii = KontrolRiskLimitiAsimiVarmiGunlukAylik(secilenCari, tempid, kartno)
        ' An address is applied only when one is given (greater than 0) and differs from the
        ' current one. Callers passing 0 keep the address that came with the customer.
        If adresId > 0 AndAlso Carii.CariAdres <> adresId Then
            Carii.CariAdres = adresId
        End If
        If tempid <> Carii.Id Then
            FIYAT_SEC.Text = Carii.StokFiyatAd
            ' The customer-specific document note is replaced: the old one is deleted and the new
            ' customer's note is saved only if it isn't blank.
            Notlar.Delete(Id, Notlar.Tip.CARI_FIS_NOTU)
            If Carii.CariPosFisNotu.Trim <> String.Empty Then
                Call New Notlar().NewSave(Id, Carii.CariPosFisNotu, Notlar.Tip.CARI_FIS_NOTU)
            End If
            ' Reprices only when the new customer's price list differs from the one in effect:
            ' GeciciFiyatId if set, else KullaniciFiyatId. For example, GeciciFiyatId 0,
            ' KullaniciFiyatId 5 and a new list of 5 leads to no repricing, while GeciciFiyatId 3
            ' and a new list of 5 reprices.
            If (GeciciFiyatId <> 0 AndAlso GeciciFiyatId <> Carii.StokFiyatId) _
             Or (GeciciFiyatId = 0 AndAlso KullaniciFiyatId <> Carii.StokFiyatId) Then
                For Each urunPanel As Satir In urunlerPanel.Controls
                    If Not IsNothing(urunPanel) Then
                        ' Lines in the FiyatSorulacakBirim unit keep their price. A line whose
                        ' price differs from its list price asks first, unless its barcode is
                        ' PosGarsoniyeUrunu, which is repriced without asking.
                        If urunPanel.StokBirimId <> FiyatSorulacakBirim Then
                            If urunPanel.ListeFiyati <> urunPanel.Fiyat AndAlso urunPanel.Barkod.Trim <> PosGarsoniyeUrunu Then
                                Using sor As New SorMesajciFrm
                                    sor.MesajBasligi = urunPanel.Ad
                                    sor.MesajMetni = "URUNDE_FIYAT_ELLE_DEGISTRILMIS"
                                    sor.ShowDialog()
                                    If sor.DialogResult = Windows.Forms.DialogResult.OK Then
                                        urunPanel.FiyatiUygula = Carii.StokFiyatId
                                        urunPanel.Degisti()
                                    End If
                                End Using
                            Else
                                urunPanel.FiyatiUygula = Carii.StokFiyatId
                                urunPanel.Degisti()
                            End If

                        End If
                    End If
                Next
            End If
            ' Every line is refreshed, including lines that kept their price.
            For Each urunPanel As Satir In urunlerPanel.Controls
                urunPanel.Degisti()
            Next
            ' When the new customer has a discount and a temporary discount existed, the user
            ' chooses whether to keep the temporary one. When the customer has no discount, the
            ' earlier temporary discount carries over.
            If IndirimYuzdesi(Carii.Iskonto) > 0 Then
                If gecicisk > 0 Then
                    Using sor As New SorMesajciFrm
                        sor.MesajBasligi = Carii.Iskonto
                        sor.MesajMetni = "CARI_ISKONTOSU_VAR_GEÇICI_ISKONTOYU"
                        sor.ShowDialog()
                        If sor.DialogResult = Windows.Forms.DialogResult.OK Then
                            Carii.GeciciIskonto = gecicisk
                        End If
                    End Using

                End If
            Else
                Carii.GeciciIskonto = gecicisk
            End If
            ' Recording the new price list here makes the next customer change compare against it.
            GeciciFiyatId = Carii.StokFiyatId
            AltToplamAlGoster(True, True, 1, False)
            ' The pole display line is sent only for a non-default customer, and only if the
            ' display port is in Portlar with a 40-character width or YazarkasaMarkasi is 2. It is
            ' two 20-character halves, for example a name "ABC" becomes "ABC" plus 17 spaces,
            ' followed by the wait message or the plain text of OzelGun.
            If Carii.Id <> VarsayilanCari AndAlso ((Portlar.Contains(PosGostergePortu) And PosGostergeKacKarekter = 40) Or YazarkasaMarkasi = 2) Then
                Dim gostergeTextSenden As String
                If Carii.OzelGun = "" Then
                    gostergeTextSenden = Mid(Carii.Ad.ToString(), 1, 20).PadRight(20, " "c) +
                                             SabitText.GostergeBeklemeMesaji.ToString().PadRight(20, " "c)
                Else
                    gostergeTextSenden = Mid(Carii.Ad.ToString(), 1, 20).PadRight(20, " "c) +
                                             HtmlToPlainText(Carii.OzelGun, False).ToString().PadRight(20, " "c)
                End If

                SendSerialData(gostergeTextSenden)

            End If
            ' OzelGun takes priority over the balance. A balance of -150.5 shows Borcu with
            ' YuvarlaAlt(150.5), a positive balance shows Alacagi, and zero leaves the second line
            ' empty.
            If Carii.OzelGun <> "" And Not Carii.Id = VarsayilanCari Then
                SON_SATIR.Text = Carii.Ad + vbNewLine + Carii.OzelGun
            Else
                If Carii.Id <> VarsayilanCari Then
                    If Yetki.CariBakiye Then
                        Dim bakiyeText As String
                        If Carii.Bakiye < 0 Then
                            bakiyeText = SabitText.Borcu & " : " & YuvarlaAlt(Math.Abs(Carii.Bakiye))
                        ElseIf Carii.Bakiye > 0 Then
                            bakiyeText = SabitText.Alacagi & " : " & YuvarlaAlt(Math.Abs(Carii.Bakiye))
                        Else
                            bakiyeText = ""
                        End If
                        SON_SATIR.Text = Carii.Ad + vbNewLine + bakiyeText

                    Else
                        SON_SATIR.Text = Carii.Ad
                    End If
                Else
                    SON_SATIR.Text = ""
                End If

            End If
            ' The save result is not checked here. CariDegisti and the search for a waiting
            ' document run after it.
            Kaydet(0, Nothing, "CariSecildi")
            CariDegisti()
            BekleyenPaketVarmi()
        End If

    End Sub

    ''' <summary>
    ''' With Id 0, any open document of this customer is a candidate. A non-default customer with
    ''' OnOdemeliKart has it loaded without asking. With a saved document, the current one is left
    ''' out and the user may merge the other into it, followed by a save and a redraw.
    ''' </summary>
    Private Sub BekleyenPaketVarmi()

        If Id = 0 Then
            Dim eskiPaketId = DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND CARI=" & Carii.Id)
            If eskiPaketId > 0 Then
                If Carii.Id <> VarsayilanCari AndAlso Carii.OnOdemeliKart Then
                    Bul(eskiPaketId)
                    Exit Sub
                End If
                If SorSoru("CARIYE_AIT_BEKLEYEN_BELGEYI_EKRANA_ALAYIIMI", "DIKKAT", Carii.Ad, False, False, True) Then
                    Bul(eskiPaketId)
                    Exit Sub
                End If
            End If
        Else
            Dim eskiPaketId = DblLocal.GetLong("SELECT ID FROM POS_GECICI WHERE KAPANDI=0 AND ID <>" & Id & " AND CARI=" & Carii.Id)
            If eskiPaketId > 0 AndAlso SorSoru("CARIYE_AIT_BEKLEYEN_BELGEILE_BIRLESTIREYIM_MI", Carii.Ad, "", False, True, True) Then
                FisIceriginiAl(eskiPaketId)
                Kaydet(0, Nothing, "CariSecimi")
                AltToplamAlGoster(True, True, 1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' AndAlso makes sure the question is asked only for a saved document with lines whose
    ''' non-default customer is being replaced by a different one. Every other case allows the
    ''' change.
    ''' </summary>
    Private Function CariDegistirmeIzni(ByVal yeniSecilenCari As Long) As Boolean

        If Id > 0 AndAlso Carii.Id <> VarsayilanCari AndAlso Carii.Id <> yeniSecilenCari AndAlso urunlerPanel.Controls.Count > 0 AndAlso
           Not SorSoru("BELGENIN_CARISINI_DEGISTIRMEK_ISTIYORMUSUNUZ", "DIKKAT", Carii.Ad, False, True, True) Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Points are looked up only for a non-default customer. The default customer gets PuanPara 0,
    ''' so points left from a previous customer are not kept.
    ''' </summary>
    Private Sub CariSec_TextChanged(sender As Object, e As EventArgs) Handles CariSecBtn.TextChanged


        If Carii.Id <> VarsayilanCari Then
            CariPuanParaVeIstihbaratinaBak()
        Else
            PuanPara = 0
        End If
        CariYazisiDegisti()
        ParkEnable()

    End Sub

    ''' <summary>
    ''' PuanPara is the points from CARI_PUN_VER times PuaninParasalKarsiligi; for example, 250
    ''' points at 0.02 gives 5. Users with CariIstihbaratlariGorur see at most the first 200
    ''' characters of the customer's stored note text.
    ''' </summary>
    Public Sub CariPuanParaVeIstihbaratinaBak()
        If Carii.Id <> VarsayilanCari Then
            PuanPara = DblLocal.GetDecimal("CARI_PUN_VER @ID=" & Carii.Id) * PuaninParasalKarsiligi
            If Yetki.CariIstihbaratlariGorur Then
                Dim istihbarat As String = DblLocal.GetString("SELECT  [dbo].[HTML_TO_TEXT](AD) AS ACIKLAMA FROM ISTIHBARAT   WHERE ID=" & Carii.Id).Trim

                If istihbarat <> "" Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, FirmaAdi, Mid(istihbarat, 1, 200), True, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                End If
            End If

        End If
    End Sub
    Private Sub CariYazisiDegisti()
        If CariSecBtn.Text.Trim = "" Then
            CariSecBtn.BackColor = Color.CornflowerBlue
        Else
            CariSecBtn.BackColor = Color.DarkSlateBlue
        End If
    End Sub
    ''' <summary>
    ''' Parking is allowed once a non-default customer or a table is set.
    ''' </summary>
    Private Sub ParkEnable()
        If Carii.Id <> VarsayilanCari OrElse _masa.GetId() > 0 Then
            PARK.Enabled = True
        Else
            PARK.Enabled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' MasaSuAnAcikOlan holds the current table's Id only while the selection runs, and Finally
    ''' resets it to 0 and re-enables the button.
    ''' </summary>
    Private Sub MasaSec_Click(sender As Object, e As EventArgs) Handles MasaSecBtn.Click
        Try
            If Not IsNothing(_masa) Then
                MasaSuAnAcikOlan = _masa.GetId()
            End If
            MasaSecBtn.Enabled = False
            MasaSecimTusunaBasildi(Nothing)
        Finally
            MasaSuAnAcikOlan = 0
            MasaSecBtn.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing opens the tables form. Passing a DataTable uses the table read from a
    ''' barcode.
    ''' </summary>
    Private Sub MasaSecimTusunaBasildi(Optional ByVal barkodAradanGelenMasa As DataTable = Nothing)
        Dim acikFisOkunamadi As Boolean
        Dim tasinanFisOkunamadi As Boolean
        If Not KontrolDatabaseBaglantisi() Then Exit Sub
        If Not RestorantMi Then Exit Sub
        ' When MasaTasimadaAcikMasaKontrolu is set, a saved document on an open, filled table
        ' stops the move before anything else.
        If MasaTasimadaAcikMasaKontrolu AndAlso Id <> 0 AndAlso Not IsNothing(_masa) AndAlso _masa.GetId() > 0 _
            AndAlso KontrolMasaAcikVeDolu(_masa.GetId(), _masa.ToString(), "") Then Exit Sub

        If KontrolBelgeIslemeKapadi(False) Then Exit Sub


        SecimiKaldir()


        ' True lets the selection continue. It is granted without a password when there is no
        ' table, no saved document or no lines; otherwise KontrolEkSifreYetkisiVarmi decides for
        ' MASA_TASIMA.
        Dim ekSifreSorulmaliMi As Boolean
        If _masa.GetId() = 0 Then
            ekSifreSorulmaliMi = True
        ElseIf Id = 0 Then
            ekSifreSorulmaliMi = True
        ElseIf urunlerPanel.Controls.Count = 0 Then
            ekSifreSorulmaliMi = True
        Else
            ekSifreSorulmaliMi = KontrolEkSifreYetkisiVarmi("MASA_TASIMA", False, Yetki.MasaTasima, _masa.ToString())
        End If

        If ekSifreSorulmaliMi Then

            Dim belgeNotu As String = String.Empty
            If IsNothing(barkodAradanGelenMasa) Then
                Dim masalardanSecilenMasa As masaBtn = Nothing
                ' If the default tables form is already open, a separate instance is shown
                ' instead. Either way the choice is cloned into a new masaBtn so it survives after
                ' the form closes.
                If FormAcikmi(My.Forms.MasalarFrm.Name) Then
                    Using mf As New MasalarFrm
                        mf.MasaSecilen = Nothing
                        mf.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                        mf.ShowDialog()
                        If Not IsNothing(mf.MasaSecilen) Then
                            masalardanSecilenMasa = New masaBtn
                            mf.MasaSecilen.Clone(masalardanSecilenMasa)
                        End If
                    End Using
                Else
                    My.Forms.MasalarFrm.MasaSecilen = Nothing
                    My.Forms.MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                    My.Forms.MasalarFrm.ShowDialog()
                    If Not IsNothing(My.Forms.MasalarFrm.MasaSecilen) Then
                        masalardanSecilenMasa = New masaBtn
                        My.Forms.MasalarFrm.MasaSecilen.Clone(masalardanSecilenMasa)
                    End If
                End If

                If Not IsNothing(masalardanSecilenMasa) Then
                    ' Nothing happens when the current table is picked again. The BOSALT entry is
                    ' handled in the ElseIf below.
                    If masalardanSecilenMasa.GetId() > 0 AndAlso _masa.GetId() <> masalardanSecilenMasa.GetId() Then

                        Dim acikFisId As Long = DblLocal.GetLong("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & masalardanSecilenMasa.GetId(), acikFisOkunamadi)
                        ' Stops if the open document of the target table could not be read.
                        ' Otherwise it goes on when there is no saved document, the target has no
                        ' open document, the open-table check is off, or KontrolMasaAcikVeDolu
                        ' returns False for the target.
                        If Not acikFisOkunamadi AndAlso (Id <= 0 OrElse acikFisId <= 0 OrElse MasaTasimadaAcikMasaKontrolu = False OrElse KontrolMasaAcikVeDolu(masalardanSecilenMasa.GetId(), masalardanSecilenMasa.ToString(), "") = False) Then
                            If Id <= 0 OrElse Not KontrolAdisyonYazdirildiMiMasalardanSecilen(acikFisId) Then
                                PosSiparisTipi = 2
                                ' With no saved document, the target's open document is loaded by
                                ' Bul after the current table is cleared. If the loaded document
                                ' ends up on the chosen table, its details are copied into _masa.
                                ' An empty target is simply assigned.
                                If Id = 0 Then

                                    If acikFisId <> 0 Then
                                        If _masa.GetId() > 0 Then
                                            MasayiSec(New masaBtn)
                                        End If
                                        Bul(acikFisId)
                                        If _masa.GetId() = masalardanSecilenMasa.GetId() Then
                                            masalardanSecilenMasa.Clone(_masa)
                                        End If

                                    Else
                                        MasayiSec(masalardanSecilenMasa)
                                    End If

                                Else
                                    ' With a saved document, the old table label (or the customer
                                    ' button text if the label is empty and the target is
                                    ' occupied) becomes a note. The prompt reads like "(new) <
                                    ' (old)", and the documents are merged before the table is
                                    ' assigned.
                                    belgeNotu = MasaSecBtn.Text
                                    If acikFisId <> 0 Then
                                        If belgeNotu.Trim = "" Then
                                            belgeNotu = CariSecBtn.Text
                                        End If
                                        Dim msj As String = "(" & masalardanSecilenMasa.ToString & ")"
                                        If belgeNotu.Trim <> "" Then
                                            msj += " < (" & belgeNotu & ")"
                                        End If
                                        If SorSoru("DOLUMASA", msj, "", False, True, True) Then

                                            If FisIceriginiAl(acikFisId) = True Then

                                                MasayiSec(masalardanSecilenMasa)
                                            ElseIf MasaTasimadaAcikMasaKontrolu = True Then
                                                KontrolMasaAcikVeDolu(masalardanSecilenMasa.GetId(), masalardanSecilenMasa.ToString(), "")
                                                Exit Sub
                                            Else
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                    Else
                                        MasayiSec(masalardanSecilenMasa)

                                    End If
                                End If
                                ' The "(old label)" note is saved as MASA_TASIMA only if the label
                                ' doesn't already show it, so repeated moves don't duplicate the
                                ' text.
                                If belgeNotu.Trim <> "" Then
                                    If InStr(BELGE_NOTU_LABEL.Text, belgeNotu) = 0 Then
                                        Call New Notlar().NewSave(Id, " (".ToString() & belgeNotu & ")".ToString(), Notlar.Tip.MASA_TASIMA)
                                        BelgeNotuGuncelle()
                                    End If
                                End If
                                Kaydet(0, Nothing, "MasaSecimi")
                                AltToplamAlGoster(True, True, 1, True)
                            End If
                        End If
                    ElseIf masalardanSecilenMasa.Adi = "BOSALT" Then

                        belgeNotu = MasaSecBtn.Text
                        MasayiSec(Nothing)
                        If belgeNotu.ToString.Trim <> "" Then

                            If InStr(BELGE_NOTU_LABEL.Text, belgeNotu) = 0 Then
                                Call New Notlar().NewSave(Id, " (".ToString() & belgeNotu & ")".ToString(), Notlar.Tip.MASA_TASIMA)
                                BelgeNotuGuncelle()
                            End If
                        End If

                        GarsoniyeBosalt()
                        Kaydet(0, Nothing, "Masa seçimi BOSALT")
                        AltToplamAlGoster(True, False, 1, True)
                    End If
                End If

            Else
                ' The barcode path builds the table from the DataTable and reads the open document
                ' straight from POS_GECICI. Unlike the list path, it does no open-table check on
                ' the target, and the note never falls back to the customer text.
                Dim barkodMasasi As New masaBtn()
                barkodMasasi.MasaBilgileriniAl(barkodAradanGelenMasa)
                If Not IsNothing(barkodMasasi) AndAlso barkodMasasi.GetId > 0 AndAlso _masa.GetId() <> barkodMasasi.GetId() Then
                    Dim tasinanMasadaAcikFisId As Long = DblLocal.GetLong("SELECT ID FROM POS_GECICI  WHERE  KAPANDI=0  AND MASA=" & barkodMasasi.GetId(), tasinanFisOkunamadi)

                    If Not tasinanFisOkunamadi AndAlso (Id <= 0 OrElse Not KontrolAdisyonYazdirildiMiMasalardanSecilen(tasinanMasadaAcikFisId)) Then 'Kontrol Etmemizin sebebi zaten geçici fişi kapatmıştır.

                        PosSiparisTipi = 2
                        If Id = 0 Then

                            If tasinanMasadaAcikFisId <> 0 Then
                                Id = tasinanMasadaAcikFisId
                                Bul(0) 'Elimizde ki fişi boşaltıp istediğimiz fişi ekrana alıirz.
                            Else
                                MasayiSec(barkodMasasi)
                            End If

                        Else
                            belgeNotu = MasaSecBtn.Text
                            If tasinanMasadaAcikFisId <> 0 Then
                                Dim msj As String = "(" & barkodMasasi.ToString() & ")"
                                If belgeNotu.Trim <> "" Then
                                    msj += " < (" & belgeNotu & ")"
                                End If
                                If SorSoru("DOLUMASA", msj, "", False, True, True) Then
                                    If FisIceriginiAl(tasinanMasadaAcikFisId) = False Then
                                        Exit Sub
                                    Else
                                        MasayiSec(barkodMasasi)
                                    End If

                                Else
                                    Exit Sub
                                End If
                            Else
                                MasayiSec(barkodMasasi)

                            End If
                        End If


                        If belgeNotu.Trim <> "" Then
                            If InStr(BELGE_NOTU_LABEL.Text, belgeNotu) = 0 Then
                                Call New Notlar().NewSave(Id, " (".ToString() & belgeNotu & ")".ToString(), Notlar.Tip.MASA_TASIMA)
                                BelgeNotuGuncelle()
                            End If
                        End If
                        Kaydet(0, Nothing, "Masa secimi dışardan")
                        AltToplamAlGoster(True, True, 1, True)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' A Nothing argument leaves an empty masaBtn and a cleared button. In both cases
    ''' KaydetPosAcik(False) runs at the end.
    ''' </summary>
    Private Sub YeniMasa(ByVal masalardanSecilenMasa As masaBtn)

        If Not IsNothing(masalardanSecilenMasa) Then
            MasayiSec(masalardanSecilenMasa)

        Else
            _masa = New masaBtn()
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty
        End If

        KaydetPosAcik(False)

    End Sub

    ''' <summary>
    ''' Always replaces _masa with a fresh instance, so references to the previous one are no longer
    ''' changed. A table with Id 0 or Nothing gives an empty table. When the copied table has no
    ''' text, its name is read with POS_MASA_ADI_VER.
    ''' </summary>
    Private Sub MasayiSec(ByVal masaSecilen As masaBtn)

        _masa = New masaBtn

        If Not IsNothing(masaSecilen) AndAlso masaSecilen.GetId > 0 Then
            masaSecilen.Clone(_masa)

            MasaSecBtn.ImageAlign = ContentAlignment.MiddleLeft
            If _masa.ToString() <> String.Empty Then
                MasaSecBtn.Text = _masa.ToString()
            Else
                MasaSecBtn.Text = DblLocal.GetString("POS_MASA_ADI_VER @ID=" & _masa.GetId())
            End If
        Else
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = ""
        End If
        KaydetPosAcik(False)

    End Sub
End Class
