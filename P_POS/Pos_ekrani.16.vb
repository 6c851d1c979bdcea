Imports System.Net.Sockets
Imports System.Text
Imports System.Windows
Imports System.Windows.Forms
Imports DevExpress.Data.Utils
Imports DevExpress.Utils
Imports Extensions
Imports MigrosYemek.Enums
Imports Newtonsoft.Json
Imports P_POS.DeliveryHero
Imports Utility

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "entegrasyon"

#End Region

#Region "kontroller"
#Region "indirim Arttirim"


    ''' <summary>
    ''' Gates a discount in a fixed order: integration order, device flag, positive total, no
    ''' partial payment, and the receipt amount threshold. It then asks for an optional reason,
    ''' checks permission with an extra password and needs a positive upper limit. Every failed gate
    ''' shows its own message and returns False, except a zero or negative total, which returns
    ''' False silently. satirmi is passed on to the password check unchanged.
    ''' </summary>
    Private Function KontrolIndirimYapabilir(satirmi As Boolean) As Boolean
        'Entegrasyon sorunu. İndirim iptal butonu entegrasyon kodu üzerinden halledilecek,
        'buradan çıksın yoksa tamam edince devam eder ve sorun olur.
        If ENT_FIRMA_ID > 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Entegrasyon siparişine elle indirim yapılamaz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE)
            Return False
        End If

        If Not SabitlerConst.IndirimYapabilirApp Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_CIHAZDA_INDIRIM_YAPILAMAZ")
            Return False
        End If

        If LabelToplam.NumericValue > 0 Then
            If LabelKalan.NumericValue = LabelToplam.NumericValue Then
                ' Adds the line and customer discount amounts to Tutar before comparing. For
                ' example, Tutar 90, IskontoSatir 6 and CariIndirimTutari 4 give 100, which passes
                ' a limit of 100 because the test is >=.
                If Toplamlar.Tutar + Toplamlar.IskontoSatir + Toplamlar.CariIndirimTutari >= Sabitler.CariIskontosuIcinFisAltLimiti Then
                    _geciciPosIskontoUstLimit = Sabitler.PosIskontoUstLimit
                    _geciciPosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir

                    ' When POS_INDIRIM_SEBEBI has no rows, the reason dialog is skipped and the
                    ' reason passed on stays an empty string.
                    Dim IndirimSebepleriList As List(Of IdAdDto) = DataDapper.GetList(Of IdAdDto)("SELECT ID As Id, AD As Ad FROM POS_INDIRIM_SEBEBI", True, 120, "LOCAL", False)
                    Dim indirimSebepText As String = String.Empty
                    If Not IsNothing(IndirimSebepleriList) AndAlso IndirimSebepleriList.Count > 0 Then
                        Using fd As New indirimsebebiFRM()
                            fd.IndirimSebepleri = IndirimSebepleriList
                            fd.ShowDialog()
                            If fd.DialogResult = DialogResult.OK Then
                                indirimSebepText = fd.nottext.Text
                            End If
                            ' Once the dialog is shown, a cancel or an empty note is replaced by a
                            ' translated placeholder, so the reason is never empty.
                            If indirimSebepText.ExEmpty Then
                                indirimSebepText = Sabitler.Dil.Cevir("INDIRIM_SEBEBI_SECILMEDI")
                            End If
                        End Using
                    End If
                    Dim izinVarmi As Boolean = KontrolEkSifreIleYetkisiVarmi("INDIRIM", satirmi, Sabitler.Yetki.Indirim, indirimSebepText)
                    If izinVarmi = True Then
                        If _geciciPosIskontoUstLimit > 0 Then
                            Return True
                        Else
                            ' With a zero limit the password prompt is repeated, passing False as
                            ' the permission argument and appending the limit message to the
                            ' reason; the limit is then tested again.
                            izinVarmi = KontrolEkSifreIleYetkisiVarmi("INDIRIM", satirmi, False, indirimSebepText & " ... " & Sabitler.Dil.Cevir("INDIRIM_YEKINIZ_YOK_ISKONTO_LIMITI_YETERSIZ"))
                            If izinVarmi = True Then
                                If _geciciPosIskontoUstLimit > 0 Then
                                    Return True
                                Else
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK_ISKONTO_LIMITI_YETERSIZ")
                                End If
                            Else
                                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK")
                            End If
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK")
                    End If
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", Sabitler.CariIskontosuIcinFisAltLimiti.ToString)
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PARCALI_TAH_VAR_INDIRIM")
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Gates a surcharge with only a positive total, a password permission check and a positive
    ''' surcharge limit. It has no integration, device, partial payment, threshold or reason steps,
    ''' and it always passes False for satirmi. It also resets _geciciPosTanimdisiIndirim, which the
    ''' discount check shares.
    ''' </summary>
    Private Function KontrolArttirimYapabilir() As Boolean

        If LabelToplam.NumericValue > 0 Then
            _geciciPosArtirimUstLimit = Sabitler.PosArttirimUstLimit
            _geciciPosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir

            Dim izinVarmi As Boolean = KontrolEkSifreIleYetkisiVarmi("ARTTIRIM", False, Sabitler.Yetki.Arttirim, "")
            If izinVarmi = True Then
                If _geciciPosArtirimUstLimit > 0 Then
                    Return True
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTTIRIM_UST_LIMITI_YETERSIZ")
                    Return False
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ARTTIRIM_YEKINIZ_YOK")
                Return False
            End If
        End If
        Return False
    End Function

#End Region


#End Region

    ''' <summary>
    ''' Builds the customer to apply, checking the sale against the new customer's daily limit and
    ''' then the monthly one; the monthly check runs only if the daily one passed. The amount tested
    ''' is Toplamlar.Tutar minus Toplamlar.CariIndirimTutari, against the balance left for this
    ''' receipt's Id. For example, Tutar 120 and CariIndirimTutari 20 give 100; with 80 left for the
    ''' day, 100 &gt; 80 shows the message and the returned Cari gets eskiCariId as its Id, so the
    ''' caller keeps the previous customer.
    ''' </summary>
    Private Function KontrolRiskLimitiAsimiVarmiGunlukAylik(yeniCariId As Long, eskiCariId As Long, Optional kartno As String = "") As Cari
        ' The default customer skips all limit checks and is returned as a new Cari carrying only
        ' its Id.
        If yeniCariId = Sabitler.VarsayilanCari Then
            Return New Cari With {
                .Id = Sabitler.VarsayilanCari
            }
        Else
            Dim yeniCari As New Cari With {
                .Kartno = kartno,
                .Id = yeniCariId
            }

            ' Starts False, so the daily check always runs; after that it decides whether the
            ' monthly check runs and whether the Id is reverted.
            Dim limitAsimi As Boolean

            If Not limitAsimi Then
                If yeniCari.GunlukSatisLimitKontrollu Then
                    If Toplamlar.Tutar - Toplamlar.CariIndirimTutari > yeniCari.KalanGunlukSatisBakiyesi(Id) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.GUNLUKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(yeniCari.KalanGunlukSatisBakiyesi(Id)) & "} " & vbNewLine & yeniCari.Ad)
                        limitAsimi = True
                    End If
                End If
            End If
            If Not limitAsimi Then
                If yeniCari.AylikSatisLimitKontrolu Then
                    If Toplamlar.Tutar - Toplamlar.CariIndirimTutari > yeniCari.KalanAylikSatisBakiyesi(Id) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.AYLIKLIMITI_ASILDI, "KULLANILABILIR_BAKIYE", "{" & Sabitler.Yuvarla(yeniCari.KalanAylikSatisBakiyesi(Id)) & "} " & vbNewLine & yeniCari.Ad)
                        limitAsimi = True
                    End If
                End If
            End If
            If limitAsimi Then
                yeniCari.Id = eskiCariId
            End If

            Return yeniCari
        End If

    End Function

    ''' <summary>
    ''' Asks the user to retry while the local database reports no connection. Each OK calls this
    ''' function again, so every retry adds one call level, and any other result returns False.
    ''' </summary>
    Private Function KontrolDatabaseBaglantisi() As Boolean
        If Not Sabitler.DblLocal.HasConnetDatabase Then
            Dim evet As Boolean
            Using fd As New SorMesajciFrm
                fd.MesajBasligi = "DIKKAT"
                fd.MesajMetni = "DATA_BAGLANTISI_YOK_YENIDEEN_DENEMEK_ISTEMISINIZ"
                fd.ShowDialog()
                If fd.DialogResult = Windows.Forms.DialogResult.OK Then
                    evet = True
                End If
            End Using
            If evet Then
                Return KontrolDatabaseBaglantisi()
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' True only outside restaurant mode when choosing a seller is mandatory, the row panel is
    ''' empty and PERSONEL.Tag still matches the logged-in user.
    ''' </summary>
    Private Function IsSaticiSecilecek() As Boolean
        If Not Sabitler.IsRestorant AndAlso Sabitler.SaticiSecmekMecburmu AndAlso urunlerPanel.Controls.Count = 0 Then
            If Sabitler.Clng_(PERSONEL.Tag, Sabitler.Kullanici) = Sabitler.Kullanici Then
                'Satıcı seçmeli.
                Return True
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Spaces are removed first, then the code must start with "+", be longer than 7 characters and
    ''' have a numeric block of up to 11 characters after the plus. Its length must also be 8, 10,
    ''' 11, 12 or 13; for example "+1234567890" has length 11 and passes, while a 9-character code
    ''' fails.
    ''' </summary>
    Private Function IsTelefon(barkod As String) As Boolean
        barkod = barkod.Replace(" ", "")
        If barkod.Length > 7 AndAlso barkod.StartsWith("+") Then
            If IsNumeric(Mid(barkod, 2, 11)) Then
                If barkod.Length.In(8, 10, 11, 12, 13) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' True when the code is longer than 3 characters and starts with the trimmed customer card
    ''' prefix; an empty prefix setting never matches.
    ''' </summary>
    Private Function IsCari(barkod As String) As Boolean
        If Sabitler.MusteriKartBaslangici.Trim.Length > 0 Then
            If barkod.Length > 3 Then
                If barkod.StartsWith(Sabitler.MusteriKartBaslangici.Trim) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Same rule as IsCari, but using the personnel card prefix, whose trimmed length must be above
    ''' 0.
    ''' </summary>
    Private Function IsPersonel(barkod As String) As Boolean
        If barkod.Length > 3 AndAlso Sabitler.PersonelKartBaslangici.Trim.Length > 0 AndAlso barkod.StartsWith(Sabitler.PersonelKartBaslangici.Trim) Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True when collection must be blocked. That happens in restaurant mode, when the user
    ''' lacks the AdisyonYazilmadanTahsilat permission, the receipt is saved (Id &gt; 0) and its
    ''' slip is not printed; in that case the table's AdisyonYazildi flag is also cleared.
    ''' </summary>
    Private Function KontrolAdisyonYazilmadanTahsilatYapilamaz(Optional durum As BelgeDurum = Nothing) As Boolean
        If Sabitler.IsRestorant AndAlso Not Sabitler.Yetki.AdisyonYazilmadanTahsilat Then
            If Id > 0 Then
                Dim adisyonKontrol = KontrolAdisyonYazdirildi(durum)
                If adisyonKontrol = False Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "TAHSILAT_ICIN_ADISYON_YAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.ORTADA)
                    _masa.AdisyonYazildi = False
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Looks up product-level and total-level promotions valid now for this location; errors are
    ''' only logged.
    ''' </summary>
    Private Sub KontrolPromosyonVarmi()
        Try
            Dim ht As Hashtable
            ht = New Hashtable
            ht.Add("TARIH", Date.Now)
            ht.Add("LOKASYON", Sabitler.Lokasyon)
            _hasPromosyonUrun = Sabitler.DblLocal.Has("PROMASYON_VARMI", ht)
            _hasPromosyonToplam = Sabitler.DblLocal.Has("PROMASYON_VARMI_TOPLAM", ht)
            ht.Clear()
        Catch ex As System.Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True, blocking the action and showing a message, when in restaurant mode the chosen
    ''' table's saved order already has its slip printed.
    ''' </summary>
    Private Function KontrolAdisyonYazdirildiMiMasalardanSecilen(secilenPosGeciciId As Long) As Boolean

        If Sabitler.IsRestorant AndAlso secilenPosGeciciId > 0 Then
            If Sabitler.DblLocal.HasResult($"EXEC POS_ADISYON_YAZDIRILDIMI @ID={secilenPosGeciciId}").Value Then
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ADISYON_YAZILDI_MASA_ISLEME_KAPALI")
                Return True
            End If
        End If

        Return False
    End Function

