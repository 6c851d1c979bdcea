' Records one payment made through a payment button on the checkout form. When the sale is fully
' paid, it copies the receipt and customer fields into BelgeBilgi and closes the form with OK. The
' routine reads and rewrites the form's amount boxes, the Tahsilatlar list and the IndirlenTutar
' discount, so each payment leaves the remaining amount ready for the next button press. Coupons,
' open-account risk, meal vouchers, points, balance and foreign-currency cash each adjust the
' amounts before a Tahsilat is built. The form is disabled while this work runs and is enabled
' again on every exit from the outer Try.
Imports System.Runtime.Caching
Imports Dapper
Imports DevExpress.XtraEditors
Imports EFaturaUtil
Imports ErgosisReader
Imports FastReport
Imports FastReport.Design.StandardDesigner
Imports FastReport.Export.Pdf
Imports GMP
Imports KUTSAN
Imports Ortak
Imports Yazarkasa.Helpers

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The guard checks run before the form is disabled, so leaving at them neither touches Enabled
    ''' nor triggers the amount refresh in the outer Finally.
    ''' </summary>
    Private Async Sub TahsilatAl(ByVal tahsilatButon As MyTahsilatButon, Optional hediyeCekiId As Long = 0)

        ' Nothing is left to collect, so the form is closed as successful without recording a
        ' payment.
        If CDec_(txtTahsilIcinGelenTutar.Text, 0) <= 0 Then
            DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
        If VergiKotrolunuGecti() = False Then
            Exit Sub
        End If
        ' The form is disabled below while a payment is being recorded, so a button press arriving
        ' during that time is ignored.
        If Enabled = False Then
            Exit Sub
        End If
        ' yenile stays True unless the sale completes. The outer Finally then calls
        ' TutariSec(False). Every Exit Sub inside the Try (coupon cancel, risk limit, declined
        ' voucher, points refusal) also reaches that Finally.
        Dim yenile As Boolean = True
        Try
            Enabled = False
            If CDec_(txtTahsilatTutari.Text, 0) > 0 Then
                Try
                    Dim kuponId As Long = 0
                    Dim kuponTutar As Decimal

                    ' Button 119 needs a coupon. For receipt types other than 2, the user picks
                    ' one in KuponFrm: a coupon with a positive amount replaces the payment
                    ' amount, and a coupon with no amount ends the call. For type 2, the coupon id
                    ' is taken from Pos_ekrani.Id instead.
                    If tahsilatButon.Info.Id = 119 Then
                        If CInt(FisTipiTxt.EditValue) <> 2 Then
                            Using frm As New KuponFrm
                                frm.TahsilatTutari = CDec_(txtTahsilatTutari.Text, 0)
                                frm.ShowDialog()
                                If frm.Kupon > 0 Then
                                    kuponId = frm.Kupon
                                    If frm.Tutar > 0 Then
                                        kuponTutar = frm.Tutar
                                        txtTahsilatTutari.EditValue = Yuvarla(kuponTutar)
                                    Else
                                        Exit Sub
                                    End If
                                Else
                                    ' With no coupon chosen, kuponId is still 0, so the jump lands
                                    ' on the check that shows the cancel message and leaves.
                                    GoTo PasaGec
                                End If
                            End Using
                        Else
                            kuponId = Pos_ekrani.Id
