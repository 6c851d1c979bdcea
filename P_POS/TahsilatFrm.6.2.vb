' Handles the money side of the collection form: it computes change from the tendered amount and
' exchange rates, enables card buttons by the chosen currency, applies and cancels a collection
' discount behind a password-based permission check, and fills customer and e-invoice details from
' a tax number. The discount path runs YUZDE_Click, then IndirimYapabilirMi, then
' EkSifreYetkisiVarmi, then IskontoIptal and IndirimFrm, with _geciciPosIskontoUstLimit carried
' between these calls as shared state. The tax number path runs EmukellefKotrol, then
' MukellefStatus, then MusteriAdiVer. _vergiNoEKontrolYapilmadi is cleared by MukellefStatus and
' set again when a 10 or 11 character number is typed. Change is recomputed in ParaUstuHesapla and
' sent to a second screen when one is attached.
Imports Extensions
Imports Utility
Imports IntegrationCore
Imports Utility.Enumlar

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Change is found by turning the tendered amount into the base value with its rate,
    ''' subtracting the amount due, and dividing by the change currency's rate. Example: 20 tendered
    ''' at rate 30 against 500 due, with a change rate of 1, gives (600 − 500) / 1 = 100. Rounding
    ''' uses YuvarlaDovizVirgulsuz when the change currency is not Sabitler.DovizAdId, and Yuvarla
    ''' when it is.
    ''' </summary>
    Private Sub ParaUstuHesapla()

        Dim paraTutari As Decimal = txtParaTutari.Text.CDec_(0)
        Dim DovizliPara As Decimal

        ' Both amounts are read with a fallback of 0, so an empty or non-numeric entry takes the
        ' else branch, which clears and hides the change fields.
        If paraTutari > 0 AndAlso txtTahsilatTutari.Text.CDec_(0) > 0 Then

            DovizliPara = ((paraTutari * TahsilatDovizKur.EditValue) - txtTahsilatTutari.Text.CDec_(0)) / ParaUstuDovizKur.EditValue

            If Clng_(ParaUstuDoviz.EditValue, 0) <> Sabitler.DovizAdId Then
                txtParaUstuTutar.Text = YuvarlaDovizVirgulsuz(DovizliPara).ToString
            Else
                txtParaUstuTutar.Text = Yuvarla(DovizliPara).ToString
            End If
            txtParaUstuTutar.Visible = True
            ' The change box can be edited only when the collection currency differs from
            ' Sabitler.DovizAdId.
            If Clng_(TahsilatDoviz.EditValue, 0) <> Sabitler.DovizAdId Then
                txtParaUstuTutar.Enabled = True
            Else
                txtParaUstuTutar.Enabled = False
            End If
        Else
            txtParaUstuTutar.Text = String.Empty
            txtYerelParaUstu.Text = String.Empty
            txtParaUstuTutar.Visible = False
        End If

        ' This runs on both branches, so the second screen also receives the cleared value, which
        ' it reads back as 0.
        IkinciEkranaParaUStunuYolla()

    End Sub

    ''' <summary>
    ''' The change is sent to IkinciEkranFrm only when more than one monitor is attached and the
    ''' Sabitler setting allows it.
    ''' </summary>
    Private Sub IkinciEkranaParaUStunuYolla()
        If Screen.AllScreens.Count > 1 AndAlso Sabitler.IkinciEkranIslemiYapilirmi() Then
            IkinciEkranFrm.ParaUstu(txtParaUstuTutar.Text.CDec_(0))
        End If
    End Sub

    ''' <summary>
    ''' Walks the card buttons. Bank buttons are enabled only when their currency matches the
    ''' selected collection currency. Meal-voucher buttons are enabled only when the collection
    ''' currency is Sabitler.DovizAdId. Other button types are left unchanged. txtParaTutari is
    ''' cleared first and is refilled only for a matching bank button whose currency is not
    ''' Sabitler.DovizAdId.
    ''' </summary>
    Private Sub BankaPosDovizDisable()
        txtParaTutari.EditValue = String.Empty
        Dim yabanciDovizSecildi = False
        For Each btn As MyTahsilatButon In panelKartlar.Controls
            If btn.Info.KartTipi = TahsilatButonInfo.Tip.BANKA Then
                If btn.Info.DovizId = Clng_(TahsilatDoviz.EditValue, 0) Then
                    btn.Enabled = True

                    ' The flag makes only the first matching bank button in another currency
                    ' convert the amount, so the rate is not recalculated once per button.
                    If Not yabanciDovizSecildi Then
                        If btn.Info.DovizId <> Sabitler.DovizAdId Then
                            ' The amount due is divided by the rate and rounded. The rate is then
                            ' recomputed from the rounded amount, so that amount × rate gives back
                            ' the amount due exactly. Example: if rounding turns 1000 / 32.7 into
                            ' x, the rate becomes 1000 / x.
                            txtParaTutari.EditValue = (Yuvarla(txtTahsilIcinGelenTutar.Text.CDec_(0) / TahsilatDovizKur.EditValue)).ToString()
                            ' Guards the rate division against a rounded amount of zero, for
                            ' example when nothing is due.
                            If CDec_(txtParaTutari.EditValue, 0) <> 0 Then
                                TahsilatDovizKur.EditValue = txtTahsilIcinGelenTutar.Text.CDec_(0) / CDec_(txtParaTutari.EditValue, 0)
                            End If

                            yabanciDovizSecildi = True
                        End If
                    End If
                Else
                    btn.Enabled = False
                End If
            ElseIf btn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
                If Clng_(TahsilatDoviz.EditValue, 0) = Sabitler.DovizAdId Then
                    btn.Enabled = True
                Else
                    btn.Enabled = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Undoes any discount. It clears Tahsilatlar, zeroes IndirlenTutar, restores both amount boxes
    ''' to _posEkranindanGelenTutar, and then refreshes Gosterge with that value.
    ''' </summary>
    Private Sub IskontoIptal()
        Tahsilatlar.Clear()

        IndirlenTutar = 0

        txtTahsilIcinGelenTutar.Text = _posEkranindanGelenTutar.ToString
        txtTahsilatTutari.Text = _posEkranindanGelenTutar.ToString

        Gosterge.GetInstance.TahsilatGiris(txtTahsilIcinGelenTutar.Text)

    End Sub

    Private Sub ODEME_IPTAL_Click(sender As Object, e As EventArgs) Handles ODEME_IPTAL.Click
        TahsilatiIptalEt()
    End Sub

    ''' <summary>
    ''' Cancels the whole collection. It resets the discount and both currencies, removes the child
    ''' controls from every card button, and re-enables some disabled buttons. If partial
    ''' collections exist in memory or in POS_TAHSILATLAR for this POS record, a permission check
    ''' and a confirmation are needed before they are deleted and the form closes. Every other path
    ''' reselects the amount with TutariSec(True). Exceptions are logged and not rethrown.
    ''' </summary>
    Private Sub TahsilatiIptalEt()
        Try
            IskontoIptal()
            TahsilatDoviz.EditValue = Sabitler.DovizAdId
            ParaUstuDoviz.EditValue = Sabitler.DovizAdId
            txtParaTutari.Text = String.Empty
            TAHSILAT_INDIRIMI.Enabled = True

            For Each btn As MyTahsilatButon In panelKartlar.Controls
                ' Children are disposed from the last index down, because disposing a control
                ' removes it from its parent's collection and would otherwise shift the indexes
                ' still to be visited.
                For i As Integer = btn.Controls.Count - 1 To 0 Step -1
                    btn.Controls(i).Dispose()
                Next
                btn.Controls.Clear()

                ' Only disabled buttons are changed. Point buttons are re-enabled, balance buttons
                ' are passed to BakiyeButttonText, and meal-voucher buttons are re-enabled only
                ' while the collection total is 0.
                If Not btn.Enabled Then
                    If btn.Info.KartTipi = TahsilatButonInfo.Tip.PUAN Then
                        btn.Enabled = True
                    ElseIf btn.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then
                        BakiyeButttonText(btn)
                    ElseIf btn.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI AndAlso Pos_ekrani.Toplamlar.GetTahsilatTotal = 0 Then
                        btn.Enabled = True
                    End If
                End If
            Next

            ' The database query finds partial collections saved for this POS record even when the
            ' in-memory list is empty.
            If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 OrElse Sabitler.DblLocal.HasResult("SELECT ID FROM POS_TAHSILATLAR  WHERE POS_GECICI=" & Pos_ekrani.Id).Value Then
                If EkSifreYetkisiVarmi("PARCALI_TAHSILAT_IPTAL", False, Sabitler.Yetki.ParcaliTahsilatIptal, "") Then
                    If SorSoru("PARCALI_TAHSILATLARI_IPTAL", "", "", False, True, True, "EVET", "HAYIR", 0) Then
                        ' Saved collections are deleted first, and then the in-memory totals are
                        ' reloaded from the data, so the subtotal redraw that follows reads the
                        ' state after deletion.
                        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
                        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(Pos_ekrani.Id)
                        Pos_ekrani.TahsilatIptalEdildiUrunTahsiliKaldir()
                        Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                        Close()
                    Else
                        TutariSec(True)
                    End If
                Else
                    TutariSec(True)
                End If

            Else
                TutariSec(True)
            End If


        Catch ex As Exception
            GetLog("TahsilatFrm/TahsilatiIptalEt").WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True at once when the current user already has the permission. Otherwise it shows
    ''' SifreSorFrm and succeeds only when the dialog leaves a non-blank Ad. In that case the
    ''' authorising user's Id is used for logging, and their limit replaces
    ''' _geciciPosIskontoUstLimit.
    ''' </summary>
    Private Function EkSifreYetkisiVarmi(ByVal sorunalYetki As String, satirMi As Boolean, yetkiVarmi As Boolean, sebep As String) As Boolean
        Dim Yetki = False

        Dim Kullanici As Long = Sabitler.Kullanici
        If Not yetkiVarmi Then
            Using SifreSorFrm
                SifreSorFrm.SorulanYetki = sorunalYetki
                SifreSorFrm.PosGecici = Pos_ekrani.Id
                SifreSorFrm.ShowDialog()

                If Not String.IsNullOrWhiteSpace(SifreSorFrm.Ad) Then

                    _geciciPosIskontoUstLimit = SifreSorFrm.PosIskontoUstLimit
                    Kullanici = SifreSorFrm.Id
                    Yetki = True

                End If
            End Using
        Else
            Yetki = True
        End If
        ' Every call is recorded, whether granted or refused. The current user is logged unless
        ' another user authorised the action.
        KaydetPosYetkiIslemleri(Pos_ekrani.Id, Pos_ekrani.GetMasaId, satirMi, sorunalYetki, Kullanici, sebep, "")

        Return Yetki

    End Function

    ''' <summary>
    ''' A discount is allowed only when something is due and the receipt total reaches
    ''' Sabitler.CariIskontosuIcinFisAltLimiti; that total is the amount plus line discounts plus
    ''' the customer discount. The method then asks for an optional reason and requires both the
    ''' permission and a positive discount limit. If the user has the permission but a limit of 0, a
    ''' second, forced prompt can bring in a user whose limit is positive.
    ''' </summary>
    Private Function IndirimYapabilirMi() As Boolean
        If txtTahsilatTutari.Text.CDec_(0) > 0 Then

            If Pos_ekrani.Toplamlar.Tutar + Pos_ekrani.Toplamlar.IskontoSatir + Pos_ekrani.Toplamlar.CariIndirimTutari >= Sabitler.CariIskontosuIcinFisAltLimiti Then

                ' The limit is reset here so that a value granted by an earlier prompt does not
                ' carry over to this check.
                _geciciPosIskontoUstLimit = Sabitler.PosIskontoUstLimit

                Dim sebep As String = String.Empty

                ' Reasons are offered only when POS_INDIRIM_SEBEBI returns rows. With no rows, the
                ' reason stays empty.
                Dim indirimsebepList As List(Of IdAdDto) = DataDapper.GetList(Of IdAdDto)("SELECT ID As Id, AD As Ad FROM POS_INDIRIM_SEBEBI", True, 120, "LOCAL", False)
                If Not IsNothing(indirimsebepList) AndAlso indirimsebepList.Count > 0 Then
                    Using indirimsebep As New indirimsebebiFRM
                        indirimsebep.IndirimSebepleri = indirimsebepList
                        indirimsebep.ShowDialog()

                        If indirimsebep.DialogResult = Windows.Forms.DialogResult.OK Then
                            sebep = indirimsebep.nottext.Text
                        End If
                        ' A cancelled or blank reason dialog still records a translated
                        ' placeholder reason.
                        If sebep.ExEmpty Then sebep = Sabitler.Dil.Cevir("INDIRIM_SEBEBI_SECILMEDI", False)
                    End Using

                End If
                If EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", False, Sabitler.Yetki.TahsilatIndirimi, sebep) Then

                    If _geciciPosIskontoUstLimit > 0 Then
                        Return True
                    ElseIf EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", True, False, sebep) AndAlso _geciciPosIskontoUstLimit > 0 Then
                        Return True
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Return False
                    End If
                ElseIf EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", True, False, sebep) AndAlso _geciciPosIskontoUstLimit > 0 Then
                    Return True
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Return False
                End If

            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", Sabitler.CariIskontosuIcinFisAltLimiti.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Discounts are refused for price lists in Sabitler.IndirimYapilamazFiyatlar, checking the POS
    ''' screen's temporary price list when set and the user's otherwise. The form is hidden through
    ''' Opacity during the dialogs and restored in Finally. The discount applies to the amount due
    ''' minus TahsilattakiGarsoniyeTutari, and that amount is added back afterwards. Example: 110
    ''' due with 10 excluded gives a base of 100; a discounted total of 90 sets IndirlenTutar to 10
    ''' and the amount due to 100.
    ''' </summary>
    Private Sub YUZDE_Click(sender As Object, e As EventArgs) Handles TAHSILAT_INDIRIMI.Click

        Dim fiyatId = If(Pos_ekrani.GeciciFiyatId > 0, Pos_ekrani.GeciciFiyatId, Sabitler.KullaniciFiyatId)
        If Sabitler.IndirimYapilamazFiyatlar.Contains(fiyatId) Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        Try

            Opacity = 0
            If IndirimYapabilirMi() Then
                ' Any earlier discount is cleared first, so the new discount is taken from the
                ' original amount and not stacked on top.
                IskontoIptal()
                Dim YerelTutar As Decimal = txtTahsilatTutari.Text.CDec_(0) - TahsilattakiGarsoniyeTutari

                Using frm As New IndirimFrm
                    frm.YerelMatrah = YerelTutar
                    frm.PosIskontoUstLimit = _geciciPosIskontoUstLimit
                    frm.PosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir

                    frm.DovizId = Clng_(TahsilatDoviz.EditValue, 0)
                    frm.ShowDialog()

                    Dim IndirimlitoplamTutar As String = StringFormat(frm.tutar.Text.CDec_(0))
                    ' A zero or empty result from IndirimFrm counts as no discount and restores
                    ' the original amount due.
                    If IndirimlitoplamTutar.CDec_(0) > 0 Then

                        IndirlenTutar = YerelTutar - IndirimlitoplamTutar.CDec_(0)

                        Dim yeniTutar As Decimal = IndirimlitoplamTutar.CDec_(0) + TahsilattakiGarsoniyeTutari
                        txtTahsilatTutari.Text = yeniTutar.ToString
                        DovizTutariGoster(yeniTutar)
                        Gosterge.GetInstance.TahsilatIndirim(txtTahsilatTutari.Text, IndirlenTutar.ToString)

                        ' An amount reported as taken by IndirimFrm goes into the tendered box,
                        ' together with its currency when one is given.
                        If frm.AlinanTutar > 0 Then
                            txtParaTutari.EditValue = frm.AlinanTutar
                            If frm.AlinanDoviz > 0 Then
                                TahsilatDoviz.EditValue = frm.AlinanDoviz
                            End If
                        End If
                    Else
                        txtParaTutari.Text = "0"
                        IndirlenTutar = 0
                        txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                        DovizTutariGoster(0)
                    End If
                End Using
                TutariSec(False)
            End If
        Finally
            Opacity = 1
        End Try
    End Sub

    Private Sub GELEN_TUTAR_Click(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.Click
        ' Copies the incoming amount into the due box, replacing any edited value.
        txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
    End Sub

    Private Sub GELEN_TUTAR_Click_1(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.Click
        txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
    End Sub

    Private Sub PARA_TXT_MouseEnter(sender As Object, e As EventArgs) Handles txtParaTutari.MouseEnter, txtTahsilatTutari.MouseEnter, txtParaUstuTutar.MouseEnter
        ' Selecting the text on hover lets the next entry replace it.
        TryCast(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub

    ''' <summary>
    ''' Denomination buttons add their face value to the tendered amount, treating a non-numeric box
    ''' as 0 first. Example: 50 then 20 gives 70. Nothing happens when the customer is not
    ''' Sabitler.VarsayilanCari and has OnOdemeliKart set.
    ''' </summary>
    Private Sub ParaClick(sender As Object, e As EventArgs) Handles bn10.Click, bn20.Click, bn50.Click, bn100.Click, bn200.Click, bn1.Click, bn5.Click
        If Carii.Id = Sabitler.VarsayilanCari OrElse Not Carii.OnOdemeliKart Then
            If Not IsNumeric(txtParaTutari.Text) Then txtParaTutari.Text = "0"

            Dim pb As Button = TryCast(sender, Button)
            If IsNumeric(pb.Text) Then txtParaTutari.Text = (txtParaTutari.Text.CDec_(0) + pb.Text.CDec_(0)).ToString

            TUTAR.Focus()
            txtTahsilatTutari.Select()
        End If
    End Sub

    Private Sub TABKONTROL_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles TABKONTROL.SelectedPageChanging
        ' In the Changing event, the index is still the page being left. Leaving page 1 requires
        ' VergiKotrolunuGecti, and the change is cancelled otherwise.
        If TABKONTROL.SelectedTabPageIndex = 1 Then
            If Not VergiKotrolunuGecti() Then
                e.Cancel = True
            End If
        ElseIf TABKONTROL.SelectedTabPageIndex = 0 Then
            FisTipiTxt.Focus()
        End If
    End Sub

    Private Sub TABKONTROL_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TABKONTROL.SelectedPageChanged
        ' Returning to page 0 runs TutariSec(False) again. Any other page moves focus to the tax
        ' number.
        If TABKONTROL.SelectedTabPageIndex = 0 Then
            TutariSec(False)
        Else
            txtVergiNumarasiTxt.Focus()
        End If
        TabResminiDegis()
    End Sub

    ''' <summary>
    ''' Only the selected page gets the tahsilatMavi image, and all other pages lose theirs. Errors
    ''' are logged.
    ''' </summary>
    Private Sub TabResminiDegis()
        Try
            For Each tabSayfasi As DevExpress.XtraTab.XtraTabPage In TABKONTROL.TabPages
                If tabSayfasi.Name <> TABKONTROL.SelectedTabPage.Name Then
                    tabSayfasi.Image = Nothing
                Else
                    TABKONTROL.SelectedTabPage.Image = My.Resources.tahsilatMavi
                End If
            Next
        Catch ex As Exception
            GetLog(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Sub FIS_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles txtFisNumarasiTxt.TextChanged

        ' With FisTipiTxt at 1, the warning shows below 6 characters. For any other value it shows
        ' below 7.
        If CInt_(FisTipiTxt.EditValue, 0) = 1 Then
            If txtFisNumarasiTxt.Text.ToString.Length < 6 Then
                txtENAZ_7_KAREKTER.Text = Sabitler.SabitText.Enaz7Karekter
            Else
                txtENAZ_7_KAREKTER.Text = String.Empty
            End If
        Else
            If txtFisNumarasiTxt.Text.ToString.Length < 7 Then
                txtENAZ_7_KAREKTER.Text = Sabitler.SabitText.Enaz7Karekter
            Else
                txtENAZ_7_KAREKTER.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub VERGI_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles txtVergiNumarasiTxt.TextChanged
        ' A 10 or 11 character entry hides the warning and sets _vergiNoEKontrolYapilmadi, which
        ' MukellefStatus clears on its next run.
        If txtVergiNumarasiTxt.Text.Length.In(10, 11) Then
            txtONVEYA_11_KAREKTER.Text = String.Empty
            _vergiNoEKontrolYapilmadi = True
        Else
            txtONVEYA_11_KAREKTER.Text = Sabitler.SabitText.Enaz1011Karekter
        End If
    End Sub


    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_XX.Click
        ' The argument string passed to the on-screen keyboard ends with this form's name.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    Private Sub CP_Click(sender As Object, e As EventArgs) Handles CP.Click
        txtParaTutari.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Links BelgeBilgi to the current Carii and blanks the contact fields, so MusteriAdiVer can
    ''' fill them from a fresh lookup.
    ''' </summary>
    Private Sub BosCari()

        BelgeBilgi.Cari = Carii.Id

        txtEmailTxt.Text = String.Empty
        txtMusteriAdiTxt.Text = String.Empty

        txtEmailTxt.Text = String.Empty
        txtVergiDairesiTxt.Text = String.Empty
        txtAdresTxt.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Runs only for a non-empty tax number. If the number belongs to an e-invoice taxpayer who is
    ''' not yet recorded, Carifrm opens prefilled with the name from EFATURA_KULLANICI_LISTESI, and
    ''' then the method calls itself to check again. Cancelling the dialog clears the tax number, so
    ''' the recursive call stops at the empty check. The receipt type becomes 3 for e-invoice
    ''' taxpayers. It becomes 4 when the sender uses e-invoice and the current type is outside
    ''' Earsivmi's set.
    ''' </summary>
    Private Sub EmukellefKotrol()
        If Not txtVergiNumarasiTxt.Text.ExEmpty Then

            Dim durum = MukellefStatus()
            If durum.Efaturacimi Then
                If Not durum.BizdeKayitlimi Then
                    Using Carifrm
                        Carifrm.cariAd.Text = Sabitler.DblLocal.GetString("SELECT NAME FROM EFATURA_KULLANICI_LISTESI WHERE TAXID_PERSONELID = '" & txtVergiNumarasiTxt.Text.Replace("'", "''") & "'")
                        Carifrm.vergiNoTxt.Text = txtVergiNumarasiTxt.Text
                        Carifrm.ShowDialog()

                        If Carifrm.DialogResult = DialogResult.Cancel Then
                            txtVergiNumarasiTxt.Text = String.Empty
                            EfaturaMukellefiYazizi(False)
                        End If
                    End Using

                    EmukellefKotrol()
                End If

                FisTipiTxt.EditValue = 3
            ElseIf FactoryFatura.GetInstance.Gonderici.EFatura AndAlso Not Earsivmi() Then
                FisTipiTxt.EditValue = 4
            End If
            MusteriAdiVer()
        End If
    End Sub

    ''' <summary>
    ''' Fills name, email, tax office and address in two passes. The first pass reads
    ''' POS_CARI_BILGILERI for the document's customer, or for the POS screen's customer when none
    ''' is set. The second pass fills any field still empty from POS_CARI_BILGILERI_TANIMSIZ, using
    ''' the tax number alone. The label shows KayitliMusteri after a first-pass hit and
    ''' IslemYapilmisMusteri after only a second-pass hit. An empty tax number or 11111111111 skips
    ''' both lookups.
    ''' </summary>
    Private Sub MusteriAdiVer()
        txtMusteriTipiLbl.Text = String.Empty

        If txtVergiNumarasiTxt.Text.ExNotEmpty AndAlso Not txtVergiNumarasiTxt.Text.Equals("11111111111") Then

            Dim CariId = If(BelgeBilgi.Cari > 0, BelgeBilgi.Cari, Pos_ekrani.Carii.Id)

            ' Single quotes are doubled so the tax number stays inside its quoted SQL literal.
            ' Only the first returned row is read.
            Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGILERI @CARIID=" & CariId & ", @VERGI='" & txtVergiNumarasiTxt.Text.Replace("'", "''") & "'")
                If dt.NotNothing Then
                    ' Fields are cleared only when the first lookup returns data, and the second
                    ' pass never overwrites a field that already has text.
                    BosCari()

                    txtMusteriAdiTxt.Text = dt.Value.Rows(0)("AD").ToString
                    BelgeBilgi.Cari = Clng_(dt.Value.Rows(0)("ID"), 0)

                    txtEmailTxt.Text = dt.Value.Rows(0)("EMAIL").ToString
                    txtVergiDairesiTxt.Text = dt.Value.Rows(0)("VERGI_DAIRESI").ToString

                    txtMusteriTipiLbl.Text = Sabitler.SabitText.KayitliMusteri

                    txtAdresTxt.Text = dt.Value.Rows(0)("ADRES").ToString
                End If
            End Using

            If txtMusteriAdiTxt.Text.ExEmpty OrElse txtEmailTxt.Text.ExEmpty OrElse txtVergiDairesiTxt.Text.ExEmpty OrElse txtAdresTxt.Text.ExEmpty Then
                Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGILERI_TANIMSIZ @VERGI='" & txtVergiNumarasiTxt.Text.Replace("'", "''") & "'")
                    If dt.NotNothing Then

                        If txtMusteriAdiTxt.Text.ExEmpty Then txtMusteriAdiTxt.Text = dt.Value.Rows(0)("MUSTERI_AD").ToString
                        If txtEmailTxt.Text.ExEmpty Then txtEmailTxt.Text = dt.Value.Rows(0)("EMAIL").ToString
                        If txtVergiDairesiTxt.Text.ExEmpty Then txtVergiDairesiTxt.Text = dt.Value.Rows(0)("VERGI_DAIRESI").ToString
                        If txtAdresTxt.Text.ExEmpty Then txtAdresTxt.Text = dt.Value.Rows(0)("ADRES").ToString

                        If txtMusteriTipiLbl.Text <> Sabitler.SabitText.KayitliMusteri Then
                            txtMusteriTipiLbl.Text = Sabitler.SabitText.IslemYapilmisMusteri
                        End If
                    End If
                End Using
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns a Mukellef with both flags False unless three things hold: the sender uses
    ''' e-invoice, the receipt type is in Ebelgemi's set, and the tax number has 10 or 11 characters
    ''' and is not 11111111111. The local procedure answers first. If it sets neither flag and the
    ''' integrator is one of two listed values, an online query runs when connected. A Sonuc of 0
    ''' marks a taxpayer and HAYIR marks a non-taxpayer. Any exception leaves the flags as the
    ''' procedure set them.
    ''' </summary>
    Private Function MukellefStatus() As Mukellef
        ' The flag is cleared on every call, before any early return.
        _vergiNoEKontrolYapilmadi = False

        Dim tip As New Mukellef

        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            ' The taxpayer indicator is reset first and is set again only when a check finds an
            ' e-invoice taxpayer.
            EfaturaMukellefiYazizi(False)
            If Ebelgemi() Then
                Dim vergino As String = txtVergiNumarasiTxt.Text.Trim


                If vergino.ExNotEmpty Then

                    If vergino.Equals("11111111111") OrElse Not vergino.Length.In(10, 11) Then
                        Return tip
                    End If

                    Dim dt = Sabitler.DblLocal.GetDataTable("EXEC POS_KAYITSIZ_EFATURA_MUKELLEFI_MI_VERGI_NO @VERGI_NUMARASI = '" & vergino.Replace("'", "''") & "'")
                    If dt.NotNothing Then


                        tip.Efaturacimi = Sabitler.Conv.CBool_(dt.Value.Rows(0)("EFATURA_CARISI"), False)
                        tip.BizdeKayitlimi = Sabitler.Conv.CBool_(dt.Value.Rows(0)("BIZDE_VAR"), False)

                        If tip.Efaturacimi Then EfaturaMukellefiYazizi(True)

                        If tip.Efaturacimi OrElse tip.BizdeKayitlimi Then Return tip
                    End If

                    If FactoryFatura.GetInstance.Gonderici.Entegrator.In(CType(6, Entegratorler), CType(1, Entegratorler)) Then
                        Try
                            If InternetConnection.GetInstance.IsConnededNet Then
                                Dim Efatura As IEfatura = FactoryFatura.GetInstance.Instance
                                If Not IsNothing(Efatura) Then
                                    Dim sonuc = Efatura.EfaturaMuklefimi(vergino)
                                    If CInt(sonuc.Sonuc) = 0 Then
                                        EfaturaMukellefiYazizi(True)
                                        tip.Efaturacimi = True
                                        tip.BizdeKayitlimi = False

                                        Return tip
                                    ElseIf sonuc.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR Then
                                        tip.Efaturacimi = False
                                        tip.BizdeKayitlimi = False

                                        Return tip
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If

        End If

        Return tip
    End Function

    Private Function Ebelgemi() As Boolean
        ' These are the receipt types for which MukellefStatus queries taxpayer status.
        Return CInt_(FisTipiTxt.EditValue, 0).In(3, 4, 5, 6, 8)
    End Function

    Private Function Earsivmi() As Boolean
        ' Earsivmi uses the same set as Ebelgemi without 3. EmukellefKotrol uses it so it does not
        ' switch to 4 when the type is already in this set.
        Return CInt_(FisTipiTxt.EditValue, 0).In(4, 5, 6, 8)
    End Function


End Class
