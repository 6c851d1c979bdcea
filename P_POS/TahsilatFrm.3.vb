Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.RichEdit.API.Native
Imports Newtonsoft.Json
Imports DevExpress.XtraGrid.Views.Base
Imports System.Deployment.Internal.CodeSigning
Imports YemekSepetiDto.OrderDetail
Imports Utility
Imports Extensions
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    Private _seriNoEtiketi As String

    ''' <summary>
    ''' Sizes the seven banknote buttons from one shared value, Sabitler.FontSizeTahsilat, which is
    ''' only measured while it is still zero. The longest caption among bn1 to bn200 is measured
    ''' against bn200, and 7 is subtracted. The fonts change only when the result is above 12. For
    ''' example, if GetFontSize returns 24, the stored value is 17 and every button gets Segoe UI
    ''' Bold 17. If it returns 18, the stored value is 11 and the designer fonts stay. Because 11 is
    ''' not zero, later openings do not measure again.
    ''' </summary>
    Private Sub ParaButonuYaziTipleriniAyarla()
        If Sabitler.FontSizeTahsilat = 0 Then
            Dim uzunluk As Integer = bn1.Text.Length
            Dim uzunButon As String = bn1.Text
            If bn5.Text.Length > uzunluk Then
                uzunluk = bn5.Text.Length
                uzunButon = bn5.Text
            End If
            If bn10.Text.Length > uzunluk Then
                uzunluk = bn10.Text.Length
                uzunButon = bn10.Text
            End If
            If bn20.Text.Length > uzunluk Then
                uzunluk = bn20.Text.Length
                uzunButon = bn20.Text
            End If
            If bn50.Text.Length > uzunluk Then
                uzunluk = bn50.Text.Length
                uzunButon = bn50.Text
            End If
            If bn100.Text.Length > uzunluk Then
                uzunluk = bn100.Text.Length
                uzunButon = bn100.Text
            End If
            If bn200.Text.Length > uzunluk Then
                uzunButon = bn200.Text
            End If
            ' The measurement runs only once per non-zero result. If GetFontSize returns exactly
            ' 7, the stored value is 0 and the next call measures again.
            Sabitler.FontSizeTahsilat = Sabitler.CInt_(FontModule.GetFontSize(bn200, uzunButon, 0, 10, 36) - 7, 0)
        End If
        ' Below or at 12 the computed size is judged too small and the buttons keep their designer
        ' fonts.
        If Sabitler.FontSizeTahsilat > 12 Then
            bn1.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn5.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn10.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn20.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn50.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn100.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn200.Font = New Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
        End If

    End Sub

    ''' <summary>
    ''' Prepares the screen each time it opens. It resets per-sale state, lays out the payment
    ''' cards, chooses the document type and fills the customer fields. It may then close the
    ''' payment by itself. The Finally block always runs, even if a step throws. It makes the form
    ''' visible, selects the amount and writes the opening timings.
    ''' </summary>
    Private Sub TahsilatFormu_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The previous open and setup flags are captured before YeniAcildiIse or later steps can
        ' change them, so AcilisOlcumunuYaz reports the state as it was on entry.
        Dim oncedenAcikmiydi = _yenmiAcildi
        Dim oncedenKurulumYapildimi = _ilkKurulumYapildi
        Dim acilisOlcumu = AcilisOlcumAni()
        ' A value of -1 marks a timing stage that was never reached. For example, olcumBasla stays
        ' -1 when the form is never shown because a card closes the payment automatically.
        Dim ekranGelsinOlcumu As Long = -1
        Dim olcumBasla As Long = -1
        Dim efaturmukellefimi As Boolean
        Try
            bolunmusTahsilatTutari = String.Empty
            _gosterimKurlari.Clear()

            CallerManeger.GetInstance.TopMost(False)
            TAHSILAT_INDIRIMI.Enabled = True
            ' The form stays transparent while controls are rebuilt, so the user does not see the
            ' intermediate layouts.
            Opacity = 0

            txtTahsilIcinGelenTutar.NumericValue = Sabitler.CDec_(txtTahsilatTutari.Text, Decimal.Zero)

            ' On a first open, YeniAcildiIse does the setup. On a reopen, the cards are rebuilt
            ' unless the same customer is back and is the default customer. They are always
            ' rebuilt when the sale carries points. For example, a reopen with the default
            ' customer and PuanPara 0 keeps the existing cards.
            If _yenmiAcildi Then
                YeniAcildiIse()
            Else
                If Not (_oncekiCariId = Carii.Id AndAlso (Not Carii.NotVasayilanCari)) OrElse Sabitler.Yuvarla(Pos_ekrani.PuanPara) > 0 Then
                    KartlariYerlestir()
                End If
            End If

            ekranGelsinOlcumu = AcilisOlcumAni()

            ' Starts from the configured default type. The chain below may override it. Each
            ' assignment to EditValue raises FIS_TIPI_TXT_EditValueChanged, which lays out the
            ' matching fields.
            FisTipiTxt.EditValue = Sabitler.DefaultFisTipi
            TahsilatDoviz.EditValue = Sabitler.DovizAdId
            ParaUstuDoviz.EditValue = Sabitler.DovizAdId

            _posEkranindanGelenTutar = Sabitler.CDec_(txtTahsilatTutari.Text, Decimal.Zero)

            ' An e-receipt sender cancels automatic closing: TahsilatiOtomatikKapatanKart is
            ' forced to 0, so the form is always shown. DoEvents lets it paint before the slower
            ' steps below. WinForms clamps the Opacity value of 100 to fully opaque.
            If (TahsilatiOtomatikKapatanKart = 0 OrElse (FactoryFatura.GetInstance.Gonderici.EFis)) Then
                TahsilatiOtomatikKapatanKart = 0
                Show()
                Application.DoEvents()
                Opacity = 100
                olcumBasla = AcilisOlcumAni()
            End If

            ' A negative amount, such as a return, locks the discount and both amount boxes so the
            ' total cannot be edited.
            If IsNumeric(txtTahsilIcinGelenTutar.Text) AndAlso Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, Decimal.Zero) < 0 Then
                TAHSILAT_INDIRIMI.Enabled = False
                txtParaTutari.Enabled = False
                txtTahsilatTutari.Enabled = False
            End If

            ' A temporary discount already set on the POS screen rules out a second discount here.
            If PosEkranindaGeciciIskontoVarmi Then
                TAHSILAT_INDIRIMI.Enabled = False
            End If

            Gosterge.GetInstance.TahsilatGiris(txtTahsilIcinGelenTutar.NumericValue.ToString("F" & Sabitler.YuvarlamasayisiAlt))
            ' The e-invoice taxpayer query runs only when the sender issues e-invoices and a real
            ' customer is chosen. Otherwise efaturmukellefimi stays False, which clears the
            ' taxpayer label below.
            If FactoryFatura.GetInstance.Gonderici.EFatura Then
                If (Carii.Id <> Sabitler.VarsayilanCari) Then
                    efaturmukellefimi = Sabitler.DblLocal.HasResult("EXEC POS_EFATURA_CARISIMI @ID=" & Carii.Id).Value
                End If
            End If

            EfaturaMukellefiYazizi(efaturmukellefimi)

            'Belge Tipi

            If (If(VarsayilanBasimTipi = 2, False, efaturmukellefimi)) Then
                ' An e-invoice taxpayer gets type 3, unless the configured default is 2. The
                ' serial field is locked to "$", and other types clear that marker again when they
                ' are chosen.
                txtSeriNoTxt.Text = "$"
                txtSeriNoTxt.Enabled = False
                FisTipiTxt.EditValue = 3
            ElseIf YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) AndAlso _posEkranindanGelenTutar > YazarKasaUtil.FisLimiti Then
                If VarsayilanBasimTipi = 2 Then
                    FisTipiTxt.EditValue = VarsayilanBasimTipi
                    txtVergiNumarasiTxt.Focus()
                Else
                    If FactoryFatura.GetInstance.Gonderici.EFatura Then
                        FisTipiTxt.EditValue = 4
                        txtVergiNumarasiTxt.Focus()
                    Else
                        FisTipiTxt.EditValue = 1
                        txtSeriNoTxt.Focus()
                    End If
                End If
            ElseIf YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
                ' Below the limit on a register, the configured default is used only if
                ' FisTipleriData has a row with that key. Otherwise the type falls back to 0.
                If VarsayilanBasimTipi > 0 Then
                    Dim rowFisTipi = Sabitler.FisTipleriData.Rows.Find(Sabitler.CInt_(VarsayilanBasimTipi, 0))
                    If Not IsNothing(rowFisTipi) Then
                        FisTipiTxt.EditValue = VarsayilanBasimTipi
                    Else
                        FisTipiTxt.EditValue = 0
                    End If
                Else
                    FisTipiTxt.EditValue = 0
                End If
            Else
                If VarsayilanBasimTipi > 0 Then
                    Dim rowFisTipi = Sabitler.FisTipleriData.Rows.Find(VarsayilanBasimTipi)
                    If Not IsNothing(rowFisTipi) Then
                        FisTipiTxt.EditValue = VarsayilanBasimTipi
                    End If
                End If
            End If


            ' The type is read back from the combo, not from the branch above. The change handler
            ' may have reverted it, for example to 0 when the expense-voucher right is refused.
            Dim BasimTipi = Sabitler.CInt_(FisTipiTxt.EditValue, 0)


            ' For type 1 with a real customer, the next document number comes from
            ' POS_FATURA_NO_VER for this PC. SERI is copied and SIRA is incremented. For example,
            ' SIRA 41 shows 42. A non-numeric SIRA leaves the number field untouched.
            If Carii.Id <> Sabitler.VarsayilanCari AndAlso BasimTipi = 1 Then

                Dim ds As DataTable = Sabitler.DblLocal.GetDataTable("POS_FATURA_NO_VER", New Hashtable From {
                                                        {"PC_ID", Sabitler.PcId}
                                                        }).Value
                Using ds
                    If Not IsNothing(ds) AndAlso ds.Rows.Count > 0 Then
                        txtSeriNoTxt.Text = ds.Rows(0).Item("SERI").ToString()
                        If IsNumeric(ds.Rows(0).Item("SIRA")) Then txtFisNumarasiTxt.Text = (Sabitler.CInt_(ds.Rows(0).Item("SIRA"), 0) + 1).ToString()
                    End If

                End Using
            ElseIf BasimTipi > 0 Then
                ' Every non-zero type switches to the second tab, except type 4 with an e-receipt
                ' sender, which stays on the first tab.
                If Not FactoryFatura.GetInstance.Gonderici.EFis OrElse (BasimTipi <> 4) Then
                    TABKONTROL.SelectedTabPageIndex = 1
                End If

                Dim rowFisTipi = Sabitler.FisTipleriData.Rows.Find(BasimTipi)
                If Not IsNothing(rowFisTipi) Then
                    ' The first tab takes the type's AD column as its caption, so the tab shows
                    ' which document will be printed.
                    TABKONTROL.TabPages(0).Text = rowFisTipi("AD").ToString()
                End If
            End If

            TahsilatlariGoster()
            DovizTutariGoster(Decimal.Zero)

            If Not String.IsNullOrWhiteSpace(Sabitler.SabitText.OzelKod) Then
                ULKE.Text = Sabitler.SabitText.OzelKod
            End If

            ' Focus follows the configured default type, not the type chosen above. For example, a
            ' configured default of 2 focuses the document number even when the limit rule chose
            ' another type.
            Select Case VarsayilanBasimTipi
                Case 1, 7

                    txtSeriNoTxt.Focus()

                Case 2

                    txtFisNumarasiTxt.Focus()

                Case 3, 4, 5

                    txtVergiNumarasiTxt.Focus()

            End Select


            ' A fixed incoming document type locks the combo, so the user cannot change the type
            ' the chain chose.
            If GelenBelgeTipiSabit Then
                FisTipiTxt.Enabled = False
            Else
                FisTipiTxt.Enabled = True
            End If

            BankaPosDovizDisable()

            ' Customer details stored for this sale fill the fields only after the type layout
            ' exists, so they land in fields that are already visible.
            BurdanBiFaturaBilgiKotrol()

            ' A card that closes the payment automatically finishes it here, before
            ' SetFisTipiBelgeBilgi refreshes the document details.
            If TahsilatiOtomatikKapatanKart <> 0 Then
                TahsilatiOtomatikKapat()
            End If
            SetFisTipiBelgeBilgi()
        Finally
            ' A form left at zero opacity, because the Show path was skipped or threw, is made
            ' fully opaque. Tab image and amount selection happen only when the user will interact
            ' with the form.
            If TahsilatiOtomatikKapatanKart = 0 Then
                If Math.Abs(Opacity - 0) < 1.0 Then
                    Opacity = 1
                End If
                TabResminiDegis()
                TutariSec(True)
            End If
            ' A configured default of 2 disables meal-voucher and account-picker buttons even when
            ' the change handler already re-enabled them.
            If VarsayilanBasimTipi = 2 Then
                YemekCekleriKontrol(status:=False)
            End If
            AcilisOlcumunuYaz(oncedenAcikmiydi, oncedenKurulumYapildimi, acilisOlcumu, ekranGelsinOlcumu, olcumBasla)
        End Try
    End Sub

    ''' <summary>
    ''' Copies name, tax number, tax office, email and address from the first POS_GECICI row of the
    ''' current sale into the form. Each field is overwritten only when the stored value is not
    ''' empty, so empty columns never blank out what the user typed.
    ''' </summary>
    Private Sub BurdanBiFaturaBilgiKotrol()
        Dim Result As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable($"SELECT MUSTERI_AD,VERGI_NUMARASI,VERGI_DAIRESI,EMAIL,ADRES FROM POS_GECICI WHERE ID ={Pos_ekrani.Id}")

        If (Result.NotNothing()) Then
            Dim MUSTERI_AD As String = Result.Value.Rows(0)("MUSTERI_AD").ToString()

            If (MUSTERI_AD.ExNotEmpty()) Then
                txtMusteriAdiTxt.Text = MUSTERI_AD
            End If

            Dim VERGI_NUMARASI As String = Result.Value.Rows(0)("VERGI_NUMARASI").ToString()

            If (VERGI_NUMARASI.ExNotEmpty()) Then
                txtVergiNumarasiTxt.Text = VERGI_NUMARASI
            End If

            Dim VERGI_DAIRESI As String = Result.Value.Rows(0)("VERGI_DAIRESI").ToString()

            If (VERGI_DAIRESI.ExNotEmpty()) Then
                txtVergiDairesiTxt.Text = VERGI_DAIRESI
            End If

            Dim EMAIL As String = Result.Value.Rows(0)("EMAIL").ToString()

            If (EMAIL.ExNotEmpty()) Then
                txtEmailTxt.Text = EMAIL
            End If

            Dim ADRES As String = Result.Value.Rows(0)("ADRES").ToString()

            If (ADRES.ExNotEmpty()) Then
                txtAdresTxt.Text = ADRES
            End If
        End If

    End Sub

    ''' <summary>
    ''' With the default True, the taxpayer label shows the fixed text in a bold 8-point font. False
    ''' empties it, and the font is left as it was.
    ''' </summary>
    Private Sub EfaturaMukellefiYazizi(Optional efaturaMukelefimi As Boolean = True)
        If (efaturaMukelefimi) Then
            E_FATURA_MEKELLEFIDIR.Text = Sabitler.SabitText.EFaturaMekelefidir
            E_FATURA_MEKELLEFIDIR.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
        Else
            E_FATURA_MEKELLEFIDIR.Text = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' When the type dropdown closes on an e-document type, the customer's e-taxpayer status is
    ''' checked first. The document details are then refreshed for every type.
    ''' </summary>
    Private Sub FisTipiTxt_Closed(sender As Object, e As ClosedEventArgs) Handles FisTipiTxt.Closed
        If Ebelgemi() Then
            EmukellefKotrol()
        End If
        SetFisTipiBelgeBilgi()
    End Sub

    ''' <summary>
    ''' Reacts to every type change, including those made in code. It blocks forbidden expense
    ''' vouchers, renames the first tab and shows only the rows and fields the chosen type needs.
    ''' DIGER_PANEL row heights of 0 collapse rows, so hidden fields take no space.
    ''' </summary>
    Private Sub FIS_TIPI_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles FisTipiTxt.EditValueChanged
        Dim FisTipi As Integer = Sabitler.CInt_(FisTipiTxt.EditValue, 0)

        ' When expense vouchers are forbidden, choosing type 2 reverts to the previous value. That
        ' revert fires this handler again with the old type, and the exit stops the rest of this
        ' pass.
        If (GiderPusulasiYapilaMaz AndAlso FisTipi = 2) Then
            FisTipiTxt.EditValue = FisTipiTxt.OldEditValue
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If


        If FisTipiTxt.Text.ToString.ExNotEmpty() Then
            TABKONTROL.TabPages(0).Text = FisTipiTxt.Text
        End If

        ' Meal-voucher buttons are re-enabled on every change. Only type 2 disables them again
        ' further down.
        YemekCekleriKontrol(status:=True)

        If SERI_NO.Text = "ETTN" Then
            SERI_NO.Text = _seriNoEtiketi
            txtSeriNoTxt.Text = String.Empty
        End If

        Select Case FisTipi
            Case 0
                ' A 507-type register shows the tax fields for type 0 and locks the serial to "$".
                ' YolcuBeraberAlanGoster(False) hides country and phone and collapses row 8, so
                ' those assignments must come after the call to show them again.
                If YazarkasaMarkalariEctensions.Is507(YazarKasaUtil.Marka) Then
                    txtSeriNoTxt.Visible = False
                    SERI_NO.Visible = False
                    txtFisNumarasiTxt.Visible = False
                    BELGE_NUMARASI.Visible = False
                    txtVergiNumarasiTxt.Visible = True
                    VERGI_NUMARASI.Visible = True
                    txtENAZ_7_KAREKTER.Visible = False
                    txtONVEYA_11_KAREKTER.Visible = True
                    txtSeriNoTxt.Text = "$"
                    txtSeriNoTxt.Enabled = False
                    txtVergiDairesiTxt.Visible = True
                    VERGI_DAIRESI_A.Visible = True
                    ADRES.Visible = True
                    txtAdresTxt.Visible = True
                    EMAIL.Visible = True
                    txtEmailTxt.Visible = True
                    YolcuBeraberAlanGoster(goster:=False)
                    UlkeTxt.Visible = True
                    ULKE.Visible = True

                    ULKE.Visible = True
                    UlkeTxt.Visible = True
                    TELEFON.Visible = True
                    txtTELEFON.Visible = True

                    DIGER_PANEL.RowStyles(1).Height = 0
                    DIGER_PANEL.RowStyles(2).Height = 0
                    DIGER_PANEL.RowStyles(3).Height = 30
                    DIGER_PANEL.RowStyles(4).Height = 17
                    DIGER_PANEL.RowStyles(5).Height = 30
                    DIGER_PANEL.RowStyles(6).Height = 30
                    DIGER_PANEL.RowStyles(7).Height = 30
                    DIGER_PANEL.RowStyles(8).Height = 30
                    DIGER_PANEL.RowStyles(11).Height = 30
                    txtVergiNumarasiTxt.Focus()
                Else
                    ' Other registers collapse rows 1 to 7 and hide every customer and tax field
                    ' for type 0. A leftover "$" serial is cleared so it is not printed.
                    txtSeriNoTxt.Visible = False
                    SERI_NO.Visible = False
                    txtFisNumarasiTxt.Visible = False
                    BELGE_NUMARASI.Visible = False
                    txtVergiNumarasiTxt.Visible = False
                    VERGI_NUMARASI.Visible = False
                    txtENAZ_7_KAREKTER.Visible = False
                    txtONVEYA_11_KAREKTER.Visible = False
                    DIGER_PANEL.RowStyles(1).Height = 0
                    DIGER_PANEL.RowStyles(2).Height = 0
                    DIGER_PANEL.RowStyles(3).Height = 0
                    DIGER_PANEL.RowStyles(4).Height = 0
                    DIGER_PANEL.RowStyles(5).Height = 0
                    DIGER_PANEL.RowStyles(6).Height = 0
                    DIGER_PANEL.RowStyles(7).Height = 0
                    txtVergiDairesiTxt.Visible = False
                    VERGI_DAIRESI_A.Visible = False
                    ADRES.Visible = False
                    txtAdresTxt.Visible = False
                    EMAIL.Visible = False
                    txtEmailTxt.Visible = False
                    YolcuBeraberAlanGoster(goster:=False)

                    If txtSeriNoTxt.Text = "$" Then
                        txtSeriNoTxt.Text = String.Empty
                    End If

                End If

            ' Types 1 and 7 show serial, number and tax fields and unlock the serial. A "$" left
            ' by a locked type is cleared first.
            Case 1, 7

                txtSeriNoTxt.Visible = True
                SERI_NO.Visible = True
                txtFisNumarasiTxt.Visible = True
                BELGE_NUMARASI.Visible = True
                txtVergiNumarasiTxt.Visible = True
                VERGI_NUMARASI.Visible = True
                txtENAZ_7_KAREKTER.Visible = True
                txtONVEYA_11_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 30
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 30
                DIGER_PANEL.RowStyles(4).Height = 17
                DIGER_PANEL.RowStyles(5).Height = 30
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30
                If txtSeriNoTxt.Text = "$" Then
                    txtSeriNoTxt.Text = String.Empty
                End If

                txtSeriNoTxt.Enabled = True

                txtVergiDairesiTxt.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(goster:=False)
                txtSeriNoTxt.Focus()

            Case 2
                ' Without the GIDER_PUSULASI right, a password prompt must return a non-blank Ad.
                ' Otherwise the type is reset to 0, which re-enters this handler with the type 0
                ' layout, and this pass stops.
                If Not Sabitler.Yetki.GiderPusulasi Then
                    Dim adsoyadval As Boolean = False
                    Using SifreSorFrm
                        SifreSorFrm.SorulanYetki = "GIDER_PUSULASI"
                        SifreSorFrm.ShowDialog()
                        If Not String.IsNullOrWhiteSpace(SifreSorFrm.Ad) Then
                            adsoyadval = True
                        End If
                    End Using
                    If Not adsoyadval Then
                        FisTipiTxt.EditValue = 0
                        Exit Sub
                    End If
                End If


                txtSeriNoTxt.Visible = False
                SERI_NO.Visible = False
                txtFisNumarasiTxt.Visible = True
                BELGE_NUMARASI.Visible = True
                txtVergiNumarasiTxt.Visible = False
                VERGI_NUMARASI.Visible = False
                txtONVEYA_11_KAREKTER.Visible = False
                txtENAZ_7_KAREKTER.Visible = True
                ' Of rows 1 to 7, only row 2 stays open for type 2, keeping the document number.
                ' Meal-voucher buttons are disabled at the end.
                DIGER_PANEL.RowStyles(1).Height = 0
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 0
                DIGER_PANEL.RowStyles(4).Height = 0
                DIGER_PANEL.RowStyles(5).Height = 0
                DIGER_PANEL.RowStyles(6).Height = 0
                DIGER_PANEL.RowStyles(7).Height = 0

                If txtSeriNoTxt.Text = "$" Then
                    txtSeriNoTxt.Text = String.Empty
                End If

                txtVergiDairesiTxt.Visible = False
                VERGI_DAIRESI_A.Visible = False
                ADRES.Visible = False
                txtAdresTxt.Visible = False
                EMAIL.Visible = False
                txtEmailTxt.Visible = False
                YolcuBeraberAlanGoster(goster:=False)
                txtFisNumarasiTxt.Focus()
                YemekCekleriKontrol(status:=False)
            ' Types 3, 4 and 5 use the tax number instead of a document number. The serial is
            ' locked to "$", which other types clear again.
            Case 3, 4, 5
                txtSeriNoTxt.Visible = True
                SERI_NO.Visible = True
                txtFisNumarasiTxt.Visible = False
                BELGE_NUMARASI.Visible = False
                txtVergiNumarasiTxt.Visible = True
                VERGI_NUMARASI.Visible = True
                txtENAZ_7_KAREKTER.Visible = False
                txtONVEYA_11_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 30
                DIGER_PANEL.RowStyles(2).Height = 0
                DIGER_PANEL.RowStyles(3).Height = 30
                DIGER_PANEL.RowStyles(4).Height = 17
                DIGER_PANEL.RowStyles(5).Height = 30
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30

                txtSeriNoTxt.Text = "$"
                txtSeriNoTxt.Enabled = False

                txtVergiDairesiTxt.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(goster:=False)
                txtVergiNumarasiTxt.Focus()
            ' Type 8 collapses rows 1 to 5, hides tax and customer-type fields and keeps address
            ' and email. YolcuBeraberAlanGoster(True) opens rows 8 to 10 for passport, country and
            ' phone.
            Case 8

                txtSeriNoTxt.Visible = False
                SERI_NO.Visible = False
                txtFisNumarasiTxt.Visible = False
                BELGE_NUMARASI.Visible = False
                txtVergiNumarasiTxt.Visible = False
                VERGI_NUMARASI.Visible = False
                txtVergiDairesiTxt.Visible = False
                VERGI_DAIRESI_A.Visible = False
                txtMusteriTipiLbl.Visible = False
                txtENAZ_7_KAREKTER.Visible = False
                txtONVEYA_11_KAREKTER.Visible = False
                DIGER_PANEL.RowStyles(1).Height = 0
                DIGER_PANEL.RowStyles(2).Height = 0
                DIGER_PANEL.RowStyles(3).Height = 0
                DIGER_PANEL.RowStyles(4).Height = 0
                DIGER_PANEL.RowStyles(5).Height = 0
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30

                txtSeriNoTxt.Text = "$"
                txtSeriNoTxt.Enabled = False
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(goster:=True)
                txtPASAPORT_NO_TXT.Focus()

            ' Types 9, 10 and 11 show every field. The serial label becomes ETTN, and the field is
            ' filled from E_FATURA_GIDIS_KODU_GECICI of the current sale, replacing anything
            ' typed.
            Case 9, 10, 11
                txtSeriNoTxt.Visible = True
                SERI_NO.Visible = True
                txtFisNumarasiTxt.Visible = True
                BELGE_NUMARASI.Visible = True
                txtVergiNumarasiTxt.Visible = True
                VERGI_NUMARASI.Visible = True
                txtENAZ_7_KAREKTER.Visible = True
                txtONVEYA_11_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 30
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 30
                DIGER_PANEL.RowStyles(4).Height = 17
                DIGER_PANEL.RowStyles(5).Height = 30
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30
                If txtSeriNoTxt.Text = "$" Then
                    txtSeriNoTxt.Text = String.Empty
                End If
                txtSeriNoTxt.Enabled = True
                txtVergiDairesiTxt.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(goster:=False)


                _seriNoEtiketi = SERI_NO.Text
                SERI_NO.Text = "ETTN"
                txtSeriNoTxt.Text = Sabitler.DblLocal.GetString("SELECT E_FATURA_GIDIS_KODU_GECICI FROM POS_GECICI WHERE ID =" & Pos_ekrani.Id)
        End Select
    End Sub

    ''' <summary>
    ''' Only on a cash register, enables or disables the meal-voucher and account-picker buttons.
    ''' Every control in panelKartlar must be a MyTahsilatButon, or the loop fails with a cast
    ''' error.
    ''' </summary>
    Private Sub YemekCekleriKontrol(status As Boolean)
        If YazarkasaMarkalariEctensions.IsKasa(YazarKasaUtil.Marka) Then
            For Each buton As MyTahsilatButon In panelKartlar.Controls
                If buton.Info.KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI OrElse buton.Info.KartTipi = TahsilatButonInfo.Tip.TAHSILAT_CARISI_SECICI Then
                    buton.Enabled = status
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides passport number, passport date, country and phone together. Rows 8 to 10 open
    ''' to 30 or collapse to 0, and row 11 is not touched.
    ''' </summary>
    Private Sub YolcuBeraberAlanGoster(goster As Boolean)

        PASAPORT_NO.Visible = goster
        txtPASAPORT_NO_TXT.Visible = goster
        PASAPORT_TARIH.Visible = goster
        PASAPORT_TARIH_TXT.Visible = goster
        ULKE.Visible = goster
        UlkeTxt.Visible = goster
        txtTELEFON.Visible = goster
        TELEFON.Visible = goster

        If goster Then
            DIGER_PANEL.RowStyles(8).Height = 30
            DIGER_PANEL.RowStyles(9).Height = 30
            DIGER_PANEL.RowStyles(10).Height = 30
        Else
            DIGER_PANEL.RowStyles(8).Height = 0
            DIGER_PANEL.RowStyles(9).Height = 0
            DIGER_PANEL.RowStyles(10).Height = 0
        End If
    End Sub

    ''' <summary>
    ''' A prepaid-card customer whose balance covers the amount gets the prepaid card layout. For
    ''' example, a balance of 80 against 100 falls back to the normal layout, and the full incoming
    ''' amount is copied into the payment amount first.
    ''' </summary>
    Private Sub KartlariYerlestir()
        If Carii.NotVasayilanCari AndAlso Carii.OnOdemeliKart Then
            If (Carii.OnOdemeBakiyesi() >= Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, Decimal.Zero)) Then
                KartlariYerlestirOnOdemeli()
            Else
                txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                KartlariYerlestirNormal()
            End If
        Else
            KartlariYerlestirNormal()
        End If
    End Sub

    ''' <summary>
    ''' The points button needs register support and at least 1 unit of point money. Prepaid-card
    ''' customers never get it.
    ''' </summary>
    Private Function AktifMiPuanButon() As Boolean
        If YazarkasaMarkalariEctensions.HasPuan(YazarKasaUtil.Marka) AndAlso Pos_ekrani.PuanPara >= 1 Then
            If Not Carii.OnOdemeliKart Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The credit button needs a real customer with credit allowed and no prepaid card, plus user
    ''' right and register support. The risk also matters: a risk of 0 with RiskDavranisi 2 disables
    ''' it, while any positive risk, or another behavior value, enables it.
    ''' </summary>
    Private Function AktifMiVeresiyeButon() As Boolean
        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez AndAlso Not Carii.OnOdemeliKart Then
            If (Carii.Risk > 0 OrElse Carii.RiskDavranisi <> 2) AndAlso Sabitler.Yetki.Veresiye AndAlso YazarkasaMarkalariEctensions.HasVeresiye(YazarKasaUtil.Marka) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The balance button needs both the credit and balance-payment rights and a positive prepaid
    ''' balance. Unlike the credit button, prepaid-card customers are not excluded.
    ''' </summary>
    Private Function AktifMiBakiyeButon() As Boolean
        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez AndAlso Sabitler.Yetki.Veresiye AndAlso Sabitler.Yetki.BakiyeIleTahsilat AndAlso YazarkasaMarkalariEctensions.HasBakiye(YazarKasaUtil.Marka) Then
            If Carii.OnOdemeBakiyesi() > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' The coupon button needs the user's coupon right, a customer without a prepaid card and
    ''' coupons marked as usable.
    ''' </summary>
    Private Function AktifMiKuponButon() As Boolean
        If Sabitler.Yetki.Kupon AndAlso Not Carii.OnOdemeliKart AndAlso Sabitler.KuponKullanilaBilirmi.Kullanilir Then
            Return True
        End If
        Return False
    End Function

End Class
