' Drives a fiscal printer through FPUFuctions.Instance from one form. It prints Z and X reports,
' reads fiscal-memory reports by Z number range or by date range, and sends tax rates,
' departments, groups, header and footer lines and a payment name to the device. Every button
' handler follows the same path: it marks and disables the button, sends a chain of device calls,
' and passes each FPUResult to MesajYaz, which logs it in the DURUM list. The Finally block then
' restores the button. Most chains open with SetModeLogin and close with ChangeECRMode(1). Before
' a Z or X report, GiderPusulalariniYaz runs, and a device error there stops the report.
Imports PBTFrontOfficeProject

Public Class FK_olivettiFormu
    Private Sub Z_Click(sender As Object, e As EventArgs) Handles Z.Click
        ' The caption is saved first so that the Finally block can put it back even when a device
        ' call throws.
        Dim oncekiMetin = Z.Text

        Try
            Z.Text += "... Yazdırılıyor".ToString()
            Z.Enabled = False
            ' DoEvents lets the changed caption and disabled state repaint before the device calls
            ' block the UI thread.
            Application.DoEvents()
            Dim drm As FPUResult
            If GiderPusulalariniYaz() Then
                drm = FPUFuctions.Instance.SetModeLogin("0000")
                ' This first MesajYaz call clears DURUM, and later calls pass False to append, so
                ' the list shows only this click's sequence.
                MesajYaz(drm, "SetModeLogin")
                drm = FPUFuctions.Instance.ZReport()
                MesajYaz(drm, "Z raporu", False)
                ' ZReport's error code is kept here because drm is overwritten by the
                ' ChangeECRMode call on the next step.
                Dim zHata = drm.ErrorCode.ToString()

                drm = FPUFuctions.Instance.ChangeECRMode(1)
                MesajYaz(drm, "ChangeECRMode", False)
                ' The local Z record is written only when both ZReport and ChangeECRMode return 0.
                If drm.ErrorCode.ToString() = "0" AndAlso zHata = "0" Then
                    ' Single quotes in the user name are doubled so that the name stays inside its
                    ' SQL string literal.
                    DblLocal.SaveRow("EXEC POS_Z_RAPORU_AL @PC_ID = " & PcId & ",@LOKASYON = " & Lokasyon & ",@KULLANICI ='" & Replace(KullaniciAd, "'", "''") & "'", True)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Z.Text = oncekiMetin
            Z.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Reads the fiscal-memory detail between the Z numbers in Z1 and Z2. Unlike Z_Click, it skips
    ''' the expense-slip step and writes no local record.
    ''' </summary>
    Private Sub RAPOR_AL_Click(sender As Object, e As EventArgs) Handles RAPOR_AL.Click
        Dim oncekiMetin = RAPOR_AL.Text
        Try
            RAPOR_AL.Text += "... Yazdırılıyor".ToString()
            RAPOR_AL.Enabled = False
            Application.DoEvents()
            Dim drm As FPUResult
            drm = FPUFuctions.Instance.SetModeLogin("0000")
            MesajYaz(drm, "SetModeLogin")
            drm = FPUFuctions.Instance.ReadFMDatailByNumber(CInt_(Z1.Value, 0), CInt_(Z2.Value, 0))
            MesajYaz(drm, "Z raporu iki no arası", False)
            drm = FPUFuctions.Instance.ChangeECRMode(1)
            MesajYaz(drm, "ChangeECRMode", False)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            RAPOR_AL.Text = oncekiMetin
            RAPOR_AL.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' The X report prints only when GiderPusulalariniYaz returns True, and its result replaces the
    ''' DURUM contents.
    ''' </summary>
    Private Sub X_Click(sender As Object, e As EventArgs) Handles X.Click
        Dim oncekiMetin = X.Text
        Try
            X.Text += "... Yazdırılıyor".ToString()
            X.Enabled = False
            Application.DoEvents()
            If GiderPusulalariniYaz() Then
                Dim drm = FPUFuctions.Instance.XReport()
                MesajYaz(drm, "X Raporu")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            X.Text = oncekiMetin
            X.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the device rejects the expense-slip totals, and returns True in
    ''' every other case. Those cases include the FPUGiderPusulasi setting not being 1, no open
    ''' receipts, no summary rows, or a count of zero. If ExpenseslipInfo throws, the empty Catch
    ''' swallows it and control reaches the final Return True.
    ''' </summary>
    Private Function GiderPusulalariniYaz() As Boolean
        Dim giderPusulalariniYazsinmi = CInt_(Configuration.ConfigurationManager.AppSettings.Item("FPUGiderPusulasi"), 0)
        If giderPusulalariniYazsinmi = 1 Then
            ' Selects this PC's receipts of type 2 that have no Z number yet (Z_NO=0).
            Dim gelir As DataTable = DblLocal.GetDataTable("SELECT FIS FROM POS_GECICI WHERE FIS_TIPI=2 AND Z_NO=0 AND PC_ID=" & PcId)
            If gelir.Rows.Count > 0 Then
                Dim fisler As New List(Of String)
                For Each fis As DataRow In gelir.Rows
                    fisler.Add(fis("FIS").ToString())
                Next
                ' The receipt values are joined with commas and passed as the FISLER parameter, so
                ' receipts 101 and 102 are sent as "101,102".
                gelir = DblLocal.GetDataTable("POS_PBT990_GIDER_PUSULALARI", New Hashtable From {{"FISLER", String.Join(",", fisler)}})
                If Not IsNothing(gelir) Then
                    If gelir.Rows.Count > 0 Then
                        ' Only the first row of the summary result is read, and each field falls
                        ' back to 0 through CInt_ or CDec_.
                        Dim adet As Integer = CInt_(gelir.Rows(0).Item("ADET"), 0)
                        Dim toplam As Decimal = CDec_(gelir.Rows(0).Item("TOPLAM"), 0)
                        Dim kdv As Decimal = CDec_(gelir.Rows(0).Item("KDV"), 0)
                        Dim nakit As Decimal = CDec_(gelir.Rows(0).Item("NAKIT"), 0)
                        Dim kkart As Decimal = CDec_(gelir.Rows(0).Item("KKART"), 0)
                        Dim diger As Decimal = CDec_(gelir.Rows(0).Item("DIGER"), 0)
                        If adet > 0 Then
                            Dim drm As FPUResult
                            Try
                                drm = FPUFuctions.Instance.ExpenseslipInfo(adet, 0, toplam, kdv, nakit, kkart, diger, 0, 0, 0)
                                If drm.ErrorCode = 0 Then
                                    Return True
                                Else
                                    MesajYaz(drm, "Gider pusulasi")
                                    Return False
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' When bosalt is True the list is cleared first. A zero ErrorCode adds one "completed" line.
    ''' Any other code adds a line with that code, then one line for each non-blank CRLF-separated
    ''' line of drm.Data, each prefixed by mesaj. For example, Data "A" &amp; vbCrLf &amp; vbCrLf
    ''' &amp; "B" adds two detail lines.
    ''' </summary>
    Private Sub MesajYaz(ByVal drm As FPUResult, ByVal mesaj As String, Optional ByVal bosalt As Boolean = True)
        If bosalt Then DURUM.Items.Clear()
        Select Case drm.ErrorCode.ToString()
            Case "0"
                DURUM.Items.Add(mesaj & " - İşlem tamamlandı")
            Case Else
                DURUM.Items.Add(mesaj & " - hata kodu : " & drm.ErrorCode)
                Dim satirlar = Split(drm.Data.ToString, vbCrLf)
                For i As Integer = 0 To satirlar.Length - 1
                    If satirlar(i).ToString.Trim <> "" Then DURUM.Items.Add(mesaj & " - " & satirlar(i))
                Next
        End Select

    End Sub
    ''' <summary>
    ''' Sends the device configuration in a fixed order: login, tax rates, departments and groups,
    ''' headers, mode change, payment name, footers. It then stores the form's texts in PC_AD.
    ''' Device errors are only logged, so the PC_AD update runs even when some calls fail.
    ''' </summary>
    Private Sub YAZ_Click_1(sender As Object, e As EventArgs) Handles YAZ.Click
        Dim oncekiMetin = YAZ.Text
        Try
            YAZ.Text += "... Yazdırılıyor".ToString()
            YAZ.Enabled = False
            Application.DoEvents()

            Dim kdvs As New Hashtable
            Dim kdvTable = DblLocal.GetDataTable("SELECT  AD FROM STOK_KDV_SIRA")
            For i As Integer = 0 To kdvTable.Rows.Count - 1
                ' The keys are the row positions 0, 1, 2 and so on, in the order the query returns
                ' them. A non-numeric AD value makes CDbl throw, and the outer Catch then ends the
                ' whole setup.
                kdvs.Add(i, CDbl(kdvTable.Rows(i)("AD").ToString))
            Next

            kdvTable = DblLocal.GetDataTable("SELECT * FROM STOK_VERGI")
            'Kdv değer tanımlamalari (8 lik dizi) - sıra ile.
            Dim drm As New FPUResult
            ' A failing login is ignored here, so drm stays the fresh FPUResult that MesajYaz
            ' reports, and the setup carries on.
            Try
                drm = FPUFuctions.Instance.SetModeLogin("0000")

            Catch ex As Exception
            End Try
            MesajYaz(drm, "SetModeLogin")

            ' Exactly eight rates are sent, read from keys 0 through 7 of kdvs.
            drm = FPUFuctions.Instance.SettingTaxRate(kdvs(0), kdvs(1), kdvs(2), kdvs(3),
                                                      kdvs(4), kdvs(5), kdvs(6), kdvs(7))
            MesajYaz(drm, "Kdv gönder ", False)

            ' Index 0 is left as Nothing, so STOK_KDV_SIRA values 1–8 map to the letters A–H; for
            ' example, 3 maps to "C". A value of 0, which is also the CInt_ fallback, gives
            ' Nothing. A value above 8 throws, and the outer Catch handles it.
            Dim kdvhardware(8) As String
            kdvhardware(1) = "A"
            kdvhardware(2) = "B"
            kdvhardware(3) = "C"
            kdvhardware(4) = "D"
            kdvhardware(5) = "E"
            kdvhardware(6) = "F"
            kdvhardware(7) = "G"
            kdvhardware(8) = "H"
            For i As Integer = 0 To kdvTable.Rows.Count - 1
                Dim vergi = kdvhardware(CInt_(kdvTable.Rows(i)("STOK_KDV_SIRA"), 0))

                ' The third argument is FisLimiti times 100, so a FisLimiti of 500 is sent as
                ' 50000.0.
                drm = FPUFuctions.Instance.SetDepartments(CInt_(kdvTable.Rows(i)("KASA_DEPARTMAN_NO"), 0),
                                                          vergi,
                                                          CDbl_(FisLimiti * 100, 0.0),
                                                          1.0,
                                                          kdvTable.Rows(i)("AD").ToString(),
                                                          "")

                MesajYaz(drm, "Dep-" & i, False)
                ' Group numbers start at 1 while the names start at 0, so the first STOK_VERGI row
                ' becomes group 1, "Grp0".
                drm = FPUFuctions.Instance.SetGroup(i + 1, i + 1, "Grp" & i, "")
                MesajYaz(drm, "Grp-" & i, False)
            Next

            ' Header lines B1–B8 are sent trimmed and only when non-blank; a blank box makes no
            ' call for that line number.
            If B1.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(1, B1.Text.Trim)
                MesajYaz(drm, "Başlık -1", False)
            End If
            If B2.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(2, B2.Text.Trim)
                MesajYaz(drm, "Başlık -2", False)
            End If
            If B3.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(3, B3.Text.Trim)
                MesajYaz(drm, "Başlık -3", False)
            End If
            If B4.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(4, B4.Text.Trim)
                MesajYaz(drm, "Başlık -4", False)
            End If
            If B5.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(5, B5.Text.Trim)
                MesajYaz(drm, "Başlık -5", False)
            End If
            If B6.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(6, B6.Text.Trim)
                MesajYaz(drm, "Başlık -6", False)
            End If
            If B7.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(7, B7.Text.Trim)
                MesajYaz(drm, "Başlık -7", False)
            End If
            If B8.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingHeaderMessage(8, B8.Text.Trim)
                MesajYaz(drm, "Başlık -8", False)
            End If

            ' In this chain the mode change comes before the payment-name and footer calls.
            drm = FPUFuctions.Instance.ChangeECRMode(1)
            MesajYaz(drm, "ChangeECRMode", False)

            ' Payment type 3 is given the name "YEMEK ÇEKİ".
            drm = FPUFuctions.Instance.DefAddPayName(3, "YEMEK ÇEKİ")
            MesajYaz(drm, "Yemek çeki tipi eklendi", False)

            If F1.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingFootMessage(1, F1.Text.Trim)
                MesajYaz(drm, "Fiş altı not -1", False)
            End If
            If F2.Text.Trim <> "" Then
                drm = FPUFuctions.Instance.SettingFootMessage(2, F2.Text.Trim)
                MesajYaz(drm, "Fiş altı no -2", False)
            End If

            Dim banka = 0
            If BANKA_VARMI.Checked = True Then banka = 1

            ' The untrimmed texts are stored with their quotes doubled, along with
            ' YAZARKASA_MARKASI = 2 and the bank checkbox as 1 or 0, on the PC_AD row whose ID is
            ' PcId.
            Dim guncelle As String = "UPDATE PC_AD SET 
               YAZARKASA_MARKASI = 2
              ,B1 = '" & Replace(B1.Text, "'", "''") & "'
              ,B2 = '" & Replace(B2.Text, "'", "''") & "'
              ,B3 = '" & Replace(B3.Text, "'", "''") & "'
              ,B4 = '" & Replace(B4.Text, "'", "''") & "'
              ,B5 = '" & Replace(B5.Text, "'", "''") & "'
              ,B6 = '" & Replace(B6.Text, "'", "''") & "'
              ,B7 = '" & Replace(B7.Text, "'", "''") & "'
              ,B8 = '" & Replace(B8.Text, "'", "''") & "'
              ,AB1 = '" & Replace(F1.Text, "'", "''") & "'
              ,AB2 = '" & Replace(F2.Text, "'", "''") & "'
              ,BANKA_VARMI=" & banka & " WHERE ID=" & PcId
            DblLocal.SaveRow(guncelle, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            YAZ.Text = oncekiMetin
            YAZ.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads the saved header, footer and bank settings from the PC_AD row for PcId. If that row is
    ''' missing, Rows(0) throws. The Z and X buttons start enabled according to the Yetki
    ''' permissions.
    ''' </summary>
    Private Sub FK_olivetti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me, Nothing, Nothing)
        Z.Enabled = Yetki.Zrapor
        X.Enabled = Yetki.Xrapor
        Using dty = DblLocal.GetDataTable("SELECT * FROM PC_AD  WHERE ID=" & PcId)
            B1.Text = dty.Rows(0).Item("B1").ToString()
            B2.Text = dty.Rows(0).Item("B2").ToString()
            B3.Text = dty.Rows(0).Item("B3").ToString()
            B4.Text = dty.Rows(0).Item("B4").ToString()
            B5.Text = dty.Rows(0).Item("B5").ToString()
            B6.Text = dty.Rows(0).Item("B6").ToString()
            B7.Text = dty.Rows(0).Item("B7").ToString()
            B8.Text = dty.Rows(0).Item("B8").ToString()
            F1.Text = dty.Rows(0).Item("AB1").ToString()
            F2.Text = dty.Rows(0).Item("AB2").ToString()
            BANKA_VARMI.Checked = CBool_(dty.Rows(0).Item("BANKA_VARMI"), False)
        End Using
    End Sub
    Private Sub CIKIS_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        Me.Close()
    End Sub

    Private Sub KlavyeClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    Private Sub AYARLAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AYARLAR.Click
        ' The "runas" verb asks Windows to start the helper elevated. If the launch fails, for
        ' example because the prompt is declined, the exception message is shown.
        Dim psi As New ProcessStartInfo("D:\App1\AppAssistant.exe")
        psi.Arguments = "D:\App3 P_POS.exe"
        psi.Verb = "runas"
        Try
            Process.Start(psi)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SERVIS_Click(sender As Object, e As EventArgs) Handles SERVIS.Click
        VelveVia.Starter.StartServiceApp()
    End Sub
    ''' <summary>
    ''' Reads the fiscal-memory detail between the dates in T1 and T2, using only the date part of
    ''' each.
    ''' </summary>
    Private Sub FK_RAPOR_AL_Click(sender As Object, e As EventArgs) Handles FK_RAPOR_AL.Click
        Dim oncekiMetin = FK_RAPOR_AL.Text
        Try
            FK_RAPOR_AL.Text += "...Yazdırılıyor".ToString()
            FK_RAPOR_AL.Enabled = False
            Application.DoEvents()
            Dim drm As FPUResult
            drm = FPUFuctions.Instance.SetModeLogin("0000")
            MesajYaz(drm, "SetModeLogin")
            Dim ilkTarih = CDate(T1.EditValue).Date
            Dim sonTarih = CDate(T2.EditValue).Date
            ' Each date is formatted as two-digit day, two-digit month and the last two digits of
            ' the year, so day 5 of month 3 begins "0503".
            Dim bas As String = ilkTarih.Day.ToString("D2") & ilkTarih.Month.ToString("D2") & ilkTarih.Year.ToString().Substring(2, 2)
            Dim bit As String = sonTarih.Day.ToString("D2") & sonTarih.Month.ToString("D2") & sonTarih.Year.ToString().Substring(2, 2)
            drm = FPUFuctions.Instance.ReadFMDatailByDate(bas, bit)
            MesajYaz(drm, "Z raporu iki tarih arası", False)
            drm = FPUFuctions.Instance.ChangeECRMode(1)
            MesajYaz(drm, "ChangeECRMode", False)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FK_RAPOR_AL.Text = oncekiMetin
            FK_RAPOR_AL.Enabled = True
        End Try
    End Sub
End Class
