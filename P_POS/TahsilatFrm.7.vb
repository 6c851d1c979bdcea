Imports System.Data.SqlClient
Imports BaseDll
Imports ConnectDll
Imports DevExpress.XtraTab
Imports ErgosisReader
Imports Extensions
Imports InposMobil
Imports IniFile
Imports log4net
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form


    Public GelenBelgeTipiSabit As Boolean = False ' Pos dan Yada Belgeden Gelen Sabit gibi FiLETREEKEN
    ''' <summary>
    ''' Starts at Sabitler.VarsayilanCari, so a previous customer id exists before any customer is
    ''' chosen.
    ''' </summary>
    Private _oncekiCariId As Long = Sabitler.VarsayilanCari

    Private ReadOnly _acilisSayaci As New Stopwatch()
    Private _yenmiAcildi As Boolean = True ' form ilk açıldığında varsayılan para üstü veya toplam tutar çıkıyora göre basılacak tuş
    Private taksitSayisiSorulur As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Two flags for one taxpayer: whether it uses e-invoices and whether it is registered locally.
    ''' Case 1 rejects an e-invoice user, and case 3 requires one.
    ''' </summary>
    Private Class Mukellef
        Public Efaturacimi As Boolean = False
        Public BizdeKayitlimi As Boolean = False

    End Class

    ''' <summary>
    ''' Returns True when the chosen document type may be issued with the entered data. Each failed
    ''' rule shows a KISITLI message, puts the caret at the end of the faulty field, focuses that
    ''' field and returns False, so the first failing field wins. Types with no Case below, such as
    ''' 6 and 7, pass unchecked.
    ''' </summary>
    Private Function VergiKotrolunuGecti() As Boolean


        ' A missing or non-numeric selection converts to 0 and is treated as a plain receipt.
        Dim BelgeTipi = CInt_(FisTipiTxt.EditValue, 0)

        If BelgeTipi = 0 Then
            ' A plain receipt is blocked on a cash-register brand once the POS amount exceeds the
            ' receipt limit. For example, with a limit of 5000, an amount of 5000.01 fails and an
            ' amount of exactly 5000 passes.
            If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) AndAlso _posEkranindanGelenTutar > YazarKasaUtil.FisLimiti Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "FIS_LIMITI_ASILDI")
                Return False
            End If
            Return True

        ElseIf Not YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) AndAlso Not FactoryFatura.GetInstance.Gonderici.EFatura Then
            Return True

        Else

            Select Case BelgeTipi
                Case 1 ' Fiş ise
                    ' VergiNoCheck must accept the number before the e-invoice status is
                    ' consulted; otherwise a generic bad-tax-number message is shown.
                    If (VergiNoCheck()) Then

                        If MukellefStatus.Efaturacimi Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "E_FATURA_MUKLEFINE_KAGIT_FATURA_KESEMEZSINIZ")
                            txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                            txtVergiNumarasiTxt.Focus()
                            Return False
                        Else
                            If txtSeriNoTxt.Text.ExEmpty Then
                                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SERI_NO_BOS_GECILEMEZ")
                                txtSeriNoTxt.SelectionStart = txtSeriNoTxt.Text.Length
                                txtSeriNoTxt.Focus()
                                Return False
                            End If

                            ' The document number must have at least 6 characters after trimming.
                            ' For example, "12345" fails and "123456" passes.
                            If txtFisNumarasiTxt.Text.ExEmpty OrElse txtFisNumarasiTxt.Text.Trim.Length < 6 Then
                                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGE_NO_BOS_GECILEMEZ")
                                txtFisNumarasiTxt.SelectionStart = txtFisNumarasiTxt.Text.Length
                                txtFisNumarasiTxt.Focus()
                                Return False
                            End If
                        End If

                    Else

                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI")
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If

                Case 2 ' E-ARŞİV  ise
                    ' An e-archive document number needs at least 7 trimmed characters, one more
                    ' than case 1.
                    If txtFisNumarasiTxt.Text.ExEmpty OrElse txtFisNumarasiTxt.Text.Trim.Length < 7 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BELGE_NO_BOS_GECILEMEZ")
                        txtFisNumarasiTxt.SelectionStart = txtFisNumarasiTxt.Text.Length
                        txtFisNumarasiTxt.Focus()
                        Return False
                    End If
                Case 3 ' E-Fatura ise

                    ' This uses the e-invoice variant, which rejects the all-ones number that
                    ' VergiNoCheck can accept.
                    If VergiNoCheckEFatura() Then

                        If Not MukellefStatus.Efaturacimi Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_EFATURA_MUKELLEFINE_AIT_DEGIL")
                            txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                            txtVergiNumarasiTxt.Focus()
                            Return False
                        Else
                            ' The series box is overwritten with "$" after the checks pass, so any
                            ' series the user typed is discarded.
                            txtSeriNoTxt.Text = "$"
                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI")
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If

                Case 4 ' İhraca kayıtlı
                    ' Becomes False when the number was filled in automatically or equals one of
                    ' the two fixed values. While it stays True, an address is also required.
                    Dim fakeVergiNumarasiGiridmi = True
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        ' The number is written into the box before SetVergiNumarasiBelgeBilgi is
                        ' called, so that call sees the filled-in value.
                        SetVergiNumarasiBelgeBilgi()
                        fakeVergiNumarasiGiridmi = False
                    End If

                    If txtVergiNumarasiTxt.Text = "11111111111" _
                        OrElse txtVergiNumarasiTxt.Text = "22222222222" Then
                        fakeVergiNumarasiGiridmi = False
                    End If

                    ' The all-ones value can still fail here: VergiNoCheck clears it and rejects
                    ' it when e-receipts are on and the total is over the limit.
                    If (VergiNoCheck()) Then
                        txtSeriNoTxt.Text = "€"
                        ' The name check runs after the series is set to "€", so a rejected name
                        ' still leaves the series changed.
                        If MusteriAdEmpty(True) Then
                            Return False
                        End If


                        ' e-fatura  e-arşiv gibi vergi no girilecek gerçek vergi no girilmişse bile boş girilemez
                        If fakeVergiNumarasiGiridmi AndAlso txtAdresTxt.Text.ExEmpty Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ADRES_BOS")
                            txtAdresTxt.SelectionStart = txtAdresTxt.Text.Length
                            txtAdresTxt.Focus()
                            Return False
                        End If

                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI")
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If

                Case 5 ' E-Arşivli fatura 
                    ' Unlike case 4, this flag is cleared only by the automatic fill. A typed
                    ' 22222222222 therefore still requires an address.
                    Dim fakeVergiNumarasiGiridmi = True
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        SetVergiNumarasiBelgeBilgi()
                        fakeVergiNumarasiGiridmi = False
                    End If
                    If (VergiNoCheck()) Then
                        txtSeriNoTxt.Text = "€"
                        ' The default mesajVer is used here, so a rejected name shows
                        ' MUSTERI_AD_BOS.
                        If MusteriAdEmpty() Then
                            Return False
                        End If

                        ' e-Arsiv gibi vergi no girilecek gerçek vergi no girilmişse bile boş girilemez
                        If fakeVergiNumarasiGiridmi AndAlso txtAdresTxt.Text.ExEmpty Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ADRES_BOS")
                            txtAdresTxt.SelectionStart = txtAdresTxt.Text.Length
                            txtAdresTxt.Focus()
                            Return False
                        End If

                        ' An e-mail is required for this type. An empty box gives EMAIL_BOS, and a
                        ' value that EmailValidator.Dogrumu rejects after trimming gives
                        ' EMAIL_HATALI.
                        If txtEmailTxt.Text.ExEmpty Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EMAIL_BOS")
                            txtEmailTxt.SelectionStart = txtEmailTxt.Text.Length
                            txtEmailTxt.Focus()
                            Return False
                        End If
                        Dim validator As New EmailValidator
                        If Not validator.Dogrumu(txtEmailTxt.Text.Trim) Then
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EMAIL_HATALI")
                            txtEmailTxt.SelectionStart = txtEmailTxt.Text.Length
                            txtEmailTxt.Focus()
                            Return False
                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "VERGI_NO_BOSVEYA_HATLI")
                        txtVergiNumarasiTxt.SelectionStart = txtVergiNumarasiTxt.Text.Length
                        txtVergiNumarasiTxt.Focus()
                        Return False
                    End If

                Case 8 ' YOLCU BEYANNAME SİZ

                    ' Type 8 fills the all-ones number when the box is empty but never calls
                    ' VergiNoCheck, so the tax number itself is not validated for this type.
                    If txtVergiNumarasiTxt.Text.ExEmpty Then
                        txtVergiNumarasiTxt.Text = "11111111111"
                        SetVergiNumarasiBelgeBilgi()
                    End If

                    txtSeriNoTxt.Text = "#"

                    If MusteriAdEmpty() Then
                        Return False
                    End If


                    ' A country must be chosen. A null or non-numeric EditValue converts to 0 and
                    ' is rejected.
                    If Sabitler.Conv.Clng_(UlkeTxt.EditValue, 0) = 0 Then
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ULKE_BOS")
                        UlkeTxt.Focus()
                        Return False
                    End If

                    If txtPASAPORT_NO_TXT.Text.ExEmpty Then
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PASAPORT_NO_BOS")
                        txtPASAPORT_NO_TXT.SelectionStart = txtPASAPORT_NO_TXT.Text.Length
                        txtPASAPORT_NO_TXT.Focus()
                        Return False
                    End If

                    ' Both dates are turned into yyyymmdd integers so that the time of day is
                    ' ignored. The month and day are padded to two digits, so month 3 becomes "03"
                    ' and numeric order matches calendar order.
                    Dim BD As Date = Sabitler.Conv.CDate_(PASAPORT_TARIH_TXT.EditValue)
                    Dim BG As Date = Sabitler.Conv.CDate_(Date.Now)
                    Dim bdInt As Integer = Sabitler.Conv.CInt_(BD.Year & BD.Month.ToString.PadLeft(2, "0"c) & BD.Day.ToString.PadLeft(2, "0"c), 0)
                    Dim bgInt As Integer = Sabitler.Conv.CInt_(BG.Year & BG.Month.ToString.PadLeft(2, "0"c) & BG.Day.ToString.PadLeft(2, "0"c), 0)

                    ' The passport date must be a real date and strictly earlier than today; a
                    ' date equal to today is rejected. The IsDate test runs after both conversions
                    ' above.
                    If Not IsDate(PASAPORT_TARIH_TXT.EditValue) OrElse Not bdInt < bgInt Then
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PASAPORT_TARIHI_HATALI")
                        PASAPORT_TARIH_TXT.Focus()
                        Return False
                    End If

            End Select

            Return True
        End If

    End Function


    ''' <summary>
    ''' The all-ones number is accepted unless e-receipts are enabled and the grand total exceeds
    ''' the receipt limit. In that case the box is cleared and False is returned. The value
    ''' 22222222222 is always accepted. Any other number must pass Tcn or Vkn after trimming.
    ''' </summary>
    Private Function VergiNoCheck() As Boolean

        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            If FactoryFatura.GetInstance.Gonderici.EFis AndAlso Pos_ekrani.Toplamlar.GenelToplam > YazarKasaUtil.FisLimiti Then
                txtVergiNumarasiTxt.Text = ""
                Return False
            Else
                Return True
            End If
        End If

        If txtVergiNumarasiTxt.Text.Trim = "22222222222" Then
            Return True
        End If

        Return Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Vkn(txtVergiNumarasiTxt.Text.Trim)

    End Function

    ''' <summary>
    ''' Same as VergiNoCheck except that the all-ones number is always rejected and 22222222222 gets
    ''' no exception, so it must pass Tcn or Vkn.
    ''' </summary>
    Private Function VergiNoCheckEFatura() As Boolean

        If txtVergiNumarasiTxt.Text.Trim = "11111111111" Then
            Return False
        End If


        Return Tcn(txtVergiNumarasiTxt.Text.Trim) OrElse Vkn(txtVergiNumarasiTxt.Text.Trim)

    End Function


    ''' <summary>
    ''' The tab header's custom button closes the dialog through Kapat.
    ''' </summary>
    Private Sub TABKONTROL_CustomHeaderButtonClick(sender As Object, e As DevExpress.XtraTab.ViewInfo.CustomHeaderButtonEventArgs) Handles TABKONTROL.CustomHeaderButtonClick
        Kapat()
    End Sub


    ''' <summary>
    ''' Enter and the box's button both run EmukellefKotrol; leaving the box runs it only while
    ''' _vergiNoEKontrolYapilmadi is True.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVergiNumarasiTxt.KeyDown
        If e.KeyCode = Keys.Enter Then
            EmukellefKotrol()
        End If

    End Sub

    Private Sub VERGI_NUMARASI_TEXT_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtVergiNumarasiTxt.ButtonClick

        EmukellefKotrol()

    End Sub

    Private Sub txtVergiNumarasiTxt_Leave(sender As Object, e As EventArgs) Handles txtVergiNumarasiTxt.Leave

        If _vergiNoEKontrolYapilmadi Then
            EmukellefKotrol()
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the customer name is unacceptable. In that case it also focuses the name
    ''' box, and it shows a message unless mesajVer is False. It may fill in the name as a side
    ''' effect.
    ''' </summary>
    Private Function MusteriAdEmpty(Optional mesajVer As Boolean = True) As Boolean

        Dim vergiNo As String = txtVergiNumarasiTxt.Text.Trim
        Dim musteriAdi As String = txtMusteriAdiTxt.Text.Trim
        ' Uses the POS grand total, not _posEkranindanGelenTutar. A total equal to the limit
        ' counts as under it.
        Dim fisLimitiAltinda As Boolean = Pos_ekrani.Toplamlar.GenelToplam <= YazarKasaUtil.FisLimiti

        ' vergiNo 10 haneden fazla ise bireylerde vergino ile ad birleşebiliyor

        If vergiNo.ExNotEmpty Then

            If musteriAdi.ExEmpty Then

                ' With the all-ones number and a total at or below the limit, an empty name is
                ' filled with "Muhtelif Müşteri" and accepted at once. Above the limit, the empty
                ' name is rejected.
                If vergiNo = "11111111111" AndAlso fisLimitiAltinda Then
                    txtMusteriAdiTxt.Text = "Muhtelif Müşteri"
                    Return False
                Else
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If

            ElseIf vergiNo.Length > 10 Then

                ' Numbers longer than 10 characters need a full name. ParseFullName must return a
                ' valid model, and neither the first nor the last part may consist of a single
                ' repeated letter. For example, "Ali Yilmaz" passes and "Aaa Yilmaz" fails.
                Dim adSoyadModel = Utility.Util.ParseFullName(musteriAdi)

                If Not adSoyadModel.IsValid() Then
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If
                If Utility.Util.TumHarflerAyni(adSoyadModel.FirstName) OrElse Utility.Util.TumHarflerAyni(adSoyadModel.LastName) Then
                    MusteriAdBosMesaj(mesajVer)
                    Return True
                End If
            End If
        End If

        ' This check applies whatever the tax number is. A name such as "xxxx", made of one
        ' repeated letter, is rejected.
        If Utility.Util.TumHarflerAyni(musteriAdi) Then
            MusteriAdBosMesaj(mesajVer)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Focuses the name box with the caret at the end even when the message is suppressed.
    ''' </summary>
    Private Sub MusteriAdBosMesaj(Optional mesajVer As Boolean = True)
        If mesajVer Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MUSTERI_AD_BOS")
        End If
        txtMusteriAdiTxt.SelectionStart = txtMusteriAdiTxt.Text.Length
        txtMusteriAdiTxt.Focus()
    End Sub


    ''' <summary>
    ''' Setting DialogResult on a modally shown form closes it. The result tells the caller whether
    ''' any payment was collected.
    ''' </summary>
    Private Sub Kapat()
        If Tahsilatlar.Count > 0 Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Makes the money box the active one. The active box gets a crimson background with white
    ''' text, and the other two get white with black text.
    ''' </summary>
    Private Sub PARA_Click(sender As Object, e As EventArgs) Handles PARA.Click
        _klavyeNerde = "P"
        txtParaTutari.Focus()
        txtParaTutari.SelectAll()
        txtTahsilatTutari.BackColor = Drawing.Color.White
        txtParaUstuTutar.BackColor = Drawing.Color.White
        txtParaTutari.BackColor = Drawing.Color.Crimson ' Aktif yazı rengi

        txtTahsilatTutari.ForeColor = Drawing.Color.Black
        txtParaUstuTutar.ForeColor = Drawing.Color.Black
        txtParaTutari.ForeColor = Drawing.Color.White
    End Sub


    Private Sub TUTAR_Click(sender As Object, e As EventArgs) Handles TUTAR.Click
        TutariSec()
    End Sub

    ''' <summary>
    ''' On load, PosTahsilattaParayaKonumlan decides whether the money box or the collection amount
    ''' box starts active. Every other call activates the collection amount box.
    ''' </summary>
    Private Sub TutariSec(Optional isLoad As Boolean = False)

        If isLoad Then
            If PosTahsilattaParayaKonumlan Then
                _klavyeNerde = "P"
                txtParaTutari.Focus()
                txtParaTutari.SelectAll()
                txtTahsilatTutari.BackColor = Drawing.Color.White
                txtParaUstuTutar.BackColor = Drawing.Color.White
                txtParaTutari.BackColor = Drawing.Color.Crimson ' Aktif yazı rengi

                txtTahsilatTutari.ForeColor = Drawing.Color.Black
                txtParaUstuTutar.ForeColor = Drawing.Color.Black
                txtParaTutari.ForeColor = Drawing.Color.White

            Else
                _klavyeNerde = "T"
                txtTahsilatTutari.Focus()
                txtTahsilatTutari.SelectAll()
                txtTahsilatTutari.BackColor = Drawing.Color.Crimson ' Aktif yazı rengi
                txtParaUstuTutar.BackColor = Drawing.Color.White
                txtParaTutari.BackColor = Drawing.Color.White

                txtTahsilatTutari.ForeColor = Drawing.Color.White
                txtParaUstuTutar.ForeColor = Drawing.Color.Black
                txtParaTutari.ForeColor = Drawing.Color.Black
            End If
        Else
            _klavyeNerde = "T"
            txtTahsilatTutari.Focus()
            txtTahsilatTutari.SelectAll()
            txtTahsilatTutari.BackColor = Drawing.Color.Crimson ' Aktif yazı rengi
            txtParaUstuTutar.BackColor = Drawing.Color.White
            txtParaTutari.BackColor = Drawing.Color.White

            txtTahsilatTutari.ForeColor = Drawing.Color.White
            txtParaUstuTutar.ForeColor = Drawing.Color.Black
            txtParaTutari.ForeColor = Drawing.Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Makes the change box active with the same crimson-on-white scheme used by the other two
    ''' boxes.
    ''' </summary>
    Private Sub PARAUSTU_Click(sender As Object, e As EventArgs) Handles PARAUSTU.Click
        _klavyeNerde = "PU"
        txtParaUstuTutar.Focus()
        txtParaUstuTutar.SelectAll()
        txtTahsilatTutari.BackColor = Drawing.Color.White
        txtParaUstuTutar.BackColor = Drawing.Color.Crimson
        txtParaTutari.BackColor = Drawing.Color.White

        txtTahsilatTutari.ForeColor = Drawing.Color.Black
        txtParaUstuTutar.ForeColor = Drawing.Color.White
        txtParaTutari.ForeColor = Drawing.Color.Black
    End Sub

    ''' <summary>
    ''' Any change to the incoming amount recalculates the foreign-currency totals.
    ''' </summary>
    Private Sub GELEN_TUTAR_TextChanged(sender As Object, e As EventArgs) Handles txtTahsilIcinGelenTutar.TextChanged
        DovizTutariGoster()
    End Sub

    ''' <summary>
    ''' The discount text is refreshed after a currency is picked, and focus then returns to the
    ''' money box.
    ''' </summary>
    Private Sub TahsilatDovizAd_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles TahsilatDoviz.Closed
        TahsilatIndirimYazisi()
        txtParaTutari.Focus()
    End Sub

    ''' <summary>
    ''' Rate cache keyed by currency id. A rate of 1 is never stored, so it is fetched again on each
    ''' call.
    ''' </summary>
    Private ReadOnly _gosterimKurlari As Dictionary(Of Long, Decimal) = New Dictionary(Of Long, Decimal)

    ''' <summary>
    ''' A tahsilat argument of 0 means the amount is read from txtTahsilIcinGelenTutar. Entries
    ''' whose IsActive is False are shown in order in D1, D2 and D6; any beyond the third are
    ''' skipped. For example, 300 at a rate of 30 shows as the symbol followed by YuvarlaSatir(10).
    ''' </summary>
    Private Sub DovizTutariGoster(Optional tahsilat As Decimal = 0)

        If Sabitler.TahsilatEkranindaDovizKurlariGozukurmu Then
            If tahsilat = 0 Then
                tahsilat = CDec_(txtTahsilIcinGelenTutar.Text)
            End If
            Dim TahsilatIcinDovizlerListesi As List(Of DovizAdSembol) = DovizSembol.GetInstance.TahsilatEkraniDovizleri

            If IsNothing(TahsilatIcinDovizlerListesi) Then
                Return
            End If

            Dim sayac As Integer = 0
            For Each doviz As DovizAdSembol In TahsilatIcinDovizlerListesi
                If Not doviz.IsActive Then
                    If sayac = 0 Then
                        D1.Text = doviz.Sembol + YuvarlaSatir(tahsilat / GosterimKuru(doviz.Id)).ToString
                    ElseIf sayac = 1 Then
                        D2.Text = doviz.Sembol + YuvarlaSatir(tahsilat / GosterimKuru(doviz.Id)).ToString
                    ElseIf sayac = 2 Then
                        D6.Text = doviz.Sembol + YuvarlaSatir(tahsilat / GosterimKuru(doviz.Id)).ToString
                    End If
                    sayac += 1
                End If
            Next

            ' The second-screen line is rebuilt from the three labels with size and colour markup.
            ' The font size is 20 plus Sabitler.IkinciEkranArtiFont, and the line is updated only
            ' when more than one screen exists and that form is open.
            If Screen.AllScreens.Count > 1 Then

                If IsOpenedForm("IkinciEkranFrm") Then
                    IkinciEkranFrm.SON_SATIR.Text = " <size=" & (20 + Sabitler.IkinciEkranArtiFont) & "><color=yellow>" & D1.Text & "</color>   <color=red>" & D2.Text & "</color>  <color=blue>" & D6.Text & "</color></size>"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the cached rate when present. Otherwise it asks DblLocal.GetKur and caches the
    ''' result unless it equals 1.
    ''' </summary>
    Private Function GosterimKuru(dovizId As Long) As Decimal
        Dim kur As Decimal
        If _gosterimKurlari.TryGetValue(dovizId, kur) Then
            Return kur
        End If

        kur = DblLocal.GetKur(dovizId, 0)

        If kur <> 1 Then _gosterimKurlari(dovizId) = kur
        Return kur
    End Function

#Region "Duzenlemeler"
    ''' <summary>
    ''' Copies the button's caption into the collection amount and activates that box.
    ''' </summary>
    Private Sub S1_Click(sender As Object, e As EventArgs) Handles S1.Click
        txtTahsilatTutari.Text = S1.Text
        TutariSec()
    End Sub

    Private Sub S2_Click(sender As Object, e As EventArgs) Handles S2.Click
        txtTahsilatTutari.Text = S2.Text
        TutariSec()
    End Sub

