' Validates customer, tax-number and document-number input for the selected document type before a
' collection is accepted, and handles the entry side of the collection screen. VergiKotrolunuGecti
' is the gate: it reads the document type from FisTipiTxt and branches on it. It relies on
' VergiNoCheck, VergiNoCheckEFatura, MusteriAdEmpty and MukellefStatus. Each failing check shows a
' restricted message and moves focus to the offending field. The other handlers keep one amount
' field highlighted as active via _klavyeNerde, split the remaining amount, show currency
' equivalents on this form and on IkinciEkranFrm, and set DialogResult or department state when
' the form closes.
Imports System.Linq
Imports EFaturaUtil.VergiNo

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

#Disable Warning IDE0044 ' Salt okunur alan eklenmeli
#Enable Warning IDE0044 ' Salt okunur alan eklenmeli
    ''' <summary>
    ''' Result holder returned by MukellefStatus; both flags start False, so any flag the lookup
    ''' does not set reads as "no".
    ''' </summary>
    Private Class Mukellef
        Public Efaturacimi As Boolean = False
        Public BizdeKayitlimi As Boolean = False
    End Class
    ''' <summary>
    ''' Returns False on the first failed rule, after showing its message and focusing the field;
    ''' True means every rule for the current document type passed or none applied.
    ''' </summary>
    Private Function VergiKotrolunuGecti() As Boolean
        Dim belgeTipi = Sabitler.CInt_(FisTipiTxt.EditValue, 0)
        ' Retail receipts are only capped by amount, and only when YazarKasaUtil.Marka counts as a
        ' register brand; e.g. with a limit of 5000 an amount of 5000.01 fails and 5000 passes.
        If belgeTipi = FisTipi.PERAKENDE Then
            If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) AndAlso _posEkranindanGelenTutar > YazarKasaUtil.FisLimiti Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_LIMITI_ASILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        ElseIf YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) OrElse FactoryFatura.GetInstance.Gonderici.EFatura Then
            Select Case belgeTipi
                Case FisTipi.FATURA
                    ' Paper invoice: the tax number must pass VergiNoCheck, and the customer must
                    ' not be an e-invoice taxpayer. The series must be filled, and the trimmed
                    ' document number must have at least 6 characters.
                    If VergiNoCheck() Then
                        Dim el As Mukellef = MukellefStatus()
                        If el.Efaturacimi Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "E_FATURA_MUKLEFINE_KAGIT_FATURA_KESEMEZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                            txtVergiNumarasiTxt.Focus()
                            Return False
                        End If
                        If txtSeriNoTxt.Text.ExEmpty Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SERI_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtSeriNoTxt.SelectionStart = txtSeriNoTxt.Text.Length
                            txtSeriNoTxt.Focus()
                            Return False
                        End If
                        If txtFisNumarasiTxt.Text.ExEmpty() OrElse txtFisNumarasiTxt.Text.Trim.Length < 6 Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGE_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtFisNumarasiTxt.SelectionStart = txtFisNumarasiTxt.Text.Length
                            txtFisNumarasiTxt.Focus()
                            Return False
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If
                ' Only the document number is checked here, with a 7-character minimum instead of
                ' the 6 used for FATURA.
                Case FisTipi.FATURANINPERAKENDE
                    If txtFisNumarasiTxt.Text.ExEmpty() OrElse txtFisNumarasiTxt.Text.Trim.Length < 7 Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGE_NO_BOS_GECILEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtFisNumarasiTxt.SelectionStart = txtFisNumarasiTxt.Text.Length
                        txtFisNumarasiTxt.Focus()
                        Return False
                    End If
                Case FisTipi.EARSIV
                    ' VergiNoCheckEFatura rejects the 11-ones placeholder, so this type needs a
                    ' real number that also belongs to an e-invoice taxpayer.
                    If VergiNoCheckEFatura() Then
                        Dim el As Mukellef = MukellefStatus()
                        If Not el.Efaturacimi Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_EFATURA_MUKELLEFINE_AIT_DEGIL", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                            txtVergiNumarasiTxt.Focus()
                            Return False
                        End If
                        ' The series field is overwritten with a fixed marker only after all
                        ' checks for this type succeed.
                        txtSeriNoTxt.Text = "$".ToString
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If
                Case FisTipi.IHRACAT
                    ' The address rule is dropped when the tax number is the 11-ones placeholder,
                    ' whether it was auto-filled or typed by the user.
                    Dim adresKontrol = True
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        ' Called only when the placeholder is auto-filled.
                        SetVergiNumarasiBelgeBilgi()
                        adresKontrol = False
                    End If
                    If txtVergiNumarasiTxt.Text = "11111111111" Then
                        adresKontrol = False
                    End If
                    If VergiNoCheck() Then
                        txtSeriNoTxt.Text = "€".ToString
                        ' The silent name check still trims the name and moves focus. A missing
                        ' name is tolerated up to YazarKasaUtil.FisLimiti, where a generic
                        ' customer name is filled in. Above the limit the check repeats with a
                        ' message and fails.
                        If MusteriAdEmpty(False) Then
                            If P_POS.Pos_ekrani.Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                                If MusteriAdEmpty(True) Then
                                    Return False
                                End If
                            Else
                                txtMusteriAdiTxt.Text = "Muhtelif Müşteri"
                            End If
                        End If
                        If adresKontrol AndAlso txtAdresTxt.Text.ExEmpty Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ADRES_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtAdresTxt.SelectionStart = txtAdresTxt.Text.Length
                            txtAdresTxt.Focus()
                            Return False
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If
                Case FisTipi.EFATURA
                    Dim adresKontrol = True
                    ' Unlike IHRACAT, only an empty field turns off the address rule; a typed
                    ' placeholder still requires an address.
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        SetVergiNumarasiBelgeBilgi()
                        adresKontrol = False
                    End If
                    If VergiNoCheck() Then
                        txtSeriNoTxt.Text = "€".ToString
                        ' For this type, MusteriAdEmpty is called with its default, so a missing
                        ' or invalid name fails immediately with a message.
                        If MusteriAdEmpty() Then
                            Return False
                        End If
                        If adresKontrol AndAlso txtAdresTxt.Text.ExEmpty Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ADRES_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtAdresTxt.SelectionStart = txtAdresTxt.Text.Length
                            txtAdresTxt.Focus()
                            Return False
                        End If
                        If txtEmailTxt.Text.ExEmpty Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EMAIL_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtEmailTxt.SelectionStart = txtEmailTxt.Text.Length
                            txtEmailTxt.Focus()
                            Return False
                        End If
                        ' The e-mail must be non-empty and then pass EmailValidator.Dogrumu on the
                        ' trimmed text; the two failures show different messages.
                        Dim kontrol As New EmailValidator
                        If Not kontrol.Dogrumu(txtEmailTxt.Text.Trim) Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EMAIL_HATALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            txtEmailTxt.SelectionStart = txtEmailTxt.Text.Length
                            txtEmailTxt.Focus()
                            Return False
                        End If
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If
                Case FisTipi.YOLCU_BERABERI
                    ' The placeholder is filled when empty, but the tax number is not validated
                    ' for this type; name, country, passport number and passport date are checked
                    ' instead.
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        SetVergiNumarasiBelgeBilgi()
                    End If
                    txtSeriNoTxt.Text = "#".ToString
                    If MusteriAdEmpty() Then
                        Return False
                    End If
                    ' A country value that cannot be converted is treated as 0, which counts as no
                    ' selection.
                    If Sabitler.Conv.Clng_(UlkeTxt.EditValue, 0) = 0 Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ULKE_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        UlkeTxt.Focus()
                        Return False
                    End If
                    If txtPASAPORT_NO_TXT.Text.ExEmpty Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PASAPORT_NO_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        txtPASAPORT_NO_TXT.SelectionStart = txtPASAPORT_NO_TXT.Text.Length
                        txtPASAPORT_NO_TXT.Focus()
                        Return False
                    End If
                    Dim Tarih = Sabitler.Conv.CDate_(PASAPORT_TARIH_TXT.EditValue())
                    Dim bugun = Sabitler.Conv.CDate_(Date.Now)
                    ' Both dates become yyyyMMdd integers so that the comparison ignores time of
                    ' day. Padding keeps the order numeric: month 10 day 1 becomes "1001", which
                    ' is greater than "0930" for month 9 day 30; without padding it would be "101"
                    ' against "930".
                    Dim tarih_int = Sabitler.Conv.CInt_(CStr(Tarih.Year) & Tarih.Month.ToString.PadLeft(2, "0"c) & Tarih.Day.ToString.PadLeft(2, "0"c), 0)
                    Dim bugun_int = Sabitler.Conv.CInt_(CStr(bugun.Year) & bugun.Month.ToString.PadLeft(2, "0"c) & bugun.Day.ToString.PadLeft(2, "0"c), 0)
                    ' The passport date must be a valid date and strictly earlier than today; a
                    ' date equal to today fails.
                    If Not IsDate(PASAPORT_TARIH_TXT.EditValue) OrElse Not (tarih_int < bugun_int) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PASAPORT_TARIHI_HATALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        PASAPORT_TARIH_TXT.Focus()
                        Return False
                    End If
                ' Any other document type needs no extra checks.
                Case Else
                    Return True
            End Select
            Return True
        End If
        Return True
    End Function

    ''' <summary>
    ''' The 11-ones placeholder is accepted outright. Any other value passes if either Sabitler.Tcn
    ''' or Sabitler.Vkn accepts the trimmed text.
    ''' </summary>
    Private Function VergiNoCheck() As Boolean
        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            Return True
        End If
        Return Sabitler.Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Sabitler.Vkn(txtVergiNumarasiTxt.Text.Trim)
    End Function
    ''' <summary>
    ''' Same as VergiNoCheck, except that the placeholder is rejected; used where a real taxpayer
    ''' number is required.
    ''' </summary>
    Private Function VergiNoCheckEFatura() As Boolean
        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            Return False
        End If
        Return Sabitler.Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Sabitler.Vkn(txtVergiNumarasiTxt.Text.Trim)
    End Function
    ''' <summary>
    ''' The tab header's custom button closes the form through Kapat.
    ''' </summary>
    Private Sub TABKONTROL_CustomHeaderButtonClick(sender As Object, e As DevExpress.XtraTab.ViewInfo.CustomHeaderButtonEventArgs) Handles TABKONTROL.CustomHeaderButtonClick
        Kapat()
    End Sub

    ''' <summary>
    ''' Enter in the tax-number field runs the taxpayer lookup immediately.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVergiNumarasiTxt.KeyDown
        If e.KeyCode = Keys.Return Then
            EmukellefKotrol()
        End If
    End Sub

    Private Sub VERGI_NUMARASI_TEXT_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) _
        Handles txtVergiNumarasiTxt.ButtonClick
        EmukellefKotrol()
    End Sub

    ''' <summary>
    ''' On leaving the field, the lookup runs only while the _vergiNoEKontrolYapilmadi flag is set,
    ''' so it is not repeated after Enter or the button has already run it.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_Leave(sender As Object, e As EventArgs) Handles txtVergiNumarasiTxt.Leave
        If _vergiNoEKontrolYapilmadi Then
            EmukellefKotrol()
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the name is unusable. The field is first rewritten with
    ''' Sabitler.AdTemizele, so the cleaned text stays in the control even when the check passes.
    ''' </summary>
    Private Function MusteriAdEmpty(Optional mesajVer As Boolean = True) As Boolean
        txtMusteriAdiTxt.Text = Sabitler.AdTemizele(txtMusteriAdiTxt.Text)
        Dim adsoyad = txtMusteriAdiTxt.Text.Trim
        If adsoyad.ExEmpty Then
            MusteriAdBosMesaj(mesajVer)
            Return True
        End If
        ' A name must have at least two space-separated parts; a single word fails.
        Dim parcalar() = Split(adsoyad, " ")
        If parcalar.Length <= 1 Then
            MusteriAdBosMesaj(mesajVer)
            Return True
        End If
        Dim hata = 0
        ' Counts the parts that contain at least two different characters, and fewer than two such
        ' parts fails. "Ali Veli" gives 2 and passes; "Ali aaa" gives 1 and "Ali X" gives 1, so
        ' both fail. Empty parts from double spaces have length 0, so they are never counted.
        hata += parcalar.Count(Function(s) Not AdTumHarflerEsit(s))
        If hata <= 1 Then
            MusteriAdBosMesaj(mesajVer)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True for parts shorter than 2 characters or made of one repeated character; e.g.
    ''' "aa" is True and "ab" is False.
    ''' </summary>
    Private Function AdTumHarflerEsit(value As String) As Boolean
        value = value.Trim()
        If value.Length < 2 Then
            Return True
        End If
        Dim once = String.Empty
        For Each item In value.ToArray
            Dim bu = CStr(item)
            If once.ExNotEmpty And Not bu.Equals(once) Then
                Return False
            End If
            once = bu
        Next
        Return True
    End Function

    ''' <summary>
    ''' Focus and caret move to the name field even when mesajVer is False, so the silent check in
    ''' IHRACAT still changes focus.
    ''' </summary>
    Private Sub MusteriAdBosMesaj(Optional mesajVer As Boolean = True)
        If mesajVer Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUSTERI_AD_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        txtMusteriAdiTxt.SelectionStart = txtMusteriAdiTxt.Text.Length
        txtMusteriAdiTxt.Focus()
    End Sub

    ''' <summary>
    ''' If any collection lines exist, the form closes as OK; otherwise it closes as Cancel.
    ''' Assigning DialogResult closes a form shown with ShowDialog.
    ''' </summary>
    Private Sub Kapat()
        If Tahsilatlar.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Makes the money-received field active: it gets focus, its text is selected, and it is the
    ''' only field with a crimson background and white text, while the other two are reset.
    ''' _klavyeNerde becomes "P".
    ''' </summary>
    Private Sub PARA_Click(sender As Object, e As EventArgs) Handles PARA.Click
        _klavyeNerde = "P"
        txtParaTutari.Focus()
        txtParaTutari.SelectAll()
        txtTahsilatTutari.BackColor = Color.White
        txtParaUstuTutar.BackColor = Color.White
        txtParaTutari.BackColor = Color.Crimson
        txtTahsilatTutari.ForeColor = Color.Black
        txtParaUstuTutar.ForeColor = Color.Black
        txtParaTutari.ForeColor = Color.White
    End Sub

    Private Sub TUTAR_Click(sender As Object, e As EventArgs) Handles TUTAR.Click
        TutariSec()
    End Sub

    ''' <summary>
    ''' On load, the Sabitler.PosTahsilattaParayaKonumlan setting decides whether the money-received
    ''' field ("P") or the collection amount ("T") starts active; any other call always activates
    ''' the collection amount.
    ''' </summary>
    Private Sub TutariSec(Optional isLoad As Boolean = False)
        If isLoad Then
            If Sabitler.PosTahsilattaParayaKonumlan Then
                _klavyeNerde = "P"
                txtParaTutari.Focus()
                txtParaTutari.SelectAll()
                txtTahsilatTutari.BackColor = Color.White
                txtParaUstuTutar.BackColor = Color.White
                txtParaTutari.BackColor = Color.Crimson
                txtTahsilatTutari.ForeColor = Color.Black
                txtParaUstuTutar.ForeColor = Color.Black
                txtParaTutari.ForeColor = Color.White
            Else
                _klavyeNerde = "T"
                txtTahsilatTutari.Focus()
                txtTahsilatTutari.SelectAll()
                txtTahsilatTutari.BackColor = Color.Crimson
                txtParaUstuTutar.BackColor = Color.White
                txtParaTutari.BackColor = Color.White
                txtTahsilatTutari.ForeColor = Color.White
                txtParaUstuTutar.ForeColor = Color.Black
                txtParaTutari.ForeColor = Color.Black
            End If
        Else
            _klavyeNerde = "T"
            txtTahsilatTutari.Focus()
            txtTahsilatTutari.SelectAll()
            txtTahsilatTutari.BackColor = Color.Crimson
            txtParaUstuTutar.BackColor = Color.White
            txtParaTutari.BackColor = Color.White
            txtTahsilatTutari.ForeColor = Color.White
            txtParaUstuTutar.ForeColor = Color.Black
            txtParaTutari.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Same highlighting pattern as PARA_Click, applied to the change field with _klavyeNerde "PU".
    ''' </summary>
    Private Sub PARAUSTU_Click(sender As Object, e As EventArgs) Handles PARAUSTU.Click
        _klavyeNerde = "PU"
        txtParaUstuTutar.Focus()
        txtParaUstuTutar.SelectAll()
        txtTahsilatTutari.BackColor = Color.White
        txtParaUstuTutar.BackColor = Color.Crimson
        txtParaTutari.BackColor = Color.White
        txtTahsilatTutari.ForeColor = Color.Black
        txtParaUstuTutar.ForeColor = Color.White
        txtParaTutari.ForeColor = Color.Black
    End Sub

    Private Sub GELEN_TUTAR_TextChanged(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.TextChanged
        DovizTutariGoster()
    End Sub

    Private Sub TahsilatDovizAd_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles TahsilatDoviz.Closed
        TahsilatIndirimYazisi()
        txtParaTutari.Focus()
    End Sub

    ''' <summary>
    ''' Runs only when currency display is enabled. A tahsilat of 0, including the default, means
    ''' the amount is read from txtTahsilIcinGelenTutar.
    ''' </summary>
    Private Sub DovizTutariGoster(Optional tahsilat As Decimal = 0)
        If Sabitler.TahsilatEkranindaDovizKurlariGozukurmu Then
            If tahsilat = 0 Then tahsilat = Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D)
            Dim list = DovizSembol.GetInstance.TahsilatEkraniDovizleri
            If IsNothing(list) = False Then
                Dim sure = 0
                ' Only list entries whose IsActive is False are shown, and only the first three
                ' fill D1, D2 and D6 in that order. Each gets the symbol plus the amount divided
                ' by that currency's rate, rounded with YuvarlaSatir; e.g. 100 at a rate of 20
                ' shows the symbol followed by 5.
                For Each sembolItem In list
                    If sembolItem.IsActive = False Then
                        If sure = 0 Then
                            D1.Text = sembolItem.Sembol & Sabitler.YuvarlaSatir(tahsilat / Sabitler.DblLocal.GetKur(sembolItem.Id, 0)).ToString
                        ElseIf sure = 1 Then
                            D2.Text = sembolItem.Sembol & Sabitler.YuvarlaSatir(tahsilat / Sabitler.DblLocal.GetKur(sembolItem.Id, 0)).ToString
                        ElseIf sure = 2 Then
                            D6.Text = sembolItem.Sembol & Sabitler.YuvarlaSatir(tahsilat / Sabitler.DblLocal.GetKur(sembolItem.Id, 0)).ToString
                        End If
                        sure += 1
                    End If
                Next
                ' The same three labels are copied to the second screen's last line in green, red
                ' and blue markup, including labels that this pass did not refresh.
                IkinciEkranFrm.SON_SATIR.Text = " <color=green>" & D1.Text & "</color>   <color=red>" & D2.Text & "</color>  <color=blue>" & D6.Text & "</color>"

            End If
        End If
    End Sub

    ''' <summary>
    ''' A quick-amount button copies its caption into the collection amount and makes that field
    ''' active.
    ''' </summary>
    Private Sub S1_Click(sender As Object, e As EventArgs) Handles S1.Click
        txtTahsilatTutari.Text = S1.Text
        TutariSec(False)
    End Sub

    Private Sub S2_Click(sender As Object, e As EventArgs) Handles S2.Click
        txtTahsilatTutari.Text = S2.Text
        TutariSec(False)
    End Sub

    ''' <summary>
    ''' Marking a "-" key press as handled keeps negative amounts out of the collection field.
    ''' </summary>
    Private Sub TUTAR_TXT_Properties_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTahsilatTutari.KeyPress
        Try
            If e.KeyChar = "-" Then
                e.Handled = True 'Negatif sayí girilmez istiyorsak
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Amount deducted from the incoming total before any split; e.g. an incoming 100 with 10
    ''' deducted gives 45 for 1/2 and 30 for 1/3.
    ''' </summary>
    Public Property IndirlenTutar As Decimal
    Private Sub BirBolu2Click(sender As Object, e As EventArgs) Handles birBolu2.Click
        txtTahsilatTutari.Text = Sabitler.Yuvarla((Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) - IndirlenTutar) / 2).ToString
    End Sub

    Private Sub BirBolu3Click(sender As Object, e As EventArgs) Handles birBolu3.Click
        txtTahsilatTutari.Text = Sabitler.Yuvarla((Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) - IndirlenTutar) / 3).ToString
    End Sub

    Private Sub BirBolu4Click(sender As Object, e As EventArgs) Handles birBolu4.Click
        txtTahsilatTutari.Text = Sabitler.Yuvarla((Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) - IndirlenTutar) / 4).ToString
    End Sub

    ''' <summary>
    ''' Asks for an integer divisor in SayiGirisiFrm with decimal points disabled. Input that does
    ''' not convert becomes 0, and any divisor of 0 or below leaves the amount unchanged, which also
    ''' avoids dividing by zero.
    ''' </summary>
    Private Sub BirBolunNClick(sender As Object, e As EventArgs) Handles birBolun.Click
        Using frm As New SayiGirisiFrm
            frm.girilenDeger.ToolTipTitle = "MASK_INT".ToString
            frm.Ortala = True
            frm.NoktaGirileBilirmi = False
            frm.BASLIK_LBL.Name = "KACA_BOLUNECEK"
            frm.ACIKLAMA_LBL.Text = "1/n".ToString
            frm.Barkod = String.Empty
            frm.ShowDialog()
            Dim bol = Sabitler.CInt_(frm.girilenDeger.Text, 0)
            If bol > 0 Then
                txtTahsilatTutari.Text = Sabitler.Yuvarla((Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0D) - IndirlenTutar) / bol).ToString
            End If
        End Using
    End Sub
    ''' <summary>
    ''' An address consisting of exactly one space is cleared, so it counts as empty in the
    ''' ADRES_BOS checks.
    ''' </summary>
    Private Sub ADRES_TXT_TextChanged(sender As Object, e As EventArgs) Handles txtAdresTxt.TextChanged
        If txtAdresTxt.Text = " ".ToString Then
            txtAdresTxt.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Layout is suspended for the whole drag-resize and resumed in OnResizeEnd, so the two
    ''' overrides must stay paired.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

    ''' <summary>
    ''' Department state is updated only for a completed collection. The first tab is reselected
    ''' every time so the next opening starts there, and the caller window is set back to topmost.
    ''' </summary>
    Private Sub TahsilatFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If TahsilatTamamlandimMi() Then
            BolumDepartmanDegisim.GetInstance().SetDepartman()
        End If
        TABKONTROL.SelectedTabPageIndex = 0
        CallerManeger.GetInstance.TopMost(True)
    End Sub

    ''' <summary>
    ''' Key filtering for the tax-number field is delegated to Sabitler.NumberTextKeyPress.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_Properties_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVergiNumarasiTxt.KeyPress
        Sabitler.NumberTextKeyPress(txtVergiNumarasiTxt, e)
    End Sub

    ''' <summary>
    ''' The country list is loaded the first time the lookup becomes visible; later visibility
    ''' changes reuse the existing DataSource.
    ''' </summary>
    Private Sub UlkeTxt_VisibleChanged(sender As Object, e As EventArgs) Handles UlkeTxt.VisibleChanged
        If UlkeTxt.Visible Then
            If IsNothing(UlkeTxt.Properties.DataSource) Then
                With Sabitler.DblLocal
                    .SetSearchLookUpEditData(Sabitler.UlkerKodlarData, UlkeTxt, 0)
                End With
            End If
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub Dumy()
    End Sub

    ''' <summary>
    ''' Clicking the second currency label shows its full text in a message box.
    ''' </summary>
    Private Sub D2_Click(sender As Object, e As EventArgs) Handles D2.Click
        MsgBox(D2.Text)

    End Sub

End Class
