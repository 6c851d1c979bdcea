Imports CashRegister
Imports CashRegister.AzerNBA
Imports CashRegister.Consts
Imports DevExpress.XtraEditors
Imports Extensions
Imports Newtonsoft.Json
Imports YemekSepetiDto

''' <summary>
''' Code-behind for the fiscal report screen. Each handler dispatches on YazarKasaUtil.Marka to a
''' brand-specific driver. Brands flagged IsGeneric also go through GenericCashRegister. For
''' AzerNba, a successful result's Data is inserted into the local NBA table under a short type code
''' (X, Z, B, T, CI, CO, CE, NL). It is then printed by the FastreportClas method of the same
''' suffix, which receives d.Checked.
''' </summary>
Partial Public Class F_MALI_RAPORLARFORMU

    ''' <summary>
    ''' How long, in milliseconds, KasaHatasiniGoster keeps a register error on screen; the other
    ''' messages in this class use a literal 2000.
    ''' </summary>
    Private Const KasaHatasiGosterimMs As Integer = 6000

    ''' <summary>
    ''' X report. The button is disabled at the start and re-enabled in Finally, so a second tap
    ''' cannot start another report while the dialog or the device call is still running.
    ''' </summary>
    Private Sub X_Click(sender As Object, e As EventArgs) Handles X_Raporu.Click
        Try
            X_Raporu.Enabled = False
            ' SorMesajciFrm is a shared dialog, so its message key must be set before ShowDialog;
            ' only OK continues.
            SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                Select Case YazarKasaUtil.Marka
                    Case YazarKasaUtil.Markalar.Hugin
                        Dim oHugin As New HuginMaliRapor
                        oHugin.Hugin(HuginMaliRapor.RaporTipi.X, 0, 0, Nothing, Nothing, Nothing)
                    Case YazarKasaUtil.Markalar.Vera
                        VeraMain.GetInstance.Raporlar("X")
                    Case YazarKasaUtil.Markalar.Mx

                        ' The driver's text is appended under the button caption, so each press
                        ' adds another line to it.
                        Dim sonuc = VerifonMxMain.GetInstance.RaporX()
                        X_Raporu.Text = X_Raporu.Text + vbNewLine + sonuc

                    Case YazarKasaUtil.Markalar.Omni
                        ManageOmni.GetInstance.XReport()
                    Case YazarKasaUtil.Markalar.Azer
                        ManageAzer.GetInstance.XReport()
                End Select

                ' The Select Case above and this IsGeneric check are separate, so a brand that
                ' matches a Case and is also generic runs both. Only AzerNba stores and prints the
                ' generic X result here; other generic brands make the call and nothing more.
                If YazarKasaUtil.Marka.IsGeneric Then

                    Dim sonuc As Result(Of String) = GenericCashRegister.GetInstance.XReport

                    If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
                        If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                            ' Single quotes in the payload are doubled so the text stays inside
                            ' the N'...' literal of the INSERT.
                            DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'X',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                            ' d is only made visible for AzerNba in Load; its checked state goes
                            ' to every Nba print call.
                            FastreportClas.GetInstance.NbaX(d.Checked)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Finally
            X_Raporu.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Z report. The open-document check runs before the button is disabled, so a refusal never
    ''' touches its Enabled state.
    ''' </summary>
    Private Sub Z_Click(sender As Object, e As EventArgs) Handles Z_Raporu.Click
        Try
            If Not ZRaporuAlinabilirmi() Then
                Exit Sub
            End If
            Z_Raporu.Enabled = False
            SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"

            If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                ' Only the Mx branch assigns this.
                Dim sonuc As String

                Select Case YazarKasaUtil.Marka
                    Case YazarKasaUtil.Markalar.Hugin
                        Dim oHugin As New HuginMaliRapor
                        oHugin.Hugin(HuginMaliRapor.RaporTipi.Z, 0, 0, Nothing, Nothing, Nothing)
                    Case YazarKasaUtil.Markalar.Vera
                        VeraMain.GetInstance.Raporlar("Z")
                    Case YazarKasaUtil.Markalar.Mx
                        sonuc = VerifonMxMain.GetInstance.RaporZ()
                        ' An empty result from the driver leaves the caption unchanged.
                        If sonuc.ExNotEmpty Then
                            Z_Raporu.Text = Z_Raporu.Text + vbNewLine + sonuc
                        End If
                    Case YazarKasaUtil.Markalar.Omni
                        Dim resutl = ManageOmni.GetInstance.ZReport()

                        ' For Omni and Azer the post-Z step runs only when the device reports
                        ' success.
                        If resutl.Success Then
                            KasadanZRaporuAlindiPostanRaporAl()
                        End If
                    Case YazarKasaUtil.Markalar.Azer
                        If ManageAzer.GetInstance.ZReport() Then
                            KasadanZRaporuAlindiPostanRaporAl()
                        End If
                End Select

                If YazarKasaUtil.Marka.IsGeneric Then
                    Dim resutlZ As Result(Of String)
                    ' For AzerNba the Z is preceded by an X report, and its JSON gives the shift
                    ' totals needed to empty the drawer first.
                    If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
                        Dim resultX = GenericCashRegister.GetInstance.XReport()

                        If resultX.Successful AndAlso Not IsNothing(resultX.Data) Then
                            ' The X result's Data is parsed as a ShiftReport.
                            Dim shiftReportModel = JsonConvert.DeserializeObject(Of ShiftReport)(resultX.Data)

                            If shiftReportModel.Currencies.Count > 0 Then
                                ' Only the first currency is used. Its Dovriye is sent as a
                                ' cash-out with print False, so the cash-out is stored as 'CO' but
                                ' not printed. Example: Dovriye 150.00 gives a 150.00 cash-out,
                                ' then ZReport, whose result is stored as 'Z' and printed.
                                Dim shiftReportCurrency = shiftReportModel.Currencies.First

                                Dim cash = shiftReportCurrency.Dovriye
                                If ParaCikisi(cash, False) Then
                                    resutlZ = GenericCashRegister.GetInstance.ZReport()
                                    If resutlZ.Successful AndAlso Not IsNothing(resutlZ.Data) Then
                                        DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'Z',N'" & Replace(resutlZ.Data, "'", "''") & "')", True)
                                        FastreportClas.GetInstance.NbaZ(d.Checked)
                                    Else
                                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, resutlZ.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                    End If
                                Else
                                    ' When the cash-out fails the Z is still taken, but its result
                                    ' is neither stored nor printed in this branch.
                                    resutlZ = GenericCashRegister.GetInstance.ZReport()
                                End If
                            Else
                                ' With no currencies in the shift report, the Z is taken without a
                                ' preceding cash-out and its result is not stored here.
                                resutlZ = GenericCashRegister.GetInstance.ZReport()
                            End If
                        Else
                            ' A failed X means no Z is requested, so resutlZ stays Nothing and the
                            ' check below does nothing.
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, resultX.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    Else
                        resutlZ = GenericCashRegister.GetInstance.ZReport()
                    End If

                    ' Requires a result object that is both Successful and not IsFail. Staff must
                    ' then confirm that the register printed the Z before the post-Z step runs.
                    If Not IsNothing(resutlZ) AndAlso resutlZ.Successful AndAlso Not resutlZ.IsFail Then

                        If SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) Then
                            KasadanZRaporuAlindiPostanRaporAl()
                        End If

                    End If
                End If

            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Finally
            Z_Raporu.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a Z may be taken. The Yetki.AcikBelgeVarkenZRaporuAlinirMi permission
    ''' skips the check entirely. Otherwise the named query POS_ACIK_BELGE_VARMI runs for the
    ''' current Lokasyon and PcId, and any count above zero shows an error and blocks the Z.
    ''' </summary>
    Private Function ZRaporuAlinabilirmi() As Boolean

        If Yetki.AcikBelgeVarkenZRaporuAlinirMi Then
            Return True
        End If

        Dim acikBelgevarmi = DblLocal.GetLong("POS_ACIK_BELGE_VARMI", New Hashtable From {{"LOKASYON", Lokasyon}, {"PC_ID", PcId}})

        If acikBelgevarmi > 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ACIK_BELGELER_VAR_Z_RAPORU_ALAMAZSINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Bank end-of-day. Hugin uses its own report type; generic brands go ahead only when
    ''' HasBankReport holds, the same test that decides the button's visibility in
    ''' BankaGunsonuVisible.
    ''' </summary>
    Private Sub BankaGunsonu_Click(sender As Object, e As EventArgs) Handles huginGunsonu.Click
        Try
            SorMesajciFrm.MesajMetni = "BANKA_GUNSONU_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Hugin Then
                    Dim oHugin As New HuginMaliRapor
                    oHugin.Hugin(HuginMaliRapor.RaporTipi.GUNSONU, 0, 0, Nothing, Nothing, Nothing)
                ElseIf YazarKasaUtil.Marka.IsGeneric AndAlso YazarKasaUtil.Marka.HasBankReport() Then
                    Dim sonuc = GenericCashRegister.GetInstance.BankReport()

                    ' Shows the register's message only on failure; a success is silent.
                    KasaHatasiniGoster(sonuc)

                    If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba AndAlso sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                        DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'B',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                        FastreportClas.GetInstance.NbaB(d.Checked)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing for Nothing or for a successful result, so it can be called after every generic
    ''' report without a check of its own.
    ''' </summary>
    Private Sub KasaHatasiniGoster(sonuc As Result(Of String))
        If sonuc IsNot Nothing AndAlso Not sonuc.Successful Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, KasaHatasiGosterimMs, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs a slow register call behind the waiting overlay. Finally calls
    ''' NativeMethods.BirikmisDokunuslariAt and then closes the overlay, even when raporAl throws.
    ''' The exception still reaches the caller.
    ''' </summary>
    Private Function BeklemeIleRaporAl(raporAl As Func(Of Result(Of String))) As Result(Of String)
        Try
            WaitingMessage.BekleyiciMessageOpen(Dil.Cevir("kasayazdiriliyor", False))
            Return raporAl.Invoke()
        Finally
            NativeMethods.BirikmisDokunuslariAt()
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Report by Z number range. The designer limits Z1 and Z2 to 1..3650, but nothing here checks
    ''' which of the two is larger.
    ''' </summary>
    Private Sub RAPOR_AL_Click(sender As Object, e As EventArgs) Handles RAPOR_AL.Click
        Try
            RAPOR_AL.Enabled = False
            Select Case YazarKasaUtil.Marka
                Case YazarKasaUtil.Markalar.Hugin

                    Dim oHugin As New HuginMaliRapor
                    ' Hugin reads Value while Mx below reads Text; both go through CInt_ with 0 as
                    ' the fallback.
                    oHugin.Hugin(HuginMaliRapor.RaporTipi.Z_NOLU, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), Nothing, Nothing, D1.Checked)

                Case YazarKasaUtil.Markalar.Mx
                    If Z1.Text.Length > 0 AndAlso Z2.Text.Length > 0 Then
                        VerifonMxMain.GetInstance.RaporZAralikli(CInt_(Z1.Text, 0), CInt_(Z2.Text, 0), CBool_(D1.Checked, False))
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Exit Sub
                    End If
            End Select

            If YazarkasaMarkalariEctensions.IsGeneric(YazarKasaUtil.Marka) Then
                If Z1.Text.Length > 0 AndAlso Z2.Text.Length > 0 Then

                    ' The values are read into locals before the call, so the lambda uses the
                    ' values shown when the button was pressed.
                    Dim ilkNo = CInt_(Z1.Value, 0)
                    Dim sonNo = CInt_(Z2.Value, 0)
                    Dim detayli = D1.Checked
                    Dim sonuc = BeklemeIleRaporAl(Function() GenericCashRegister.GetInstance.ZReportNumberBetween(ilkNo, sonNo, detayli))

                    KasaHatasiniGoster(sonuc)

                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        Finally
            ' Exit Sub inside Try still runs Finally, so the button is re-enabled on every path.
            NativeMethods.BirikmisDokunuslariAt()
            RAPOR_AL.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Date-range report. The checks run in this order: end later than now, start later than now,
    ''' start after end. Each shows its own message and returns before the button is disabled.
    ''' Example: two past dates with T1 five days after T2 fail only the third check.
    ''' </summary>
    Private Sub FK_RAPOR_AL_Click(sender As Object, e As EventArgs) Handles FK_RAPOR_AL.Click
        Try
            'Raporun başlangıc yada bitiş tarixi günümüzündən sonra ola bilməz
            If T2.EditValue > Date.Now Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_TARIH_SU_ANDAN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            If T1.EditValue > Date.Now Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ILK_TARIH_SU_ANDAN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            If T1.EditValue > T2.EditValue Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ILK_TARIH_SON_TARIHTEN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            FK_RAPOR_AL.Enabled = False

            Select Case YazarKasaUtil.Marka

                Case YazarKasaUtil.Markalar.Hugin

                    Dim oHugin As New HuginMaliRapor
                    ' Hugin gets date-only values. Mx and the generic path get the full values
                    ' through CDate_, which matters for AzerNba, whose Load switches T1 and T2 to
                    ' the "g" date-and-time format.
                    oHugin.Hugin(HuginMaliRapor.RaporTipi.Z_TARIHLI, 0, 0, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date, D2.Checked)

                Case YazarKasaUtil.Markalar.Mx
                    If IsDate(T1.EditValue) AndAlso IsDate(T2.EditValue) AndAlso CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date Then
                        VerifonMxMain.GetInstance.RaporTarihAralikli(CDate_(T1.EditValue), CDate_(T2.EditValue), D2.Checked)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Exit Sub
                    End If
            End Select
            If YazarKasaUtil.Marka.IsGeneric Then

                ' Compares only the date parts, so a start and end on the same day pass whatever
                ' their times.
                If IsDate(T1.EditValue) AndAlso IsDate(T2.EditValue) AndAlso (CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date) Then

                    Dim baslangic = CDate_(T1.EditValue)
                    Dim bitis = CDate_(T2.EditValue)
                    Dim detayli = D2.Checked
                    Dim sonuc = BeklemeIleRaporAl(Function() GenericCashRegister.GetInstance.ZReportDateBetween(baslangic, bitis, detayli))

                    ' AzerNba stores the result as 'T' and prints it; for other generic brands
                    ' only KasaHatasiniGoster reacts to the result.
                    If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
                        If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                            DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'T',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                            FastreportClas.GetInstance.NbaT(d.Checked)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If

                    KasaHatasiniGoster(sonuc)

                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Finally
            NativeMethods.BirikmisDokunuslariAt()
            FK_RAPOR_AL.Enabled = True
        End Try
    End Sub

    Private Sub CIKIS_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the screen up for the active brand. The AzerNba settings come first, then permissions,
    ''' tab and button visibility, and default dates; Dil.Change(Me) runs last, after every
    ''' visibility change.
    ''' </summary>
    Private Sub FK_MALI_RAPORLAR_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            'Nba üçün datetime picker daha uyğundu
            T1.Properties.DisplayFormat.FormatString = "g"
            T1.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            T1.Properties.Mask.EditMask = "g"

            T2.Properties.DisplayFormat.FormatString = "g"
            T2.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            T2.Properties.Mask.EditMask = "g"

            ' The correction period defaults to midnight today through the current moment.
            ilkTarih.EditValue = Date.Today
            sonTarih.EditValue = Date.Now

            ' Inside this block the comparison is always True, so d becomes visible only for
            ' AzerNba.
            d.Visible = YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba
            NBA.PageVisible = True
        End If

        ' Permissions decide which of the two report buttons start enabled.
        Z_Raporu.Enabled = Yetki.Zrapor
        X_Raporu.Enabled = Yetki.Xrapor

        ' Brands without range reports lose both range tabs, and with them the on-screen keyboard
        ' button.
        If Not YazarkasaMarkalariEctensions.HasAralikliRapor(YazarKasaUtil.Marka) Then
            NO_ARALIKLI_RAPOR.PageVisible = False
            TARIH_ARALIKLI_RAPOR.PageVisible = False
            klavye.Visible = False
        End If
        If Not YazarkasaMarkalariEctensions.HasDetayliRapor(YazarKasaUtil.Marka) Then
            D1.Visible = False
            D2.Visible = False
        End If

        ' The range defaults to midnight 30 days ago through midnight today. Because T2 is today's
        ' midnight, it passes the "not later than now" check in FK_RAPOR_AL_Click.
        T1.EditValue = DateAdd(DateInterval.Day, -30, Now.Date)
        T2.EditValue = Now.Date

        If YazarkasaMarkalariEctensions.HasSonZTekrar(YazarKasaUtil.Marka) Then
            SonZTekrar.Visible = True
        End If

        BankaGunsonuVisible()

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            NbaNezaretLenti.Visible = True
        End If

        Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' The bank end-of-day button is visible exactly when the brand reports HasBankReport.
    ''' </summary>
    Private Sub BankaGunsonuVisible()
        If YazarkasaMarkalariEctensions.HasBankReport(YazarKasaUtil.Marka) Then
            huginGunsonu.Visible = True
        Else
            huginGunsonu.Visible = False
        End If
    End Sub

    Private Sub CIKIS_Click_1(sender As Object, e As EventArgs) Handles CIKIS.Click
        Close()
    End Sub

    ''' <summary>
    ''' Starts the on-screen keyboard with a fixed prefix followed by this form's Name.
    ''' </summary>
    Private Sub klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

    ''' <summary>
    ''' Repeats the last Z. Mx asks its driver for a copy. Generic AzerNba only reprints the stored
    ''' Z through NbaZ, without calling the register. Other generic brands call ZEndReportcopy and
    ''' append its Message to the caption.
    ''' </summary>
    Private Sub SonZTekrar_Click(sender As Object, e As EventArgs) Handles SonZTekrar.Click
        SonZTekrar.Enabled = False
        Try
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Mx AndAlso YazarkasaMarkalariEctensions.HasSonZTekrar(YazarKasaUtil.Marka) Then
                Dim sonuc = VerifonMxMain.GetInstance.RaporSonZCopya()

                If sonuc.ExNotEmpty Then
                    SonZTekrar.Text = SonZTekrar.Text + vbNewLine + sonuc
                End If

            ElseIf YazarkasaMarkalariEctensions.IsGeneric(YazarKasaUtil.Marka) AndAlso YazarkasaMarkalariEctensions.HasSonZTekrar(YazarKasaUtil.Marka) Then

                If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
                    FastreportClas.GetInstance.NbaZ(d.Checked)
                Else

                    Dim sonuc = GenericCashRegister.GetInstance.ZEndReportcopy

                    If sonuc.ExNotEmpty Then
                        SonZTekrar.Text = SonZTekrar.Text + vbNewLine + sonuc.Message
                    End If
                End If

            End If
        Catch ex As Exception
        Finally
            SonZTekrar.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' The amount goes through CDec_ with 0 as the fallback, so empty, unparsable, zero or negative
    ''' input sends nothing. With no radio button selected, nothing is sent either.
    ''' </summary>
    Private Sub KASAYA_GONDER_Click(sender As Object, e As EventArgs) Handles KASAYA_GONDER.Click
        Dim total = Conv.CDec_(TUTAR_TXT.EditValue, 0)

        If total > 0 Then
            If KASA_PARA_GIRIRSI.Checked Then
                ParaGirisi(total)
            ElseIf KASADAN_PARA_CIKISI.Checked Then
                ParaCikisi(total)
            ElseIf KASA_DUZELTME.Checked Then
                Duzelt(total)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cash in. The receipt carries only the cashier name and the total; AzerNba stores a
    ''' successful result as 'CI' and prints it.
    ''' </summary>
    Private Sub ParaGirisi(total As Decimal)
        Dim receipt = New ReceiptModel With {
            .cashier = KullaniciAd,
            .Total = total
            }

        Dim sonuc = GenericCashRegister.GetInstance.CashIn(receipt)

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'CI',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                FastreportClas.GetInstance.NbaCI(d.Checked)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only for AzerNba when CashOut succeeds with non-null Data; for every other
    ''' brand it returns False. Z_Click passes print False so the drawer-emptying cash-out is stored
    ''' but not printed.
    ''' </summary>
    Private Function ParaCikisi(total As Decimal, Optional print As Boolean = True) As Boolean
        Dim receipt = New ReceiptModel With {
            .cashier = KullaniciAd,
            .Total = total
            }

        Dim sonuc = GenericCashRegister.GetInstance.CashOut(receipt)

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'CO',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                If print Then
                    FastreportClas.GetInstance.NbaCO(d.Checked)
                End If
                Return True
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Correction. It repeats the three date checks of FK_RAPOR_AL_Click, on ilkTarih and sonTarih,
    ''' before anything is sent.
    ''' </summary>
    Private Sub Duzelt(total As Decimal)
        If sonTarih.EditValue > Date.Now Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_TARIH_SU_ANDAN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return
        End If
        If ilkTarih.EditValue > Date.Now Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ILK_TARIH_SU_ANDAN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return
        End If
        If ilkTarih.EditValue > sonTarih.EditValue Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ILK_TARIH_SON_TARIHTEN_BUYUK_OLAMAZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return
        End If

        Dim receipt = New ReceiptModel With {
            .cashier = KullaniciAd,
            .Total = total
            }

        Dim correctionModel = New Correction()
        correctionModel.Parameters.Data = New CorrectionData
        correctionModel.Parameters.Data = New CorrectionData
        correctionModel.Parameters.Data.Cashier = KullaniciAd
        ' Both times are written as year-month-day, a literal T, then hours, minutes and seconds,
        ' with no fraction and no offset.
        correctionModel.Parameters.Data.FirstOperationAtUtc = CDate(ilkTarih.EditValue).ToString("yyyy-MM-dd'T'HH:mm:ss")
        correctionModel.Parameters.Data.LastOperationAtUtc = CDate(sonTarih.EditValue).ToString("yyyy-MM-dd'T'HH:mm:ss")

        ' Sum reads TUTAR_TXT again instead of using total; both come from the same CDec_
        ' conversion.
        correctionModel.Parameters.Data.Sum = Conv.CDec_(TUTAR_TXT.EditValue, 0)
        ' Each breakdown field is read from a LabelTextBox; an empty box becomes 0 through CDec_.
        correctionModel.Parameters.Data.CashSum = Conv.CDec_(CashSum.Value, 0)
        correctionModel.Parameters.Data.CashlessSum = Conv.CDec_(CashlessSum.Value, 0)
        correctionModel.Parameters.Data.PrepaymentSum = Conv.CDec_(PrepaymentSum.Value, 0)
        correctionModel.Parameters.Data.CreditSum = Conv.CDec_(CreditSum.Value, 0)
        correctionModel.Parameters.Data.BonusSum = Conv.CDec_(BonusSum.Value, 0)

        ' Only one VAT line is sent; its percent comes from VatPercent, whose designer default is
        ' "18".
        Dim vatAmountItem = New AzerNBA.VatAmount
        vatAmountItem.VatSum = Conv.CDec_(VatSum.Value, 0)
        vatAmountItem.VatPercent = Conv.CDec_(VatPercent.Value, 0)

        correctionModel.Parameters.Data.VatAmounts.Add(vatAmountItem)

        receipt.ExternalData = correctionModel

        ' The correction travels inside the receipt as ExternalData; AzerNba stores a successful
        ' result as 'CE' and prints it.
        Dim sonuc = GenericCashRegister.GetInstance.CashEdit(receipt)

        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then
            If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'CE',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                FastreportClas.GetInstance.NbaCE(d.Checked)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons; only the correction choice shows the breakdown
    ''' panel and the Yeni button.
    ''' </summary>
    Private Sub KASA_PARA_GIRIRSI_Click(sender As Object, e As EventArgs) Handles KASA_PARA_GIRIRSI.Click, KASADAN_PARA_CIKISI.Click, KASA_DUZELTME.Click
        If KASA_PARA_GIRIRSI.Checked Then
            duzeltPanel.Visible = False
            Yeni.Visible = False
        ElseIf KASADAN_PARA_CIKISI.Checked Then
            duzeltPanel.Visible = False
            Yeni.Visible = False
        ElseIf KASA_DUZELTME.Checked Then
            duzeltPanel.Visible = True
            Yeni.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Any change to the amount overwrites CashSum and VatSum with it, so their manual values are
    ''' lost; the other sums keep theirs.
    ''' </summary>
    Private Sub TUTAR_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles TUTAR_TXT.EditValueChanged
        CashSum.Value = Conv.CDec_(TUTAR_TXT.EditValue, 0)
        VatSum.Value = Conv.CDec_(TUTAR_TXT.EditValue, 0)
    End Sub

    ''' <summary>
    ''' Control tape. For AzerNba this calls ZReportNumberBetween with 0, 0 and no detail, stores
    ''' the result as 'NL' and prints it.
    ''' </summary>
    Private Sub NbaNezaretLenti_Click(sender As Object, e As EventArgs) Handles NbaNezaretLenti.Click

        If YazarkasaMarkalariEctensions.IsGeneric(YazarKasaUtil.Marka) AndAlso YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba Then

            Try
                Dim sonuc = GenericCashRegister.GetInstance.ZReportNumberBetween(0, 0, False)
                If sonuc.Successful AndAlso Not IsNothing(sonuc.Data) Then
                    DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & PcId & ",'NL',N'" & Replace(sonuc.Data, "'", "''") & "')", True)
                    FastreportClas.GetInstance.NbaNL(d.Checked)
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End Try
        End If
    End Sub

    Private Sub Yeni_Click(sender As Object, e As EventArgs) Handles Yeni.Click
        ' Clearing the amount fires TUTAR_TXT_EditValueChanged, which writes 0 into CashSum and
        ' VatSum. Those two are cleared again below, so this line must stay before them.
        TUTAR_TXT.EditValue = ""
        CashlessSum.Value = ""
        CashSum.Value = ""
        VatSum.Value = ""
        PrepaymentSum.Value = ""
        CreditSum.Value = ""
        BonusSum.Value = ""
    End Sub
End Class
