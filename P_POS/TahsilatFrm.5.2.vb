' Handles the payment part of a point-of-sale checkout form. Payments are kept in the form's
' Tahsilatlar list alongside those already recorded in pos_ekrani.Toplamlar.Tahsilatlar, and the
' risk, total and button-overlay routines read both lists together. Three amount fields (amount to
' collect, money given, change) share one on-screen keypad, routed by _klavyeNerde, which each
' field's Enter handler sets. Currency and amount edits all end in ParaUstuHesapla.
' TahsilatiOtomatikKapat finishes the sale by adding a final payment, filling BelgeBilgi and
' setting DialogResult.
Imports System.Configuration
Imports System.Drawing.Text
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Extensions
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraVerticalGrid
Imports IntegrationCore.Enums
Imports IntegrationCore.Common
Imports Hugin.POS.CompactPrinter.FP300
Imports Microsoft.VisualBasic.CompilerServices
Imports Hugin.Common
Imports CashRegister
Imports Yazarkasa

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

#Region "VeresiyeTahsilatlari"
    ''' <summary>
    ''' Looks in both the form's pending payments and the payments already on the POS screen, so a
    ''' card counts as used if either list holds it.
    ''' </summary>
    Private Function TahsilatlardaKartVarmi(ByVal id As Long) As Boolean
        If Tahsilatlar.Any(Function(t) t.KartId = id) Then Return True
        For Each Tahsilat As Tahsilat In pos_ekrani.Toplamlar.Tahsilatlar
            If Tahsilat.KartId = id Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Adds up every KartId -1 payment from both lists in local money (amount times its rate).
    ''' RiskLimitiAcildiIslemeDevamEtme compares this total with the customer's risk limit.
    ''' </summary>
    Private Function VeresiyeTahsilatlarToplami() As DECIMAL
        Dim tutar As DECIMAL = Tahsilatlar.Where(Function(t) t.KartId = -1).Sum(Function(t) t.Alacak * t.KurAlacak)
        For Each Tahsilat As Tahsilat In pos_ekrani.Toplamlar.Tahsilatlar
            If Tahsilat.KartId = -1 Then tutar += Tahsilat.Alacak * Tahsilat.KurAlacak
        Next
        Return tutar
    End Function
