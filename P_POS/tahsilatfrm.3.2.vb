' Sets up and drives a form that takes an amount passed in from Pos_ekrani, with denomination
' buttons, fixed-amount buttons, currency lookups and a document-type selector whose choice
' reshapes the customer and document fields on DIGER_PANEL. Load runs the one-time setup in
' YeniAcildiIse only while _yenmiAcildi is set, then picks a starting document type and fills
' series, number and customer details from the database. Changing the document type re-runs the
' visibility and row-height logic in FIS_TIPI_TXT_EditValueChanged. The AktifMi functions each
' combine customer flags, user permissions and cash-register capabilities to decide whether one
' payment button is usable. Sabitler.FontSizeTahsilat is shared state: it is computed once and
' reused on later openings.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Extensions

Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

#Region "Open"

    ''' <summary>
    ''' One-time initialisation, called from Load only while _yenmiAcildi is True. The flag is
    ''' cleared at the end so later Loads skip it. Layout is suspended so the many control changes
    ''' below lay out once, at ResumeLayout.
    ''' </summary>
    Private Sub YeniAcildiIse()

        Sabitler.Dil.Change(Me)
        Me.SuspendLayout()

        ' The three amount editors share one EditValueChanging handler. It is attached only here,
        ' on the one-time path. Attaching it again on a later Load would add a duplicate, and the
        ' handler would then run twice per edit.
        AddHandler txtTahsilatTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        AddHandler txtParaTutari.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
        AddHandler txtParaUstuTutar.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan


        bn.Text = ".".ToString
        ' The denomination captions come from settings. Their lengths decide the font size
        ' computed below.
        bn1.Text = Sabitler.PosPara1
        bn5.Text = Sabitler.PosPara5
        bn10.Text = Sabitler.PosPara10
        bn20.Text = Sabitler.PosPara20
        bn50.Text = Sabitler.PosPara50
        bn100.Text = Sabitler.PosPara100
        bn200.Text = Sabitler.PosPara200

        ' A fixed-amount setting of zero or less hides S1 and lets ODEME_IPTAL span two columns to
        ' fill the gap. CInt throws if the setting is not numeric text.
        If CInt(Sabitler.PosSabitTutar1) > 0 Then
            S1.Text = Sabitler.PosSabitTutar1
        Else
            S1.Visible = False
            S1.Enabled = False
            rakam_panel.SetColumnSpan(ODEME_IPTAL, 2)
        End If

        ' Same rule for S2. When S2 is hidden, C spans two rows instead.
        If CInt(Sabitler.PosSabitTutar2) > 0 Then
            S2.Text = Sabitler.PosSabitTutar2
        Else
            S2.Visible = False
            S2.Enabled = False
            rakam_panel.SetRowSpan(C, 2)
        End If

        ' Zero means the size has not been computed yet. The result is cached in Sabitler, so
        ' later openings skip the measurement. The search keeps the earlier button when caption
        ' lengths tie.
        If Sabitler.FontSizeTahsilat = 0 Then
            Dim maxLen As Integer = bn1.Text.Length
            Dim maxTxt As String = bn1.Text
            If bn5.Text.Length > maxLen Then
                maxLen = bn5.Text.Length
                maxTxt = bn5.Text
            End If
            If bn10.Text.Length > maxLen Then
                maxLen = bn10.Text.Length
                maxTxt = bn10.Text
            End If
            If bn20.Text.Length > maxLen Then
                maxLen = bn20.Text.Length
                maxTxt = bn20.Text
            End If
            If bn50.Text.Length > maxLen Then
                maxLen = bn50.Text.Length
                maxTxt = bn50.Text
            End If
            If bn100.Text.Length > maxLen Then
                maxLen = bn100.Text.Length
                maxTxt = bn100.Text
            End If
            If bn200.Text.Length > maxLen Then
                maxTxt = bn200.Text
            End If
            ' The longest caption is measured on bn200 with the arguments 0, 10 and 36. Seven is
            ' subtracted, and 0 is the fallback if conversion fails. For example, a measured 24
            ' caches 17.
            Sabitler.FontSizeTahsilat = Sabitler.CInt_(FontModule.GetFontSize(bn200, maxTxt,
                                              0, 10, 36) - 7, 0)
        End If

        ' Only a size above 12 replaces the designer fonts. A cached 17 gives every denomination
        ' button Segoe UI 17 bold, while 12 or less leaves the design-time fonts untouched.
        If Sabitler.FontSizeTahsilat > 12 Then
            bn1.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn5.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn10.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn20.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn50.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn100.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
            bn200.Font = New Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, FontStyle.Bold)
        End If

        ' Both currency lookups are bound to the same DovizAldariData table with DovizAdId as
        ' default. Load later resets all three lookups to their defaults on every opening.
        Sabitler.DblLocal.SetLookUpEditData(Sabitler.FisTipleriData, FisTipiTxt, Sabitler.DefaultFisTipi)
        Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, TahsilatDoviz, _
                                            Sabitler.DovizAdId)
        Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, ParaUstuDoviz, _
                                            Sabitler.DovizAdId)

        KartlariYerlestir()

        ' On screens 1024 pixels wide or narrower, the form stretches from AcilanFormLeft to the
        ' right edge at the top. Otherwise it is 1024 wide and centred. For example, a 1920x1080
        ' screen and a height of 700 place it at (448, 190).
        If Sabitler.ScreenW <= 1024 Then
            Me.Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
            Me.Location = New Drawing.Point(Sabitler.AcilanFormLeft, 0)
        Else
            Me.Width = 1024
            Me.Location = New Drawing.Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        End If

        Me.ResumeLayout()
        _yenmiAcildi = False
    End Sub




    ''' <summary>
    ''' The form starts fully transparent so the setup below is not seen half-built. The Finally
    ''' block makes it visible and selects the amount even if a step throws, unless an auto-closing
    ''' card is set.
    ''' </summary>
    Private Sub TahsilatFormu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CallerManeger.GetInstance.TopMost(False)
            TAHSILAT_INDIRIMI.Enabled = True
            Me.Opacity = 0
            ' The incoming amount is copied before KartlariYerlestir runs, because that method
            ' compares the prepaid balance against this copy and may write it back into
            ' txtTahsilatTutari.
            txtTahsilIcinGelenTutar.Text = txtTahsilatTutari.Text
            If _yenmiAcildi Then
                YeniAcildiIse()
            Else
                ' On a reopening, the cards are rebuilt only if the customer changed, the customer
                ' is not the default one, or the rounded points value is above zero. Otherwise the
                ' previous card layout stays.
                If _oncekiCariId <> Carii.Id OrElse Carii.NotVasayilanCari OrElse Sabitler.Yuvarla(Pos_ekrani.PuanPara) > 0 Then
                    KartlariYerlestir()
                End If
            End If

            FisTipiTxt.EditValue = Sabitler.DefaultFisTipi
            TahsilatDoviz.EditValue = Sabitler.DovizAdId
            ParaUstuDoviz.EditValue = Sabitler.DovizAdId

            ' A non-numeric amount becomes 0 here. The value is compared against the register's
            ' receipt limit below.
            _posEkranindanGelenTutar = Sabitler.CDec_(txtTahsilatTutari.Text, 0)

            ' The form is shown early, with the message queue pumped so it paints before the
            ' database calls below. This happens when no auto-closing card is set, or when the
            ' sender is EFis. Zeroing the field also stops TahsilatiOtomatikKapat from running
            ' later in this Load.
            If TahsilatiOtomatikKapatanKart = 0 OrElse FactoryFatura.GetInstance.Gonderici.EFis Then
                TahsilatiOtomatikKapatanKart = 0
                MyBase.Show()
                Application.DoEvents()
                Me.Opacity = 100
            End If

            ' A negative incoming amount disables the discount button and both amount editors.
            ' Non-numeric text leaves them enabled.
            If IsNumeric(txtTahsilIcinGelenTutar.Text) AndAlso Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0) < 0 Then
                TAHSILAT_INDIRIMI.Enabled = False
                txtParaTutari.Enabled = False
                txtTahsilatTutari.Enabled = False
            End If

            If PosEkranindaGeciciIskontoVarmi Then
                TAHSILAT_INDIRIMI.Enabled = False
            End If

            Gosterge.GetInstance.TahsilatGiris(txtTahsilIcinGelenTutar.Text)

            ' The e-invoice customer check runs only for an e-invoice sender and a non-default
            ' customer. In every other case the status stays False and the label is cleared.
            Dim mukellefimi As Boolean = False
            If FactoryFatura.GetInstance.Gonderici.EFatura AndAlso _
                                Carii.Id <> Sabitler.VarsayilanCari Then

                mukellefimi = Sabitler.DblLocal.HasResult("EXEC POS_EFATURA_CARISIMI @ID=" & CStr(Carii.Id)).Value
            End If

            EfaturaMukellefiYazizi(mukellefimi)

            ' Document type precedence. First, an e-invoice customer gets type 3 with a locked "$"
            ' series unless the default print type is GiderPusulasi. Second, on a register, an
            ' amount over FisLimiti forces 4 for an e-invoice sender and 1 otherwise. For example,
            ' a limit of 1000 and an amount of 1500 without e-invoice gives 1. Third, below the
            ' limit, the default print type is used if it exists in FisTipleriData, else 0.
            If VarsayilanBasimTipi <> BasimTipi.GiderPusulasi AndAlso mukellefimi Then
                txtSeriNoTxt.Text = "$".ToString
                txtSeriNoTxt.Enabled = False

                FisTipiTxt.EditValue = 3
            Else
                If YazarKasaUtil.Marka.IsKasa Then
                    If _posEkranindanGelenTutar > YazarKasaUtil.FisLimiti Then
                        If FactoryFatura.GetInstance.Gonderici.EFatura Then
                            FisTipiTxt.EditValue = 4
                            txtVergiNumarasiTxt.Focus()
                        Else
                            FisTipiTxt.EditValue = 1
                            txtSeriNoTxt.Focus()
                        End If
                    ElseIf VarsayilanBasimTipi > 0 Then
                        If Not IsNothing(Sabitler.FisTipleriData.Rows.Find(Sabitler.CInt_(VarsayilanBasimTipi, 0))) Then
                            FisTipiTxt.EditValue = VarsayilanBasimTipi
                        Else
                            FisTipiTxt.EditValue = 0
                        End If
                    Else
                        FisTipiTxt.EditValue = 0
                    End If
                Else
                    ' Off a register, an unknown default print type leaves DefaultFisTipi, set
                    ' above, in place.
                    If VarsayilanBasimTipi > 0 Then
                        If Not IsNothing(Sabitler.FisTipleriData.Rows.Find(VarsayilanBasimTipi)) Then
                            FisTipiTxt.EditValue = VarsayilanBasimTipi
                        End If
                    End If
                End If
            End If

            Dim secilenFisTipi As Integer = Sabitler.CInt_(FisTipiTxt.EditValue, 0)
            ' For type 1 with a real customer, the next series and number come from
            ' POS_FATURA_NO_VER for this PC. The number is SIRA plus one, so 41 gives 42. A
            ' non-numeric SIRA leaves the number box as it was, and an empty result changes
            ' nothing.
            If Carii.Id <> Sabitler.VarsayilanCari AndAlso secilenFisTipi = 1 Then

                Using tb As DataTable = Sabitler.DblLocal.GetDataTable("POS_FATURA_NO_VER", _
                                    New Hashtable() From {{"PC_ID", Sabitler.PcId}}).Value
                    If Not IsNothing(tb) AndAlso tb.Rows.Count > 0 Then
                        txtSeriNoTxt.Text = tb.Rows(0)("SERI").ToString
                        If IsNumeric(tb.Rows(0)("SIRA")) Then
                            txtFisNumarasiTxt.Text = (Sabitler.CInt_(tb.Rows(0)("SIRA"), 0) + 1).ToString
                        End If
                    End If
                End Using

            ElseIf secilenFisTipi > 0 Then
                ' Other positive types switch to the second tab, except type 4 with an EFis
                ' sender. The first tab is then titled from the AD column of the matching type
                ' row.
                If Not (True = FactoryFatura.GetInstance.Gonderici.EFis AndAlso secilenFisTipi = 4) Then
                    TABKONTROL.SelectedTabPageIndex = 1
                End If
                Dim drFisTipi As DataRow = Sabitler.FisTipleriData.Rows.Find(secilenFisTipi)
                If Not IsNothing(drFisTipi) Then
                    TABKONTROL.TabPages(0).Text = drFisTipi.Item("AD").ToString
                End If
            End If

            TahsilatlariGoster()
            DovizTutariGoster(0)
            If Not String.IsNullOrWhiteSpace(Sabitler.SabitText.OzelKod) Then
                ULKE.Text = Sabitler.SabitText.OzelKod
            End If
            ' This focus runs after the focus calls in the type selection above, so it overrides
            ' them whenever the default print type matches one of these cases.
            Select Case VarsayilanBasimTipi
                Case BasimTipi.SatisFaturasi, BasimTipi.SgkFatura
                    txtSeriNoTxt.Focus()
                Case BasimTipi.GiderPusulasi
                    txtFisNumarasiTxt.Focus()
                Case BasimTipi.Iade, BasimTipi.TekrarEtrokList, BasimTipi.EIrsaliye
                    txtVergiNumarasiTxt.Focus()
            End Select
            If GelenBelgeTipiSabit Then
                FisTipiTxt.Enabled = False
            Else
                FisTipiTxt.Enabled = True
            End If
            BankaPosDovizDisable()

            ' Customer details saved on the POS record are applied after the type-driven field
            ' changes, so they are not cleared by them.
            BurdanBiFaturaBilgiKotrol()

            ' This is reached with a non-zero value only when the earlier check did not zero it,
            ' which means a card is set and the sender is not EFis. VB treats any non-zero Integer
            ' as True here.
            If TahsilatiOtomatikKapatanKart Then
                TahsilatiOtomatikKapat()
            End If

            SetFisTipiBelgeBilgi()
        Finally
            ' The form is forced visible only when it is not auto-closing. An opacity still below
            ' 1 is raised to 1 before the tab image and amount selection are refreshed.
            If TahsilatiOtomatikKapatanKart = 0 Then
                If Math.Abs(Me.Opacity - 0) < 1 Then
                    Me.Opacity = 1
                End If
                TabResminiDegis()
                TutariSec(True)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Reads the saved customer fields of the current POS_GECICI row, keyed by Pos_ekrani.Id. A
    ''' value replaces the form text only when it is non-empty, so whatever is already in a box
    ''' survives an empty column.
    ''' </summary>
    Private Sub BurdanBiFaturaBilgiKotrol()
        Dim dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable(
            "SELECT MUSTERI_AD,VERGI_NUMARASI,VERGI_DAIRESI,EMAIL,ADRES FROM POS_GECICI WHERE ID =" & CStr(Pos_ekrani.Id))
        If dt.NotNothing Then

            Dim Musteriadi As String = dt.Value.Rows(0)("MUSTERI_AD").ToString
            If Musteriadi.ExNotEmpty Then
                txtMusteriAdiTxt.Text = Musteriadi
            End If

            Dim Numara As String = dt.Value.Rows(0)("VERGI_NUMARASI").ToString
            If Numara.ExNotEmpty Then
                txtVergiNumarasiTxt.Text = Numara
            End If

            Dim dairesi As String = dt.Value.Rows(0)("VERGI_DAIRESI").ToString
            If dairesi.ExNotEmpty Then
                txtVergiDairesiTxt.Text = dairesi
            End If

            Dim email As String = dt.Value.Rows(0)("EMAIL").ToString
            If email.ExNotEmpty Then
                txtEmailTxt.Text = email
            End If

            Dim adres As String = dt.Value.Rows(0)("ADRES").ToString
            If adres.ExNotEmpty Then
                txtAdresTxt.Text = adres
            End If
        End If
    End Sub

    ''' <summary>
    ''' True shows the fixed e-invoice text in bold 8 pt Segoe UI Semibold. False blanks the label.
    ''' The parameter defaults to True.
    ''' </summary>
    Private Sub EfaturaMukellefiYazizi(Optional efaturaMukelefimi As Boolean = True)
        If efaturaMukelefimi Then
            E_FATURA_MEKELLEFIDIR.Text = Sabitler.SabitText.EFaturaMekelefidir
            E_FATURA_MEKELLEFIDIR.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Bold)
        Else
            E_FATURA_MEKELLEFIDIR.Text = String.Empty
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Runs when the dropdown closes, after EditValueChanged has already rearranged the fields. It
    ''' re-checks the e-document customer only for e-document types, then refreshes the document
    ''' information.
    ''' </summary>
    Private Sub FisTipiTxt_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles FisTipiTxt.Closed
        If Ebelgemi() Then
            EmukellefKotrol()
        End If
        SetFisTipiBelgeBilgi()
    End Sub

    ''' <summary>
    ''' A forbidden GiderPusulasi is undone by restoring OldEditValue, which re-raises this handler
    ''' with the previous type. Returning early keeps the rejected type's layout from being applied.
    ''' </summary>
    Private Sub FIS_TIPI_TXT_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FisTipiTxt.EditValueChanged
        Dim fisTipi As Integer = Sabitler.CInt_(FisTipiTxt.EditValue, 0)

        If GiderPusulasiYapilaMaz AndAlso fisTipi = BasimTipi.GiderPusulasi Then
            FisTipiTxt.EditValue = FisTipiTxt.OldEditValue
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return
        End If
        ' The first tab's title mirrors the selected type's text whenever that text is not empty.
        If FisTipiTxt.Text.ToString.ExNotEmpty Then
            TABKONTROL.TabPages(0).Text = FisTipiTxt.Text
        End If

        ' Each case sets field visibility and DIGER_PANEL row heights. A height of 0 collapses a
        ' row, 30 shows an input row and 17 is used for row 4. A "$" series is written and locked
        ' for types that carry no user series, and it is cleared when switching to a type that
        ' needs a real series.
        Select Case fisTipi
            Case 0
                ' On Is507 models, type 0 keeps the tax, address, email, country and phone fields.
                ' YolcuBeraberAlanGoster(False) must run before the country and phone fields are
                ' re-shown and row 8 is set to 30. Called afterwards, it would hide them again.
                If YazarKasaUtil.Marka.Is507 Then
                    txtSeriNoTxt.Visible = False
                    SERI_NO.Visible = False
                    txtFisNumarasiTxt.Visible = False
                    BELGE_NUMARASI.Visible = False
                    txtVergiNumarasiTxt.Visible = True
                    VERGI_NUMARASI.Visible = True
                    txtENAZ_7_KAREKTER.Visible = False
                    txtONVEYA_11_KAREKTER.Visible = True
                    txtSeriNoTxt.Text = "$".ToString
                    txtSeriNoTxt.Enabled = False
                    txtVergiDairesiTxt.Visible = True
                    VERGI_DAIRESI_A.Visible = True
                    ADRES.Visible = True
                    txtAdresTxt.Visible = True
                    EMAIL.Visible = True
                    txtEmailTxt.Visible = True

                    YolcuBeraberAlanGoster(False)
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
                    ' Type 0 on other models collapses rows 1 to 7 and hides every customer field.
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
                    YolcuBeraberAlanGoster(False)
                    If txtSeriNoTxt.Text = "$".ToString Then
                        txtSeriNoTxt.Text = String.Empty
                    End If
                End If

            ' Invoice types show every document and customer field and unlock the series so a real
            ' series can be typed.
            Case BasimTipi.SatisFaturasi, BasimTipi.SgkFatura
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
                If txtSeriNoTxt.Text = "$".ToString Then
                    txtSeriNoTxt.Text = String.Empty
                End If
                txtSeriNoTxt.Enabled = True
                txtVergiDairesiTxt.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(False)
                txtSeriNoTxt.Focus()
            Case BasimTipi.GiderPusulasi
                ' Without the permission, the password dialog grants access when it returns a
                ' non-blank Ad. Otherwise the type falls back to 0, which re-enters this handler
                ' and applies the type 0 layout before the Exit. The form instance is disposed at
                ' End Using.
                If Not Sabitler.Yetki.GiderPusulasi Then
                    Dim aktif As Boolean = False
                    Using SifreSorFrm
                        SifreSorFrm.SorulanYetki = "GIDER_PUSULASI"
                        SifreSorFrm.ShowDialog()
                        If Not String.IsNullOrWhiteSpace(SifreSorFrm.Ad) Then
                            aktif = True
                        End If
                    End Using
                    If Not aktif Then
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
                DIGER_PANEL.RowStyles(1).Height = 0
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 0
                DIGER_PANEL.RowStyles(4).Height = 0
                DIGER_PANEL.RowStyles(5).Height = 0
                DIGER_PANEL.RowStyles(6).Height = 0
                DIGER_PANEL.RowStyles(7).Height = 0
                If txtSeriNoTxt.Text = "$".ToString Then
                    txtSeriNoTxt.Text = String.Empty
                End If
                txtVergiDairesiTxt.Visible = False
                VERGI_DAIRESI_A.Visible = False
                ADRES.Visible = False
                txtAdresTxt.Visible = False
                EMAIL.Visible = False
                txtEmailTxt.Visible = False
                YolcuBeraberAlanGoster(False)
                txtFisNumarasiTxt.Focus()

            ' These types take a tax number under a fixed "$" series. The document number row is
            ' hidden.
            Case BasimTipi.EIrsaliye, BasimTipi.TekrarEtrokList, BasimTipi.Iade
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
                txtSeriNoTxt.Text = "$".ToString
                txtSeriNoTxt.Enabled = False
                txtVergiDairesiTxt.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True
                YolcuBeraberAlanGoster(False)
                txtVergiNumarasiTxt.Focus()
            ' Hides every series, number and tax field, including the customer type label. Address
            ' and email stay visible, and the passport, country and phone fields are shown.
            Case BasimTipi.OzelIhtiyacKesinti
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
                txtSeriNoTxt.Text = "$".ToString
                txtSeriNoTxt.Enabled = False
                ADRES.Visible = True
                txtAdresTxt.Visible = True
                EMAIL.Visible = True
                txtEmailTxt.Visible = True

                YolcuBeraberAlanGoster(True)
                txtPASAPORT_NO_TXT.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The passport, country and phone controls are toggled together with rows 8 to 10, which get a
    ''' height of 30 when shown and 0 when hidden.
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
    ''' A non-default prepaid customer gets the prepaid layout only when the balance covers the
    ''' incoming amount. A balance of 50 against an amount of 80 resets the amount box and falls
    ''' back to the normal layout.
    ''' </summary>
    Private Sub KartlariYerlestir()
        If Carii.NotVasayilanCari AndAlso Carii.OnOdemeliKart Then
            If Carii.OnOdemeBakiyesi >= Sabitler.CDec_(txtTahsilIcinGelenTutar.Text, 0) Then
                KartlariYerlestirOnOdemeli()
            Else
                txtTahsilatTutari.Text = txtTahsilIcinGelenTutar.Text
                KartlariYerlestirNormal()
            End If
        Else
            KartlariYerlestirNormal()
        End If
    End Sub

    Private Function AktifMiPuanButon() As Boolean
        ' Points need register support, at least 1 in PuanPara and a customer that is not prepaid.
        ' A value of 0.5 disables the button.
        If YazarKasaUtil.Marka.HasPuan AndAlso Pos_ekrani.PuanPara >= 1 AndAlso Not Carii.OnOdemeliKart Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Credit needs a non-default customer who may take credit and is not prepaid. The customer
    ''' must also have either a positive risk or a RiskDavranisi other than 2, so Risk 0 with
    ''' RiskDavranisi 2 is refused. Permission and register support are then required.
    ''' </summary>
    Private Function AktifMiVeresiyeButon() As Boolean
        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez AndAlso Not Carii.OnOdemeliKart Then
            If Carii.Risk > 0 OrElse Carii.RiskDavranisi <> 2 Then
                If Sabitler.Yetki.Veresiye AndAlso YazarKasaUtil.Marka.HasVeresiye Then
                    Return True
                End If
            End If

        End If
        Return False
    End Function

    Private Function AktifMiBakiyeButon() As Boolean
        ' Unlike credit, balance payment is allowed for prepaid customers. It needs a positive
        ' prepaid balance, both the credit and balance permissions, and register support.
        If Carii.NotVasayilanCari AndAlso Not Carii.VeresiyeVerilmez AndAlso
           Sabitler.Yetki.Veresiye AndAlso Sabitler.Yetki.BakiyeIleTahsilat AndAlso _
            YazarKasaUtil.Marka.HasBakiye AndAlso Carii.OnOdemeBakiyesi > 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function AktifMiKuponButon() As Boolean
        ' A coupon needs the permission, a customer that is not prepaid and the shared
        ' KuponKullanilaBilirmi flag.
        If Sabitler.Yetki.Kupon AndAlso Not Carii.OnOdemeliKart AndAlso _
            Sabitler.KuponKullanilaBilirmi.Kullanilir Then
            Return True
        End If
        Return False
    End Function

    Private Function AktifMiNakitButon() As Boolean
        ' Cash depends only on the user permission.
        If Sabitler.Yetki.Nakit Then
            Return True
        End If
        Return False
    End Function

End Class
