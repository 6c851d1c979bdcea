Imports DevExpress.XtraEditors.Controls
Imports System.Linq.Expressions
Imports System.Windows.Forms
Imports ErgosisReader
Imports Extensions
Imports IntegrationCore
Imports IntegrationCore.DataAccessLayer
Imports IntegrationCore.Utils
Imports P_POS.TahsilatButonInfo

Partial Public Class TahsilatFrm
    Inherits Form

    ''' <summary>
    ''' Records one payment, made with the clicked payment button, against the amount still due on
    ''' the receipt. It passes the tax check and blocks re-entry, then runs the checks for the
    ''' button's kind: coupon, open account, meal-voucher-style card, points or balance. It builds a
    ''' Tahsilat with amounts, currencies, change and discount, adds it to Tahsilatlar, lowers the
    ''' remaining amount and updates the customer display. When TahsilatTamamlandimMi reports the
    ''' receipt is settled, it copies the customer and document fields into BelgeBilgi and returns
    ''' OK. Otherwise it prepares the inputs for the next payment. If nothing is left to collect, it
    ''' returns OK at once.
    ''' </summary>
    Private Async Sub TahsilatAl(tahsilatButon As MyTahsilatButon, Optional hediyeCekiId As Long = 0)
        If Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) > 0 Then
            ' Enabled is set False while a payment is processed, so checking it here stops a
            ' second click from starting another payment before the first finishes.
            If VergiKotrolunuGecti() = True AndAlso Enabled Then
                ' Stays True unless the receipt is completed; the outer Finally then calls
                ' TutariSec(False) to return the form to amount entry.
                Dim formuKapat As Boolean = True
                Try
                    Enabled = False
                    ' A zero payment amount records nothing but still runs the completion check
                    ' below.
                    If Sabitler.CDec_(txtTahsilatTutari.Text) > 0 Then
                        Try
                            Dim kuponId As Long = 0
                            ' Button Id 119 takes the coupon path. When FisTipiTxt is not 2, the
                            ' coupon and its amount come from KuponFrm. Otherwise Pos_ekrani.Id is
                            ' used as the coupon id.
                            If tahsilatButon.Info.Id = 119 Then
                                If CInt(FisTipiTxt.EditValue) <> 2 Then
                                    Using kuponFrm As New KuponFrm
                                        kuponFrm.TahsilatTutari = Sabitler.CDec_(txtTahsilatTutari.Text)
                                        kuponFrm.ShowDialog()
                                        If kuponFrm.Kupon > 0 Then
                                            kuponId = kuponFrm.Kupon
                                            ' A coupon found with a zero amount ends the method
                                            ' without recording anything.
                                            If kuponFrm.Tutar > 0 Then
                                                txtTahsilatTutari.EditValue = Sabitler.Yuvarla(kuponFrm.Tutar)
                                            Else
                                                Exit Sub
                                            End If
                                        End If
                                    End Using
                                Else
                                    kuponId = Pos_ekrani.Id
                                End If
                                ' Covers both a cancelled dialog and a Pos_ekrani.Id of 0. Exit
                                ' Sub inside these Try blocks still runs both Finally blocks, so
                                ' the button and form are re-enabled and TutariSec(False) runs.
                                If kuponId = 0 Then
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI,
                                    "Uyari",
                                    "Girilen_kupon_bulunamamistir")
                                    Exit Sub
                                End If
                            ElseIf tahsilatButon.Info.Id = -1 AndAlso tahsilatButon.Info.KartTipi = Tip.ACIK_HESAP Then
                                ' Open-account payment with Id -1 stops if
                                ' RiskLimitiAcildiIslemeDevamEtme reports true.
                                If RiskLimitiAcildiIslemeDevamEtme() Then Exit Sub
                            ElseIf tahsilatButon.Info.Id < -2 Then
                                ' Applies only to buttons with Id below -2 that meet all of these:
                                ' BkmId not in HariciOdemeIdleri, no daily coupon amount, a
                                ' register or e-receipt sender, and not the private card type.
                                ' Unless the permission suppresses it, the user must confirm; on OK,
                                ' or at once when suppressed, the whole remaining amount becomes the
                                ' payment amount.
                                If Sabitler.HariciOdemeIdleri.Contains(tahsilatButon.Info.BkmId) = False AndAlso tahsilatButon.GunlukKuponTutari = 0 AndAlso
                                    (YazarKasaUtil.Marka.IsKasa OrElse FactoryFatura.GetInstance().Gonderici.EFis) AndAlso
                                    tahsilatButon.Text <> Sabitler.PrivateCardType Then

                                    If Sabitler.Yetki.YemekCekiOnayMesajiYok = False Then
                                        Using frm As New SorMesajciFrm
                                            frm.MesajMetni = "KASA_ENT_VARKEN_YEMEK_CEKI"
                                            If frm.ShowDialog() = DialogResult.OK Then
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
                            ' Zero or negative change is normalised to "0" in both the foreign and
                            ' local change fields.
                            If Sabitler.CDec_(txtParaUstuTutar.Text) <= 0 Then
                                txtParaUstuTutar.Text = "0"
                                txtYerelParaUstu.Text = "0"
                            End If
                            If Sabitler.CDec_(txtParaUstuTutar.Text) < 0 Then txtParaTutari.Text = "0"
                            ' Re-enabled in the inner Finally, except for points and balance
                            ' buttons, which stay disabled after use.
                            tahsilatButon.Enabled = False

                            If tahsilatButon.Info.Id = Sabitler.PuanKartId Then
                                ' On a register, a points payment is refused when the points cover
                                ' the payment and nothing has been paid yet, meaning the remaining
                                ' amount still equals the amount from the POS screen.
                                If (YazarKasaUtil.Marka.IsKasa AndAlso Pos_ekrani.PuanPara >= Sabitler.CDec_(txtTahsilatTutari.Text) AndAlso Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) = _posEkranindanGelenTutar) Then
                                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PUANDA_TUTAR_BUYUK_OLMALI")
                                    tahsilatButon.Enabled = True
                                    Exit Sub
                                End If

                                ' Caps the payment at the available points, for example points 30
                                ' and payment 50 give a payment of 30.
                                If Pos_ekrani.PuanPara <= Sabitler.CDec_(txtTahsilatTutari.Text) Then
                                    txtTahsilatTutari.Text = Sabitler.Yuvarla(Pos_ekrani.PuanPara).ToString
                                End If

                                ' The button text becomes the payment's Ad in the Tahsilat built
                                ' below.
                                tahsilatButon.Text = Sabitler.SabitText.Puan
                            ElseIf tahsilatButon.Info.KartTipi = Tip.BAKIYE Then
                                tahsilatButon.Text = Sabitler.SabitText.Bakiye
                            End If

                            Dim taksitSayisi = GetTaksitSayisi(tahsilatButon)

                            ' Muafiyet is set only for a non-default customer paying with a button
                            ' whose Id is below -2 and which has a daily coupon amount.
                            Dim tahsilat = New Tahsilat() With {
                            .Id = 0,
                            .KartId = tahsilatButon.Info.Id,
                            .Ad = tahsilatButon.Text,
                            .DovizAdAlacak = Sabitler.Clng_(TahsilatDoviz.EditValue),
                            .KurAlacak = TahsilatDovizKur.EditValue,
                            .DovizAdBorc = Sabitler.Clng_(ParaUstuDoviz.EditValue),
                            .KurBorc = ParaUstuDovizKur.EditValue,
                            .TaksitSayisi = taksitSayisi,
                            .Kupon = kuponId,
                            .HediyeCekiId = hediyeCekiId,
                            .Muafiyet = Carii.Id <> Sabitler.VarsayilanCari AndAlso tahsilatButon.Info.Id < -2 AndAlso tahsilatButon.GunlukKuponTutari > 0,
                            .BkmId = tahsilatButon.Info.BkmId
                        }

                            ' Change goes to ParaUstu only for the user's till. For a prepaid-card
                            ' customer it becomes GeriOdenecekTutar, and in every other case
                            ' ParaUstu is zero.
                            If tahsilatButon.Info.Id = Sabitler.KullaniciKasasi Then
                                tahsilat.ParaUstu = Sabitler.CDec_(txtParaUstuTutar.Text)
                            ElseIf Carii.OnOdemeliKart Then
                                tahsilat.GeriOdenecekTutar = Sabitler.CDec_(txtParaUstuTutar.Text)
                            Else
                                tahsilat.ParaUstu = 0
                            End If

                            ' A local-currency button other than the till clears the cash-given
                            ' and change fields and resets the currency, so the foreign-currency
                            ' branch below is skipped.
                            If tahsilatButon.Info.Id <> Sabitler.KullaniciKasasi AndAlso tahsilatButon.Info.DovizId = Sabitler.DovizAdId Then
                                txtParaTutari.Text = String.Empty
                                txtParaUstuTutar.Text = "0"
                                txtYerelParaUstu.Text = "0"
                                TahsilatDoviz.EditValue = Sabitler.DovizAdId
                            End If

                            ' For a foreign-currency bank card with change pending, the user is
                            ' asked whether change was given; answering no zeroes the change.
                            If tahsilatButon.Info.KartTipi = Tip.BANKA AndAlso
                            tahsilatButon.Info.DovizId <> Sabitler.DovizAdId AndAlso
                            (Sabitler.CDec_(txtParaUstuTutar.Text) <> 0 OrElse
                             Sabitler.CDec_(txtYerelParaUstu.Text) <> 0) AndAlso
                            Not Sabitler.SorSoru("PARA_USTU_VERILDIMI", "DIKKAT") Then
                                txtParaUstuTutar.Text = "0"
                                txtYerelParaUstu.Text = "0"
                            End If

                            ' Foreign-currency cash is recorded as the amount handed over, with
                            ' change in both currencies. The remaining amount drops by the rounded
                            ' local value minus any discount, for example 500 − (10 × 30) − 20 =
                            ' 180.
                            If Sabitler.Clng_(TahsilatDoviz.EditValue) <> Sabitler.DovizAdId AndAlso
                            IsNumeric(txtParaTutari.Text) Then
                                tahsilat.Alacak = Sabitler.CDec_(txtParaTutari.Text)
                                If IsNumeric(txtParaUstuTutar.Text) AndAlso
                                Sabitler.CDec_(txtParaUstuTutar.Text) > 0 Then
                                    tahsilat.Borc = Sabitler.CDec_(txtParaUstuTutar.Text)
                                Else
                                    tahsilat.Borc = 0
                                End If
                                If Sabitler.CDec_(txtParaUstuTutar.Text) >= 0 AndAlso IsNumeric(txtYerelParaUstu.Text) AndAlso
                                Sabitler.CDec_(txtYerelParaUstu.Text) > 0 Then
                                    tahsilat.YerelBorc = Sabitler.CDec_(txtYerelParaUstu.Text)
                                Else
                                    tahsilat.YerelBorc = 0
                                End If
                                txtTahsilIcinGelenTutar.NumericValue = Sabitler.Yuvarla(Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) - (Sabitler.Yuvarla(Sabitler.CDec_(txtParaTutari.Text) * TahsilatDovizKur.EditValue)) - IndirlenTutar)
                            Else
                                ' Local or card payment records the payment amount, for example
                                ' remaining 100, payment 40, rate 1 and discount 5 leave 55.
                                tahsilat.Alacak = Sabitler.CDec_(txtTahsilatTutari.Text)
                                tahsilat.Borc = 0
                                tahsilat.YerelBorc = 0
                                txtTahsilIcinGelenTutar.NumericValue = Sabitler.Yuvarla(Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) - (Sabitler.CDec_(txtTahsilatTutari.Text) * TahsilatDovizKur.EditValue) - IndirlenTutar)
                            End If

                            ' The discount is stored in the payment's currency by dividing the
                            ' local discount by the rate.
                            tahsilat.Indirim = IndirlenTutar / Sabitler.CDec_(TahsilatDovizKur.EditValue)

                            Tahsilatlar.Add(tahsilat)
                            ' The discount is consumed by this payment, so it is reset before the
                            ' next one.
                            IndirlenTutar = 0
                            ' The customer display gets the button name, the amount paid and the
                            ' remaining amount, formatted with YuvarlamasayisiAlt decimals.
                            Gosterge.GetInstance.Tahsilat(tahsilatButon.Text, txtTahsilatTutari.Text, txtTahsilIcinGelenTutar.NumericValue.ToString("F" & Sabitler.YuvarlamasayisiAlt))
                        Catch ex As Exception
                            ' Any failure while building or adding the payment calls
                            ' TahsilatiIptalEt and logs the error instead of propagating.
                            TahsilatiIptalEt()
                            Sabitler.GetLog("TahsilatFrm/TahsilatAl-0").WriteError(ex)
                        Finally
                            If tahsilatButon.Info.Id <> Sabitler.PuanKartId AndAlso tahsilatButon.Info.KartTipi <> Tip.BAKIYE Then
                                tahsilatButon.Enabled = True
                            End If
                        End Try
                    End If

                    If TahsilatTamamlandimMi() Then
                        BelgeBilgi.FisNumarasi = txtFisNumarasiTxt.Text.Trim()
                        BelgeBilgi.Iptal = False
                        BelgeBilgi.Ikram = False
                        BelgeBilgi.Not1 = String.Empty
                        BelgeBilgi.Not2 = String.Empty

                        ' Cash received is stored in local currency, as the amount times the rate;
                        ' change is stored only when positive.
                        If Sabitler.Conv.CDec_(txtParaTutari.Text) > 0 Then BelgeBilgi.Para = Sabitler.Yuvarla(Sabitler.Conv.CDec_(txtParaTutari.Text) * Sabitler.Conv.CDec_(TahsilatDovizKur.EditValue))
                        If Sabitler.Conv.CDec_(txtParaUstuTutar.Text) > 0 Then BelgeBilgi.ParaUstu = Sabitler.Conv.CDec_(txtParaUstuTutar.Text)

                        BelgeBilgi.SeriNo = txtSeriNoTxt.Text.Trim

                        SetFisTipiBelgeBilgi()
                        SetVergiNumarasiBelgeBilgi()
                        BelgeBilgi.MusteriAd = txtMusteriAdiTxt.Text.Trim()
                        BelgeBilgi.Email = txtEmailTxt.Text.Trim()
                        BelgeBilgi.VergiDairesi = txtVergiDairesiTxt.Text.Trim()
                        BelgeBilgi.Adres = txtAdresTxt.Text.Trim()

                        BelgeBilgi.Ulke = Sabitler.Clng_(UlkeTxt.EditValue)
                        BelgeBilgi.UlkeAd = UlkeTxt.Text
                        BelgeBilgi.PasaportNo = txtPASAPORT_NO_TXT.Text.Trim()
                        BelgeBilgi.PasaportTarihi = Sabitler.Conv.CDate_(PASAPORT_TARIH_TXT.EditValue)
                        BelgeBilgi.Telefon = txtTELEFON.Text.Trim()

                        ' Prevents the Finally from returning to amount entry; setting
                        ' DialogResult to OK closes the form when it is shown as a dialog.
                        formuKapat = False
                        Enabled = True

                        bolunmusTahsilatTutari = String.Empty
                        DialogResult = DialogResult.OK
                    Else
                        ' Suggests the next payment amount. The split amount is reused while the
                        ' remainder after it is still at least the split amount, within 0.01. For
                        ' example, split 50 with 100 remaining suggests 50, while 80 remaining
                        ' suggests 80.
                        Dim formdakiTahsilatTutari As Decimal = Sabitler.Conv.CDec_(bolunmusTahsilatTutari)
                        Dim gelenTutar As Decimal = Sabitler.Conv.CDec_(txtTahsilIcinGelenTutar.Text)

                        If bolunmusTahsilatTutari.ExNotEmpty AndAlso ((gelenTutar - formdakiTahsilatTutari) >= formdakiTahsilatTutari - 0.01) Then
                            txtTahsilatTutari.Text = bolunmusTahsilatTutari
                        Else
                            txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                        End If
                        ' Resets the cash field and currency for the next payment, refreshes the
                        ' payment list and disables the discount button.
                        txtParaTutari.Text = String.Empty
                        TahsilatDoviz.EditValue = Sabitler.DovizAdId
                        TahsilatlariGoster()
                        TAHSILAT_INDIRIMI.Enabled = False
                    End If
                Catch ex As Exception
                    ' An error outside the payment step is logged, then the payments are
                    ' cancelled.
                    Sabitler.GetLog("TahsilatFrm/TahsilatAl-1").WriteError(ex)
                    TahsilatiIptalEt()
                Finally
                    ' Runs on every path, including each Exit Sub, so the form is never left
                    ' disabled.
                    Enabled = True

                    If formuKapat Then
                        TutariSec(False)
                    End If
                End Try
            End If
        Else
            ' Nothing is left to collect, so the form returns OK without recording a payment.
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
