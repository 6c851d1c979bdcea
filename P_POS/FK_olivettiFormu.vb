' Drives a fiscal cash register from one form: Z and X reports, fiscal memory reads by Z-number
' range or by date range, and a settings write that sends tax rates, departments, groups, header,
' footer and a payment name, then saves the texts in PC_AD. Each button handler follows the same
' pattern: it changes and disables its own caption, logs in with SetModeLogin, makes the device
' call, returns with ChangeECRMode(1), and passes every result to MesajYaz. The first MesajYaz
' call clears the DURUM list and later calls append to it. Z and X reports first pass through
' GiderPusulalariniYaz, which can block them. Load fills the header and footer boxes from the same
' PC_AD row that YAZ_Click_1 writes back.
Partial Public Class FK_olivettiFormu
    Private Sub Z_Click(sender As Object, e As EventArgs) Handles Z_Raporu.Click
        ' The original caption is kept so Finally can restore it after the appended suffix.
        Dim txt As String = Z_Raporu.Text
        Try
            With Z_Raporu
                .Text += "... Yazdırılıyor"
            End With
            Z_Raporu.Enabled = False
            ' Lets the form repaint the new caption and disabled state before the blocking device
            ' calls start.
            Application.DoEvents()
            ' When the expense slips are rejected, no login or Z report happens and only Finally
            ' runs.
            If GiderPusulalariniYaz() Then
                ' Called with the default bosalt, so DURUM is cleared and shows only this run's
                ' results.
                Dim drm As PBTFrontOfficeProject.FPUResult = PBTFrontOfficeProject.FPUFuctions.Instance.SetModeLogin("0000")
                MesajYaz(drm, "SetModeLogin")
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.ZReport
                MesajYaz(drm, "Z raporu", False)
                Dim zAlindi As Boolean = (drm.ErrorCode = 0)
                ' The mode change runs whether or not the Z report succeeded.
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.ChangeECRMode(1)
                Call MesajYaz(drm, "ChangeECRMode", False)
                ' This checks the Z report result, not the mode change result.
                If zAlindi Then
                    Call KasadanZRaporuAlindiPostanRaporAl()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs even after an exception, which the Catch shows in a message box, so the button caption
            ' and state always come back.
            Z_Raporu.Text = txt
            Z_Raporu.Enabled = True
        End Try
    End Sub

    Private Sub RAPOR_AL_Click(sender As Object, e As EventArgs) Handles RAPOR_AL.Click
        Dim txt As String = RAPOR_AL.Text
        Try
            With RAPOR_AL
                .Text += "... Yazdırılıyor"
            End With
            RAPOR_AL.Enabled = False
            Application.DoEvents()
            Dim drm As PBTFrontOfficeProject.FPUResult
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.SetModeLogin("0000")
            MesajYaz(drm, "SetModeLogin")
            ' Z1 and Z2 give the first and last Z numbers; a value CInt_ cannot convert becomes 0.
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.ReadFMDatailByNumber(CInt_(Z1.Value, 0), CInt_(Z2.Value, 0))
            MesajYaz(drm, "Z raporu iki no arası", False)
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.ChangeECRMode(1)
            Call MesajYaz(drm, "ChangeECRMode", False)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            RAPOR_AL.Text = txt
            RAPOR_AL.Enabled = True
        End Try
    End Sub
    Private Sub X_Click(sender As Object, e As EventArgs) Handles X_Raporu.Click
        Dim txt As String = X_Raporu.Text
        Try
            With X_Raporu
                .Text += "... Yazdırılıyor"
            End With
            X_Raporu.Enabled = False
            Application.DoEvents()
            ' Uses the same expense-slip gate as the Z report, but no login or mode change
            ' surrounds the X report.
            If GiderPusulalariniYaz() Then
                Dim drm As PBTFrontOfficeProject.FPUResult
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.XReport
                ' Uses the default bosalt, so DURUM is cleared and shows only the X report result.
                MesajYaz(drm, "X Raporu")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            X_Raporu.Text = txt
            X_Raporu.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the device rejects the expense slip summary or the call throws; in
    ''' every other case it returns True and the caller goes on. For example, a missing
    ''' FPUGiderPusulasi setting gives 0 through CInt_, so it returns True at once. The same happens
    ''' when no pending slips exist, when no summary row comes back, or when ADET is 0.
    ''' </summary>
    Private Function GiderPusulalariniYaz() As Boolean
        Dim _setting As Integer = Sabitler.CInt_(System.Configuration.ConfigurationManager.AppSettings("FPUGiderPusulasi"), 0)
        If _setting <> 1 Then Return True
        ' Collects the FIS numbers of this PC's rows with FIS_TIPI 2 whose Z_NO is still 0.
        Using _localDataTable = DblLocal.GetDataTable("SELECT FIS FROM POS_GECICI WHERE FIS_TIPI=2 AND Z_NO=0 AND PC_ID=" & PcId)
            If _localDataTable.NotNothing = False Then
                Return True
            End If
            Dim _fisler As New List(Of String)
            For Each _DR As DataRow In _localDataTable.Value.Rows
                _fisler.Add(_DR!FIS.ToString)
            Next
            ' The FIS values are joined with commas, for example 12, 15 and 20 become "12,15,20".
            ' They are passed as the FISLER parameter of the named procedure, and only its first
            ' result row is read.
            Using _giderDataTable = DblLocal.GetDataTable("POS_PBT990_GIDER_PUSULALARI", New Hashtable From {{"FISLER", String.Join(",", _fisler)}})
                If _giderDataTable.NotNothing = False Then
                    Return True
                End If
                With _giderDataTable.Value.Rows(0)
                    Dim adet As Integer = Sabitler.CInt_(.Item("ADET"), 0)
                    Dim toplam As Decimal = Sabitler.CDec_(.Item("TOPLAM"), 0)
                    Dim kdv As Decimal = Sabitler.CDec_(.Item("KDV"), 0)
                    Dim nakit As Decimal = Sabitler.CDec_(.Item("NAKIT"), 0)
                    Dim kartlar As Decimal = Sabitler.CDec_(.Item("KKART"), 0)
                    Dim digerleri As Decimal = Sabitler.CDec_(.Item("DIGER"), 0)
                    ' With ADET at 0 nothing is sent and control falls through to the final Return
                    ' True.
                    If adet > 0 Then
                        Try
                            ' Only the total is converted to Double; VAT, cash, card and other
                            ' amounts are passed as Decimal, and the remaining arguments are zero.
                            Dim _DRM As PBTFrontOfficeProject.FPUResult = PBTFrontOfficeProject.FPUFuctions.Instance.ExpenseslipInfo(adet, 0, Convert.ToDouble(toplam), kdv, nakit, kartlar, digerleri, 0, 0, 0)
                            If _DRM.ErrorCode = 0 Then
                                Return True
                            Else
                                ' Clears DURUM, so the rejection is shown on its own before False
                                ' stops the report.
                                Call MesajYaz(_DRM, "Gider pusulasi")
                                Return False
                            End If
                        Catch es As Exception
                            MsgBox(es.Message)
                            Return False
                        End Try
                    End If
                End With
            End Using
        End Using
        Return True
    End Function
    ''' <summary>
    ''' Turns one device result into DURUM lines. Success adds a single completion line. Otherwise
    ''' it adds the error code line, then one line for each non-blank line of Data, each prefixed
    ''' with mesaj. For example, Data with lines "a", "" and "b" adds the code line plus "mesaj - a"
    ''' and "mesaj - b". The list is cleared first only when bosalt is True.
    ''' </summary>
    Private Sub MesajYaz(drm As PBTFrontOfficeProject.FPUResult, ByVal mesaj As String, Optional bosalt As Boolean = True)
        If bosalt Then DURUM.Items.Clear()
        Select Case drm.ErrorCode
            Case "0"
                DURUM.Items.Add(mesaj & " - İşlem tamamlandı")
            Case Else
                DURUM.Items.Add(mesaj & " - hata kodu : " & drm.ErrorCode)
                Dim ar As String() = Split(drm.Data.ToString, vbNewLine)
                For k As Integer = 0 To ar.Length - 1
                    If String.IsNullOrWhiteSpace(ar(k).ToString) = False Then
                        DURUM.Items.Add(mesaj & " - " & ar(k))
                    End If
                Next
        End Select
    End Sub
    Private Sub YAZ_Click_1(sender As Object, e As EventArgs) Handles YAZ.Click
        Dim txt As String = YAZ.Text
        Try
            With YAZ
                .Text += "... Yazdırılıyor"
            End With
            YAZ.Enabled = False
            Application.DoEvents()
            ' Maps row index 0, 1, 2 and so on to the AD rate as a Double; SettingTaxRate below
            ' reads keys 0 through 7, so the table is expected to hold at least eight rows.
            Dim Kdvler As New Hashtable
            Dim dtt As DataTable = DblLocal.GetDataTable("SELECT  AD FROM STOK_KDV_SIRA").Value
            For k As Integer = 0 To dtt.Rows.Count - 1
                Kdvler.Add(k, CDbl(dtt.Rows(k)!AD.ToString))
            Next
            ' dtt is reused; from here each STOK_VERGI row becomes one department and one group.
            dtt = DblLocal.GetDataTable("SELECT * FROM STOK_VERGI").Value
            Dim drm As New PBTFrontOfficeProject.FPUResult
            ' A failed login ends the write before any setting is sent; Finally still restores the
            ' button.
            Try
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SetModeLogin("0000")
                MesajYaz(drm, "SetModeLogin")
            Catch ex As Exception
                MsgBox(ex.Message)
                Return
            End Try
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingTaxRate(Kdvler.Item(0), Kdvler.Item(1), Kdvler.Item(2), Kdvler.Item(3), Kdvler.Item(4), Kdvler.Item(5), Kdvler.Item(6), Kdvler.Item(7))
            MesajYaz(drm, "Kdv gönder ", False)
            ' Index 0 is left unset, so STOK_KDV_SIRA maps 1..8 to A..H. A value above 8 throws,
            ' and the outer Catch ends the rest of the write and shows the message.
            Dim harfler(8) As String
            harfler(1) = "A"
            harfler(2) = "B"
            harfler(3) = "C"
            harfler(4) = "D"
            harfler(5) = "E"
            harfler(6) = "F"
            harfler(7) = "G"
            harfler(8) = "H"
            ' For row k, the department number comes from KASA_DEPARTMAN_NO and the tax letter
            ' from STOK_KDV_SIRA. The limit is FisLimiti times 100, so a limit of 50 is sent as
            ' 5000. Group k+1 is named "Grp" & k, so row 0 becomes group 1, "Grp0".
            For k As Integer = 0 To dtt.Rows.Count - 1
                Dim harf As String = harfler(CInt_(dtt.Rows(k)!STOK_KDV_SIRA, 0))
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SetDepartments(CInt_(dtt.Rows(k)!KASA_DEPARTMAN_NO, 0), harf, CDbl_(FisLimiti * 100, 0), 1, dtt.Rows(k)!AD.ToString, "")
                Call MesajYaz(drm, "Dep-" & k, False)
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SetGroup((k + 1), (k + 1), "Grp" & k, "")
                Call MesajYaz(drm, "Grp-" & k, False)
            Next

            If String.IsNullOrWhiteSpace(B1.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(1, B1.Text.Trim)
                MesajYaz(drm, "Başlık -1", False)
            End If
            If String.IsNullOrWhiteSpace(B2.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(2, B2.Text.Trim)
                MesajYaz(drm, "Başlık -2", False)
            End If
            If String.IsNullOrWhiteSpace(B3.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(3, B3.Text.Trim)
                MesajYaz(drm, "Başlık -3", False)
            End If
            If String.IsNullOrWhiteSpace(B4.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(4, B4.Text.Trim)
                MesajYaz(drm, "Başlık -4", False)
            End If
            If String.IsNullOrWhiteSpace(B5.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(5, B5.Text.Trim)
                MesajYaz(drm, "Başlık -5", False)
            End If
            If String.IsNullOrWhiteSpace(B6.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(6, B6.Text.Trim)
                MesajYaz(drm, "Başlık -6", False)
            End If
            If String.IsNullOrWhiteSpace(B7.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(7, B7.Text.Trim)
                MesajYaz(drm, "Başlık -7", False)
            End If
            If String.IsNullOrWhiteSpace(B8.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingHeaderMessage(8, B8.Text.Trim)
                MesajYaz(drm, "Başlık -8", False)
            End If
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.ChangeECRMode(1)
            Call MesajYaz(drm, "ChangeECRMode", False)

            ' Payment type 3 and the footer lines are sent after the mode change back to 1, in
            ' this order.
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.DefAddPayName(3, "YEMEK ÇEKİ")
            Call MesajYaz(drm, "Yemek çeki tipi eklendi", False)

            If String.IsNullOrWhiteSpace(F1.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingFootMessage(1, F1.Text.Trim)
                MesajYaz(drm, "Fiş altı not -1", False)
            End If
            If String.IsNullOrWhiteSpace(F2.Text) = False Then
                drm = PBTFrontOfficeProject.FPUFuctions.Instance.SettingFootMessage(2, F2.Text.Trim)
                MesajYaz(drm, "Fiş altı no -2", False)
            End If
            Dim banka As Integer = 0
            If BANKA_VARMI.Checked Then
                banka = 1
            End If

            ' Stores the untrimmed texts, blanks included, with single quotes doubled for the SQL
            ' literal, and sets YAZARKASA_MARKASI to 2. This is reached only when no device call
            ' above has thrown.
            Dim sorgu As String = "UPDATE PC_AD SET 
               YAZARKASA_MARKASI = 2
              ,B1 = '" & B1.Text.Replace("'", "''") & "'
              ,B2 = '" & B2.Text.Replace("'", "''") & "'
              ,B3 = '" & B3.Text.Replace("'", "''") & "'
              ,B4 = '" & B4.Text.Replace("'", "''") & "'
              ,B5 = '" & B5.Text.Replace("'", "''") & "'
              ,B6 = '" & B6.Text.Replace("'", "''") & "'
              ,B7 = '" & B7.Text.Replace("'", "''") & "'
              ,B8 = '" & B8.Text.Replace("'", "''") & "'
              ,AB1 = '" & F1.Text.Replace("'", "''") & "'
              ,AB2 = '" & F2.Text.Replace("'", "''") & "'
              ,BANKA_VARMI=" & banka & " WHERE ID=" & PcId
            DblLocal.SaveRow(sorgu, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            YAZ.Text = txt
            YAZ.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Applies the language texts and enables the Z and X buttons from Yetki. The boxes are filled
    ''' only when a PC_AD row exists for PcId; otherwise they keep their designer values.
    ''' </summary>
    Private Sub FK_olivetti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Z_Raporu.Enabled = Yetki.Zrapor
        X_Raporu.Enabled = Yetki.Xrapor
        Using _localDataTable = DblLocal.GetDataTable("SELECT * FROM PC_AD  WHERE ID=" & PcId)
            If _localDataTable.NotNothing Then
                B1.Text = _localDataTable.Value.Rows(0)!B1.ToString
                B2.Text = _localDataTable.Value.Rows(0)!B2.ToString
                B3.Text = _localDataTable.Value.Rows(0)!B3.ToString
                B4.Text = _localDataTable.Value.Rows(0)!B4.ToString
                B5.Text = _localDataTable.Value.Rows(0)!B5.ToString
                B6.Text = _localDataTable.Value.Rows(0)!B6.ToString
                B7.Text = _localDataTable.Value.Rows(0)!B7.ToString
                B8.Text = _localDataTable.Value.Rows(0)!B8.ToString
                F1.Text = _localDataTable.Value.Rows(0)!AB1.ToString
                F2.Text = _localDataTable.Value.Rows(0)!AB2.ToString
                BANKA_VARMI.Checked = CBool_(_localDataTable.Value.Rows(0)!BANKA_VARMI, False)
            End If
        End Using

    End Sub
    Private Sub CIKIS_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub
    Private Sub KlavyeClick(sender As Object, e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub
    Private Sub AYARLAR_Click(sender As Object, e As EventArgs) Handles AYARLAR.Click
        ' Starts a separate executable with the "runas" verb, which asks for elevation; a declined
        ' prompt or a missing file throws and is shown in a message box.
        Dim OSKPStartInfo As New ProcessStartInfo("D:\App1\AppAssistant.exe")
        OSKPStartInfo.Arguments = "D:\App3 P_POS.exe"
        OSKPStartInfo.Verb = "runas"
        Try
            Process.Start(OSKPStartInfo)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub SERVIS_Click(sender As Object, e As EventArgs) Handles SERVIS.Click
        Call VelveVia.Starter.StartServiceApp()
    End Sub

    Private Sub FK_RAPOR_AL_Click(sender As Object, e As EventArgs) Handles FK_RAPOR_AL.Click
        Dim txt As String = FK_RAPOR_AL.Text
        Try
            With FK_RAPOR_AL
                .Text += "...Yazdırılıyor"
            End With
            FK_RAPOR_AL.Enabled = False
            Application.DoEvents()
            Dim drm As PBTFrontOfficeProject.FPUResult
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.SetModeLogin("0000")
            MesajYaz(drm, "SetModeLogin")
            ' Only the date part of T1 and T2 is used.
            Dim ilkTarih As Date = CDate(T1.EditValue).Date
            Dim sonTarih As Date = CDate(T2.EditValue).Date
            ' Builds a six-character day-month-year string, two digits each, with the year cut to
            ' its last two digits; for example day 5 and month 3 give "0503" followed by those two
            ' year digits.
            Dim bas As String = ilkTarih.Day.ToString("D2") & ilkTarih.Month.ToString("D2") & ilkTarih.Year.ToString.Substring(2, 2)
            Dim bit As String = sonTarih.Day.ToString("D2") & sonTarih.Month.ToString("D2") & sonTarih.Year.ToString.Substring(2, 2)
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.ReadFMDatailByDate(bas, bit)
            MesajYaz(drm, "Z raporu iki tarih arası", False)
            drm = PBTFrontOfficeProject.FPUFuctions.Instance.ChangeECRMode(1)
            Call MesajYaz(drm, "ChangeECRMode", False)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FK_RAPOR_AL.Text = txt
            FK_RAPOR_AL.Enabled = True
        End Try
    End Sub
End Class