#Region "iptal"


    ''' <summary>
    ''' A line cancel needs the SATIR_IPTAL permission, passed as a line-level check to the password
    ''' prompt.
    ''' </summary>
    Private Function KotrolAzaltaBilir() As Boolean
        Dim izinVarmi As Boolean = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal, "")
        If izinVarmi = False Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Scans rows from last to first and returns on the first row whose Barkod passes
    ''' ExGarsoniyeUrunu.
    ''' </summary>
    Private Function KontrolFisteGarsoniyeUrunuEklimi() As Boolean
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim btn As Satir = TryCast(urunlerPanel.Controls(i), Satir)
            If btn.Barkod.ExGarsoniyeUrunu Then
                Return True
            End If

        Next
        Return False

    End Function


#End Region
    ''' <summary>
    ''' Shared by six labels, but only the note and Kalan labels get special handling; every change
    ''' ends by sending the totals to the second screen.
    ''' </summary>
    Private Sub AltToplamlar_TextChanged(sender As Object, e As EventArgs) Handles LabelBilgi.TextChanged, LabelKalan.TextChanged, LabelToplam.TextChanged, LabelBelgeNotu.TextChanged, LabelIskontoOncesiToplam.TextChanged, LabelYapilanIskonto.TextChanged
        Try
            If IsNothing(sender) Then Exit Sub
            If sender.Name = LabelBelgeNotu.Name Then
                If Me.Id <> 0 Then
                    BelgeNotuGuncelle()
                    ' A note of exactly "/" deletes the stored note for this receipt, and the
                    ' label is refreshed again.
                    If GetBelgeNotu() = "/" Then
                        Notlar.Delete(Me.Id, Notlar.Tip.BELGE_NOTU)
                        BelgeNotuGuncelle()
                    End If
                End If
                If GetBelgeNotu.ExEmpty Then
                    BELGE_NOTU.Image = PosResimleri.BelgeNotuCB
                Else
                    BELGE_NOTU.Image = PosResimleri.BelgeNotuC
                End If
                LabelBelgeNotuBoyAyarla(3)
            End If
            If sender.Name = LabelKalan.Name Then
                ' A zero remaining amount is shown as blank text.
                If CDec_(sender.Text, 0) = 0 Then
                    sender.Text = ""
                End If
                ' Red only when partly paid: Toplam 100 and Kalan 40 show red, while Kalan 100
                ' (nothing paid) or blank (fully paid) show black.
                If LabelKalan.NumericValue > 0 AndAlso LabelKalan.NumericValue <> LabelToplam.NumericValue Then
                    LabelKalan.ForeColor = Color.Red
                Else
                    LabelKalan.ForeColor = Color.Black
                End If
            End If
            XIkinciEkranaAltToplamlariGonder()

        Catch ex As Exception
            GetLog("Pos_Ekrani / AltToplamlar_TextChanged").WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For saved receipts only, builds a markup summary from separate queries: card balance, item
    ''' lines, cost, and payments. The dialog opens only if any text was produced, with the day
    ''' number as its title when it is above 0.
    ''' </summary>
    Private Sub Kalan_Click(sender As Object, e As EventArgs) Handles LabelKalan.Click
        If Id > 0 Then
            Try
                Dim toplam As Decimal
                Dim ctxtg As New StringBuilder
                If Carii.OnOdemeliKart = True Then
                    ' The prepaid balance is the card balance minus amounts still pending posting;
                    ' for example 150 - 30 shows 120, and a result of 0 is left out.
                    toplam = Sabitler.DblLocal.GetDecimal("POS_ON_ODEMELI_KART_BAKIYESI @CARI=" & Carii.Id) - Sabitler.DblLocal.GetDecimal("POS_KART_POSTBEKLEYEN @CARI=" & Carii.Id)
                    If toplam <> 0 Then
                        ctxtg.AppendLine("<size=20><u><color=yellow>" & Sabitler.Dil.Cevir("KART_BAKIYESI") & "</color></u></size>")
                        ctxtg.AppendLine("<size=18><u><color=yellow>" & Sabitler.Yuvarla(toplam) & "</color></u></size>")
                    End If
                End If

                Using da As ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_GECICI_OZET", New Hashtable From {{"POS_GECICI", Id}})
                    If da.NotNothing Then
                        ctxtg.AppendLine("<size=20><u>" & Sabitler.Dil.Cevir("URUNLER") & "</u></size>")
                        For rowindex = 0 To da.Value.Rows.Count - 1
                            ' Each item line is the trimmed name followed by the quantity
                            ' right-aligned in 10 characters.
                            ctxtg.AppendLine(da.Value.Rows(rowindex).Item("AD").ToString.Trim & da.Value.Rows(rowindex).Item("MIKTAR").ToString.PadLeft(10, " "c))
                        Next
                    End If
                End Using
                Dim maliyet = Sabitler.DblLocal.GetDecimal("POS_FIS_MALIYET", New Hashtable From {{"POS_GECICI", Id}})
                If maliyet <> 0 Then
                    ctxtg.AppendLine("<size=14>m:" & Sabitler.Yuvarla(maliyet) & "</size>")
                End If

                If Toplamlar.GetTahsilatTotal > 0 Then
                    If Toplamlar.Tahsilatlar.Count > 0 Then
                        ctxtg.AppendLine(vbNewLine & "<size=20><u>" & Sabitler.Dil.Cevir("TAHSILATLAR") & "</u></size>")
                        For Each th In Toplamlar.Tahsilatlar
                            ' Gift voucher payments show the voucher amount instead of Alacak,
                            ' both rounded to YuvarlamasayisiAlt decimals with the currency name
                            ' looked up per payment.
                            If th.HediyeCekiId > 0 Then
                                ctxtg.AppendLine(th.Ad & " " & Sabitler.Yuvarla(th.HediyeCekiTutar).ToString("N" & Sabitler.YuvarlamasayisiAlt) & " " & Sabitler.DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & th.DovizAdAlacak))
                            Else
                                ctxtg.AppendLine(th.Ad & " " & Sabitler.Yuvarla(th.Alacak).ToString("N" & Sabitler.YuvarlamasayisiAlt) & " " & Sabitler.DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=" & th.DovizAdAlacak))
                            End If
                        Next
                    End If
                End If

                Dim gunNo As Integer = Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI WHERE ID=" & Me.Id)

                If Not String.IsNullOrWhiteSpace(ctxtg.ToString) Then
                    Using dd As New BilgilendirFrm()
                        If gunNo > 0 Then dd.baslikLabel.Text = Sabitler.SabitText.GunNo & " :  ".ToString & gunNo.ToString
                        dd.metinLabel.Appearance.TextOptions.HAlignment = HorzAlignment.Far
                        dd.metinLabel.Appearance.TextOptions.VAlignment = VertAlignment.Bottom
                        dd.metinLabel.Text = ctxtg.ToString.Trim
                        dd.ShowDialog()
                    End Using

                End If

                ctxtg.Clear()
            Finally

            End Try
        End If

    End Sub

    Private Sub TOPLAM_Click(sender As Object, e As EventArgs) Handles LabelToplam.Click
        HediyeCekiSecimi()
    End Sub

    ''' <summary>
    ''' Needs the voucher permission and a total at or above HediyeCekiKullanimLimiti. The dialog
    ''' gets the remaining amount and an empty list, and every payment it returns is added to
    ''' Toplamlar before the totals are redrawn. The totals are redrawn even when no payment comes
    ''' back.
    ''' </summary>
    Private Sub HediyeCekiSecimi()
        If Not Sabitler.Yetki.HediyeCekiKullanamaz Then
            If LabelToplam.NumericValue >= Sabitler.HediyeCekiKullanimLimiti Then
                Using fd As New HediyeCekiFrm(0, LabelKalan.NumericValue, New List(Of Long))
                    fd.ShowDialog()

                    For Each tah In fd.Tahsilatlar
                        Toplamlar.SetTahsilat = tah
                    Next
                    AltToplamAlGoster(True, True, 1, True)
                End Using
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_TUTARI_HEDIYE_CEKI_LIMITINDE_DEGIL", Sabitler.Dil.Cevir("HEDIYE_CEKI_KULLANIM_LIMITI") & ":" & Sabitler.HediyeCekiKullanimLimiti)
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "HEDIYE_CEKI_KULLANMA_YEKINIZ_YOK")
        End If
    End Sub


    ''' <summary>
    ''' Chooses how the screen opens. A saved Id is loaded; otherwise a MerkezId pulls the package
    ''' from the centre. Otherwise a table with an id is loaded, or opened new if nothing is stored
    ''' for it, and no table id starts a new receipt. If _masa is Nothing, nothing is opened.
    ''' </summary>
    Public Sub AlYadaBul()
        If Id <> 0 Then
            Bul()
        ElseIf MerkezId <> 0 Then
            MerkezdenPaketAl()
        Else
            If Not IsNothing(_masa) Then
                If _masa.GetId > 0 Then
                    Bul()
                    If Id = 0 Then
                        Yeni(_masa, 0, 0, -1, "", "", False)
                    End If
                Else
                    If PakettenGelenCari <> 0 Then
                        ' The package customer, address and phone are used only when
                        ' PakettenGelenCari is set.
                        Yeni(Nothing, PakettenGelenCari, PakettenGelenAdres, -1, "", PakettenGelenTelefon, False)
                    Else
                        Yeni(Nothing, 0, 0, -1, "", "", False)
                    End If
                    ' The order to repeat is applied once to the new receipt and then cleared, so
                    ' it does not repeat on the next open.
                    If TekrarlanacakSiparisId > 0 Then
                        EskiSiparisiTekrarla(TekrarlanacakSiparisId)
                        TekrarlanacakSiparisId = 0
                    End If
                End If
            End If
        End If
        ' Runs on every path, so the package customer values apply to one open only.
        PaketCariBilgiBosalt()
    End Sub
    Private Sub PaketCariBilgiBosalt()
        PakettenGelenCari = 0
        PakettenGelenAdres = 0
        PakettenGelenTelefon = String.Empty
    End Sub


