Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports System.Windows.Forms
Imports DevExpress.Utils.Menu
Imports Utility.Enumlar
Imports Entegrasyon
Imports Entegrasyon.Enumlar

Partial Public Class TahsilatFrm
    Inherits Form

    ''' <summary>
    ''' Works out the change. The tendered amount is first converted to local currency with the
    ''' tender-currency rate. The amount due is subtracted, and the result is divided by the
    ''' change-currency rate. Example: 50 tendered at rate 30 gives 1500 local; with 1200 due that
    ''' leaves 300, shown as 300 at change rate 1 or as 10 at change rate 30. It runs only when both
    ''' the tendered and due amounts are positive; otherwise the change fields are cleared and
    ''' hidden.
    ''' </summary>
    Private Sub ParaUstuHesapla()
        If Sabitler.CDec_(txtParaTutari.Text) > 0 AndAlso Sabitler.CDec_(txtTahsilatTutari.Text) > 0 Then


            Dim tutar = (Sabitler.CDec_(txtParaTutari.Text) * TahsilatDovizKur.EditValue)

            ' This is negative when the tendered money falls short, and it is not clamped, so a
            ' shortfall shows as negative change.
            Dim paraUstuTutari As Decimal = tutar - Sabitler.CDec_(txtTahsilatTutari.Text)

            Dim ust = paraUstuTutari / ParaUstuDovizKur.EditValue

            ' Change in a foreign currency goes through YuvarlaDovizVirgulsuz, and change in the
            ' local currency through Yuvarla.
            If Sabitler.CLng_(ParaUstuDoviz.EditValue) <> Sabitler.DovizAdId Then
                txtParaUstuTutar.Text = Sabitler.YuvarlaDovizVirgulsuz(ust).ToString
            Else
                txtParaUstuTutar.Text = Sabitler.Yuvarla(ust).ToString
            End If

            txtParaUstuTutar.Visible = True

            ' The change field can be edited only when the money was tendered in a foreign
            ' currency; for local tender it stays read-only.
            If Sabitler.CLng_(TahsilatDoviz.EditValue) <> Sabitler.DovizAdId Then
                txtParaUstuTutar.Enabled = True
            Else
                txtParaUstuTutar.Enabled = False
            End If
        Else
            txtParaUstuTutar.Text = String.Empty
            ' The local-change field is blanked as well, so no old figure stays on screen.
            txtYerelParaUstu.Text = String.Empty
            txtParaUstuTutar.Visible = False
        End If

        ' This runs in both branches, so the second screen also receives a cleared change value
        ' (Sabitler.CDec_ of the empty text).
        IkinciEkranaParaUStunuYolla()

    End Sub

    ''' <summary>
    ''' Sends the change only when more than one monitor is attached and the second-screen setting
    ''' is on.
    ''' </summary>
    Private Sub IkinciEkranaParaUStunuYolla()
        If Screen.AllScreens.Count > 1 Then
            If Sabitler.IkinciEkranIslemiYapilirmi Then
                IkinciEkranFrm.ParaUstu(Sabitler.CDec_(txtParaUstuTutar.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the tendered amount, then walks the card buttons. A bank card is enabled only if its
    ''' currency equals the selected tender currency. Meal-voucher buttons are enabled only when the
    ''' tender currency is the local one. Other card types are left as they are.
    ''' </summary>
    Private Sub BankaPosDovizDisable()

        txtParaTutari.EditValue = String.Empty
        ' Makes sure that only the first enabled foreign-currency bank card fills in the tendered
        ' amount and adjusts the rate.
        Dim ilkAcilanBankKarti = False

        For Each C As MyTahsilatButon In panelKartlar.Controls
            If C.Info.KartTipi = TahsilatButonInfo.Tip.BANKA Then
                If C.Info.DovizId = Sabitler.CLng_(TahsilatDoviz.EditValue) Then
                    C.Enabled = True
                    If ilkAcilanBankKarti = False Then
                        If C.Info.DovizId <> Sabitler.DovizAdId Then
                            ' Fills in the foreign amount as the incoming local total divided by
                            ' the current rate, rounded. The next line then recomputes the rate
                            ' from that rounded amount, so amount times rate gives back the local
                            ' total exactly. Example: 1000 at 32.5 rounded to 30.77 gives a rate
                            ' of 1000 / 30.77.
                            txtParaTutari.EditValue = Sabitler.Yuvarla(Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) / TahsilatDovizKur.EditValue).ToString
                            If Sabitler.CDec_(txtParaTutari.EditValue) <> 0 Then
                                TahsilatDovizKur.EditValue = Sabitler.CDec_(txtTahsilIcinGelenTutar.Text) / Sabitler.CDec_(txtParaTutari.EditValue)
                            End If
                            ilkAcilanBankKarti = True
                        End If
                    End If
                Else
                    C.Enabled = False
                End If
            ElseIf C.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
                If Sabitler.CLng_(TahsilatDoviz.EditValue) = Sabitler.DovizAdId Then
                    C.Enabled = True
                Else
                    C.Enabled = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Drops the collections held on this form, zeroes the discount and puts both the incoming and
    ''' the due amount back to the value the POS screen passed in. It then sends that amount to the
    ''' display, formatted with Sabitler.YuvarlamasayisiAlt decimals. Because it runs before every
    ''' new discount and on cancel, discounts never stack.
    ''' </summary>
    Private Sub IskontoIptal()
        Tahsilatlar.Clear()

        IndirlenTutar = 0
        txtTahsilIcinGelenTutar.NumericValue = _posEkranindanGelenTutar
        txtTahsilatTutari.Text = _posEkranindanGelenTutar.ToString
        Gosterge.GetInstance.TahsilatGiris(txtTahsilIcinGelenTutar.NumericValue.ToString("F" & Sabitler.YuvarlamasayisiAlt))
    End Sub

    Private Sub ODEME_IPTAL_Click(sender As Object, e As EventArgs) Handles ODEME_IPTAL.Click
        TahsilatiIptalEt()
    End Sub

    ''' <summary>
    ''' Resets this screen to the local currency with no tendered amount and the discount button
    ''' enabled. It then decides whether partial payments already recorded on the sale must be
    ''' cancelled. Any exception is logged and not raised.
    ''' </summary>
    Private Sub TahsilatiIptalEt()
        Try

            ' Runs first so that the amounts are back at the POS value before anything else is
            ' reset.
            IskontoIptal()

            TahsilatDoviz.EditValue = Sabitler.DovizAdId
            ParaUstuDoviz.EditValue = Sabitler.DovizAdId

            txtParaTutari.Text = String.Empty
            TAHSILAT_INDIRIMI.Enabled = True


            ' Each card button's child controls are disposed before the collection is cleared,
            ' because Controls.Clear removes controls without disposing them.
            For Each C As MyTahsilatButon In panelKartlar.Controls
                For i As Integer = C.Controls.Count - 1 To 0 Step -1
                    C.Controls(i).Dispose()
                Next
                C.Controls.Clear()
                ' Only disabled buttons are revived. Point cards are always re-enabled, and
                ' balance cards go through BakiyeButttonText. Meal vouchers come back only while
                ' the sale has a recorded collection total of zero.
                If C.Enabled = False Then
                    If C.Info.KartTipi = TahsilatButonInfo.Tip.PUAN Then
                        C.Enabled = True
                    ElseIf C.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE Then
                        BakiyeButttonText(C)
                    ElseIf C.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI Then
                        If Pos_ekrani.Toplamlar.GetTahsilatTotal = 0 Then
                            C.Enabled = True
                        End If
                    End If
                End If
            Next
            ' Partial payments count as present when the in-memory list has items or the local
            ' database has POS_TAHSILATLAR rows for this temporary POS id. Cancelling them needs
            ' the PARCALI_TAHSILAT_IPTAL permission or another user's password, plus a yes to the
            ' question; then all collections are cancelled and the form closes. Every other
            ' outcome returns to amount selection.
            If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 OrElse Sabitler.DblLocal.HasResult("SELECT ID FROM POS_TAHSILATLAR  WHERE POS_GECICI=" & Pos_ekrani.Id).Value Then
                Dim Tahsilat_ıptali = EkSifreYetkisiVarmi("PARCALI_TAHSILAT_IPTAL", False, Sabitler.Yetki.ParcaliTahsilatIptal, "")
                If Tahsilat_ıptali Then
                    If Sabitler.SorSoru("PARCALI_TAHSILATLARI_IPTAL", "", "", False, True, True, "EVET", "HAYIR") Then
                        Pos_ekrani.TahsilatlariIptalEt()
                        Me.Close()
                    Else
                        TutariSec()
                    End If
                Else
                    TutariSec()
                End If
            Else
                TutariSec()
            End If

        Catch ex As System.Exception
            Sabitler.GetLog("TahsilatFrm/TahsilatiIptalEt").WriteError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' A user who already holds the permission passes at once. Otherwise the password dialog opens,
    ''' and it counts as success only when a user name comes back; that user becomes the acting user
    ''' and their discount ceiling is taken. The attempt is logged on every call, including
    ''' failures, which are logged under the current user.
    ''' </summary>
    Private Function EkSifreYetkisiVarmi(sorunalYetki As String, satirMi As Boolean, yetkiVarmi As Boolean, sebep As String) As Boolean
        Dim basariliMi As Boolean
        Dim yapanKullanici As Long = Sabitler.Kullanici
        If yetkiVarmi = False Then
            Using frm = SifreSorFrm
                SifreSorFrm.SorulanYetki = sorunalYetki
                SifreSorFrm.PosGecici = Pos_ekrani.Id
                SifreSorFrm.ShowDialog()
                If String.IsNullOrWhiteSpace(SifreSorFrm.Ad) = False Then
                    ' This ceiling replaces the temporary limit that IndirimYapabilirMi and the
                    ' discount dialog read.
                    _geciciPosIskontoUstLimit = SifreSorFrm.PosIskontoUstLimit
                    yapanKullanici = SifreSorFrm.Id
                    basariliMi = True
                End If
            End Using
        Else
            basariliMi = True
        End If
        Sabitler.KaydetPosYetkiIslemleri(Pos_ekrani.Id, Pos_ekrani.GetMasaId, satirMi, sorunalYetki, yapanKullanici, sebep)
        Return basariliMi
    End Function

    ''' <summary>
    ''' A discount needs a positive amount due and a sale gross (net plus line discount plus
    ''' customer discount) at or above the configured minimum. Example: 90 + 10 + 0 = 100 passes a
    ''' minimum of 100 but fails one of 150, with a message. Being authorized is not enough: the
    ''' authorizing user's ceiling must be above zero. Otherwise a second password prompt, marked as
    ''' line level and with no permission, makes another user authorize.
    ''' </summary>
    Private Function IndirimYapabilirMi() As Boolean

        If Sabitler.CDec_(txtTahsilatTutari.Text) > 0 Then

            If Pos_ekrani.Toplamlar.Tutar + Pos_ekrani.Toplamlar.IskontoSatir + Pos_ekrani.Toplamlar.CariIndirimTutari >= Sabitler.CariIskontosuIcinFisAltLimiti Then

                ' Starts from the current user's ceiling; EkSifreYetkisiVarmi may replace it with
                ' the ceiling of the user who entered a password.
                _geciciPosIskontoUstLimit = Sabitler.PosIskontoUstLimit

                Dim sebep As String = String.Empty

                ' The reasons come from the local database. When none are defined, no dialog opens
                ' and the reason stays empty.
                Dim indirimSebepleri = DataDapper.GetList(Of IdAdDto)("SELECT ID As Id, AD As Ad FROM POS_INDIRIM_SEBEBI", True, 120, "LOCAL")

                If Not IsNothing(indirimSebepleri) AndAlso indirimSebepleri.Count > 0 Then
                    Using frm = New indirimsebebiFRM
                        frm.IndirimSebepleri = indirimSebepleri
                        frm.ShowDialog()
                        If frm.DialogResult = DialogResult.OK Then
                            sebep = frm.nottext.Text
                        End If
                        ' A cancelled dialog or an empty note falls back to the translated "not
                        ' selected" text.
                        If sebep.ExEmpty Then
                            sebep = Sabitler.Dil.Cevir("INDIRIM_SEBEBI_SECILMEDI")
                        End If
                    End Using
                End If

                Dim basariliMi = EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", False, Sabitler.Yetki.TahsilatIndirimi, sebep)
                If basariliMi Then
                    ' The current user passed the check but has a zero ceiling, so another user's
                    ' password is still required.
                    If _geciciPosIskontoUstLimit > 0 Then
                        Return True
                    Else
                        basariliMi = EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", True, False, sebep)
                        If basariliMi AndAlso _geciciPosIskontoUstLimit > 0 Then
                            Return True
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", "")
                            Return False
                        End If
                    End If
                Else
                    basariliMi = EkSifreYetkisiVarmi("TAHSILAT_INDIRIMI", True, False, sebep)
                    If basariliMi AndAlso _geciciPosIskontoUstLimit > 0 Then
                        Return True
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INDIRIM_YEKINIZ_YOK", "")
                        Return False
                    End If
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ISKONTOSU_ICIN_FIS_ALT_LIMITI_YETERSIZ", Sabitler.CariIskontosuIcinFisAltLimiti.ToString())
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs the discount flow after checking for price lists and devices that block discounts. The
    ''' form is hidden during the dialogs, and Finally shows it again even on an error. The service
    ''' charge is taken out of the discount base and added back afterwards. Example: 110 due with 10
    ''' service gives a base of 100; discounted to 80, that makes a discount of 20 and a new amount
    ''' due of 90.
    ''' </summary>
    Private Sub YUZDE_Click(sender As Object, e As EventArgs) Handles TAHSILAT_INDIRIMI.Click

        ' Sabitler.KullaniciFiyatId değişkeni 0 değer verildiği için Pos_ekrani.GeciciFiyatId ye göre fiyat kontrolü yapıldı.

        Dim fiyatId As Long

        ' A temporary price list set on the POS screen takes precedence over the user's default
        ' one.
        If Pos_ekrani.GeciciFiyatId > 0 Then
            fiyatId = Pos_ekrani.GeciciFiyatId
        Else
            fiyatId = Sabitler.KullaniciFiyatId
        End If

        If Sabitler.IndirimYapilamazFiyatlar.Contains(fiyatId) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_FIYATA_INDIRIM_KISITI_TANIMLI", "")
        Else
            If SabitlerConst.IndirimYapabilirApp = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_CIHAZDA_INDIRIM_YAPILAMAZ", "")
                Exit Sub
            End If
            Try
                Me.Opacity = 0
                If IndirimYapabilirMi() Then

                    ' The earlier discount is undone first, so the new one is computed from the
                    ' original amount.
                    IskontoIptal()

                    Dim TahsilatTutari = Sabitler.CDec_(txtTahsilatTutari.Text) - TahsilattakiGarsoniyeTutari

                    Using frm As New IndirimFrm
                        With frm
                            .YerelMatrah = TahsilatTutari
                            .PosIskontoUstLimit = _geciciPosIskontoUstLimit
                            .PosTanimdisiIndirim = Sabitler.Yetki.TanimDisiIndirimYapabilir
                            .DovizId = Sabitler.CLng_(TahsilatDoviz.EditValue)
                            .ShowDialog()

                            Dim indirimlistutar = Sabitler.StringFormat(Sabitler.CDec_(.tutar.Text))

                            If Sabitler.CDec_(indirimlistutar) > 0 Then

                                IndirlenTutar = TahsilatTutari - Sabitler.CDec_(indirimlistutar)

                                Dim indirimTutari = Sabitler.CDec_(indirimlistutar) + TahsilattakiGarsoniyeTutari

                                txtTahsilatTutari.Text = indirimTutari.ToString

                                DovizTutariGoster(indirimTutari)

                                Gosterge.GetInstance.TahsilatIndirim(txtTahsilatTutari.Text, IndirlenTutar.ToString)

                                ' Money taken in the discount dialog is carried over, and the
                                ' tender currency changes only when a currency id above zero is
                                ' returned.
                                If .AlinanTutar > 0 Then
                                    txtParaTutari.EditValue = .AlinanTutar
                                    If .AlinanDoviz > 0 Then
                                        TahsilatDoviz.EditValue = .AlinanDoviz
                                    End If
                                End If
                            Else
                                ' A discounted amount of zero returns everything to the
                                ' undiscounted state.
                                txtParaTutari.Text = "0"
                                IndirlenTutar = 0
                                txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                                DovizTutariGoster(0)
                            End If
                        End With
                    End Using
                    TutariSec(False)
                End If
            Finally
                Me.Opacity = 1
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Copies the incoming total into the due field and leaves IndirlenTutar unchanged.
    ''' </summary>
    Private Sub GELEN_TUTAR_Click(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.Click
        txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
    End Sub

    Private Sub GELEN_TUTAR_Click_1(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.Click
        txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
    End Sub
    ''' <summary>
    ''' Selects the whole text on hover so that typing replaces the value. The sender is one of the
    ''' three TextEdits in the Handles list.
    ''' </summary>
    Private Sub PARA_TXT_MouseEnter(sender As Object, e As EventArgs) Handles txtParaTutari.MouseEnter, txtParaUstuTutar.MouseEnter, txtTahsilatTutari.MouseEnter


        Dim S As DevExpress.XtraEditors.TextEdit
        S = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        S.SelectAll()

    End Sub

    ''' <summary>
    ''' Adds the face value shown on the button to the tendered amount, so clicks add up: 20 then 50
    ''' gives 70. Text that is not numeric is reset to 0 first. The buttons do nothing for a
    ''' non-default customer paying with a prepaid card.
    ''' </summary>
    Private Sub ParaClick(sender As Object, e As EventArgs) Handles bn20.Click, bn100.Click, bn50.Click, bn10.Click,
        bn200.Click, bn1.Click, bn5.Click

        'cariye ait bakiye vs. cinsinden bir ödemesne yapılıyosa
        'bu buton kartları tıkalanamaz  ama başka bir ödeme şekli seçilebilir

        If Carii.Id <> Sabitler.VarsayilanCari AndAlso Carii.OnOdemeliKart Then
            Exit Sub
        End If
        If Not IsNumeric(txtParaTutari.Text) Then
            txtParaTutari.Text = "0"
        End If

        Dim p As Button = TryCast(sender, Button)
        If IsNumeric(p.Text) Then
            txtParaTutari.Text = (Sabitler.CDec_(txtParaTutari.Text) + Sabitler.CDec_(p.Text)).ToString
        End If
        ' Moves focus off the button to the amount-due field so that keyboard entry continues
        ' there.
        TUTAR.Focus()
        txtTahsilatTutari.Select()

    End Sub

    ''' <summary>
    ''' Changing fires before the switch, so the index is the page being left. Leaving page 1 is
    ''' cancelled when VergiKotrolunuGecti fails.
    ''' </summary>
    Private Sub TABKONTROL_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles TABKONTROL.SelectedPageChanging
        If Me.TABKONTROL.SelectedTabPageIndex = 1 Then
            If VergiKotrolunuGecti() = False Then
                e.Cancel = True
            End If
        ElseIf Me.TABKONTROL.SelectedTabPageIndex = 0 Then
            FisTipiTxt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After the switch, page 0 selects the amount again and the other page focuses the tax number;
    ''' then the tab icons are refreshed.
    ''' </summary>
    Private Sub TABKONTROL_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TABKONTROL.SelectedPageChanged
        If Me.TABKONTROL.SelectedTabPageIndex = 0 Then
            TutariSec(False)
        Else
            txtVergiNumarasiTxt.Focus()
        End If

        TabResminiDegis()
    End Sub

    ''' <summary>
    ''' Only the selected tab gets the blue image; the others are cleared. Errors are logged, not
    ''' raised.
    ''' </summary>
    Private Sub TabResminiDegis()
        Try
            For Each K As DevExpress.XtraTab.XtraTabPage In TABKONTROL.TabPages
                If K.Name <> CType(TABKONTROL.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Name Then
                    K.Image = Nothing
                Else
                    CType(TABKONTROL.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Image = PosResimleri.TahsilatMavi
                End If
            Next
        Catch ex As Exception
            Sabitler.GetLog(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Receipt type 1 needs at least 6 characters and all other types need 7; the warning stays
    ''' until the length is reached. Example: with type 1, "12345" shows the warning and "123456"
    ''' clears it.
    ''' </summary>
    Private Sub FIS_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles txtFisNumarasiTxt.TextChanged
        Dim fisturu As Integer = Sabitler.CInt_(FisTipiTxt.EditValue)
        Select Case fisturu

            Case 1
                If txtFisNumarasiTxt.Text.ToString.Length < 6 Then
                    txtENAZ_7_KAREKTER.Text = Sabitler.SabitText.Enaz7Karekter
                Else
                    txtENAZ_7_KAREKTER.Text = String.Empty
                End If

            Case Else
                If txtFisNumarasiTxt.Text.ToString.Length < 7 Then
                    txtENAZ_7_KAREKTER.Text = Sabitler.SabitText.Enaz7Karekter
                Else
                    txtENAZ_7_KAREKTER.Text = String.Empty
                End If

        End Select


    End Sub

    ''' <summary>
    ''' A length of 10 or 11 clears the warning and marks the number as still needing the e-invoice
    ''' check; MukellefStatus clears that mark again.
    ''' </summary>
    Private Sub VERGI_NUMARASI_TEXT_TextChanged(sender As Object, e As EventArgs) Handles txtVergiNumarasiTxt.TextChanged
        If txtVergiNumarasiTxt.Text.Length.In({10, 11}) Then
            txtONVEYA_11_KAREKTER.Text = String.Empty
            _vergiNoEKontrolYapilmadi = True
        Else
            txtONVEYA_11_KAREKTER.Text = Sabitler.SabitText.Enaz1011Karekter
        End If


    End Sub

    Private Sub KLAVYE_Click(sender As Object, e As EventArgs) Handles KLAVYE_XX.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)

    End Sub


    Private Sub CP_Click(sender As Object, e As EventArgs) Handles CP.Click

        txtParaTutari.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Links the document to the current customer and blanks the invoice contact fields.
    ''' BosCariNoIsim below does the same but keeps the customer name.
    ''' </summary>
    Private Sub BosCari()
        BelgeBilgi.Cari = Carii.Id
        txtEmailTxt.Text = String.Empty
        txtMusteriAdiTxt.Text = String.Empty
        txtEmailTxt.Text = String.Empty
        txtVergiDairesiTxt.Text = String.Empty
        txtAdresTxt.Text = String.Empty
    End Sub
    Private Sub BosCariNoIsim()
        BelgeBilgi.Cari = Carii.Id
        txtEmailTxt.Text = String.Empty
        txtEmailTxt.Text = String.Empty
        txtVergiDairesiTxt.Text = String.Empty
        txtAdresTxt.Text = String.Empty
    End Sub

    ''' <summary>
    ''' An empty tax number ends the check. An e-invoice taxpayer not registered locally opens the
    ''' customer form, with the name taken from the e-invoice user list; cancelling it clears the
    ''' tax number and the taxpayer indicator. The method then calls itself again; after a cancel,
    ''' the empty tax number makes that call return at once.
    ''' </summary>
    Private Sub EmukellefKotrol()
        If txtVergiNumarasiTxt.Text.ExEmpty Then Exit Sub
        Dim mukellefStatu = MukellefStatus()
        If mukellefStatu.Efaturacimi Then
            If mukellefStatu.BizdeKayitlimi = False Then
                Using frm = Carifrm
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
            'Elle e-fatura seçilmiş olsa bile mükkellefin bir e-fatura carismi ise FISturunu mecburi 3 olacak
            If Not Sabitler.Conv.CInt_(FisTipiTxt.EditValue, 0).In({7, 10, 11}) Then
                FisTipiTxt.EditValue = 3
            End If

        Else
            ' For a non-taxpayer, when the sender uses e-invoices and the receipt type is not in
            ' the Earsivmi set, the type becomes 4; types 7, 10 and 11 are kept.
            If FactoryFatura.GetInstance.Gonderici.EFatura Then
                If Earsivmi() = False Then
                    If Not Sabitler.Conv.CInt_(FisTipiTxt.EditValue, 0).In({7, 10, 11}) Then
                        FisTipiTxt.EditValue = 4
                    End If
                End If
            End If
        End If

        MusteriAdiVer()

    End Sub

    ''' <summary>
    ''' Fills the invoice fields in two stages. POS_CARI_BILGILERI is run with the document's
    ''' customer, or the POS screen's customer when there is none. A returned row overwrites every
    ''' field, re-links the document and marks the customer as registered; no row blanks all fields
    ''' but the name. Any field still empty is then filled from POS_CARI_BILGILERI_TANIMSIZ without
    ''' touching filled ones.
    ''' </summary>
    Private Sub MusteriAdiVer()
        txtMusteriTipiLbl.Text = String.Empty

        Dim vergi = txtVergiNumarasiTxt.Text.Trim
        If vergi.ExNotEmpty Then
            ' These two fixed tax numbers skip every lookup and leave the fields as they are.
            If vergi <> "11111111111" AndAlso vergi <> "22222222222" Then
                Dim carId As Long
                If BelgeBilgi.Cari > 0 Then
                    carId = BelgeBilgi.Cari
                Else
                    carId = Pos_ekrani.Carii.Id
                End If

                Using Dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGILERI @CARIID=" & carId & ", @VERGI='" & txtVergiNumarasiTxt.Text.Replace("'", "''") & "'")
                    If Dt.NotNothing Then
                        BosCari()
                        txtMusteriAdiTxt.Text = Dt.Value.Rows(0)("AD").ToString
                        ' The document is re-linked to the customer id that the procedure matched.
                        BelgeBilgi.Cari = Sabitler.CLng_(Dt.Value.Rows(0)("ID"))
                        txtEmailTxt.Text = Dt.Value.Rows(0)("EMAIL").ToString
                        txtVergiDairesiTxt.Text = Dt.Value.Rows(0)("VERGI_DAIRESI").ToString
                        txtMusteriTipiLbl.Text = Sabitler.SabitText.KayitliMusteri
                        txtAdresTxt.Text = Dt.Value.Rows(0)("ADRES").ToString
                    Else
                        BosCariNoIsim()
                    End If
                End Using

                If txtMusteriAdiTxt.Text.ExEmpty OrElse txtEmailTxt.Text.ExEmpty OrElse txtVergiDairesiTxt.Text.ExEmpty OrElse txtAdresTxt.Text.ExEmpty Then
                    Using Dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGILERI_TANIMSIZ @VERGI='" & txtVergiNumarasiTxt.Text.Replace("'", "''") & "'")
                        If Dt.NotNothing Then
                            If txtMusteriAdiTxt.Text.ExEmpty Then
                                txtMusteriAdiTxt.Text = Dt.Value.Rows(0)("MUSTERI_AD").ToString
                            End If
                            If txtEmailTxt.Text.ExEmpty Then
                                txtEmailTxt.Text = Dt.Value.Rows(0)("EMAIL").ToString
                            End If
                            If txtVergiDairesiTxt.Text.ExEmpty Then
                                txtVergiDairesiTxt.Text = Dt.Value.Rows(0)("VERGI_DAIRESI").ToString
                            End If
                            If txtAdresTxt.Text.ExEmpty Then
                                txtAdresTxt.Text = Dt.Value.Rows(0)("ADRES").ToString
                            End If
                            ' The registered-customer label wins over the previously-transacted
                            ' label.
                            If txtMusteriTipiLbl.Text <> Sabitler.SabitText.KayitliMusteri Then
                                txtMusteriTipiLbl.Text = Sabitler.SabitText.IslemYapilmisMusteri
                            End If
                        End If
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns both flags False unless the sender uses e-invoices and Ebelgemi holds. The local
    ''' procedure is asked first, and if either returned flag is true, that answer stands.
    ''' Otherwise, for the two listed integrators and with an internet connection, the integrator is
    ''' asked online. EVET marks an unregistered taxpayer and HAYIR returns both False; any other
    ''' result, or a logged error, leaves the defaults.
    ''' </summary>
    Private Function MukellefStatus() As TahsilatFrm.Mukellef
        ' Clears the pending-check mark set by the tax-number TextChanged handler, and the
        ' taxpayer indicator is reset before each check.
        _vergiNoEKontrolYapilmadi = False

        Dim mukelStatu As New TahsilatFrm.Mukellef()

        If FactoryFatura.GetInstance.Gonderici.EFatura Then
            EfaturaMukellefiYazizi(False)
            If Ebelgemi() Then
                Dim vergi = txtVergiNumarasiTxt.Text.Trim
                If vergi.ExNotEmpty Then
                    ' The fixed number, or a length other than 10 or 11, returns the default flags
                    ' without any lookup.
                    If vergi.Equals("11111111111") OrElse vergi.Length.In({10, 11}) = False Then Return mukelStatu

                    Dim dt = Sabitler.DblLocal.GetDataTable("EXEC POS_KAYITSIZ_EFATURA_MUKELLEFI_MI_VERGI_NO @VERGI_NUMARASI = '" & vergi.Replace("'", "''") & "'")
                    If dt.NotNothing Then
                        mukelStatu.Efaturacimi = Sabitler.Conv.CBool_(dt.Value.Rows(0)("EFATURA_CARISI"))
                        mukelStatu.BizdeKayitlimi = Sabitler.Conv.CBool_(dt.Value.Rows(0)("BIZDE_VAR"))
                        If mukelStatu.Efaturacimi Then EfaturaMukellefiYazizi(True)
                        If mukelStatu.Efaturacimi OrElse mukelStatu.BizdeKayitlimi Then Return mukelStatu
                    End If


                    If FactoryFatura.GetInstance.Gonderici.Entegrator.In(Entegratorler.EdmMutlu, Entegratorler.Uyumsoft) Then
                        Try
                            If InternetConnection.GetInstance.IsConnededNet = True Then

                                Dim ent = FactoryFatura.GetInstance.Instance

                                If IsNothing(ent) = False Then
                                    Dim mukellef = ent.EfaturaMuklefimi(vergi)
                                    If mukellef.Sonuc = ResultEfaturaMukellefimi.Status.EVET Then
                                        EfaturaMukellefiYazizi(True)
                                        mukelStatu.Efaturacimi = True
                                        mukelStatu.BizdeKayitlimi = False
                                        Return mukelStatu
                                    ElseIf mukellef.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR Then
                                        mukelStatu.Efaturacimi = False
                                        mukelStatu.BizdeKayitlimi = False
                                        Return mukelStatu
                                    End If
                                End If

                            End If
                        Catch ex As Exception
                            Sabitler.GetLog("TahsilatFrm/EfaturaMukellef").WriteError(ex)
                        End Try
                    End If

                End If
            End If
        End If

        Return mukelStatu

    End Function

    ''' <summary>
    ''' Types 3, 4, 5, 6 and 8 pass here; Earsivmi below uses the same set without 3.
    ''' </summary>
    Private Function Ebelgemi() As Boolean
        Return Sabitler.CInt_(FisTipiTxt.EditValue, 0).In({3, 4, 5, 6, 8})
    End Function
    Private Function Earsivmi() As Boolean
        Return Sabitler.CInt_(FisTipiTxt.EditValue, 0).In({4, 5, 6, 8})
    End Function


End Class
