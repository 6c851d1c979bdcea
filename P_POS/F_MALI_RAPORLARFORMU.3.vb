' Prints fiscal reports (X, Z, Z by number range and Z by date range) on whichever cash register
' brand the code in YazarkasaMarkasi selects. Each button handler disables its own button,
' dispatches on that brand code to a driver, and turns the button back on in Finally. Driver
' objects are created only while still Nothing, so later clicks reuse the same instance. X and Z
' ask for confirmation through SorMesajciFrm first, while range reports go straight to the driver.
' Load sets which buttons, tabs and options are available and fills default dates.
Imports Hugin.POS.CompactPrinter.FP300

Public Class F_MALI_RAPORLARFORMU

    Private Sub X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles X.Click
        Try
            ' The button stays disabled while the register works, so a second tap cannot send
            ' another report. Finally turns it back on even if the driver throws, and Catch shows
            ' the error to the user.
            X.Enabled = False
            ' The dialog is given its message key before ShowDialog, and only an OK result goes on
            ' to print.
            SorMesajciFrm.MesajMetni = "X_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' A brand code with no matching case, such as 2, prints nothing and gives no
                ' message.
                Select Case YazarkasaMarkasi
                    Case 3 'Hugin
                        Dim rep As New MalirRapor
                        ' Hugin gets a new MalirRapor on every click. An X report has no range, so
                        ' the numbers are zero and the dates are Nothing.
                        rep.HUGIN(MalirRapor.RaporTipi.X, 0, 0, Nothing, Nothing, False)
                    Case 1 'Vera
                        If IsNothing(Vera) Then Vera = New VeraMain(False)
                        Vera.Raporlar("X")
                    Case 4 'Arcelik
                        If IsNothing(Arcelik) Then Arcelik = New BekoMain
                        ' Each driver has its own numeric report codes: Arcelik uses 1 for X and 2
                        ' for Z, while Sybeno uses 3 for X and 2 for Z.
                        Arcelik.Raporlar(1, 0, 0, False, Nothing, Nothing)
                    Case 5 'Verifon mx 915
                        If IsNothing(VerifonMx915) Then VerifonMx915 = New VerifonMxMain
                        VerifonMx915.RaporX()
                    Case 6 'Sybeno
                        If IsNothing(Sybeno) Then Sybeno = New SybenoMain
                        Sybeno.Raporlar(3, 0, 0, False, Nothing, Nothing)
                    Case 7 'Syritra
                        If IsNothing(Infotext) Then Infotext = New SyritraMain
                        Infotext.RaporX()
                End Select
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            X.Enabled = True
        End Try
    End Sub
    
    Private Sub Z_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z.Click
        Try
            ' This uses the same button lock as X, so a Z report, which closes the day, cannot be
            ' sent twice from repeated taps.
            Z.Enabled = False
            SorMesajciFrm.MesajMetni = "Z_ALMAK_ISTIYORMUSUNUZ"
            If SorMesajciFrm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Select Case YazarkasaMarkasi
                    Case 3 'Hugin
                        Dim rep As New MalirRapor
                        ' This matches the X path except for the report type, and again passes no
                        ' range.
                        rep.HUGIN(MalirRapor.RaporTipi.Z, 0, 0, Nothing, Nothing, False)
                    Case 1 'Vera
                        If IsNothing(Vera) Then Vera = New VeraMain(False)
                        Vera.Raporlar("Z")
                    Case 4 'Arcelik
                        If IsNothing(Arcelik) Then Arcelik = New BekoMain
                        Arcelik.Raporlar(2, 0, 0, False, Nothing, Nothing)
                    Case 5 'Verifon mx 915
                        If IsNothing(VerifonMx915) Then VerifonMx915 = New VerifonMxMain
                        VerifonMx915.RaporZ()
                    Case 6 'Sybeno
                        If IsNothing(Sybeno) Then Sybeno = New SybenoMain
                        Sybeno.Raporlar(2, 0, 0, False, Nothing, Nothing)
                    Case 7  'Syritra
                        If IsNothing(Infotext) Then Infotext = New SyritraMain
                        Infotext.RaporZ()

                End Select
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            Z.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' This prints Z reports from number Z1 to Z2 without a confirmation dialog. Vera has no case
    ''' here, which is why Load hides this tab for brand 1.
    ''' </summary>
    Private Sub RAPOR_AL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RAPOR_AL.Click
        Try
            RAPOR_AL.Enabled = False
            Select Case YazarkasaMarkasi
                Case 3 'Hugin
                    Dim rep As New MalirRapor
                    ' CInt_ is given 0 as its fallback, so an unreadable box sends 0 to the driver
                    ' instead of throwing. D1 carries the detailed-report choice.
                    rep.HUGIN(MalirRapor.RaporTipi.Z_NOLU, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), Nothing, Nothing, D1.Checked)
                Case 4 'Arcelik
                    If IsNothing(Arcelik) Then Arcelik = New BekoMain
                    Arcelik.Raporlar(4, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), False, Nothing, Nothing)
                Case 5 'Verifon mx 915
                    If IsNothing(VerifonMx915) Then VerifonMx915 = New VerifonMxMain
                    ' Only Verifone checks that both boxes hold text. Syritra reads the same boxes
                    ' with no check, so an empty box reaches it as 0.
                    If Z1.Text.Length > 0 AndAlso Z2.Text.Length > 0 Then
                        VerifonMx915.RaporZAralikli(CInt_(Z1.Text, 0), CInt_(Z2.Text, 0), CBool_(D1.Checked, False))
                    Else
                        ' The warning is shown and nothing is sent to the register.
                        Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                Case 6 'Sybeno
                    If IsNothing(Sybeno) Then Sybeno = New SybenoMain
                    ' Sybeno gets code 2, the same as a plain Z, with the range added.
                    Sybeno.Raporlar(2, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), False, Nothing, Nothing)
                Case 7  'Syritra
                    If IsNothing(Infotext) Then Infotext = New SyritraMain
                    Infotext.RaporZAralikli(CInt_(Z1.Text, 0), CInt_(Z2.Text, 0), CBool_(D1.Checked, False))
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            RAPOR_AL.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' This prints Z reports between T1 and T2, again without confirmation.
    ''' </summary>
    Private Sub FK_RAPOR_AL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FK_RAPOR_AL.Click
        Try
            FK_RAPOR_AL.Enabled = False
            Select Case YazarkasaMarkasi
                Case 3 'Hugin
                    Dim rep As New MalirRapor
                    ' CDate throws on an empty or non-date EditValue, and Catch then shows the
                    ' message. .Date drops the time so the whole days are covered.
                    rep.HUGIN(MalirRapor.RaporTipi.Z_TARIHLI, 0, 0, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date, D2.Checked)
                Case 4 'Arcelik
                    If IsNothing(Arcelik) Then Arcelik = New BekoMain
                    Arcelik.Raporlar(3, 0, 0, True, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date)
                Case 5 'Verifon mx 915
                    If IsNothing(VerifonMx915) Then VerifonMx915 = New VerifonMxMain
                    ' Verifone and Syritra check both values and their order. For example, a start
                    ' of day 10 and an end of day 5 shows the warning instead of printing.
                    If IsDate(T1.EditValue) = True AndAlso IsDate(T2.EditValue) = True Then
                        If CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date Then
                            ' These are passed through CDate_ without .Date, so any time part in
                            ' the editors reaches the driver.
                            VerifonMx915.RaporTarihAralikli(CDate_(T1.EditValue), CDate_(T2.EditValue), D2.Checked)
                        Else
                            Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                Case 6 'Sybeno
                    If IsNothing(Sybeno) Then Sybeno = New SybenoMain
                    ' Sybeno is also given the Z1/Z2 numbers, with True marking the request as
                    ' date based.
                    Sybeno.Raporlar(2, CInt_(Z1.Value, 0), CInt_(Z2.Value, 0), True, CDate(T1.EditValue).Date, CDate(T2.EditValue).Date)
                Case 7  'Syritra
                    If IsNothing(Infotext) Then Infotext = New SyritraMain
                    If IsDate(T1.EditValue) = True AndAlso IsDate(T2.EditValue) = True Then
                        If CDate(T1.EditValue).Date <= CDate(T2.EditValue).Date Then
                            Infotext.RaporTarihAralikli(CDate_(T1.EditValue), CDate_(T2.EditValue), D2.Checked)
                        Else
                            Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    Else
                        Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
            End Select
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            FK_RAPOR_AL.Enabled = True
        End Try
    End Sub

    Private Sub CIKIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub

    Private Sub FK_MALI_RAPORLAR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each button starts from the user's permission for that report.
        Z.Enabled = Yetki.Zrapor
        X.Enabled = Yetki.Xrapor
        If YazarkasaMarkasi = 1 Then
            ' Hiding both tabs leaves Vera with only the X and Z buttons, which matches the cases
            ' it has in the range handlers.
            NO_ARALIKLI_RAPOR.PageVisible = False 'Vera sadece x ve z alabiliyor.
            TARIH_ARALIKLI_RAPOR.PageVisible = False 'Vera sadece x ve z alabiliyor.
        End If
        If YazarkasaMarkasi = 4 Or YazarkasaMarkasi = 6 Then
            ' Arcelik and Sybeno calls never read D1 or D2, so the Detaylı option is hidden for
            ' them.
            D1.Visible = False : D2.Visible = False
        End If
        ' The default window is the last 30 days. For example, opening on day 31 of a month puts
        ' T1 on day 1 and T2 on today.
        T1.EditValue = DateAdd(DateInterval.Day, -30, Now.Date)
        T2.EditValue = Now.Date
        Dil.Change(Me)
    End Sub

    Private Sub CIKIS_Click_1(sender As Object, e As EventArgs) Handles CIKIS.Click
        Close()
    End Sub

    Private Sub klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        ' The argument string ends with this form's Name, so the keyboard launch is tied to this
        ' form.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub
End Class
