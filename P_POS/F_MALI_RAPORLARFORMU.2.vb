' Lets the user take fiscal reports from the cash register type held in the shared Marka value: X
' and Z reports, a bank end-of-day report, Z reports by number or date range, and a copy of the
' last Z. Each click handler dispatches through a Select Case on Marka to a device-specific report
' object or singleton. It then separately calls GenericCashRegister when Marka.IsGeneric is set.
' The Load handler hides the tabs and controls the selected type does not support and enables the
' X and Z buttons from Yetki permissions.
Imports CashRegister
Imports DevExpress.XtraEditors.Registrator.Repository
Imports YazarKasaGeneric.ConcreteClass

Public Class F_MALI_RAPORLARFORMU
#Region "Form"


    ''' <summary>
    ''' Nothing runs unless the SorMesajciFrm confirmation returns OK; any other dialog result ends
    ''' the handler with no device call.
    ''' </summary>
    Private Sub X_Click(sender As Object, e As EventArgs) Handles X_Raporu.Click
        Try
            ' Disabling the button blocks a second click while the device call runs; the Finally
            ' block turns it back on even when an exception is swallowed.
            X_Raporu.Enabled = False
            SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                Select Case Marka
#Region "Hugin"

                    Case Markalar.Hugin
                        Dim Rapor As New HuginMaliRapor
                        ' The argument order matches the other Hugin calls: report type, first and
                        ' last Z number, start and end date, and a detailed flag. An X report
                        ' needs no range, so it passes zeros, Nothing and False.
                        Rapor.Hugin(HuginMaliRapor.RaporTipi.X, 0, 0, Nothing, Nothing, False)


#End Region


#Region "Vera"

                    Case Markalar.Vera
                        VeraMain.GetInstance.Raporlar("X")

#End Region

#Region "MX"
                    Case Markalar.Mx
                        Dim raporx = VerifonMxMain.GetInstance.RaporX()
                        ' The report text returned by the device is appended, on a new line, to
                        ' the button's own caption.
                        X_Raporu.Text &= VbCrLf & raporx
#End Region

#Region "SYNEDEX"

                    Case Markalar.Sybeno
                        SybenoMain.GetInstance().Raporlar(3, 0, 0, False, Nothing, Nothing)


#End Region
#Region "OMNİ"
                    Case Markalar.Omni
                        ManageOmni.GetInstance.XReport()
#End Region

#Region "AZERPOS"
                    Case Markalar.Azer
                        ManageAzer.GetInstance.XReport()
#End Region

                    Case Markalar.Profilo

#Region "Beko"


                    Case Markalar.BEKO


#End Region

                End Select
                ' The generic path sits outside the Select Case, so it runs after any matching
                ' Case branch rather than instead of it.
                If Marka.IsGeneric Then
                    GenericCashRegister.GetInstance.XReport()
                End If

            End If
        Catch ex As Exception

        Finally
            X_Raporu.Enabled = True
        End Try
    End Sub


    Private Sub Z_Click(sender As Object, e As EventArgs) Handles Z_Raporu.Click
        Try
            Z_Raporu.Enabled = False
            SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
                ' SendToSec must return True before any Z report is attempted; on False the Exit
                ' Sub still passes through Finally, so the button is re-enabled.
                If SendToSec() = False Then Exit Sub
                Select Case Marka
#Region "Hugin"

                    Case Markalar.Hugin
                        Dim Rapor As New HuginMaliRapor
                        Rapor.Hugin(HuginMaliRapor.RaporTipi.Z, 0, 0, Nothing, Nothing, False)
#End Region

#Region "Vera"

                    Case Markalar.Vera
                        VeraMain.GetInstance.Raporlar("Z")
#End Region

#Region "MX"
                    Case Markalar.Mx
                        Dim raporz = VerifonMxMain.GetInstance.RaporZ
                        ' The caption is changed only when the returned Z text is not empty.
                        If raporz.ExNotEmpty Then Z_Raporu.Text &= VbCrLf & raporz
#End Region
#Region "SYNEDEX"

                    Case Markalar.Sybeno
                        SybenoMain.GetInstance().Raporlar(2, 0, 0, False, Nothing, Nothing)


#End Region

#Region "Omni"

                    Case Markalar.Omni

                        Dim result = ManageOmni.GetInstance.ZReport()
                        ' The follow-up step in Sabitler runs only when the device reports
                        ' success, so a failed Z does not trigger it.
                        If result.Success Then Sabitler.KasadanZRaporuAlindiPostanRaporAl()

