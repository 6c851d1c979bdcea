' Runs a payment screen that receives an amount from Pos_ekrani, picks a receipt type, lays out
' the payment buttons and takes payment through function keys. Load hides the form, fills the
' lookups, sizes and places the form, and chooses an initial FIS_TIPI_TXT value from the
' customer's e-invoice status, Sabitler.FisLimiti and VarsayilanBasimTipi. Each change to
' FIS_TIPI_TXT then decides which document fields and DIGER_PANEL rows show. KartlariYerlestir
' chooses a single-button prepaid layout or the normal one, and it can lower GELEN_TUTAR while
' _posEkranindanGelenTutar keeps the original amount. Function keys go through ButonuVer to a
' button in KARTLAR whose KisaYol matches, and that button is passed to TahsilatAl.
Partial Public Class TahsilatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup runs inside Try/Finally with no Catch, so opacity, TabResminiDegis and TutariSec still
    ''' run when a step throws, and the exception still leaves this handler.
    ''' </summary>
    Private Sub TahsilatFormu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim EfaturaMi As Boolean
        Try
            Me.Opacity = 0
            ' Starts the form with an empty Tahsilatlar collection on every load.
            Tahsilatlar.Clear()
            Sabitler.Dil.Change(Me)
            ' The three amount editors share one EditValueChanging validator from Sabitler.
            AddHandler TUTAR_TXT.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
            AddHandler PARA_TXT.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
            AddHandler PARAUSTU_TXT.EditValueChanging, AddressOf Sabitler.UzunOlamazAltYuvarlamadan
            bn.Text = ".".ToString
            ' The initial captions of PARA and PARAUSTU are kept in their Tag properties.
            PARA.Tag = PARA.Text
            PARAUSTU.Tag = PARAUSTU.Text
            ' Receipt type 0 is the starting value; FIS_TIPI_TXT_EditValueChanged hides every
            ' document field for it.
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.FisTipleriData, FIS_TIPI_TXT, Sabitler.Clng_(0))
            FIS_TIPI_TXT.EditValue = 0
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, DOVIZ_AD, Sabitler.DovizAdId)
            Sabitler.DblLocal.SetLookUpEditData(Sabitler.DovizAldariData, P_DOVIZ_AD, Sabitler.DovizAdId)
            bn1.Text = Sabitler.PosPara1
            bn5.Text = Sabitler.PosPara5
            bn10.Text = Sabitler.PosPara10
            bn20.Text = Sabitler.PosPara20
            bn50.Text = Sabitler.PosPara50
            bn100.Text = Sabitler.PosPara100
            bn200.Text = Sabitler.PosPara200
            ' When PosSabitTutar1 is zero or less, the control is hidden and ODEME_IPTAL spans two
            ' columns of rakam_panel to fill its cell; CInt throws if the setting is not numeric.
            If CInt(Sabitler.PosSabitTutar1) > 0 Then
                S1.Text = Sabitler.PosSabitTutar1
            Else
                S1.Visible = False
                S1.Enabled = False
                rakam_panel.SetColumnSpan(ODEME_IPTAL, 2)
            End If
            ' The same rule for PosSabitTutar2, except that C gets a row span of 2.
            If CInt(Sabitler.PosSabitTutar2) > 0 Then
                S2.Text = Sabitler.PosSabitTutar2
            Else
                S2.Visible = False
                S2.Enabled = False
                rakam_panel.SetRowSpan(C, 2)
            End If
            ' The font size is worked out only once and cached in Sabitler.FontSizeTahsilat, so
            ' later loads reuse it. The longest caption is searched for, and a tie keeps the
            ' earlier button: with captions 1,5,10,20,50,100,200, Aranan ends as "100" because
            ' "200" is not longer.
            If Sabitler.FontSizeTahsilat = 0 Then
                Dim Max As Integer = bn1.Text.Length
                Dim Aranan As String = bn1.Text
                If bn5.Text.Length > Max Then
                    Max = bn5.Text.Length
                    Aranan = bn5.Text
                End If
                If bn10.Text.Length > Max Then
                    Max = bn10.Text.Length
                    Aranan = bn10.Text
                End If
                If bn20.Text.Length > Max Then
                    Max = bn20.Text.Length
                    Aranan = bn20.Text
                End If
                If bn50.Text.Length > Max Then
                    Max = bn50.Text.Length
                    Aranan = bn50.Text
                End If
                If bn100.Text.Length > Max Then
                    Max = bn100.Text.Length
                    Aranan = bn100.Text
                End If
                If bn200.Text.Length > Max Then
                    Aranan = bn200.Text
                End If
                ' GetFontSize measures Aranan against bn200's bounds, and 7 is taken off the
                ' result; for example a result of 25 stores 18.
                Sabitler.FontSizeTahsilat = Sabitler.CInt_(Sabitler.GetFontSize(bn200, Aranan, 0, 10, 36) - 7)
            End If
            ' Sizes of 12 or less leave the fonts the designer set.
            If Sabitler.FontSizeTahsilat > 12 Then
                bn1.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn5.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn10.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn20.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn50.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn100.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
                bn200.Font = New System.Drawing.Font("Segoe UI", Sabitler.FontSizeTahsilat, System.Drawing.FontStyle.Bold)
            End If
            ' On screens up to 1024 wide the form fills the width to the right of AcilanFormLeft
            ' at the top. Wider screens get a fixed width of 1024, centred; for a 1920 screen, x =
            ' (1920-1024)\2 = 448.
            If Sabitler.ScreenW <= 1024 Then
                Me.Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
                Me.Location = New Point(Sabitler.AcilanFormLeft, 0)
            Else
                Me.Width = 1024
                Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
            End If
            If VarsayilanTahsilatNakitOtomatikKapat = False Then
                Me.Show()
                ' DoEvents lets the form paint before the database work that follows.
                Application.DoEvents()
                Me.Opacity = 100
            End If

            ' The amount is kept twice: GELEN_TUTAR may later be lowered by a prepaid balance,
            ' while _posEkranindanGelenTutar keeps the original for the fiscal-limit test and for
            ' AcikHesapEnable.
            GELEN_TUTAR.Text = TUTAR_TXT.Text
            _posEkranindanGelenTutar = Sabitler.CDec_(TUTAR_TXT.Text)
            ' A negative incoming amount locks the discount, cash and amount inputs.
            If IsNumeric(GELEN_TUTAR.Text) AndAlso Sabitler.CDec_(GELEN_TUTAR.Text) < 0 Then
                TAHSILAT_INDIRIMI.Enabled = False
                PARA_TXT.Enabled = False
                TUTAR_TXT.Enabled = False
            End If
            ' A temporary discount from the POS screen also locks the payment discount.
            If PosEkranindaGeciciIskontoVarmi = True Then
                TAHSILAT_INDIRIMI.Enabled = False
            End If

            Sabitler.DblLocal.SetSearchLookUpEditData(Sabitler.OzelKodlarData, OZEL_KOD_1, Pos_ekrani.OzelKod1)
            ' Forty-character displays (and register brand 2) get the label padded to 20 plus the
            ' amount right-aligned in 20, which is 40 characters. For example "12,50" becomes 15
            ' spaces then "12,50". Eight-character displays get the raw text.
            If Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 40 Or Sabitler.YazarkasaMarkasi = 2 Then
                Sabitler.SendSerialData(Sabitler.SabitText.GostergeToplam.PadRight(20, " "c) & Mid(GELEN_TUTAR.Text, 1, 20).PadLeft(20, " "c))
            ElseIf Sabitler.Portlar.Contains(Sabitler.PosGostergePortu) And Sabitler.PosGostergeKacKarekter = 8 Then
                Sabitler.SendSerialData(GELEN_TUTAR.Text)
            End If


            ' The e-invoice lookup runs only with a company code set, e-invoice enabled and a
            ' non-default customer; otherwise EfaturaMi stays False.
            If Sabitler.EFaturaFirmaKodu <> "" AndAlso Sabitler.EFatura AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                EfaturaMi = Sabitler.DblLocal.IsFind("EXEC POS_EFATURA_CARISIMI @ID=" & Carii.Id)
            End If
            ' E-invoice customers are forced to type 3 with the "$" serial locked, and the "$" is
            ' cleared again when the type is switched to 0, 1 or 2.
            If EfaturaMi Then
                E_FATURA_MEKELLEFIDIR.Text = Sabitler.SabitText.EFaturaMekelefidir
                E_FATURA_MEKELLEFIDIR.Font = New System.Drawing.Font("Segoe UI Semibold", 8, System.Drawing.FontStyle.Bold)
                SERI_NO_TEXT.Text = "$".ToString
                SERI_NO_TEXT.Enabled = False
                FIS_TIPI_TXT.EditValue = 3
            Else
                ' With a cash register set, amounts above FisLimiti force type 4 when EArsiv is
                ' on, or type 1 otherwise. Smaller amounts use VarsayilanBasimTipi if
                ' FisTipleriData holds it, else 0.
                If Sabitler.YazarkasaMarkasi > 0 Then
                    If _posEkranindanGelenTutar > Sabitler.FisLimiti Then
                        If Sabitler.EArsiv Then
                            FIS_TIPI_TXT.EditValue = 4
                            VERGI_NUMARASI_TEXT.Focus()
                        Else
                            FIS_TIPI_TXT.EditValue = 1
                            SERI_NO_TEXT.Focus()
                        End If
                    Else
                        If VarsayilanBasimTipi > 0 Then
                            ' Rows.Find needs FisTipleriData to have a primary key; a default that
                            ' is not present falls back to 0.
                            If Not IsNothing(Sabitler.FisTipleriData.Rows.Find(Sabitler.CInt_(VarsayilanBasimTipi))) Then
                                FIS_TIPI_TXT.EditValue = VarsayilanBasimTipi
                            Else
                                FIS_TIPI_TXT.EditValue = 0
                            End If
                        Else
                            FIS_TIPI_TXT.EditValue = 0
                        End If
                    End If
                Else
                    ' Without a register, an unknown default leaves the type at the 0 set earlier.
                    If VarsayilanBasimTipi > 0 Then
                        If Not IsNothing(Sabitler.FisTipleriData.Rows.Find(VarsayilanBasimTipi)) Then FIS_TIPI_TXT.EditValue = VarsayilanBasimTipi
                    End If
                End If
            End If

            ' For invoices to a real customer, the next number is SIRA plus 1 (SIRA 41 gives
            ' "42"); a non-numeric SIRA leaves FIS_NUMARASI_TEXT unchanged.
            If Carii.Id <> Sabitler.VarsayilanCari AndAlso Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0) = 1 Then
                Using dt As DataTable = Sabitler.DblLocal.GetDataTable("POS_FATURA_NO_VER", New Hashtable From {{"PC_ID", Sabitler.PcId}})
                    If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                        SERI_NO_TEXT.Text = dt.Rows(0).Item("SERI").ToString
                        If IsNumeric(dt.Rows(0).Item("SIRA")) Then
                            FIS_NUMARASI_TEXT.Text = (Sabitler.CInt_(dt.Rows(0).Item("SIRA"), 0) + 1).ToString
                        End If
                    End If
                End Using
            End If

            ' Any non-zero type switches to tab 1 and renames tab 0 with the type's AD column.
            If Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0) > 0 Then
                TABKONTROL.SelectedTabPageIndex = 1
                Dim Drow As DataRow = Sabitler.FisTipleriData.Rows.Find(Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0))
                If Not IsNothing(Drow) Then
                    TABKONTROL.TabPages.Item(0).Text = Drow.Item("AD").ToString
                End If
            End If

            ' Must run after GELEN_TUTAR is set, since it compares the prepaid balance with that
            ' amount and may lower it.
            KartlariYerlestir()
            TahsilatlariGoster()
            If Sabitler.TahsilatEkranindaDovizKurlariGozukurmu Then
                DovizTutariGoster()
            End If

            If Sabitler.SabitText.OzelKod <> "" Then FIS_OZEL_KOD.Text = Sabitler.SabitText.OzelKod

            ' Focus follows VarsayilanBasimTipi and runs last, so it overrides the focus calls
            ' made while the type was chosen.
            Select Case VarsayilanBasimTipi
                Case 1, 7
                    SERI_NO_TEXT.Focus()
                Case 2
                    FIS_NUMARASI_TEXT.Focus()
                Case 3, 4, 5
                    VERGI_NUMARASI_TEXT.Focus()
            End Select
            If GelenBelgeTipiSabit Then
                FIS_TIPI_TXT.Enabled = False
            Else
                FIS_TIPI_TXT.Enabled = True
            End If
            ' With auto-close, cash payment is taken while the form is still invisible.
            If VarsayilanTahsilatNakitOtomatikKapat Then
                NakitTahsilatAl()
            End If
        Finally
            ' Makes sure a form meant to be shown is visible even if setup stopped early.
            If VarsayilanTahsilatNakitOtomatikKapat = False AndAlso Me.Opacity < 100 Then
                Me.Opacity = 100
            End If
            TabResminiDegis()
            TutariSec(True)
        End Try
    End Sub

    ''' <summary>
    ''' Type 2 is refused when GiderPusulasiYapilaMaz is set: the old value is restored, which
    ''' raises this event again with that value, and a message is shown.
    ''' </summary>
    Private Sub FIS_TIPI_TXT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FIS_TIPI_TXT.EditValueChanged
        If GiderPusulasiYapilaMaz AndAlso Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0) = 2 Then
            FIS_TIPI_TXT.EditValue = FIS_TIPI_TXT.OldEditValue
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "ESKI_FIS_BARKODU_OKUTULMADAN_IADE", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If
        ' Type 2 always enables _veresiyeButonu. Other types ask AcikHesapEnable with the part
        ' covered before this form; for example an original 100 lowered to 60 by a prepaid balance
        ' passes 40.
        If Not IsNothing(_veresiyeButonu) Then
            Dim fistipi As Integer = Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0)
            If fistipi = 2 Then
                _veresiyeButonu.Enabled = True
            Else
                If Not IsNothing(_veresiyeButonu) Then _veresiyeButonu.Enabled = Pos_ekrani.AcikHesapEnable(_posEkranindanGelenTutar - Sabitler.CDec_(GELEN_TUTAR.Text))
            End If
        End If

        If FIS_TIPI_TXT.Text.Trim <> "" Then TABKONTROL.TabPages.Item(0).Text = FIS_TIPI_TXT.Text
        ' The first button of VERGI_NUMARASI_TEXT starts hidden for every type.
        VERGI_NUMARASI_TEXT.Properties.Buttons.Item(0).Visible = False
        ' Each case sets field visibility and DIGER_PANEL rows 1 to 7; a height of 0 collapses a
        ' row, and 17 is the row between the two groups of 30-high rows.
        Select Case Sabitler.CInt_(FIS_TIPI_TXT.EditValue, 0)
            Case 0
                SERI_NO_TEXT.Visible = False
                SERI_NO.Visible = False
                FIS_NUMARASI_TEXT.Visible = False
                BELGE_NUMARASI.Visible = False
                VERGI_NUMARASI_TEXT.Visible = False
                VERGI_NUMARASI.Visible = False
                ENAZ_7_KAREKTER.Visible = False
                ONVEYA_11_KAREKTER.Visible = False
                DIGER_PANEL.RowStyles(1).Height = 0
                DIGER_PANEL.RowStyles(2).Height = 0
                DIGER_PANEL.RowStyles(3).Height = 0
                DIGER_PANEL.RowStyles(4).Height = 0
                DIGER_PANEL.RowStyles(5).Height = 0
                DIGER_PANEL.RowStyles(6).Height = 0
                DIGER_PANEL.RowStyles(7).Height = 0
                VERGI_DAIRESI_TXT.Visible = False
                VERGI_DAIRESI_A.Visible = False
                ADRES.Visible = False
                ADRES_TXT.Visible = False
                EMAIL.Visible = False
                EMAIL_TXT.Visible = False
                If SERI_NO_TEXT.Text = "$".ToString Then SERI_NO_TEXT.Text = ""
            ' Invoice types show every field and unlock the serial.
            Case 1, 7 'FATURA, E Fatura
                SERI_NO_TEXT.Visible = True
                SERI_NO.Visible = True
                FIS_NUMARASI_TEXT.Visible = True
                BELGE_NUMARASI.Visible = True
                VERGI_NUMARASI_TEXT.Visible = True
                VERGI_NUMARASI.Visible = True
                ENAZ_7_KAREKTER.Visible = True
                ONVEYA_11_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 30
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 30
                DIGER_PANEL.RowStyles(4).Height = 17
                DIGER_PANEL.RowStyles(5).Height = 30
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30
                If SERI_NO_TEXT.Text = "$".ToString Then SERI_NO_TEXT.Text = ""
                SERI_NO_TEXT.Enabled = True
                VERGI_DAIRESI_TXT.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                ADRES_TXT.Visible = True
                EMAIL.Visible = True
                EMAIL_TXT.Visible = True
                SERI_NO_TEXT.Focus()
            ' Without the GiderPusulasi right, SifreSorFrm asks for a password, and a non-empty Ad
            ' counts as granted. A refusal resets the type to 0, which re-enters this handler and
            ' hides the fields.
            Case 2 'GIDER PUSULASI
                If Not Sabitler.Yetki.GiderPusulasi Then
                    Dim Yetkilimi As Boolean = False
                    Using SifreSorFrm
                        SifreSorFrm.SorulanYetki = "GIDER_PUSULASI"
                        SifreSorFrm.ShowDialog()
                        If SifreSorFrm.Ad <> "" Then
                            Yetkilimi = True
                        End If
                    End Using
                    If Yetkilimi = False Then
                        FIS_TIPI_TXT.EditValue = 0
                        Exit Sub
                    End If
                End If
                SERI_NO_TEXT.Visible = False
                SERI_NO.Visible = False
                FIS_NUMARASI_TEXT.Visible = True
                BELGE_NUMARASI.Visible = True
                VERGI_NUMARASI_TEXT.Visible = False
                VERGI_NUMARASI.Visible = False
                ONVEYA_11_KAREKTER.Visible = False
                ENAZ_7_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 0
                DIGER_PANEL.RowStyles(2).Height = 30
                DIGER_PANEL.RowStyles(3).Height = 0
                DIGER_PANEL.RowStyles(4).Height = 0
                DIGER_PANEL.RowStyles(5).Height = 0
                DIGER_PANEL.RowStyles(6).Height = 0
                DIGER_PANEL.RowStyles(7).Height = 0
                If SERI_NO_TEXT.Text = "$".ToString Then SERI_NO_TEXT.Text = ""
                VERGI_DAIRESI_TXT.Visible = False
                VERGI_DAIRESI_A.Visible = False
                ADRES.Visible = False
                ADRES_TXT.Visible = False
                EMAIL.Visible = False
                EMAIL_TXT.Visible = False
                FIS_NUMARASI_TEXT.Focus()
            ' These types fix the serial to "$" and lock it, showing only the tax, address and
            ' email rows.
            Case 3, 4, 5 'ADISYON, E Arşiv, Fiş
                SERI_NO_TEXT.Visible = True
                SERI_NO.Visible = True
                FIS_NUMARASI_TEXT.Visible = False
                BELGE_NUMARASI.Visible = False
                VERGI_NUMARASI_TEXT.Visible = True
                VERGI_NUMARASI.Visible = True
                ENAZ_7_KAREKTER.Visible = False
                ONVEYA_11_KAREKTER.Visible = True
                DIGER_PANEL.RowStyles(1).Height = 30
                DIGER_PANEL.RowStyles(2).Height = 0
                DIGER_PANEL.RowStyles(3).Height = 30
                DIGER_PANEL.RowStyles(4).Height = 17
                DIGER_PANEL.RowStyles(5).Height = 30
                DIGER_PANEL.RowStyles(6).Height = 30
                DIGER_PANEL.RowStyles(7).Height = 30
                SERI_NO_TEXT.Text = "$".ToString
                SERI_NO_TEXT.Enabled = False
                VERGI_DAIRESI_TXT.Visible = True
                VERGI_DAIRESI_A.Visible = True
                ADRES.Visible = True
                ADRES_TXT.Visible = True
                EMAIL.Visible = True
                EMAIL_TXT.Visible = True
                VERGI_NUMARASI_TEXT.Focus()
            ' Type 6 keeps the layout of the previous type.
            Case 6 'Girilebilir Barkod
        End Select
    End Sub

    ''' <summary>
    ''' Prepaid customers whose balance covers GELEN_TUTAR get the prepaid layout. A smaller balance
    ''' is subtracted instead, so 100 with a balance of 30 gives 70 before YuvarlaAlt, and the
    ''' normal layout follows.
    ''' </summary>
    Private Sub KartlariYerlestir()
        If Carii.Id <> Sabitler.VarsayilanCari Then
            If Carii.OnOdemeliKart Then
                Dim OnODemeBakiyesi As Decimal = Carii.GetOnOdemeBakiyesi()
                If OnODemeBakiyesi >= Sabitler.CDec_(GELEN_TUTAR.Text) Then
                    KartlariYerlestirOnOdemeli()
                    Exit Sub
                Else
                    GELEN_TUTAR.Text = Sabitler.YuvarlaAlt(Sabitler.CDec_(GELEN_TUTAR.Text) - OnODemeBakiyesi).ToString
                    TUTAR_TXT.Text = GELEN_TUTAR.Text
                End If
            End If
        End If
        KartlariYerlestirNormal()
    End Sub

    ''' <summary>
    ''' Rebuilds KARTLAR as one cell holding a single OnTahsilat button, with a form height of 510;
    ''' cash and change entry are disabled because the balance pays.
    ''' </summary>
    Private Sub KartlariYerlestirOnOdemeli()
        PARA_TXT.Enabled = False
        PARAUSTU_TXT.Enabled = False
        KARTLAR.Visible = False
        KARTLAR.RowStyles.Clear()
        KARTLAR.ColumnStyles.Clear()
        Me.Height = 510
        KARTLAR.ColumnCount = 1
        KARTLAR.RowCount = 1
        KARTLAR.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        KARTLAR.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Dim Buton As New MyTahsilatButon
        With Buton
            ' A Tag of -1 marks this button apart from the normal card buttons.
            .Tag = -1
            .Text = Sabitler.SabitText.OnTahsilat
            .BackColor = Color.Black
            .ForeColor = Color.White
            .Name = "OnTahsilat"
            .KartTipi = MyTahsilatButon.Tip.OnTahsilat
            .Font = New System.Drawing.Font("Segoe UI Semibold", 20, System.Drawing.FontStyle.Bold)
        End With
        ' Storing the button lets FIS_TIPI_TXT_EditValueChanged enable or disable it later.
        _veresiyeButonu = Buton
        Buton.Visible = True
        KARTLAR.Controls.Add(Buton, 0, 0)
        ' Removing before adding leaves exactly one KartClick subscription on the button.
        RemoveHandler Buton.Click, AddressOf KartClick
        AddHandler Buton.Click, AddressOf KartClick
        ' The cash field shows the prepaid balance, passed through YuvarlaAlt.
        PARA_TXT.Text = Sabitler.YuvarlaAlt(Carii.GetOnOdemeBakiyesi()).ToString
        KARTLAR.Visible = True
        TUTAR_TXT.Focus()
    End Sub

    ''' <summary>
    ''' Escape closes the form, and each function key finds its button by shortcut and passes it to
    ''' TahsilatAl. KeyPreview is off during the call so the form does not intercept keys meanwhile,
    ''' and it is turned back on afterwards.
    ''' </summary>
    Private Sub TahsilatFormu_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Kapat()
            Case Keys.F4
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F4")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F5
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                ' F5 works only with the Veresiye right and a non-default customer.
                If Sabitler.Yetki.Veresiye AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                    Buton = ButonuVer("F5")
                    If Not IsNothing(Buton) Then TahsilatAl(Buton)
                End If
                Me.KeyPreview = True
            Case Keys.F3
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                ' F3 works only without a cash register and with a positive PuanPara.
                If Sabitler.YazarkasaMarkasi = 0 Then
                    If Pos_ekrani.PuanPara > 0 Then
                        Buton = ButonuVer("F3")
                        If Not IsNothing(Buton) Then TahsilatAl(Buton)
                    End If
                End If
                Me.KeyPreview = True
            Case Keys.F6
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F6")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F7
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F7")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F8
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F8")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F9
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F9")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F10
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F10")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F11
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F11")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
            Case Keys.F2
                Dim Buton As MyTahsilatButon
                Me.KeyPreview = False
                Buton = ButonuVer("F2")
                If Not IsNothing(Buton) Then TahsilatAl(Buton)
                Me.KeyPreview = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns the first button in KARTLAR whose trimmed KisaYol equals the trimmed key, or Nothing
    ''' when none matches. An empty or Nothing KisaYol never matches, because VB compares Nothing as
    ''' an empty string. Each control in KARTLAR must be a MyTahsilatButon, or the loop's cast
    ''' throws.
    ''' </summary>
    Private Function ButonuVer(ByVal kisaYol As String) As MyTahsilatButon
        For Each Buton As MyTahsilatButon In KARTLAR.Controls
            If Buton.KisaYol <> String.Empty AndAlso Buton.KisaYol.Trim = kisaYol.Trim Then
                Return Buton
            End If
        Next
        Return Nothing
    End Function

End Class