PasaGec:
                            If kuponId = 0 Then
                                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "İşlem İptal Edildi.")
                                Exit Sub
                            End If
                        End If
                    End If
                    ' For the open-account button, the call ends when
                    ' RiskLimitiAcildiIslemeDevamEtme returns True.
                    If tahsilatButon.Info.Id = -1 Then
                        If tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP Then
                            If RiskLimitiAcildiIslemeDevamEtme() Then
                                Exit Sub
                            End If
                        End If
                    End If

                    If tahsilatButon.Info.Id < -2 Then
                        If tahsilatButon.GunlukKuponTutari = 0 Then

                            ' With a cash register or e-receipt, a voucher with no daily amount
                            ' takes the whole remaining sum once the user confirms, or at once
                            ' when the confirmation is switched off.
                            If YazarKasaUtil.Marka.IsKasa OrElse FactoryFatura.GetInstance().Gonderici.EFis Then
                                If Yetki.YemekCekiOnayMesajiYok = False Then
                                    Using frm As New SorMesajciFrm
                                        frm.MesajMetni = "KASA_ENT_VARKEN_YEMEK_CEKI"
                                        If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                            txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                                        Else
                                            Exit Sub
                                        End If
                                    End Using
                                Else
                                    txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                                End If
                            End If
                        End If


                    End If

                    ' Empty or negative change boxes are reset to zero, so the change read further
                    ' down starts at zero or more.
                    If CDec_(txtParaUstuTutar.Text, 0) <= 0 Then
                        txtParaUstuTutar.Text = "0"
                        txtYerelParaUstu.Text = "0"
                    End If


                    If CDec_(txtParaUstuTutar.Text, 0) < 0 Then
                        txtParaTutari.Text = "0"
                    End If

                    ' The button is disabled while the payment is recorded; the inner Finally
                    ' decides whether it is enabled again.
                    tahsilatButon.Enabled = False
                    If tahsilatButon.Info.Id = Sabitler.PuanKartId Then
                        ' Points card on a cash register: if the points cover the whole amount and
                        ' the remaining amount is still the one received from the POS screen, the
                        ' payment is refused and the button re-enabled. Otherwise the amount is
                        ' capped at the available points; for example, 40 points against 50 due
                        ' records 40.
                        If YazarKasaUtil.Marka.IsKasa AndAlso Pos_ekrani.PuanPara >= CDec_(txtTahsilatTutari.Text, 0) AndAlso CDec_(txtTahsilIcinGelenTutar.Text, 0) = _posEkranindanGelenTutar Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PUANDA_TUTAR_BUYUK_OLMALI")
                            tahsilatButon.Enabled = True
                            Exit Sub
                        ElseIf Pos_ekrani.PuanPara <= CDec_(txtTahsilatTutari.Text, 0) Then
                            txtTahsilatTutari.Text = Sabitler.Yuvarla(Pos_ekrani.PuanPara).ToString
                        End If
                        tahsilatButon.Text = Sabitler.SabitText.Puan
                    ElseIf tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then
                        tahsilatButon.Text = Sabitler.SabitText.Bakiye
                    End If

                    Dim TaksitSayisi = GetTaksitSayisi(tahsilatButon)

                    ' Muafiyet is True only for a meal voucher button (Id below -2) that has a
                    ' daily voucher amount, and only when the customer is not the default
                    ' customer.
                    Dim yenitahsilat = New Tahsilat() With {
               .Id = 0,
               .KartId = tahsilatButon.Info.Id,
               .Ad = tahsilatButon.Text,
               .DovizAdAlacak = Clng_(TahsilatDoviz.EditValue),
               .KurAlacak = TahsilatDovizKur.EditValue,
               .DovizAdBorc = Clng_(ParaUstuDoviz.EditValue),
               .KurBorc = ParaUstuDovizKur.EditValue,
               .TaksitSayisi = TaksitSayisi,
               .Kupon = kuponId,
               .HediyeCekiId = hediyeCekiId,
               .Muafiyet = If(Carii.Id <> Sabitler.VarsayilanCari() AndAlso tahsilatButon.Info.Id < -2 AndAlso tahsilatButon.GunlukKuponTutari > 0, True, False)
             }


                    ' The change figure is stored as ParaUstu only for the user's cash box. For a
                    ' prepaid-card customer the same figure becomes GeriOdenecekTutar instead, and
                    ' any other button records no change.
                    If tahsilatButon.Info.Id = Sabitler.KullaniciKasasi Then
                        yenitahsilat.ParaUstu = CDec_(txtParaUstuTutar.Text, 0)
                    ElseIf Carii.OnOdemeliKart Then
                        yenitahsilat.GeriOdenecekTutar = CDec_(txtParaUstuTutar.Text, 0)
                    Else
                        yenitahsilat.ParaUstu = 0
                    End If

                    ' A non-cash button in local currency takes no tendered cash. The cash and
                    ' change boxes are cleared and the currency goes back to local before the
                    ' amounts are read below.
                    If tahsilatButon.Info.Id <> Sabitler.KullaniciKasasi AndAlso tahsilatButon.Info.DovizId = Sabitler.DovizAdId Then 'eger YTL olusturulmussa 
                        txtParaTutari.Text = String.Empty
                        txtParaUstuTutar.Text = "0"
                        txtYerelParaUstu.Text = "0"
                        TahsilatDoviz.EditValue = Sabitler.DovizAdId
                    End If

                    ' A foreign-currency bank payment that shows change asks whether change was
                    ' given; answering no zeroes both change boxes.
                    If tahsilatButon.Info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso tahsilatButon.Info.DovizId <> Sabitler.DovizAdId Then
                        If CDec_(txtParaUstuTutar.Text, 0) <> 0 OrElse CDec_(txtYerelParaUstu.Text, 0) <> 0 Then
                            Dim result = Sabitler.SorSoru("PARA_USTU_VERILDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR")
                            If result = False Then
                                txtParaUstuTutar.Text = "0"
                                txtYerelParaUstu.Text = "0"
                            End If
                        End If
                    End If

                    ' Foreign-currency cash: Alacak is the tendered foreign amount, Borc is the
                    ' change in that currency, and YerelBorc is the local change, each set only
                    ' when positive. The remaining amount drops by the tendered sum converted at
                    ' the rate and by the discount; for example, 100 remaining, 20 tendered at
                    ' rate 3 and 5 discount leave 100 - 60 - 5 = 35.
                    If Clng_(TahsilatDoviz.EditValue) <> Sabitler.DovizAdId AndAlso IsNumeric(txtParaTutari.Text) Then
                        yenitahsilat.Alacak = CDec_(txtParaTutari.Text, 0)

                        If IsNumeric(txtParaUstuTutar.Text) AndAlso CDec_(txtParaUstuTutar.Text, 0) > 0 Then
                            yenitahsilat.Borc = CDec_(txtParaUstuTutar.Text, 0)
                        Else
                            yenitahsilat.Borc = 0
                        End If

                        If CDec_(txtParaUstuTutar.Text, 0) >= 0 AndAlso IsNumeric(txtYerelParaUstu.Text) AndAlso CDec_(txtYerelParaUstu.Text, 0) > 0 Then
                            yenitahsilat.YerelBorc = CDec_(txtYerelParaUstu.Text, 0)
                        Else
                            yenitahsilat.YerelBorc = 0
                        End If


                        txtTahsilIcinGelenTutar.Text = Yuvarla(CDec_(txtTahsilIcinGelenTutar.Text, 0) - Yuvarla(CDec_(txtParaTutari.Text, 0) * TahsilatDovizKur.EditValue) - IndirlenTutar).ToString
                    Else
                        yenitahsilat.Alacak = CDec_(txtTahsilatTutari.Text, 0)
                        yenitahsilat.Borc = 0
                        yenitahsilat.YerelBorc = 0
                        ' Otherwise the payment amount itself is the credit; for example, 100
                        ' remaining and 60 paid at rate 1 with no discount leaves 40.
                        txtTahsilIcinGelenTutar.Text = Yuvarla(CDec_(txtTahsilIcinGelenTutar.Text, 0) - (CDec_(txtTahsilatTutari.Text, 0) * TahsilatDovizKur.EditValue) - IndirlenTutar).ToString
                    End If

                    ' The discount is subtracted above in local terms and stored here in the
                    ' payment currency by dividing by the rate. IndirlenTutar is then cleared, so
                    ' the discount is applied to one payment only.
                    yenitahsilat.Indirim = IndirlenTutar / CDec_(TahsilatDovizKur.EditValue, 0)
                    Tahsilatlar.Add(yenitahsilat)
                    IndirlenTutar = 0
                    ' The button label, the paid amount and the new remaining amount are sent to
                    ' the customer display.
                    Gosterge.GetInstance.Tahsilat(tahsilatButon.Text, txtTahsilatTutari.Text, txtTahsilIcinGelenTutar.Text)
                Catch ex As Exception
                    ' On any failure while building the payment, TahsilatiIptalEt is called and
                    ' the error is logged.
                    TahsilatiIptalEt()
                    Sabitler.GetLog("TahsilatFrm/TahsilatAl-0").WriteError(ex)
                Finally
                    ' Points and balance buttons stay disabled after an attempt; other buttons are
                    ' enabled again even when recording failed.
                    If tahsilatButon.Info.Id <> Sabitler.PuanKartId AndAlso tahsilatButon.Info.KartTipi <> TahsilatButonInfo.Tip.BAKIYE Then
                        tahsilatButon.Enabled = True
                    End If
                End Try
            End If
            ' Receipt and customer fields are copied into BelgeBilgi only once
            ' TahsilatTamamlandimMi reports the sale paid. Clearing yenile skips the refresh in
            ' the Finally, and setting DialogResult closes the form.
            If TahsilatTamamlandimMi() Then
                BelgeBilgi.FisNumarasi = txtFisNumarasiTxt.Text.Trim
                BelgeBilgi.Iptal = False
                BelgeBilgi.Ikram = False
                BelgeBilgi.Not1 = String.Empty
                BelgeBilgi.Not2 = String.Empty
                If Conv.CDec_(txtParaTutari.Text) > 0 Then
                    ' Tendered cash is stored in local currency and rounded; for example, 20 at
                    ' rate 3 gives 60. Change is stored only when positive.
                    BelgeBilgi.Para = Yuvarla(Conv.CDec_(txtParaTutari.Text) * Conv.CDec_(TahsilatDovizKur.EditValue))
                End If
                If Conv.CDec_(txtParaUstuTutar.Text) > 0 Then
                    BelgeBilgi.ParaUstu = Conv.CDec_(txtParaUstuTutar.Text)
                End If
                BelgeBilgi.SeriNo = txtSeriNoTxt.Text.Trim
                SetFisTipiBelgeBilgi()
                SetVergiNumarasiBelgeBilgi()

                BelgeBilgi.MusteriAd = txtMusteriAdiTxt.Text.Trim
                BelgeBilgi.Email = txtEmailTxt.Text.Trim
                BelgeBilgi.VergiDairesi = txtVergiDairesiTxt.Text.Trim
                BelgeBilgi.Adres = txtAdresTxt.Text.Trim
                BelgeBilgi.Ulke = Clng_(UlkeTxt.EditValue)
                BelgeBilgi.UlkeAd = UlkeTxt.Text
                BelgeBilgi.PasaportNo = txtPASAPORT_NO_TXT.Text.Trim
                BelgeBilgi.PasaportTarihi = Conv.CDate_(PASAPORT_TARIH_TXT.EditValue)
                BelgeBilgi.Telefon = txtTELEFON.Text.Trim

                yenile = False
                Enabled = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' The sale is not yet paid. The remaining amount becomes the next suggested
                ' payment, tendered cash and currency are reset, the payment list is redrawn and
                ' the discount control is disabled.
                txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                txtParaTutari.Text = String.Empty
                TahsilatDoviz.EditValue = Sabitler.DovizAdId
                TahsilatlariGoster()
                TAHSILAT_INDIRIMI.Enabled = False
            End If
        Catch ex As Exception
            ' Errors outside the inner block are logged and the payment is cancelled.
            Sabitler.GetLog("TahsilatFrm/TahsilatAl-1").WriteError(ex)
            TahsilatiIptalEt()
        Finally
            ' This runs on every exit from the outer Try, including the Exit Sub calls inside it,
            ' so the form is enabled again. TutariSec(False) refreshes the amounts unless the sale
            ' completed.
            Enabled = True
            If yenile Then
                TutariSec(False)

            End If
        End Try
    End Sub

End Class
