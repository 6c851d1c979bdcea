' Partial code of the point-of-sale form that handles permission and limit checks, input
' classification, subtotal display and the loading of an existing temporary slip. Discount and
' markup requests run through KontrolEkSifreIleYetkisiVarmi and the temporary limit fields it is
' tested against. Customer limit checks and database retries return a value the caller acts on.
' AlYadaBul decides whether to reload a slip through Bul or start one through Yeni. Bul reads the
' header, builds a Satir for each stored row, hooks its events through UrunEvent, adds all rows to
' urunlerPanel in one batch and then recalculates totals. Shared state such as Id, _masa,
' _geciciSandalye, _urunlerAdd and the PakettenGelen fields ties these steps together, and some of
' it is reset after each load.
Imports System.Text
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only if every gate passes: the total is positive, no payment has been taken,
    ''' the gross amount reaches the lower limit, permission is granted, and
    ''' _geciciPosIskontoUstLimit ends up above zero. Every other path shows a message and falls
    ''' through to the final Return False.
    ''' </summary>
    Private Function KontrolIndirimYapabilir(satirmi As Boolean) As Boolean
        If LabelToplam.NumericValue <= 0 Then Return False
        ' A remaining amount that differs from the total means a partial payment already exists.
        ' For example, with a total of 100 and a remaining amount of 60, the discount is refused.
        If LabelKalan.NumericValue <> LabelToplam.NumericValue Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PARCALI_TAH_VAR_INDIRIM", , , 2000)
        ElseIf Toplamlar.Tutar + Toplamlar.IskontoSatir + Toplamlar.CariIndirimTutari < Sabitler.CariIskontosuIcinFisAltLimiti Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", Sabitler.CariIskontosuIcinFisAltLimiti.ToString(), , 2000)
        Else
            ' The temporary limit and out-of-definition flag are copied again from Sabitler on
            ' every call, so values from an earlier request do not carry over.
            _geciciPosIskontoUstLimit = Sabitler.PosIskontoUstLimit
            _geciciPosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir

            ' The reason dialog appears only when the table returns at least one row. If no rows
            ' come back, indirimSebebi stays empty and is passed on as is.
            Dim fs = DataDapper.GetList(Of IdAdDto)("SELECT ID As Id, AD As Ad FROM POS_INDIRIM_SEBEBI", True, 120)
            Dim indirimSebebi = String.Empty

            If Not IsNothing(fs) AndAlso fs.Count > 0 Then
                Using frm As New indirimsebebiFRM
                    frm.IndirimSebepleri = fs
                    frm.ShowDialog()

                    If frm.DialogResult = DialogResult.OK Then
                        indirimSebebi = frm.nottext.Text
                    End If

                    ' Cancelling the dialog or confirming it with empty text both store the
                    ' translated not-selected text, so a reason is always recorded once the dialog
                    ' has been shown.
                    If indirimSebebi.ExEmpty() Then indirimSebebi = Sabitler.Dil.Cevir("INDIRIM_SEBEBI_SECILMEDI")
                End Using
            End If

            ' The first attempt uses the user's own Indirim right together with the chosen reason.
            If KontrolEkSifreIleYetkisiVarmi("INDIRIM", satirmi, Sabitler.Yetki.Indirim, indirimSebebi) = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", , , 2000)
            Else
                ' Permission alone is not enough; the temporary upper limit must also be positive
                ' for the discount to proceed.
                If _geciciPosIskontoUstLimit > 0 Then
                    Return True
                Else
                    ' The second attempt passes False as the existing right and appends the limit
                    ' message to the reason. The same limit field is then tested again to decide
                    ' the result.
                    If KontrolEkSifreIleYetkisiVarmi("INDIRIM", satirmi, False, indirimSebebi & " ... " & Sabitler.Dil.Cevir("INDIRIM_YEKINIZ_YOK_ISKONTO_LIMITI_YETERSIZ")) = True Then
                        If _geciciPosIskontoUstLimit > 0 Then
                            Return True
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK_ISKONTO_LIMITI_YETERSIZ", , , 2000)
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", , , 2000)
                    End If
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Mirrors the discount check without a reason dialog, a partial-payment check or a lower-limit
    ''' check. A total of zero or less returns False without any message.
    ''' </summary>
    Private Function KontrolArttirimYapabilir() As Boolean
        If LabelToplam.NumericValue > 0 Then
            _geciciPosArtirimUstLimit = Sabitler.PosArttirimUstLimit
            _geciciPosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir
            If KontrolEkSifreIleYetkisiVarmi("ARTTIRIM", False, Sabitler.Yetki.Arttirim) = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTTIRIM_YEKINIZ_YOK", , , 2000)
            Else
                If _geciciPosArtirimUstLimit > 0 Then
                    Return True
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTTIRIM_UST_LIMITI_YETERSIZ", , , 2000)
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the customer to use for the slip. If the amount after the customer discount exceeds
    ''' the remaining daily or monthly sales balance, the returned object keeps the new card number
    ''' but its Id goes back to eskiCariId. The default customer skips every check.
    ''' </summary>
    Private Function KontrolRiskLimitiAsimiVarmiGunlukAylik(yeniCariId As Long, eskiCariId As Long, Optional kartno As String = "") As Cari
        If yeniCariId = Sabitler.VarsayilanCari Then
            Return New Cari With {.Id = Sabitler.VarsayilanCari}
        End If

        Dim tmpCari As New Cari With {
            .Kartno = kartno,
            .Id = yeniCariId
        }

        ' kontrolEtSonuc turns True once a limit is exceeded. That stops the monthly check from
        ' running and showing a second message after a daily failure.
        Dim kontrolEtSonuc = False

        ' The remaining balance is requested with the form's slip Id. For example, a Tutar of 500
        ' minus a CariIndirimTutari of 50 gives 450; against a remaining daily balance of 400 the
        ' limit is exceeded.
        If Not kontrolEtSonuc AndAlso tmpCari.GunlukSatisLimitKontrollu AndAlso Toplamlar.Tutar - Toplamlar.CariIndirimTutari > tmpCari.KalanGunlukSatisBakiyesi(Id) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(tmpCari.KalanGunlukSatisBakiyesi(Id)) & "} " & vbCrLf & tmpCari.Ad, , 2000)
            kontrolEtSonuc = True
        End If

        If Not kontrolEtSonuc AndAlso tmpCari.AylikSatisLimitKontrolu AndAlso Toplamlar.Tutar - Toplamlar.CariIndirimTutari > tmpCari.KalanAylikSatisBakiyesi(Id) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(tmpCari.KalanAylikSatisBakiyesi(Id)) & "} " & vbCrLf & tmpCari.Ad, , 2000)
            kontrolEtSonuc = True
        End If

        If kontrolEtSonuc Then tmpCari.Id = eskiCariId

        Return tmpCari
    End Function

    ''' <summary>
    ''' Calls itself again each time the user chooses OK, so the connection state is re-read on
    ''' every retry. It returns False only when the user declines while the connection is still
    ''' missing.
    ''' </summary>
    Private Function KontrolDatabaseBaglantisi() As Boolean
        If Not Sabitler.DblLocal.HasConnetDatabase Then
            Dim cevap As Boolean
            Using fs As New SorMesajciFrm
                fs.MesajBasligi = "DIKKAT"
                fs.MesajMetni = "DATA_BAGLANTISI_YOK_YENIDEEN_DENEMEK_ISTEMISINIZ"
                fs.ShowDialog()
                If fs.DialogResult = DialogResult.OK Then cevap = True
            End Using

            If cevap Then
                Return KontrolDatabaseBaglantisi()
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Function IsSaticiSecilecek() As Boolean
        ' A seller must be picked only outside restaurant mode, when the setting requires it,
        ' while the slip has no rows, and while PERSONEL.Tag still resolves to the logged-in user.
        ' Clng_ is given Kullanici as its fallback value.
        If Not Sabitler.IsRestorant AndAlso Sabitler.SaticiSecmekMecburmu AndAlso urunlerPanel.Controls.Count = 0 AndAlso Sabitler.Clng_(PERSONEL.Tag, Sabitler.Kullanici) = Sabitler.Kullanici Then Return True
        Return False
    End Function

    Private Function IsTelefon(barkod As String) As Boolean
        ' Spaces are removed first, so grouped input such as "+90 555 123 45 67" becomes
        ' "+905551234567", which has length 13.
        barkod = barkod.Replace(" ", "")
        ' Mid takes up to 11 characters after the plus sign for the numeric test. For the
        ' 13-character example, that is "90555123456", so the result is True.
        If barkod.Length > 7 AndAlso barkod.StartsWith("+") AndAlso IsNumeric(Mid(barkod, 2, 11)) AndAlso barkod.Length.In({8, 10, 11, 12, 13}) Then Return True
        Return False
    End Function

    Private Function IsCari(barkod As String) As Boolean
        ' The configured prefix is trimmed before comparing. An empty prefix turns detection off,
        ' and the barcode must be longer than 3 characters.
        If Sabitler.MusteriKartBaslangici.Trim.Length > 0 AndAlso barkod.Length > 3 AndAlso barkod.StartsWith(Sabitler.MusteriKartBaslangici.Trim) Then
            Return True
        End If
        Return False
    End Function

    Private Function IsPersonel(barkod As String) As Boolean
        ' Uses the same rule as IsCari, but with the personnel card prefix.
        If barkod.Length > 3 AndAlso Sabitler.PersonelKartBaslangici.Trim.Length > 0 AndAlso barkod.StartsWith(Sabitler.PersonelKartBaslangici.Trim) Then
            Return True
        End If
        Return False
    End Function

    Private Function KontrolAdisyonYazilmadanTahsilatYapilamaz() As Boolean
        ' A True result means payment is blocked. This happens in restaurant mode for a saved slip
        ' whose bill has not been printed when the user lacks the right. In that case the table's
        ' printed flag is also cleared.
        If Sabitler.IsRestorant AndAlso Sabitler.Yetki.AdisyonYazilmadanTahsilat = False AndAlso Id > 0 AndAlso Not KontrolAdisyonYazdirildi() Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TAHSILAT_ICIN_ADISYON_YAZ", , , 2000, , , , Mesajci.MesajKonumu.ORTADA)
            _masa.AdisyonYazildi = False
            Return True
        End If
        Return False
    End Function

    Private Sub KontrolPromosyonVarmi()
        Try
            ' Both queries share one parameter table holding the current time and location. If a
            ' query fails, the error is logged and both flags keep their previous values.
            Dim hs As New Hashtable From {{"TARIH", Date.Now}, {"LOKASYON", Sabitler.Lokasyon}}
            _hasPromosyonUrun = Sabitler.DblLocal.Has("PROMASYON_VARMI", hs)
            _hasPromosyonToplam = Sabitler.DblLocal.Has("PROMASYON_VARMI_TOPLAM", hs)
            hs.Clear()
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    Private Function KontrolAdisyonYazdirildiMiMasalardanSecilen(secilenPosGeciciId As Long) As Boolean
        ' Short-circuit evaluation means the stored procedure runs only in restaurant mode with a
        ' positive Id. True means the bill is already printed and the table is closed to changes.
        If Sabitler.IsRestorant AndAlso secilenPosGeciciId > 0 AndAlso Sabitler.DblLocal.HasResult("EXEC POS_ADISYON_YAZDIRILDIMI @ID=" & secilenPosGeciciId).Value Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI", , , 2000)
            Return True
        End If
        Return False
    End Function

    Private Function KotrolAzaltaBilir() As Boolean
        ' Line cancellation uses the same password-backed permission check as discounts. The
        ' return value is also the result of this function.
        Dim cevap = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal)
        If Not cevap Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK", , , 2000)
        Return cevap
    End Function

    Private Function KontrolFisteGarsoniyeUrunuEklimi() As Boolean
        ' Scans the rows from last to first and stops at the first row whose barcode is a
        ' service-charge product.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            If ExGarsoniyeUrunu(TryCast(urunlerPanel.Controls(i), Satir).Barkod) Then
                Return True
            End If
        Next
        Return False
    End Function

    'Fis toplam tutarini alt toplamlar bolumunde yazilir. Ayrica BELGE_NOTU butonunun imajini ayarlar.
    Private Sub AltToplamlar_TextChanged(sender As Object, e As EventArgs) Handles LabelBilgi.TextChanged, LabelKalan.TextChanged, LabelToplam.TextChanged, LabelBelgeNotu.TextChanged, LabelIskontoOncesiToplam.TextChanged, LabelYapilanIskonto.TextChanged
        Try
            If IsNothing(sender) Then Exit Sub
            ' When the note label changes on a saved slip, the note is stored first. A note of "/"
            ' is then deleted and stored again, following the existing comment.
            If sender.Name = LabelBelgeNotu.Name Then
                If Id <> 0 Then
                    BelgeNotuGuncelle()

                    'Ekran baskisi amaciyla belge notuna / koyuyoruz. Once belgeyi siliyoruz sonra tekrar ekliyoruz
                    If GetBelgeNotu() = "/" Then
                        Notlar.Delete(Id, Notlar.Tip.BELGE_NOTU)
                        BelgeNotuGuncelle()
                    End If
                End If

                ' The button image reflects only whether a note is present, and then the note row
                ' height is recalculated.
                If GetBelgeNotu.ExEmpty Then
                    BELGE_NOTU.Image = My.Resources.belgeNotuCB
                Else
                    BELGE_NOTU.Image = My.Resources.belgeNotuC
                End If
                LabelBelgeNotuBoyAyarla()
            End If

            If sender.Name = LabelKalan.Name Then
                ' A remaining amount of zero is shown as a blank label.
                If Sabitler.CDec_(sender.Text) = 0 Then sender.Text = ""
                ' Red marks a partially paid slip, where something remains but less than the
                ' total.
                If LabelKalan.NumericValue > 0 AndAlso LabelKalan.NumericValue <> LabelToplam.NumericValue Then
                    LabelKalan.ForeColor = Color.Red
                Else
                    LabelKalan.ForeColor = Color.Black
                End If
            End If
            ' Each of the six handled labels ends by forwarding the subtotals to the second
            ' screen.
            XIkinciEkranaAltToplamlariGonder()
        Catch ex As Exception
            Sabitler.GetLog("Pos_Ekrani / AltToplamlar_TextChanged").WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes row 5 of SATIS_PANEL at 20 pixels per estimated line. An empty note collapses the row
    ''' to zero height.
    ''' </summary>
    Private Sub LabelBelgeNotuBoyAyarla()
        If LabelBelgeNotu.Text.ExEmpty Then
            SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 0)
            Exit Sub
        End If

        Dim splt = Split(LabelBelgeNotu.Text.Trim, vbCrLf)

        Dim boy = splt.Count
        If boy = 0 Then boy = 1

        ' Long text adds one line per 60 characters. For example, 2 CRLF lines with 130 characters
        ' give 2 + 2 = 4 lines, or 80 pixels; the cap of 7 limits the row to 140 pixels.
        If LabelBelgeNotu.Text.Length > 60 Then
            boy = boy + LabelBelgeNotu.Text.Length \ 60
        End If

        If boy > 7 Then boy = 7
        SATIS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, boy * 20)
    End Sub

    'Gecici fisin ozetini ve tahsilat detayini gosterir. Ayni zamanda kart bakiyesi varsa onu da gosterir
    Private Sub Kalan_Click(sender As Object, e As EventArgs) Handles LabelKalan.Click
        ' Builds a markup summary of card balance, products, cost and payments. An unsaved slip
        ' shows nothing.
        If Id <= 0 Then Exit Sub

        Dim sb As New StringBuilder

        If Carii.OnOdemeliKart Then
            ' The shown balance is the prepaid balance minus the amount still pending, and it is
            ' listed only when nonzero.
            Dim kartBakiyesiToplam = Sabitler.DblLocal.GetDecimal("POS_ON_ODEMELI_KART_BAKIYESI @CARI=" & Carii.Id) - Sabitler.DblLocal.GetDecimal("POS_KART_POSTBEKLEYEN @CARI=" & Carii.Id)
            If kartBakiyesiToplam <> 0 Then
                sb.AppendLine("<size=20><u><color=yellow>" & Sabitler.Dil.Cevir("KART_BAKIYESI") & "</color></u></size>")
                sb.AppendLine("<size=18><u><color=yellow>" & Sabitler.Yuvarla(kartBakiyesiToplam) & "</color></u></size>")
            End If
        End If

        Using tbl As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_GECICI_OZET", New Hashtable From {{"POS_GECICI", Id}})
            If tbl.NotNothing Then
                sb.AppendLine("<size=20><u>" & Sabitler.Dil.Cevir("URUNLER") & "</u></size>")
                For i = 0 To tbl.Value.Rows.Count - 1
                    ' Each product line is the trimmed name followed by the quantity padded to 10
                    ' characters.
                    sb.AppendLine(tbl.Value.Rows(i)("AD").ToString.Trim & tbl.Value.Rows(i)("MIKTAR").ToString.PadLeft(10, " "c))
                Next
            End If
        End Using

        Dim fisMaliyet = Sabitler.DblLocal.GetDecimal("POS_FIS_MALIYET", New Hashtable From {{"POS_GECICI", Id}})
        If fisMaliyet <> 0 Then
            sb.AppendLine("<size=14>m:" & Sabitler.Yuvarla(fisMaliyet) & "</size>")
        End If

        If Toplamlar.GetTahsilatTotal > 0 AndAlso Toplamlar.Tahsilatlar.Count > 0 Then
            sb.AppendLine(vbCrLf & "<size=20><u>" & Sabitler.Dil.Cevir("TAHSILATLAR") & "</u></size>")
            For Each tahsilat In Toplamlar.Tahsilatlar
                ' Gift voucher payments show the voucher amount; other payments show Alacak. The
                ' currency name is looked up separately for each payment.
                If tahsilat.HediyeCekiId > 0 Then
                    sb.AppendLine(tahsilat.Ad & " " & Sabitler.Yuvarla(tahsilat.HediyeCekiTutar).ToString("N" & Sabitler.YuvarlamasayisiAlt) & " " & Sabitler.DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & tahsilat.DovizAdAlacak))
                Else
                    sb.AppendLine(tahsilat.Ad & " " & Sabitler.Yuvarla(tahsilat.Alacak).ToString("N" & Sabitler.YuvarlamasayisiAlt) & " " & Sabitler.DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & tahsilat.DovizAdAlacak))
                End If
            Next
        End If

        Dim gunNo = Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI WHERE ID=" & Id)

        ' The dialog opens only if at least one section produced text, with the day number as its
        ' title when it is positive.
        If Not (String.IsNullOrWhiteSpace(sb.ToString)) Then
            Using f As New BilgilendirFrm
                If gunNo > 0 Then
                    f.baslikLabel.Text = Sabitler.SabitText.GunNo & " :  " & gunNo.ToString
                End If
                f.metinLabel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                f.metinLabel.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
                f.metinLabel.Text = sb.ToString.Trim
                f.ShowDialog()
            End Using
        End If

        sb.Clear()
    End Sub

    Private Sub TOPLAM_Click(sender As Object, e As EventArgs) Handles LabelToplam.Click
        HediyeCekiSecimi()
    End Sub

    ''' <summary>
    ''' Checks the gift voucher right first, then requires the total to reach the usage limit. The
    ''' dialog receives the remaining amount, and each payment it returns is applied before totals
    ''' are recalculated.
    ''' </summary>
    Private Sub HediyeCekiSecimi()
        If Sabitler.Yetki.HediyeCekiKullanamaz Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "HEDIYE_CEKI_KULLANMA_YEKINIZ_YOK", , , 2000)
            Exit Sub
        End If

        If LabelToplam.NumericValue >= Sabitler.HediyeCekiKullanimLimiti Then
            Using frm As New HediyeCekiFrm(0, LabelKalan.NumericValue, New List(Of Long))
                frm.ShowDialog()

                For Each ht In frm.Tahsilatlar
                    Toplamlar.SetTahsilat = ht
                Next

                AltToplamAlGoster(True, True, 1, True)
            End Using
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_TUTARI_HEDIYE_CEKI_LIMITINDE_DEGIL", Sabitler.Dil.Cevir("HEDIYE_CEKI_KULLANIM_LIMITI") & ":" & Sabitler.HediyeCekiKullanimLimiti, , 2000)
        End If
    End Sub

    ''' <summary>
    ''' Order of precedence: an existing Id reloads the slip, then MerkezId fetches a package, then
    ''' the table decides. A table with an id is reloaded, or started new if Bul finds nothing. A
    ''' table without an id starts a new slip, using the package customer data when present.
    ''' </summary>
    Public Sub AlYadaBul()
        If Id <> 0 Then
            Bul()
        ElseIf MerkezId <> 0 Then
            MerkezdenPaketAl()
        ElseIf Not IsNothing(_masa) Then
            If _masa.GetId > 0 Then
                Bul()
                If Id = 0 Then
                    Yeni(_masa)
                End If
            Else
                If PakettenGelenCari <> 0 Then
                    Yeni(, PakettenGelenCari, PakettenGelenAdres, , , PakettenGelenTelefon)
                Else
                    Yeni()
                End If

                If TekrarlanacakSiparisId > 0 Then
                    EskiSiparisiTekrarla(TekrarlanacakSiparisId)
                    ' The repeat runs only once because the id is zeroed afterwards.
                    TekrarlanacakSiparisId = 0 'Bir kere tekrarlandigindan Yeni() kullanilarak olusacak yeni fislerde bu methodun tekrar icra edilmesini engellemek icin sifirlanir
                End If
            End If
        End If
        ' The package fields are cleared after every branch, so they affect only this one load.
        PaketCariBilgiBosalt()
    End Sub

    Private Sub PaketCariBilgiBosalt()
        PakettenGelenCari = 0
        PakettenGelenAdres = 0
        PakettenGelenTelefon = String.Empty
    End Sub

    ''' <summary>
    ''' Loads slip Id, or gelenId when it is positive, into the form. Returns False if the header is
    ''' missing or an exception is logged.
    ''' </summary>
    Public Function Bul(Optional gelenId As Long = 0) As Boolean
        Try
            _urunlerAdd = False
            If gelenId > 0 Then Id = gelenId

            Dim posMasabul = DataDapper.GetValue(Of PosMasabul)("POS_MASA_BUL @VARSAYILAN_CARI=" & Sabitler.VarsayilanCari & ",@ID=" & Id & ",@MASA=" & _masa.GetId(), False, 120, "LOCAL")
            Dim iadeFis = False

            If Not IsNothing(posMasabul) Then
                ' The table id is taken from the header only in restaurant mode; otherwise it is
                ' forced to 0.
                If _masa.GetId = 0 Then
                    If Sabitler.IsRestorant Then
                        _masa.SetId(posMasabul.Masa)
                        MasayiSec(_masa)
                    Else
                        _masa.SetId(0)
                    End If
                End If

                ENT_ID = posMasabul.EntId
                ENT_FIRMA_ID = posMasabul.EntFirmaId
                _masa.Tarih = posMasabul.Tarih
                _masa.AdisyonYazildi = posMasabul.AdisyonYazildi
                Id = posMasabul.Id
                ' A stored card number of "0" is treated as no card.
                Carii.Kartno = If(posMasabul.PuanKart.Equals("0"), "", posMasabul.PuanKart.Trim)
                Carii.Id = posMasabul.Cari
                ' CariDegisti runs before the stored temporary discount rate is applied, so that
                ' rate is set last.
                CariDegisti()
                CariGeciciIndirimiUygulaOran(posMasabul.GeciciIskonto)

                If Carii.Id <> Sabitler.VarsayilanCari Then
                    GeciciFiyatId = Carii.StokFiyatId
                    If Carii.CariAdresId <> posMasabul.CariAdres Then
                        Carii.CariAdresId = posMasabul.CariAdres
                    End If
                Else
                    GeciciFiyatId = 0
                End If

                KISI_SAYISI.Text = posMasabul.KisiSayisi.ToString

                PosSiparisTipi = posMasabul.PosSiparisTipi

                SetBelgeNotu(posMasabul.Notu)

                _geciciGarsoniye = posMasabul.GeciciGarsoniye

                _redSebebi = posMasabul.RedSebebi

                MerkezId = posMasabul.MerkezId

                _posPaketDurumu = posMasabul.PosPaketDurumu

                Refnumber = posMasabul.RefNumber
                RefnumberText = posMasabul.RefNumberText

                _geciciBelgeTipiGiderPusulasimi = posMasabul.GeciciGiderPusulasimi

                UrunlerPanelZeminRengi()

                If Sabitler.IsRestorant AndAlso KontrolAdisyonYazdirildi() Then
                    AdisyonYazildiEkraniAyarla()
                End If

                ' When FisTipi is 2 the slip is treated as iadeFis: every row is passed through
                ' Iade and PosSiparisTipi is overwritten.
                If posMasabul.FisTipi = 2 Then
                    iadeFis = True
                    PosSiparisTipi = 1
                End If

                If Carii.Id = Sabitler.VarsayilanCari AndAlso posMasabul.AidatCari.ExNotEmpty Then
                    CariSecBtn.Text = posMasabul.AidatCari
                End If
            Else
                ' A missing header resets Id to 0. The Finally block still re-enables _urunlerAdd
                ' and resets the seat.
                Id = 0
                Return False
            End If

            If Id <> 0 Then
                Dim _lst = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & Id)
                If Not IsNothing(_lst) AndAlso _lst.Count > 0 Then
                    Dim tmpUrunlerArray As New List(Of Satir)

                    ' _bulDanGeldi stays True only while rows are being built from stored data.
                    _bulDanGeldi = True

                    ' Attachments for all rows are loaded in one batch and handed to each row.
                    Dim ekler = Satir.EkleriTopluYukle(Id, _lst)
                    For Each sts In _lst
                        Dim urun = New Satir
                        urun.DatadanOkuSatir(sts, ekler)

                        ' The amount is captured after reading. If the stored Tutar differs from
                        ' it, the row is marked as changed.
                        Dim eskiTutar As Decimal = urun.Tutar

                        tmpUrunlerArray.Add(urun)

                        If iadeFis Then
                            urun.Iade()
                            urun.Degisti()
                        ElseIf sts.Tutar <> eskiTutar Then
                            urun.Degisti()
                        End If

                        UrunEvent(urun)
                    Next

                    ' All rows are added in one AddRange between SuspendLayout and ResumeLayout,
                    ' so layout runs once instead of once per row.
                    urunlerPanel.SuspendLayout()

                    urunlerPanel.Controls.AddRange(tmpUrunlerArray.ToArray)

                    _urunlerAdd = True

                    _bulDanGeldi = False

                    XIkinciEkranaTumUrunleriEkle()

                    SonaKonumlan()

                    urunlerPanel.ResumeLayout()
                End If

                ' Payments are reloaded from data before totals are recalculated, so the remaining
                ' amount reflects them.
                Toplamlar.SetTahsilatToData(Id)

                AltToplamAlGoster(True, True, 1, True)

                PERSONEL.Tag = Sabitler.Kullanici
                PERSONEL.Text = Sabitler.KullaniciAd
            End If

            ' A package address overrides the customer's address only for a non-default customer
            ' whose address differs.
            If PakettenGelenAdres > 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.CariAdresId <> PakettenGelenAdres Then
                Carii.CariAdresId = PakettenGelenAdres
            End If

            SandalyeUrunleriniSec()
            VeresiyeTahsilatLimitiUyarisi()
            Aranan.Focus()
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        Finally
            _urunlerAdd = True
            _geciciSandalye = -1
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Selects the unpaid rows of the pending seat and shows the seat number. The seat is then
    ''' reset to -1 so this happens only once.
    ''' </summary>
    Private Sub SandalyeUrunleriniSec()
        If _geciciSandalye > 0 Then
            For Each urun As Satir In urunlerPanel.Controls
                If urun.TahsilEdildi = False AndAlso urun.Sandalye = _geciciSandalye Then urun.Secilimi = True
            Next
            SANDALYE_X.Text = _geciciSandalye.ToString
        End If
        _geciciSandalye = -1
    End Sub

    ''' <summary>
    ''' Must run for every Satir created, as Bul does, so that mouse, double-click and second-screen
    ''' events reach the form.
    ''' </summary>
    Private Sub UrunEvent(urun As Satir)
        AddHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
        AddHandler urun.DoubleClickEvent, AddressOf SatirDoubleClickEvent
        XIkinciEkranSatirinaEventEkle(urun)
    End Sub
End Class