#End Region

    ''' <summary>
    ''' True when a foreign currency is selected but no money-given amount has been entered yet.
    ''' </summary>
    Private Function DovizVarTutarYok() As Boolean
        Return Clng_(TahsilatDoviz.EditValue, 0) <> DovizAdId AndAlso Cdec_(txtParaTutari.EditValue, 0) = 0
    End Function

    ''' <summary>
    ''' Opens the Browser dialog and returns the points the user chose to spend. It returns Nothing,
    ''' which is 0 for Integer, when the dialog is not confirmed or no credentials are set.
    ''' </summary>
    Private Function TekkartKullanilanPuan() As Integer
        If TekkartKullaniciAd.ExNotEmpty AndAlso TekkartSifre.ExNotEmpty() Then
            Using BR As New Browser
                ' The default customer gets an empty phone. For other customers, the first mobile
                ' number is stripped of brackets, dashes and spaces, and its last 10 characters
                ' are passed on only if exactly 10 remain.
                If Carii.Id = VarsayilanCari Then
                    BR.TelefonNumarası = String.Empty
                Else
                    Dim telefon As String
                    telefon = Strings.Right(DblLocal.GetString("SELECT TOP 1 TELEFON_CEP FROM CARI_ADRES WHERE CARI=" & Carii.Id).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", "").ToString(), 10)
                    If telefon.Length = 10 Then BR.TelefonNumarası = telefon
                End If
                BR.AlisVerisTutari = Cdec_(txtTahsilatTutari.Text, 0)
                BR.ShowDialog()
                ' Non-numeric point text becomes 0 through Cint_.
                If BR.DialogResult = DialogResult.OK Then Return Cint_(BR.KULLANILACAK_PUAN.Text, 0)
            End Using
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Tekkart kullanıcı adı ve şifre tanımlı değil", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Closes the payment with the card in TahsilatiOtomatikKapatanKart. When nothing is left to
    ''' collect (due is 0 or less), it only sets OK. Setting DialogResult closes the modal form, so
    ''' every path ends it.
    ''' </summary>
    Public Sub TahsilatiOtomatikKapat()
        If Cdec_(txtTahsilIcinGelenTutar.Text, 0) > 0 Then
            Try
                ' Only KartId -1 payments go through the risk check. If that check refuses, the
                ' pending payments are cancelled and the form closes without OK.
                If TahsilatiOtomatikKapatanKart = -1 AndAlso
                   RiskLimitiAcildiIslemeDevamEtme() Then
                    TahsilatiIptalEt()
                    Close()
                Else
                    If Cdec_(txtTahsilatTutari.Text, 0) > 0 Then
                        Try
                            ' Both rates are forced to 1 and change to 0, so the automatic payment
                            ' is recorded as local money with no change, whatever currency was
                            ' selected.
                            TahsilatDovizKur.EditValue = 1D
                            ParaUstuDovizKur.EditValue = 1D
                            txtParaUstuTutar.Text = "0"


                            ' The name is Veresiye for KartId -1 and Nakit for any other automatic
                            ' card. The customer display below always gets Nakit.
                            Dim tah As Tahsilat = New Tahsilat With {
                                .Id = 0,
                                .KartId = TahsilatiOtomatikKapatanKart,
                                .Ad = If(TahsilatiOtomatikKapatanKart = -1, SabitText.Veresiye, SabitText.Nakit),
                                .DovizAdAlacak = Clng_(TahsilatDoviz.EditValue, 0),
                                .KurAlacak = TahsilatDovizKur.EditValue,
                                .DovizAdBorc = Clng_(ParaUstuDoviz.EditValue, 0),
                                .KurBorc = ParaUstuDovizKur.EditValue,
                                .TaksitSayisi = 1,
                                .ParaUstu = 0,
                                .Alacak = Cdec_(txtTahsilatTutari.Text, 0),
                                .Borc = 0,
                                .YerelBorc = 0,
                                .Indirim = 0
                            }
                            Tahsilatlar.Add(tah)
                            IndirlenTutar = 0D
                            ' Clearing the due amount after the display update stops
                            ' FisTutar_TextChanged from capping later edits against the old due.
                            Gosterge.GetInstance.Tahsilat(SabitText.Nakit, txtTahsilatTutari.Text, txtTahsilIcinGelenTutar.Text)
                            txtTahsilIcinGelenTutar.Text = "0"
                        Catch ex As Exception
                            TahsilatiIptalEt()
                            GetLog(GetType(TahsilatFrm).ToString()).WriteError(ex)
                            DialogResult = DialogResult.Cancel
                            Return
                        End Try
                    End If

                    ' Copies the document and customer fields into BelgeBilgi for the caller. Cash
                    ' given and change are stored as 0 here.
                    BelgeBilgi.FisNumarasi = txtFisNumarasiTxt.Text
                    BelgeBilgi.Iptal = False
                    BelgeBilgi.Ikram = False
                    BelgeBilgi.Not1 = String.Empty
                    BelgeBilgi.Not2 = String.Empty
                    BelgeBilgi.Para = 0
                    BelgeBilgi.ParaUstu = 0
                    BelgeBilgi.SeriNo = txtSeriNoTxt.Text
                    BelgeBilgi.Tipi = FisTipiTxt.EditValue
                    BelgeBilgi.VergiNumarasi = txtVergiNumarasiTxt.Text
                    BelgeBilgi.MusteriAd = txtMusteriAdiTxt.Text.Trim()
                    BelgeBilgi.Email = txtEmailTxt.Text.Trim
                    BelgeBilgi.VergiDairesi = txtVergiDairesiTxt.Text
                    BelgeBilgi.Adres = txtAdresTxt.Text
                    BelgeBilgi.Ulke = Clng_(UlkeTxt.EditValue, 0)
                    BelgeBilgi.PasaportNo = txtPASAPORT_NO_TXT.Text.Trim
                    BelgeBilgi.Telefon = txtTELEFON.Text.Trim
                    BelgeBilgi.PasaportTarihi = Conv.CDate_(PASAPORT_TARIH_TXT.EditValue)

                    ' Reached both when a payment was added and when the amount field was 0, in
                    ' which case no payment is created.
                    DialogResult = DialogResult.OK
                End If
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
                TahsilatiIptalEt()
                DialogResult = DialogResult.Cancel
            Finally
                Enabled = True
            End Try
        Else
            ' Nothing is due, so the form is accepted without adding a payment.
            DialogResult = DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the sale must stop. This happens only for customers whose RiskDavranisi is
    ''' BLOKE; any other setting just shows the limit warning and continues.
    ''' </summary>
    Private Function RiskLimitiAcildiIslemeDevamEtme() As Boolean
        If Carii.RiskDavranisi = eRiskDavranisi.BLOKE Then
            Dim tahsilatToplam = VeresiyeTahsilatlarToplami()
            ' If the credit already taken meets or passes the limit, nothing more can go on
            ' credit, so no approval is offered.
            If tahsilatToplam >= Carii.Risk Then
                Msg.ShowMessage(Mesajci.MesajTuru.RISKLIMITI_ASILDI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return True
            Else
                Dim veresiyeTahsilEdileBilecekTutar As DECIMAL = 0D
                Dim tst As Decimal = Cdec_(txtTahsilIcinGelenTutar.Text, 0)
                Dim tt As Decimal = Cdec_(txtTahsilatTutari.Text, 0)
                ' The amount checked against the limit is the credit already taken plus the typed
                ' amount if there is one, else plus the full amount due. For example, with Risk 1000, 400 already on credit and 1500
                ' due, the allowed amount is 1000 - 400 = 600. After approval, 600 is written into
                ' the amount field.
                If tahsilatToplam + If(tt > 0, tt, tst) > Carii.Risk Then
                    ' A reduced amount is set only when the remaining limit is below the full due.
                    ' For example, with Risk 1000, 400 taken, 500 due and 700 typed: 1100 exceeds
                    ' the limit, but 600 is not below 500, so the allowed amount stays 0 and the
                    ' typed field is left unchanged.
                    If Carii.Risk - tahsilatToplam < tst Then
                        veresiyeTahsilEdileBilecekTutar = Carii.Risk - tahsilatToplam
                    End If
                    pos_ekrani.VeresiyeTahsilatLimitiUyarisi()
                    If Not VeresiyeyeSatisOnayi(veresiyeTahsilEdileBilecekTutar) Then Return True
                    If veresiyeTahsilEdileBilecekTutar > 0 Then
                        txtTahsilatTutari.Text = Yuvarla(veresiyeTahsilEdileBilecekTutar).ToString
                    End If
                End If
            End If
        Else
            ' Customers with non-BLOKE risk behaviour get the warning but are never blocked.
            pos_ekrani.VeresiyeTahsilatLimitiUyarisi()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False only when the confirmation dialog is shown and not accepted. Users with the
    ''' VeresiyeOnayMesajiYok permission skip the dialog and get True.
    ''' </summary>
    Private Function VeresiyeyeSatisOnayi(ByVal veresiyeTahsilEdileBilecekTutar As DECIMAL) As Boolean
        If Not Yetki.VeresiyeOnayMesajiYok Then
            Using sm As New SorMesajciFrm
                If veresiyeTahsilEdileBilecekTutar > 0 Then
                    sm.MesajBasligi = Yuvarla(veresiyeTahsilEdileBilecekTutar).ToString
                    ' The title shows the reduced amount only when one was computed. Both branches
                    ' pick the same message key, based on OnOdemeliKart.
                    sm.MesajMetni = If(Carii.OnOdemeliKart, "ON_ODEMELI_TAHSILAT_ONAYI", "VERESIYE_SATIS_ONAYI")
                Else
                    sm.MesajMetni = If(Carii.OnOdemeliKart, "ON_ODEMELI_TAHSILAT_ONAYI", "VERESIYE_SATIS_ONAYI")
                End If
                If sm.ShowDialog <> DialogResult.OK Then Return False
            End Using
        End If
        Return True
    End Function

    ''' <summary>
    ''' Asks for an installment count only for BANKA buttons, and only when the BankaTaksitSayisiSor
    ''' app setting is a positive number. A return of 0 means no count was asked for or entered.
    ''' </summary>
    Private Function GetTaksitSayisi(ByVal gelenButon As MyTahsilatButon) As Integer
        If gelenButon.Info.KartTipi = TahsilatButonInfo.Tip.BANKA AndAlso Cint_(ConfigurationManager.AppSettings("BankaTaksitSayisiSor"), 0) > 0 Then
            Using sy As New SayiGirisiFrm
                sy.girilenDeger.ToolTipTitle = "MASK_INT".ToString
                ' One digit with no decimal point limits the entry to 1 through 9; empty or 0
                ' falls through to 0.
                sy.girilenDeger.Properties.MaxLength = 1
                sy.Ortala = True
                sy.NoktaGirileBilirmi = False
                sy.BASLIK_LBL.Name = "TAKSIT_SAYISINI_GIRINIZ"
                sy.ACIKLAMA_LBL.Text = gelenButon.Text
                sy.Barkod = String.Empty
                sy.ShowDialog()

                Dim i As Integer = Cint_(sy.girilenDeger.Text, 0)
                If i > 0 Then
                    Return i
                End If
            End Using
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the total overlays on the card buttons. Amounts are summed per payment Key across
    ''' both payment lists, then each matching button gets a yellow label child showing its rounded
    ''' total.
    ''' </summary>
    Private Sub TahsilatlariGoster()
        Dim toplamKart As New Dictionary(Of String, DECIMAL)
        Dim rıskvar As Boolean

        Try
            OncekiTahsilatLariBosalt()

            For Each Tahsilat As Tahsilat In pos_ekrani.Toplamlar.Tahsilatlar
                ' Previous payments with a gift-cheque id are left out of the totals and of the
                ' risk flag.
                If Tahsilat.HediyeCekiId = 0 Then
                    If Not toplamKart.ContainsKey(Tahsilat.Key) Then
                        toplamKart.Add(Tahsilat.Key, Tahsilat.YerelTahsilatTutari)
                    Else
                        toplamKart.Item(Tahsilat.Key) = toplamKart.Item(Tahsilat.Key) + Tahsilat.YerelTahsilatTutari
                    End If
                    ' Any payment with KartId -1 or above sets the flag that later disables the
                    ' buttons with Id below -1.
                    If Tahsilat.KartId >= -1 Then rıskvar = True
                End If
            Next

            For Each Tahsilat As Tahsilat In Tahsilatlar
                If Not toplamKart.ContainsKey(Tahsilat.Key) Then
                    toplamKart.Add(Tahsilat.Key, Tahsilat.KurAlacak * Tahsilat.Alacak)
                Else
                    toplamKart.Item(Tahsilat.Key) = Cdec_(toplamKart.Item(Tahsilat.Key), 0) + Tahsilat.KurAlacak * Tahsilat.Alacak
                End If
                If Tahsilat.KartId >= -1 Then rıskvar = True
            Next

            ' Every child of panelKartlar is cast to MyTahsilatButon, so the panel must hold only
            ' those buttons. Any error in this method is swallowed by the empty Catch.
            For Each k As KeyValuePair(Of String, DECIMAL) In toplamKart
                For Each b As MyTahsilatButon In panelKartlar.Controls
                    If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
                        ' In cash-register or e-receipt mode, once a flagged payment exists,
                        ' buttons with Id below -1 are disabled, except Id -999999.
                        ' OncekiTahsilatLariBosalt turns them back on before the next rebuild.
                        If rıskvar AndAlso b.Info.Id < -1 AndAlso b.Info.Id <> -999999 Then b.Enabled = False
                    End If
                    If k.Key = b.Info.Key Then
                        ' A BAKIYE or PUAN button that already has a payment is disabled, so it
                        ' can be used once per payment form.
                        If b.Info.KartTipi = TahsilatButonInfo.Tip.BAKIYE OrElse b.Info.KartTipi = TahsilatButonInfo.Tip.PUAN Then b.Enabled = False
                        For Each C As Control In b.Controls
                            C.Dispose()
                        Next
                        b.Controls.Clear()
                        ' The overlay only carries the parent's Id and DovizId. Its click is
                        ' forwarded to the parent, so pressing the total acts like pressing the
                        ' card button.
                        Dim bl As New MyTahsilatButon(New TahsilatButonInfo(0) With {.Id = b.Info.Id, .DovizId = b.Info.DovizId}, Sabitler.MarginYatay, False)

                        With bl
                            .FlatStyle = FlatStyle.Flat
                            .FlatAppearance.BorderSize = 0
                            .Visible = True
                            .AutoSize = False
                            .TextAlign = ContentAlignment.MiddleRight
                            .Size = New System.Drawing.Size(b.Width - 2, 24)
                            Dim aa As Decimal = Sabitler.Yuvarla(k.Value)
                            .Text = aa.ToString
                            .Dock = DockStyle.Bottom
                            .BackColor = Color.Transparent
                            .ForeColor = Color.Yellow
                            .Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
                            .TabStop = False
                            .Parent = b
                            .FlatAppearance.MouseOverBackColor = Color.Transparent
                            .FlatAppearance.MouseDownBackColor = Color.Transparent
                            .Margin = New Padding(0, 0, 1, 1)
                            b.Controls.Add(bl)
                        End With

                        ' PerformClick raises the parent's Click, so the parent's own payment
                        ' handler runs.
                        AddHandler bl.Click, AddressOf b.PerformClick
                    End If
                Next
            Next

        Catch

        Finally
            ' Runs even after an exception. The dictionary is local, so clearing it only releases
            ' the entries early.
            toplamKart.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Undoes TahsilatlariGoster: it disposes and removes each button's overlay and re-enables the
    ''' buttons disabled by the risk rule in cash-register or e-receipt mode. It has no Catch, so a
    ''' non-MyTahsilatButon child in panelKartlar throws here.
    ''' </summary>
    Private Sub OncekiTahsilatLariBosalt()
        Dim panel As MyTahsilatButon
        For Each B As Control In panelKartlar.Controls
            panel = B
            For Each C As Control In panel.Controls
                C.Dispose()
            Next
            If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
                ' Uses the same Id test as TahsilatlariGoster, so only the buttons that method
                ' could disable are re-enabled.
                If panel.Info.Id < -1 AndAlso panel.Info.Id <> -999999 Then panel.Enabled = True
            End If
            panel.Controls.Clear()
        Next
    End Sub

    ''' <summary>
    ''' The Enter handlers set _klavyeNerde ("P", "T" or "PU") for NumerikTuslar_Click and paint
    ''' only the active field crimson.
    ''' </summary>
    Private Sub txtTahsilatTutar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParaTutari.Enter
        _klavyeNerde = "P"
        txtParaTutari.SelectAll()
        txtTahsilatTutari.BackColor = Color.White
        txtParaUstuTutar.BackColor = Color.White
        txtParaTutari.BackColor = Color.Crimson
        txtTahsilatTutari.ForeColor = Color.Black
        txtParaUstuTutar.ForeColor = Color.Black
        txtParaTutari.ForeColor = Color.White
    End Sub

    Private Sub txtFisTutar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTahsilatTutari.Enter
        _klavyeNerde = "T"
        txtTahsilatTutari.SelectAll()
        txtTahsilatTutari.BackColor = Color.Crimson
        txtParaUstuTutar.BackColor = Color.White
        txtParaTutari.BackColor = Color.White
        txtTahsilatTutari.ForeColor = Color.White
        txtParaUstuTutar.ForeColor = Color.Black
        txtParaTutari.ForeColor = Color.Black
    End Sub

    Private Sub txtParaUstuTutar_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParaUstuTutar.Enter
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
    ''' Uses the pressed button's text as the key and writes it into the field chosen by
    ''' _klavyeNerde. Any other _klavyeNerde value ignores the key.
    ''' </summary>
    Private Sub NumerikTuslar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bn.Click, b0.Click, b9.Click, b8.Click, b7.Click, b4.Click, b5.Click, b6.Click, b1.Click, C.Click, b2.Click, b3.Click
        Dim bb As String = TryCast(sender, Button).Text
        Select Case _klavyeNerde
            Case "T"
                If bb = "C" Then
                    txtTahsilatTutari.Text = String.Empty
                    txtTahsilatTutari.Focus()
                Else
                    If txtTahsilatTutari.Enabled Then
                        ' Selected text, as left by SelectAll in the Enter handlers, is replaced
                        ' by the first key pressed. Later keys append.
                        If txtTahsilatTutari.SelectionLength > 0 Then
                            txtTahsilatTutari.Text = bb.ToString
                        Else
                            ' A decimal point is added only once. For example, "12.5" followed by
                            ' "." stays "12.5".
                            If bb = "." Then
                                If InStr(txtTahsilatTutari.Text, ".") = 0 Then txtTahsilatTutari.Text += bb.ToString
                            Else
                                txtTahsilatTutari.Text += bb.ToString
                            End If
                        End If
                    End If
                End If
            Case "P"
                If bb = "C" Then
                    txtParaTutari.Text = String.Empty
                    PARA.Focus()
                Else
                    If txtParaTutari.Enabled Then
                        If txtParaTutari.SelectionLength > 0 Then
                            txtParaTutari.Text = bb.ToString
                        Else
                            If bb = "." Then
                                If InStr(txtParaTutari.Text, ".") = 0 Then txtParaTutari.Text += bb.ToString
                            Else
                                txtParaTutari.Text += bb.ToString
                            End If
                        End If
                    End If
                End If
            ' The change field takes keypad input only while it is visible, including the C key.
            Case "PU"
                If txtParaUstuTutar.Visible Then
                    If bb = "C" Then
                        txtParaUstuTutar.Text = String.Empty
                        txtParaUstuTutar.Focus()
                    Else
                        If txtParaUstuTutar.Enabled Then
                            If txtParaUstuTutar.SelectionLength > 0 Then
                                txtParaUstuTutar.Text = bb.ToString
                            Else
                                If bb = "." Then
                                    If InStr(txtParaUstuTutar.Text, ".") = 0 Then txtParaUstuTutar.Text += bb.ToString
                                Else
                                    txtParaUstuTutar.Text += bb.ToString
                                End If
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Caps the amount to collect at the due amount minus the discount. With 100 due and 10
    ''' discount, typing 120 becomes 90. The rewrite raises this event again, but by then the cap
    ''' holds, so it does not loop.
    ''' </summary>
    Private Sub FisTutar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTahsilatTutari.TextChanged
        ' The cap applies only when a positive amount is due.
        If Cdec_(txtTahsilIcinGelenTutar.Text, 0) > 0 AndAlso Cdec_(txtTahsilatTutari.Text, 0) > (Cdec_(txtTahsilIcinGelenTutar.Text, 0) - IndirlenTutar) Then
            txtTahsilatTutari.Text = (Cdec_(txtTahsilIcinGelenTutar.Text, 0) - IndirlenTutar).ToString
        End If
        ParaUstuHesapla()
    End Sub

    Private Sub TahsilatTutar_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParaTutari.EditValueChanged
        ParaUstuHesapla()
    End Sub

    ''' <summary>
    ''' Loads the rate for the chosen currency and relabels the money field. A foreign currency
    ''' locks the amount-to-collect field, so such payments are entered only as money given.
    ''' </summary>
    Private Sub TahsilatDovizAd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TahsilatDoviz.EditValueChanged
        TahsilatDovizKur.EditValue = DblLocal.GetKur(Clng_(TahsilatDoviz.EditValue, 0), 0)
        PARA.Text = TahsilatDoviz.Text & " ".ToString & Dil.Cevir("PARA", False)
        ' DovizAdId is the currency compared against for this lock; the same comparison marks a
        ' foreign currency in DovizVarTutarYok.
        If Clng_(TahsilatDoviz.EditValue, 0) <> DovizAdId Then
            txtTahsilatTutari.Enabled = False
        Else
            txtTahsilatTutari.Enabled = True
        End If
        BankaPosDovizDisable()
        ParaUstuHesapla()
    End Sub

    ''' <summary>
    ''' Reuses the payment rate when change is given in the same currency, so both sides convert
    ''' with the same rate. Otherwise it loads the rate for the change currency.
    ''' </summary>
    Private Sub ParaUstuDovizAd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParaUstuDoviz.EditValueChanged
        If Clng_(ParaUstuDoviz.EditValue, 0) = Clng_(TahsilatDoviz.EditValue, 0) Then
            ParaUstuDovizKur.EditValue = TahsilatDovizKur.EditValue
        Else
            ParaUstuDovizKur.EditValue = DblLocal.GetKur(Clng_(ParaUstuDoviz.EditValue, 0), 0)
        End If
        PARAUSTU.Text = ParaUstuDoviz.Text & " ".ToString & Dil.Cevir("PARAUSTU", False)
        ParaUstuHesapla()
    End Sub

    ''' <summary>
    ''' Works out the local change remaining only when change is in a foreign currency, money was
    ''' given and the change text is numeric. Otherwise the local field is left as it was.
    ''' </summary>
    Private Sub ParaUstuDovizTutar_EditValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtParaUstuTutar.EditValueChanged
        If Clng_(ParaUstuDoviz.EditValue, 0) <> DovizAdId AndAlso Cdec_(txtParaTutari.Text.Trim, 0) > 0 AndAlso IsNumeric(txtParaUstuTutar.Text.Trim) Then
            Dim tahsilatYerel As DECIMAL = Cdec_(txtParaTutari.Text, 0) * TahsilatDovizKur.EditValue
            Dim paraustu As DECIMAL = Cdec_(txtParaUstuTutar.Text, 0) * ParaUstuDovizKur.EditValue
            ' Money given in local terms, minus the change given in local terms, minus the amount
            ' collected. For example, 100 at rate 30 is 3000; minus 10 at rate 30 (300) and 2500
            ' collected, 200 is shown.
            txtYerelParaUstu.Text = Sabitler.Yuvarla(tahsilatYerel - paraustu - Cdec_(txtTahsilatTutari.Text, 0)).ToString
        End If
    End Sub

End Class