#Region "Bul"

    ''' <summary>
    ''' Loads a saved receipt or table, and gelenId overrides Id when positive. The header comes
    ''' from POS_MASA_BUL; if none is found, Id becomes 0 and the function returns False. The rows
    ''' are then rebuilt as Satir controls and the payments reloaded, ending with seat selection and
    ''' the credit warning. Exceptions are logged and return False.
    ''' </summary>
    Public Function Bul(Optional gelenId As Long = 0) As Boolean
        Dim iadeMi As Boolean

        Try
            _urunlerAdd = False
            If gelenId > 0 Then
                Id = gelenId
            End If
            Dim _posMasaBul As PosMasabul
            _posMasaBul = DataDapper.GetValue(Of PosMasabul)("POS_MASA_BUL @VARSAYILAN_CARI=" & Sabitler.VarsayilanCari & ",@ID=" & Id & ",@MASA=" & _masa.GetId, False, 120, "LOCAL")

            If Not IsNothing(_posMasaBul) Then
                ' Opened by Id without a table: restaurant mode adopts the saved table and selects
                ' it, while other modes keep table id 0.
                If _masa.GetId = 0 Then
                    If Sabitler.IsRestorant Then
                        _masa.SetId(_posMasaBul.Masa)
                        MasayiSec(_masa)
                    Else
                        _masa.SetId(0)
                    End If
                End If


                ENT_ID = _posMasaBul.EntId
                ENT_FIRMA_ID = _posMasaBul.EntFirmaId
                _masa.Tarih = _posMasaBul.Tarih
                _masa.AdisyonYazildi = _posMasaBul.AdisyonYazildi
                Id = _posMasaBul.Id

                ' A stored card number of "0" is treated as no card.
                Carii.Kartno = If(_posMasaBul.PuanKart.Equals("0"), "", _posMasaBul.PuanKart.Trim)

                Carii.Id = _posMasaBul.Cari

                ' CariDegisti runs before the stored temporary discount rate is applied.
                Me.CariDegisti()
                CariGeciciIndirimiUygulaOran(_posMasaBul.GeciciIskonto)

                If Carii.Id <> Sabitler.VarsayilanCari Then
                    GeciciFiyatId = Carii.StokFiyatId
                    If Carii.CariAdresId <> _posMasaBul.CariAdres Then
                        Carii.CariAdresId = _posMasaBul.CariAdres
                    End If
                Else
                    GeciciFiyatId = 0
                End If

                KISI_SAYISI.Text = _posMasaBul.KisiSayisi.ToString
                PosSiparisTipi = _posMasaBul.PosSiparisTipi
                SetBelgeNotu(_posMasaBul.Notu)
                _geciciGarsoniye = _posMasaBul.GeciciGarsoniye
                _redSebebi = _posMasaBul.RedSebebi
                MerkezId = _posMasaBul.MerkezId
                _posPaketDurumu = _posMasaBul.PosPaketDurumu
                Refnumber = _posMasaBul.RefNumber
                RefnumberText = _posMasaBul.RefNumberText
                _geciciBelgeTipiGiderPusulasimi = _posMasaBul.GeciciGiderPusulasimi

                UrunlerPanelZeminRengi()
                If Sabitler.IsRestorant AndAlso Me.KontrolAdisyonYazdirildi(Nothing) Then
                    Me.AdisyonYazildiEkraniAyarla()
                End If
                ' FisTipi 2 marks a return: every loaded row is flipped with Iade and the order
                ' type is forced to 1.
                If _posMasaBul.FisTipi = 2 Then
                    iadeMi = True
                    PosSiparisTipi = 1
                End If

                ' For the default customer, the customer button shows the stored AidatCari text
                ' when there is one.
                If Carii.Id = Sabitler.VarsayilanCari AndAlso _posMasaBul.AidatCari.ExNotEmpty Then CariSecBtn.Text = _posMasaBul.AidatCari
            Else
                'masa yoksa.
                Id = 0
                Return False
            End If

            If Id <> 0 Then
                Dim items As List(Of PosSatir)
                items = DataDapper.GetList(Of PosSatir)("EXEC PosSatir @POS_GECICI=" & Id)
                If Not IsNothing(items) AndAlso items.Count > 0 Then
                    Dim urunlerList As New List(Of Satir)
                    _bulDanGeldi = True
                    Dim urunEkTahsilatlari As SatirEkleri
                    Try
                        ' Row extras and payments are loaded once for all rows and handed to each
                        ' row.
                        urunEkTahsilatlari = Satir.EkleriTopluYukle(Id, items)
                        For Each item In items
                            Dim urun As New Satir
                            urun.DatadanOkuSatir(item, urunEkTahsilatlari)
                            ' Taken after the row reads its data, so a stored Tutar that differs
                            ' from the row's own value marks the row as changed.
                            Dim oncekiTutar = urun.Tutar
                            urunlerList.Add(urun)
                            If iadeMi Then
                                urun.Iade()
                                urun.Degisti(False)
                            Else
                                If item.Tutar <> oncekiTutar Then urun.Degisti(False)
                            End If
                            UrunEvent(urun)
                        Next

                        ' Layout is suspended before the bulk AddRange and resumed only after the
                        ' second screen and scroll position are updated.
                        urunlerPanel.SuspendLayout()
                        urunlerPanel.Controls.AddRange(urunlerList.ToArray)
                        _urunlerAdd = True
                    Finally
                        _bulDanGeldi = False
                    End Try

                    XIkinciEkranaTumUrunleriEkle()
                    SonaKonumlan()
                    urunlerPanel.ResumeLayout()
                End If

                Toplamlar.SetTahsilatToData(Me.Id)

                ' With no payments stored, any paid marks on the rows are removed.
                If Not Toplamlar.Tahsilatlar.Count > 0 Then
                    TahsilatIptalEdildiUrunTahsiliKaldir()
                End If

                AltToplamAlGoster(True, True, 1, True)

                ' After a load, the seller is reset to the logged-in user.
                PERSONEL.Tag = Sabitler.Kullanici
                PERSONEL.Text = Sabitler.KullaniciAd
            End If
            ' A package address replaces the stored address, but only for a customer other than
            ' the default one.
            If PakettenGelenAdres > 0 Then
                If Carii.Id <> Sabitler.VarsayilanCari Then
                    If Carii.CariAdresId <> PakettenGelenAdres Then
                        Carii.CariAdresId = PakettenGelenAdres
                    End If
                End If
            End If
            SandalyeUrunleriniSec()
            VeresiyeTahsilatLimitiUyarisi()
            Aranan.Focus()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        Finally
            ' This Finally also runs on the early Return False, so _urunlerAdd always ends True
            ' and the seat is cleared after SandalyeUrunleriniSec has used it.
            _urunlerAdd = True
            _geciciSandalye = -1

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Selects the unpaid rows of the pending seat and shows the seat number; every control in the
    ''' panel is enumerated as a Satir.
    ''' </summary>
    Private Sub SandalyeUrunleriniSec()
        If _geciciSandalye > 0 Then

            For Each bt As Satir In urunlerPanel.Controls
                If Not bt.TahsilEdildi AndAlso bt.Sandalye = _geciciSandalye Then
                    bt.Secilimi = True
                End If
            Next
            SANDALYE_X.Text = _geciciSandalye.ToString
        End If
        _geciciSandalye = -1


    End Sub

    ''' <summary>
    ''' Called once per row in Bul before the rows are added to the panel, attaching the mouse
    ''' capture, double-click and second-screen handlers.
    ''' </summary>
    Private Sub UrunEvent(urun As Satir)
        AddHandler urun.MouseCaptureChanged, AddressOf SatirMouseCaptureChanged
        AddHandler urun.DoubleClickEvent, AddressOf SatirDoubleClickEvent
        XIkinciEkranSatirinaEventEkle(urun)
    End Sub
#End Region


End Class