#End Region

    ''' <summary>
    ''' Blocks the minus key so a negative collection amount cannot be typed; any error is logged
    ''' and not raised.
    ''' </summary>
    Private Sub TUTAR_TXT_Properties_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTahsilatTutari.KeyPress
        Try
            If e.KeyChar = "-"c Then e.Handled = True
        Catch ex As Exception
            GetLog("TahsilatFrm/KeyPress").WriteError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Splits the amount after subtracting IndirlenTutar, then rounds with Yuvarla. For example,
    ''' 100 with 10 discounted gives (100 − 10) / 2 = 45.
    ''' </summary>
    Private Sub BirBolu2Click(sender As Object, e As EventArgs) Handles birBolu2.Click
        txtTahsilatTutari.Text = Yuvarla((CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar) / 2).ToString
        bolunmusTahsilatTutari = txtTahsilatTutari.Text
    End Sub

    Private Sub BirBolu3Click(sender As Object, e As EventArgs) Handles birBolu3.Click
        txtTahsilatTutari.Text = Yuvarla((CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar) / 3).ToString
        bolunmusTahsilatTutari = txtTahsilatTutari.Text
    End Sub

    Private Sub BirBolu4Click(sender As Object, e As EventArgs) Handles birBolu4.Click
        txtTahsilatTutari.Text = Yuvarla((CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar) / 4).ToString
        bolunmusTahsilatTutari = txtTahsilatTutari.Text
    End Sub

    ''' <summary>
    ''' Asks for a whole number of shares without a decimal point. Zero or a negative result leaves
    ''' the amount unchanged, which also avoids dividing by zero. For example, 90 left after the
    ''' discount with 4 shares gives 22.5 before Yuvarla.
    ''' </summary>
    Private Sub BirBolunNClick(sender As Object, e As EventArgs) Handles birBolun.Click

        Using SayiGirisiFrm As New SayiGirisiFrm
            SayiGirisiFrm.girilenDeger.ToolTipTitle = "MASK_INT"
            SayiGirisiFrm.Ortala = True
            SayiGirisiFrm.NoktaGirileBilirmi = False
            SayiGirisiFrm.BASLIK_LBL.Name = "KACA_BOLUNECEK"
            SayiGirisiFrm.ACIKLAMA_LBL.Text = "1/n"
            SayiGirisiFrm.Barkod = String.Empty

            SayiGirisiFrm.ShowDialog()
            Dim miktar As Integer = CInt_(SayiGirisiFrm.girilenDeger.Text)

            If miktar > 0 Then
                txtTahsilatTutari.Text = Yuvarla((CDec_(txtTahsilIcinGelenTutar.Text) - IndirlenTutar) / miktar).ToString
                bolunmusTahsilatTutari = txtTahsilatTutari.Text
            End If

        End Using

    End Sub

    ' IndirlenTutar: the fuller property (it refreshes the discount label) stands in TahsilatFrm.2.vb

    ''' <summary>
    ''' A lone space typed into the address is cleared, so the field reads as empty.
    ''' </summary>
    Private Sub ADRES_TXT_TextChanged(sender As Object, e As EventArgs) Handles txtAdresTxt.TextChanged
        If txtAdresTxt.Text = " " Then
            txtAdresTxt.Text = String.Empty
        End If

    End Sub


    ''' <summary>
    ''' Layout is suspended for the whole user drag-resize and resumed in OnResizeEnd, so controls
    ''' are laid out once and not on every step; the two overrides must stay paired.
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
    ''' Returns the tab control to its first page and calls TopMost(True) on CallerManeger as the
    ''' form closes.
    ''' </summary>
    Private Sub TahsilatFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        TABKONTROL.SelectedTabPageIndex = 0

        CallerManeger.GetInstance.TopMost(True)
    End Sub

    ''' <summary>
    ''' Key presses in the tax number box are filtered by NumberTextKeyPress.
    ''' </summary>
    Private Sub txtVergiNumarasiTxt_Properties_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVergiNumarasiTxt.KeyPress
        NumberTextKeyPress(txtVergiNumarasiTxt, e)
    End Sub

    ''' <summary>
    ''' The country list is loaded the first time the box becomes visible without a data source, and
    ''' it is not reloaded after that.
    ''' </summary>
    Private Sub UlkeTxt_VisibleChanged(sender As Object, e As EventArgs) Handles UlkeTxt.VisibleChanged

        If UlkeTxt.Visible AndAlso IsNothing(UlkeTxt.Properties.DataSource) Then
            DblLocal.SetSearchLookUpEditData(UlkerKodlarData, UlkeTxt)
        End If
    End Sub

    Private Sub D2_Click(sender As Object, e As EventArgs) Handles D2.Click
        MsgBox(D2.Text)
    End Sub


End Class
