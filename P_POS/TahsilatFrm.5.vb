Imports System.Configuration
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors
Imports FastReport.DevComponents.AdvTree
Imports Hugin.Common
Imports Hugin.Common.Core
Imports Hugin.Common.Utils
Imports Hugin.POS.CompactPrinter.FP300
Imports IParaUstu
Imports Newtonsoft.Json
Imports System.Runtime.CompilerServices
Imports System.Text

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form


#Region "Tahsilat Kartları"

    ''' <summary>
    ''' Opens a modal extra-button picker sized and positioned over this form and passes it the
    ''' button list and caption name. It returns whatever card the picker stored in Kart after it
    ''' closes. The form is re-enabled afterwards, so it is usable again even if a caller disabled
    ''' it before opening the picker.
    ''' </summary>
    Private Function GetKart(butons As List(Of TahsilatButonInfo), captionName As String) As MyTahsilatButon
        Dim ekle As New TahsilatEkButonlar(Me.Size, Me.Location) With {.StartPosition = FormStartPosition.Manual}
        ekle.BASLIK.Name = captionName
        ekle.Butonlar = butons
        ekle.ShowDialog()
        Me.Enabled = True
        Return ekle.Kart
    End Function

    ''' <summary>
    ''' Checks the in-memory payments first and only then asks the local database procedure, using
    ''' this customer and card id. A card that already appears in the current sale therefore never
    ''' needs a database round trip.
    ''' </summary>
    Private Function GunlukTahsilatKullanilmisMi(btn As MyTahsilatButon) As Boolean
        If TahsilatlardaKartVarmi(btn.Info.Id) Then
            Return True
        ElseIf Sabitler.DblLocal.HasResult("GUNLUK_KART_TAHSILATI_KULLNIOMIS_MI @CARI =" & Carii.Id & " , @KART_ID=" & btn.Info.Id).Value = True Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the card id appears in this form's pending payments or in the POS screen's
    ''' recorded payments. Both lists must be checked because payments taken earlier in the same
    ''' sale live on the POS screen, not in this form.
    ''' </summary>
    Private Function TahsilatlardaKartVarmi(id As Long) As Boolean
        If Tahsilatlar.Any(Function(t) t.KartId = id) Then
            Return True
        ElseIf Pos_ekrani.Toplamlar.Tahsilatlar.Any(Function(t) t.KartId = id) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Sums the credit payments (card id -1) from both lists in local currency, converting each by
    ''' amount times rate. For example, 100 at rate 1 plus 20 at rate 30 gives 700. Empty lists give
    ''' 0.
    ''' </summary>
    Private Function VeresiyeTahsilatlarToplami() As Decimal
        Dim toplam = (From t In Tahsilatlar Where t.KartId = -1 Select t.Alacak * t.KurAlacak).Sum()
        toplam += (From t In Pos_ekrani.Toplamlar.Tahsilatlar Where t.KartId = -1 Select t.Alacak * t.KurAlacak).Sum()
        Return toplam
    End Function

    ''' <summary>
    ''' True when a currency other than the local one is selected but the foreign cash amount is
    ''' still zero.
    ''' </summary>
    Private Function DovizVarTutarYok() As Boolean
        Return CLng_(TahsilatDoviz.EditValue) <> Sabitler.DovizAdId AndAlso CDec_(txtParaTutari.EditValue) = 0
    End Function

#End Region

    ''' <summary>
    ''' Opens the loyalty browser for the amount being paid and returns the points the cashier chose
    ''' to spend. It returns 0 when the dialog is not confirmed with OK or when the loyalty user
    ''' name or password is blank.
    ''' </summary>
    Private Function TekkartKullanilanPuan() As Integer
        Dim kullanilanPuan As Integer
        If Sabitler.TekkartKullaniciAd.ExNotEmpty AndAlso Sabitler.TekkartSifre.ExNotEmpty Then
            Using Tarayici As New Browser
                ' The default customer gets no phone number, so the loyalty dialog starts without
                ' one.
                If Carii.Id = Sabitler.VarsayilanCari Then
                    Tarayici.TelefonNumarası = String.Empty
                Else
                    ' Strips brackets, dashes and spaces from the customer's first mobile number
                    ' and keeps the last ten characters, so "(532) 123-45 67" becomes
                    ' "5321234567". Anything shorter than ten characters is not passed on.
                    Dim telefon As String = Strings.Right(Sabitler.DblLocal.GetString("SELECT TOP 1 TELEFON_CEP FROM CARI_ADRES WHERE CARI=" & Carii.Id).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "").ToString, 10)
                    If telefon.Length = 10 Then Tarayici.TelefonNumarası = telefon
                End If
                Tarayici.AlisVerisTutari = CDec_(txtTahsilatTutari.Text)
                Tarayici.ShowDialog()
                If Tarayici.DialogResult = DialogResult.OK Then
                    kullanilanPuan = CInt_(Tarayici.KULLANILACAK_PUAN.Text, 0)
                End If
            End Using
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Tekkart kullanıcı adı ve şifre tanımlı değil")
        End If
        Return kullanilanPuan
    End Function

    Public Sub TahsilatiOtomatikKapat()
        If CDec_(txtTahsilIcinGelenTutar.Text) > 0 Then
            Try
                Try
                    ' The credit-limit check runs only when the auto-closing card is the credit
                    ' card (-1). If the cashier refuses, every payment is cancelled and the form
                    ' closes before anything is recorded.
                    If TahsilatiOtomatikKapatanKart = -1 Then
                        If RiskLimitiAcildiIslemeDevamEtme() Then
                            TahsilatiIptalEt()
                            Close()
                            Exit Sub
                        End If
                    End If

                    ' A zero paid amount records no payment, but the receipt details are still
                    ' filled in and the result is still OK.
                    If CDec_(txtTahsilatTutari.Text) > 0 Then
                        Try
                            ' Both rates are forced to 1 and the change is cleared, so the single
                            ' payment is stored in local currency with no change, whatever the
                            ' currency fields held.
                            TahsilatDovizKur.EditValue = 1
                            ParaUstuDovizKur.EditValue = 1
                            txtParaUstuTutar.Text = "0"
                            ' The payment is named as credit for card -1 and as cash for any other
                            ' card, with one instalment and no change, debt or discount.
                            Dim THSLT As New Tahsilat With {.Id = 0,
                                .KartId = TahsilatiOtomatikKapatanKart,
                                .Ad = If(TahsilatiOtomatikKapatanKart = -1, SabitText.Veresiye, SabitText.Nakit),
                                .DovizAdAlacak = CLng_(TahsilatDoviz.EditValue),
                                .KurAlacak = TahsilatDovizKur.EditValue,
                                .DovizAdBorc = CLng_(ParaUstuDoviz.EditValue),
                                .KurBorc = ParaUstuDovizKur.EditValue,
                                .TaksitSayisi = 1,
                                .ParaUstu = 0,
                                .Alacak = CDec_(txtTahsilatTutari.Text),
                                .Borc = 0,
                                .YerelBorc = 0,
                                .Indirim = 0
                            }
                            Tahsilatlar.Add(THSLT)
                            IndirlenTutar = 0
                            ' Sends the paid amount, and the due amount formatted to
                            ' YuvarlamasayisiAlt decimals, to the customer display before the due
                            ' field is zeroed.
                            Gosterge.GetInstance.Tahsilat(SabitText.Nakit, txtTahsilatTutari.Text, txtTahsilIcinGelenTutar.NumericValue.ToString("F" & YuvarlamasayisiAlt))
                            txtTahsilIcinGelenTutar.Text = "0"
                        Catch ex As Exception
                            TahsilatiIptalEt()
                            GetLog(GetType(TahsilatFrm).ToString).WriteError(ex)
                            DialogResult = Windows.Forms.DialogResult.Cancel
                            Exit Sub
                        End Try
                    End If

                    ' Receipt number, serial, type, tax, customer, passport and phone are copied
                    ' from the form fields. The cancel, treat, note, cash and change values are
                    ' reset to empty values.
                    BelgeBilgi.FisNumarasi = txtFisNumarasiTxt.Text
                    BelgeBilgi.Iptal = False
                    BelgeBilgi.Ikram = False
                    BelgeBilgi.Not1 = String.Empty
                    BelgeBilgi.Not2 = String.Empty
                    BelgeBilgi.Para = Nothing
                    BelgeBilgi.ParaUstu = Nothing
                    BelgeBilgi.SeriNo = txtSeriNoTxt.Text
                    BelgeBilgi.Tipi = CInt(FisTipiTxt.EditValue)
                    BelgeBilgi.VergiNumarasi = txtVergiNumarasiTxt.Text
                    BelgeBilgi.MusteriAd = txtMusteriAdiTxt.Text.Trim()
                    BelgeBilgi.Email = txtEmailTxt.Text.Trim()
                    BelgeBilgi.VergiDairesi = txtVergiDairesiTxt.Text
                    BelgeBilgi.Adres = txtAdresTxt.Text
                    BelgeBilgi.Ulke = CLng_(UlkeTxt.EditValue)
                    BelgeBilgi.PasaportNo = txtPASAPORT_NO_TXT.Text.Trim
                    BelgeBilgi.Telefon = txtTELEFON.Text.Trim
                    BelgeBilgi.PasaportTarihi = Conv.CDate_(PASAPORT_TARIH_TXT.EditValue)
                    DialogResult = Windows.Forms.DialogResult.OK
                Catch ex As Exception
                    GetLog(Me.GetType.Name).WriteError(ex)
                    TahsilatiIptalEt()
                    DialogResult = Windows.Forms.DialogResult.Cancel
                End Try
            Finally
                ' The form is re-enabled on every path through the outer block, whether it
                ' succeeds or fails.
                Me.Enabled = True
            End Try
        Else
            ' With nothing due, the form returns OK at once and records no payment.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the sale must stop because of the customer's credit limit. Only customers
    ''' whose risk behaviour is VeresiyeKapalı are checked; all others just get the POS screen's
    ''' warning and continue.
    ''' </summary>
    Private Function RiskLimitiAcildiIslemeDevamEtme() As Boolean
        If Carii.RiskDavranisi = RiskDavranisiEnum.VeresiyeKapalı Then
            Dim toplam As Decimal = VeresiyeTahsilatlarToplami()
            ' A customer whose existing credit already reaches the limit is stopped. For example,
            ' risk 500 with 500 already on credit shows the limit message.
            If toplam >= Carii.Risk Then
                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI)
                Return True
            Else
                Dim veresiyeTahsilEdileBilecekTutar As Decimal = 0
                Dim toplamTahsilatGelen = CDec_(txtTahsilIcinGelenTutar.Text)
                Dim sabitParaTutari = CDec_(txtTahsilatTutari.Text)
                ' The amount checked is the typed paid amount when it is positive, and otherwise
                ' the whole due amount.
                Dim kontrolEdilecekTahsilatTutari As Decimal = If(sabitParaTutari > 0, sabitParaTutari, toplamTahsilatGelen)
                ' Example: risk 1000, existing credit 300, nothing typed, due 1200. The existing
                ' credit plus the checked amount 1200 exceeds 1000 and the due exceeds the 700 left
                ' of the risk, so the allowed credit is 1000 - 300 = 700. After approval, the paid
                ' field becomes 700 rounded. A checked amount within what is left of the risk skips
                ' the prompt entirely.
                If toplam + kontrolEdilecekTahsilatTutari > Carii.Risk Then
                    ' When the due amount does not exceed what is left of the risk, the allowed
                    ' amount stays 0 and approval leaves the paid field unchanged.
                    If Carii.Risk - toplam < toplamTahsilatGelen Then
                        veresiyeTahsilEdileBilecekTutar = Carii.Risk - toplam
                    End If
                    Pos_ekrani.VeresiyeTahsilatLimitiUyarisi()
                    If VeresiyeyeSatisOnayi(veresiyeTahsilEdileBilecekTutar) Then
                        If veresiyeTahsilEdileBilecekTutar > 0 Then
                            txtTahsilatTutari.Text = CStr(Sabitler.Yuvarla(veresiyeTahsilEdileBilecekTutar))
                        End If
                    Else
                        Return True
                    End If
                End If
            End If
        Else
            Pos_ekrani.VeresiyeTahsilatLimitiUyarisi()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Asks for confirmation unless the user holds the VeresiyeOnayMesajiYok permission. Any dialog
    ''' result other than OK counts as a refusal.
    ''' </summary>
    Private Function VeresiyeyeSatisOnayi(veresiyeTahsilEdileBilecekTutar As Decimal) As Boolean
        If Not Sabitler.Yetki.VeresiyeOnayMesajiYok Then
            Using SorCrudFrm As New SorMesajciFrm
                ' Only a positive allowed amount is shown as the title, rounded. The message key
                ' depends on whether the customer has a prepaid card.
                If veresiyeTahsilEdileBilecekTutar > 0 Then
                    SorCrudFrm.MesajBasligi = Yuvarla(veresiyeTahsilEdileBilecekTutar).ToString
                    SorCrudFrm.MesajMetni = If(Carii.OnOdemeliKart, "ON_ODEMELI_TAHSILAT_ONAYI", "VERESIYE_SATIS_ONAYI")
                Else
                    SorCrudFrm.MesajMetni = If(Carii.OnOdemeliKart, "ON_ODEMELI_TAHSILAT_ONAYI", "VERESIYE_SATIS_ONAYI")
                End If
                If Not SorCrudFrm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return False
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns an instalment count only for bank-card buttons on an SybenoV2 register, and only
    ''' when BankaTaksitSayisiSor is positive. In every other case it returns 0.
    ''' </summary>
    Private Function GetTaksitSayisi(gelenButon As MyTahsilatButon) As Integer
        ' -1 marks the setting as not yet read, so the config value is read once and cached in the
        ' field.
        If taksitSayisiSorulur = -1 Then
            taksitSayisiSorulur = CInt_(ConfigurationManager.AppSettings("BankaTaksitSayisiSor"))
        End If
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.SybenoV2 AndAlso gelenButon.Info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso taksitSayisiSorulur > 0 Then
            Dim enBuyukTaksitSayisi As Integer = CInt_(ConfigurationManager.AppSettings("BankaMaxTaksitSayisi"))
            Using frm As New SayiGirisiFrm
                With frm
                    .girilenDeger.ToolTipTitle = "MASK_INT"
                    ' Input is limited to one digit, so at most 9 can be typed. The configured
                    ' BankaMaxTaksitSayisi is handed to the dialog as its upper bound.
                    .girilenDeger.Properties.MaxLength = 1
                    .Ortala = True
                    .NoktaGirileBilirmi = False
                    .BASLIK_LBL.Name = "TAKSIT_SAYISINI_GIRINIZ"
                    .ACIKLAMA_LBL.Text = gelenButon.Text
                    .Barkod = String.Empty
                    .MaxTaksitSayisi = enBuyukTaksitSayisi
                    .ShowDialog()
                    ' A blank or zero entry falls through to the final return of 0.
                    Dim taksitsayisi As Integer = CInt_(.girilenDeger.Text)
                    If taksitsayisi > 0 Then
                        Return taksitsayisi
                    End If
                End With
            End Using
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the paid-amount strips on the payment buttons. It totals earlier and current
    ''' payments per button key in local currency, disables some buttons, and adds a yellow amount
    ''' strip to each button that has payments.
    ''' </summary>
    Private Sub TahsilatlariGoster()
        Dim sabitOdemeler As New Dictionary(Of String, Decimal)
        Try
            ' Old strips are removed and buttons re-enabled first, so repeated calls do not stack
            ' strips or keep stale disabled states.
            OncekiTahsilatLariBosalt()

            Dim kkartIdVarmi As Boolean

            For Each item As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                ' POS-screen entries with a nonzero HediyeCekiId are left out of the totals.
                If item.HediyeCekiId Then Continue For
                If Not sabitOdemeler.ContainsKey(item.Key) Then
                    ' POS-screen payments contribute YerelTahsilatTutari, while this form's
                    ' payments contribute rate times amount. Entries with the same key add up, so
                    ' 50 earlier plus 30 now shows 80.
                    sabitOdemeler.Add(item.Key, item.YerelTahsilatTutari)
                Else
                    sabitOdemeler(item.Key) += item.YerelTahsilatTutari
                End If
                ' Any payment whose card id is -1 or higher sets the flag used to disable buttons
                ' below.
                If item.KartId >= -1 Then
                    kkartIdVarmi = True
                End If
            Next

            For Each item As Tahsilat In Tahsilatlar
                If Not sabitOdemeler.ContainsKey(item.Key) Then
                    sabitOdemeler.Add(item.Key, item.KurAlacak * item.Alacak)
                Else
                    sabitOdemeler(item.Key) = CDec_(sabitOdemeler(item.Key)) + item.KurAlacak * item.Alacak
                End If

                If item.KartId >= -1 Then
                    kkartIdVarmi = True
                End If
            Next

            Dim BUTONLAREK As New Dictionary(Of String, MyTahsilatButon)

            For Each btn As MyTahsilatButon In panelKartlar.Controls
                ' On a cash register or an e-receipt sender, once such a payment exists, buttons
                ' with ids below -1 (except -999999) are disabled. OncekiTahsilatLariBosalt
                ' enables them again on the next rebuild.
                If (YazarKasaUtil.Marka.IsKasa OrElse FactoryFatura.GetInstance.Gonderici.EFis) AndAlso kkartIdVarmi AndAlso btn.Info.Id < -1 AndAlso btn.Info.Id <> -999999 Then
                    btn.Enabled = False
                End If
                ' When several buttons share a key, only the first one in panel order receives the
                ' strip.
                If Not BUTONLAREK.ContainsKey(btn.Info.Key) Then
                    BUTONLAREK.Add(btn.Info.Key, btn)
                End If
            Next

            For Each item As KeyValuePair(Of String, Decimal) In sabitOdemeler
                Dim FindOdeme As MyTahsilatButon = Nothing
                ' Payment keys that have no matching button are skipped.
                If Not BUTONLAREK.TryGetValue(item.Key, FindOdeme) Then Continue For

                ' Balance and point buttons are disabled once they carry a payment.
                If FindOdeme.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE OrElse FindOdeme.Info.KartTipi = TahsilatButonInfo.Tip.PUAN Then
                    FindOdeme.Enabled = False
                End If
                For Each btnChild As Control In FindOdeme.Controls
                    btnChild.Dispose()
                Next
                FindOdeme.Controls.Clear()

                ' The strip is a child button that carries only the id and currency. Clicking it
                ' forwards to KartClick with the parent button, so clicking the amount acts like
                ' clicking the payment button itself.
                Dim oneEdit As New MyTahsilatButon(New TahsilatButonInfo(0) With {.Id = FindOdeme.Info.Id, .DovizId = FindOdeme.Info.DovizId}, MarginYatay, False)
                With oneEdit
                    .FlatStyle = FlatStyle.Flat
                    .FlatAppearance.BorderSize = 0
                    .Visible = True
                    .AutoSize = False
                    .TextAlign = ContentAlignment.MiddleRight
                    .Size = New Size(FindOdeme.Width - 2, 24)
                    ' The total is rounded and formatted with thousand separators to
                    ' YuvarlamasayisiAlt decimals. For example, 1234.5 with 2 decimals becomes
                    ' 1,234.50 under an en-US culture.
                    .Text = Sabitler.Yuvarla(item.Value).ToString("N" & YuvarlamasayisiAlt)
                    .Dock = DockStyle.Bottom
                    .BackColor = Color.Transparent
                    .ForeColor = Color.Yellow
                    .Font = _odenenFont
                    .TabStop = False
                    .Parent = FindOdeme
                    .FlatAppearance.MouseOverBackColor = Color.Transparent
                    .FlatAppearance.MouseDownBackColor = Color.Transparent
                    .Margin = New Padding(0, 0, 1, 1)
                End With
                FindOdeme.Controls.Add(oneEdit)
                AddHandler oneEdit.Click, Sub()
                                              KartClick(FindOdeme, EventArgs.Empty)
                                          End Sub
            Next
        Catch ex As Exception
            ' Errors are only logged, and the totals dictionary is cleared in every case.
            GetLog("TahsilatFrm/TahsilatlariGoster").WriteError(ex)
        Finally
            sabitOdemeler.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Disposes and removes every strip, then re-enables the buttons that TahsilatlariGoster
    ''' disables under the same register or e-receipt condition.
    ''' </summary>
    Private Sub OncekiTahsilatLariBosalt()
        Dim btn As MyTahsilatButon
        For Each btn In panelKartlar.Controls
            For Each itemx As Control In btn.Controls
                itemx.Dispose()
            Next
            If (YazarKasaUtil.Marka.IsKasa OrElse FactoryFatura.GetInstance.Gonderici.EFis) AndAlso btn.Info.Id < -1 AndAlso btn.Info.Id <> -999999 Then
                btn.Enabled = True
            End If
            btn.Controls.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Sets "P" as the keypad target and highlights the foreign cash field. The three Enter
    ''' handlers keep exactly one field crimson.
    ''' </summary>
    Private Sub txtTahsilatTutar_Enter(sender As Object, e As EventArgs) Handles txtParaTutari.Enter
        _klavyeNerde = "P"
        txtParaTutari.SelectAll()
        txtTahsilatTutari.BackColor = Color.White
        txtParaUstuTutar.BackColor = Color.White
        txtParaTutari.BackColor = Color.Crimson
        txtTahsilatTutari.ForeColor = Color.Black
        txtParaUstuTutar.ForeColor = Color.Black
        txtParaTutari.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Sets "T" as the keypad target so keypad presses edit the paid amount.
    ''' </summary>
    Private Sub txtFisTutar_Enter(sender As Object, e As EventArgs) Handles txtTahsilatTutari.Enter
        _klavyeNerde = "T"
        txtTahsilatTutari.SelectAll()
        txtTahsilatTutari.BackColor = Color.Crimson
        txtParaUstuTutar.BackColor = Color.White
        txtParaTutari.BackColor = Color.White
        txtTahsilatTutari.ForeColor = Color.White
        txtParaUstuTutar.ForeColor = Color.Black
        txtParaTutari.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Sets "PU" as the keypad target so keypad presses edit the change field.
    ''' </summary>
    Private Sub txtParaUstuTutar_Enter(sender As Object, e As EventArgs) Handles txtParaUstuTutar.Enter
        _klavyeNerde = "PU"
        txtParaUstuTutar.SelectAll()
        txtTahsilatTutari.BackColor = Color.White
        txtParaUstuTutar.BackColor = Color.Crimson
        txtParaTutari.BackColor = Color.White
        txtTahsilatTutari.ForeColor = Color.Black
        txtParaUstuTutar.ForeColor = Color.White
        txtParaTutari.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Routes an on-screen key to the field named by _klavyeNerde. "C" clears the field, selected
    ''' text is replaced, a dot is added only once, and any other key is appended. A disabled field
    ''' ignores keys other than "C".
    ''' </summary>
    Private Sub NumerikTuslar_Click(sender As Object, e As EventArgs) Handles bn.Click, b0.Click, b9.Click, b8.Click, b7.Click, b4.Click, b5.Click, b6.Click, b1.Click, C.Click, b2.Click, b3.Click
        Dim tus As String = TryCast(sender, Button).Text
        Select Case _klavyeNerde
            Case "T"
                If tus = "C" Then
                    txtTahsilatTutari.Text = String.Empty
                    txtTahsilatTutari.Focus()
                ElseIf txtTahsilatTutari.Enabled Then
                    If txtTahsilatTutari.SelectionLength > 0 Then
                        txtTahsilatTutari.Text = tus
                    ElseIf tus = "." Then
                        If InStr(txtTahsilatTutari.Text, ".") = 0 Then
                            txtTahsilatTutari.Text &= tus
                        End If
                    Else
                        txtTahsilatTutari.Text &= tus
                    End If
                End If
            Case "P"
                If tus = "C" Then
                    txtParaTutari.Text = String.Empty
                    ' In "P" mode, "C" moves focus to PARA rather than to the cleared field.
                    PARA.Focus()
                ElseIf txtParaTutari.Enabled Then
                    If txtParaTutari.SelectionLength > 0 Then
                        txtParaTutari.Text = tus
                    ElseIf tus = "." Then
                        If InStr(txtParaTutari.Text, ".") = 0 Then
                            txtParaTutari.Text &= tus
                        End If
                    Else
                        txtParaTutari.Text &= tus
                    End If
                End If
            Case "PU"
                ' The change field accepts keys only while it is visible.
                If txtParaUstuTutar.Visible Then
                    If tus = "C" Then
                        txtParaUstuTutar.Text = String.Empty
                        txtParaUstuTutar.Focus()
                    ElseIf txtParaUstuTutar.Enabled Then
                        If txtParaUstuTutar.SelectionLength > 0 Then
                            txtParaUstuTutar.Text = tus
                        ElseIf tus = "." Then
                            If InStr(txtParaUstuTutar.Text, ".") = 0 Then
                                txtParaUstuTutar.Text &= tus
                            End If
                        Else
                            txtParaUstuTutar.Text &= tus
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Caps the paid amount at the due amount minus the discount; for example, due 100, discount 10
    ''' and typed 95 becomes 90. Setting Text raises this handler again, but the new value is within
    ''' the cap, so it stops there. The change is then recalculated.
    ''' </summary>
    Private Sub FisTutar_TextChanged(sender As Object, e As EventArgs) Handles txtTahsilatTutari.TextChanged
        ' No cap applies when nothing is due.
        If CDec_(txtTahsilIcinGelenTutar.Text) > 0 Then
            If CDec_(txtTahsilatTutari.Text) > CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar Then
                txtTahsilatTutari.Text = (CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar).ToString
            End If
        End If
        ParaUstuHesapla()
    End Sub

    Private Sub TahsilatTutar_EditValueChanged(sender As Object, e As EventArgs) Handles txtParaTutari.EditValueChanged
        ParaUstuHesapla()
    End Sub

    Private Sub TahsilatDovizAd_EditValueChanged(sender As Object, e As EventArgs) Handles TahsilatDoviz.EditValueChanged
        ' Loads the rate of the chosen currency and relabels the cash field. A foreign currency
        ' locks the paid amount field.
        TahsilatDovizKur.EditValue = Sabitler.DblLocal.GetKur(CLng_(TahsilatDoviz.EditValue), 0)
        PARA.Text = TahsilatDoviz.Text & " " & Sabitler.Dil.Cevir("PARA", False)
        If Not CLng_(TahsilatDoviz.EditValue) = Sabitler.DovizAdId Then
            txtTahsilatTutari.Enabled = False
        Else
            txtTahsilatTutari.Enabled = True
        End If
        BankaPosDovizDisable()
        ParaUstuHesapla()
    End Sub

    Private Sub ParaUstuDovizAd_EditValueChanged(sender As Object, e As EventArgs) Handles ParaUstuDoviz.EditValueChanged
        Dim paraUstuDovizId As Long = CLng_(ParaUstuDoviz.EditValue)
        ' When the change currency equals the payment currency, the payment rate is reused so both
        ' sides convert alike.
        If paraUstuDovizId = CLng_(TahsilatDoviz.EditValue) Then
            ParaUstuDovizKur.EditValue = TahsilatDovizKur.EditValue
        Else
            ParaUstuDovizKur.EditValue = Sabitler.DblLocal.GetKur(CLng_(ParaUstuDoviz.EditValue), 0)
        End If
        PARAUSTU.Text = ParaUstuDoviz.Text & " " & Sabitler.Dil.Cevir("PARAUSTU", False)
        ParaUstuHesapla()
    End Sub

    Private Sub ParaUstuDovizTutar_EditValueChanged_1(sender As Object, e As EventArgs) Handles txtParaUstuTutar.EditValueChanged
        ' Runs only for a foreign change currency, a positive cash amount and a numeric change
        ' entry.
        If CLng_(ParaUstuDoviz.EditValue) <> Sabitler.DovizAdId AndAlso CDec_(txtParaTutari.Text.Trim) > 0 AndAlso IsNumeric(txtParaUstuTutar.Text.Trim) Then
            ' Local change = cash × rate − change given × rate − paid amount. For example, 100 at
            ' 30 is 3000, change of 10 at 32 is 320, and with 2500 paid the result is 180.
            Dim alinanTutar As Decimal = CDec_(txtParaTutari.Text) * TahsilatDovizKur.EditValue
            Dim verilenParaUstu As Decimal = CDec_(txtParaUstuTutar.Text) * ParaUstuDovizKur.EditValue
            txtYerelParaUstu.Text = Sabitler.Yuvarla(alinanTutar - verilenParaUstu - CDec_(txtTahsilatTutari.Text)).ToString("N" & YuvarlamasayisiAlt)
        End If
    End Sub

End Class