#End Region

#Region "Azerpos"
                    Case Markalar.Azer
                        Dim result As Boolean = ManageAzer.GetInstance.ZReport()
                        ' This branch reports success as a plain Boolean, with the same follow-up
                        ' rule as the branch above.
                        If result Then Sabitler.KasadanZRaporuAlindiPostanRaporAl()

#End Region

                    Case Markalar.Profilo

#Region "Beko"


                    Case Markalar.BEKO


#End Region

                End Select
                If Marka.IsGeneric Then
                    Dim result As CashRegister.Result(Of String) = GenericCashRegister.GetInstance.ZReport()
                    ' The generic result must be both Successful and not IsFail before the
                    ' follow-up runs.
                    If result.Successful AndAlso Not result.IsFail Then Sabitler.KasadanZRaporuAlindiPostanRaporAl()
                End If

            End If
        Catch ex As Exception
            ' Unlike the X handler, a failure here is shown to the user as the exception message.
            MsgBox(ex.Message)
        Finally
            Z_Raporu.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Try block and does not disable its button. Types other than
    ''' Markalar.Hugin and generic types with HasBankReport do nothing after confirmation.
    ''' </summary>
    Private Sub huginGunsonu_Click(sender As Object, e As EventArgs) Handles huginGunsonu.Click
        SorMesajciFrm.MesajMetni = "BANKA_GUNSONU_ALMAK_ISTIYORMUSUNUZ"
        If SorMesajciFrm.ShowDialog() = DialogResult.OK Then
            If Marka = Markalar.Hugin Then
                Dim Rapor As New HuginMaliRapor
                Rapor.Hugin(HuginMaliRapor.RaporTipi.GUNSONU, 0, 0, Nothing, Nothing, False)
            ElseIf Marka.IsGeneric AndAlso Marka.HasBankReport Then
                GenericCashRegister.GetInstance.BankReport()

            End If
        End If
    End Sub


    Private Sub RAPOR_AL_Click(sender As Object, e As EventArgs) Handles RAPOR_AL.Click
        Try
            RAPOR_AL.Enabled = False
            Select Case Marka
#Region "Hugin"
                Case Markalar.Hugin
                    Dim Rapor As New HuginMaliRapor
                    ' Both spin values fall back to 0 through CInt_, so Z1 = 5 and Z2 = 12
                    ' requests Z numbers 5 through 12. D1.Checked selects the detailed form.
                    Rapor.Hugin(HuginMaliRapor.RaporTipi.Z_NOLU, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), Nothing, Nothing, D1.Checked)
#End Region

#Region "MX"
                Case Markalar.Mx
                    ' Both fields must contain text; otherwise a BOSGECILEMEZ message shows at the
                    ' top for 2000 and the handler exits before any device call.
                    If Z1.Text.Length > 0 AndAlso Z2.Text.Length > 0 Then
                        Dim raporz = VerifonMxMain.GetInstance.RaporZAralikli(CInt_(Z1.Text, 0), CInt_(Z2.Text, 0), CBool_(D1.Checked, False))
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Exit Sub
                    End If

#End Region

#Region "SYNEDEX"

                Case Markalar.Sybeno
                    SybenoMain.GetInstance().Raporlar(2, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), False, Nothing, Nothing)

#End Region

            End Select
            If Marka.IsGeneric Then
                ' Emptiness is checked on Text, but the numbers sent are taken from Value.
                If Z1.Text.Length > 0 AndAlso Z2.Text.Length > 0 Then
                    GenericCashRegister.GetInstance.ZReportNumberBetween(CInt_(Z1.Value, 0), CInt_(Z2.Value, 0))
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
        Finally
            RAPOR_AL.Enabled = True
        End Try
    End Sub

    Private Sub FK_RAPOR_AL_Click(sender As Object, e As EventArgs) Handles FK_RAPOR_AL.Click
        Try
            FK_RAPOR_AL.Enabled = False
            ' The Markalar.Hugin and Markalar.Sybeno branches call CDate directly, which throws on
            ' a non-date value, so both dates are validated here first. The Mx and generic paths
            ' do their own checks.
            If (Marka = Markalar.Hugin OrElse Marka = Markalar.Sybeno) AndAlso Not (IsDate(T1.EditValue) AndAlso IsDate(T2.EditValue)) Then
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Exit Sub
            End If
            Select Case Marka
#Region "Hugin"

                Case Markalar.Hugin
                    Dim Rapor As New HuginMaliRapor
                    Rapor.Hugin(HuginMaliRapor.RaporTipi.Z_TARIHLI, 0, 0, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date, D2.Checked)

#End Region

#Region "Vera"

#End Region

#Region "MX"
                Case Markalar.Mx
                    If IsDate(T1.EditValue) AndAlso IsDate(T2.EditValue) Then
                        ' Time of day is dropped with .Date before comparing. A start date later
                        ' than the end date gets the same message as a missing date, and no report
                        ' is requested.
                        If CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date Then
                            Dim raporz = VerifonMxMain.GetInstance.RaporTarihAralikli(CDate_(T1.EditValue), CDate_(T2.EditValue), D2.Checked)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Exit Sub
                        End If
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Exit Sub
                    End If

#End Region

#Region "SYNEDEX"


                Case Markalar.Sybeno
                    SybenoMain.GetInstance().Raporlar(2, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), True, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date)


#End Region

            End Select
            If Marka.IsGeneric Then
                If IsDate(T1.EditValue) AndAlso IsDate(T2.EditValue) Then
                    ' The generic path shows the message but does not exit; nothing follows it, so
                    ' the effect is the same.
                    If CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date Then
                        GenericCashRegister.GetInstance.ZReportDateBetween(CDate_(T1.EditValue), CDate_(T2.EditValue))
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                    End If
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

                End If
            End If


        Catch ex As Exception
        Finally
            FK_RAPOR_AL.Enabled = True
        End Try
    End Sub
#Region "navigations"
    Private Sub CIKIS_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub

#End Region

    Private Sub FK_MALI_RAPORLAR_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The X and Z buttons start enabled or disabled according to the user's Yetki flags.
        Z_Raporu.Enabled = Yetki.Zrapor
        X_Raporu.Enabled = Yetki.Xrapor

        ' Both range tabs and the on-screen keyboard button are hidden together, because the
        ' keyboard is only used to type range values.
        If Not Marka.HasAralikliRapor Then
            NO_ARALIKLI_RAPOR.PageVisible = False
            TARIH_ARALIKLI_RAPOR.PageVisible = False
            klavye.Visible = False

        End If
        ' The detailed checkboxes for both range tabs depend on a single capability flag.
        If Not Marka.HasDetayliRapor Then
            D1.Visible = False
            D2.Visible = False
        End If
        ' The date range defaults to the 30 days ending today, with the time part removed from
        ' both ends.
        T1.EditValue = DateAdd(DateInterval.Day, -30, Now.Date)
        T2.EditValue = Now.Date

        ' The repeat-last-Z button is only ever made visible here; it is never hidden in this
        ' code.
        If Marka.HasSonZTekrar Then
            SonZTekrar.Visible = True
        End If
        BankaGunsonuVisible()
        ' Language changes are applied last, after all visibility changes have been made.
        Sabitler.Dil.Change(Me)

    End Sub

    ''' <summary>
    ''' Visibility of the bank end-of-day button follows HasBankReport exactly, whatever the
    ''' register type.
    ''' </summary>
    Private Sub BankaGunsonuVisible()
        If Marka.HasBankReport Then
            huginGunsonu.Visible = True
        Else
            huginGunsonu.Visible = False
        End If
    End Sub

    Private Sub CIKIS_Click_1(sender As Object, e As EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub


    Private Sub klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        ' The argument string passed to the keyboard launcher ends with this form's Name.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub


    Private Sub SonZTekrar_Click(sender As Object, e As EventArgs) Handles SonZTekrar.Click
        Me.SonZTekrar.Enabled = False
        Try
            ' On Markalar.Mx, HasSonZTekrar must also be set before the last-Z copy is requested.
            ' The returned text is appended to the button caption only when it is not empty.
            If Marka = Markalar.Mx AndAlso Marka.HasSonZTekrar Then
                Dim Raporsonz = VerifonMxMain.GetInstance.RaporSonZCopya
                If Raporsonz.ExNotEmpty Then Me.SonZTekrar.Text &= VbCrLf & Raporsonz
            ElseIf Marka.IsGeneric AndAlso Marka.HasSonZTekrar Then
                ' For generic types, the emptiness check is made on the result object, but the
                ' text appended is result.Message.
                Dim result As Result(Of String) = GenericCashRegister.GetInstance.ZEndReportcopy()
                If result.ExNotEmpty Then Me.SonZTekrar.Text &= VbCrLf & result.Message
            End If
        Catch

        Finally
            Me.SonZTekrar.Enabled = True
        End Try

    End Sub


#End Region

#Region "Class Metodlar"


#End Region
End Class
