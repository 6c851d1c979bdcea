' Partial main-form code for a POS. It handles the form's tiles, timers and background workers:
' muting and restoring system sound, opening report, settings and customer dialogs, and launching
' helper executables. Timers start BackgroundWorkers that poll the central server for packages,
' push locally closed receipts, complimentaries and cancellations to the server, and send
' e-receipts. Each worker's DoWork builds a result object, and its RunWorkerCompleted handler
' turns that object into UI state. Caller-ID numbers and waiter-call messages arrive through the
' NumaraGeldi event and are queued in two shared lists, which separate timers drain and clear. A
' daytime-protocol clock check closes the program when the server date differs from the local
' date.
Imports System.ComponentModel
Imports System.IO
Imports System.Int32
Imports DateTime = System.DateTime
Imports System.Exception
Imports System.Threading
Imports System.Type
Imports System.Timers
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraNavBar
Imports Utility
Imports ConnectDll
Imports Entegrasyon
Imports System.Management
Imports Devexpress.cip
Imports System.Net.Sockets
Imports GMPSmartDLLNet
Imports Getir
Imports System.Threading.Tasks
Imports Ortak.ItsAppDb.Models
Imports Ortak
Imports Ortak.Enums
Imports Extensions

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    Private Sub MALI_RAPORLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles MALI_RAPORLAR.ItemClick
        ' The fiscal report form opens only when the configured cash register brand reports that
        ' it supports fiscal reports; otherwise the click does nothing.
        If YazarKasaUtil.Marka.HasMaliRapor() Then
            Using frm As New F_MALI_RAPORLARFORMU
                frm.ShowDialog()
            End Using
        End If
    End Sub
    Private Sub Ana_frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' PosYetkiDegisti is cleared right after the permission check, so permissions are
        ' re-evaluated once per change rather than on every activation.
        If PosYetkiDegisti Then
            SifreYetkiKotrol()
            PosYetkiDegisti = False
        End If
    End Sub
    Private Sub AD_KULLANICI_Click(sender As Object, e As EventArgs) Handles AD_KULLANICI.Click
        ' The password prompt appears only while the form is maximized. Any result other than OK,
        ' including cancelling the dialog, closes the main form.
        If WindowState = FormWindowState.Maximized Then
            Using frm As New SifreGirisFrm(True)
                frm.ShowDialog()
                If frm.DialogResult <> DialogResult.OK Then Close()
            End Using
        End If
    End Sub
    Private Sub SES_ItemClick(sender As Object, e As TileItemEventArgs) Handles SES.ItemClick
        SesAyari()
    End Sub


    Private Sub SesKontrol()
        ' Sound detection is skipped entirely for one specific PcKod value, which leaves SES,
        ' SES_AYAR and SesVerebilirmi untouched.
        If PcKod = "BFEBFBFF000906EA5D73_79D7_7B5F_1B4B_AAAD_4089_ECD2_7442." Then Exit Sub
        Try
            If Play_device_found() Then
                Dim audio As New SystemVolumeConfigurator
                If audio.VarMi AndAlso audio.device_found() Then
                    ' A volume of 0 shows the muted icon. Any other level is remembered in _value
                    ' so SesAyari can restore it after muting.
                    If audio.GetVolume() = 0 Then
                        SES.Image = My.Resources.VD
                    Else
                        _value = audio.GetVolume()
                        SES.Image = My.Resources.VE
                    End If
                    SesVerebilirmi = True
                Else
                    SesVerebilirmi = False
                    SES.Visible = False
                    SES_AYAR.Visible = False
                End If
            Else
                SesVerebilirmi = False
                SES.Visible = False
                SES_AYAR.Visible = False
            End If
        Catch ex As Exception
            SesVerebilirmi = False
            SES.Visible = False
            SES_AYAR.Visible = False
        End Try
    End Sub
    ''' <summary>
    ''' Toggles mute. With the volume at 40, _value becomes 40 and the volume is set to 0; on the
    ''' next click GetVolume is 0, so 40 is restored. Exceptions are swallowed, so a failed toggle
    ''' leaves the icon unchanged.
    ''' </summary>
    Private Sub SesAyari()
        Try
            Dim audio As New SystemVolumeConfigurator
            If audio.GetVolume > 0 Then
                _value = audio.GetVolume
            End If
            If audio.GetVolume = 0 Then
                audio.SetVolume(_value)
                SES.Image = My.Resources.VE
            Else
                audio.SetVolume(0)
                SES.Image = My.Resources.VD
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AYARLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles SES_AYAR.ItemClick
        Using frm As New SesAyarlariFrm
            frm.ShowDialog()
        End Using
    End Sub
    Private Sub AYARLAR_ItemClick_1(sender As Object, e As TileItemEventArgs) Handles INI_AYARLAR.ItemClick
        Using frm As New AyarlarFrm
            frm.ShowDialog()
        End Using
    End Sub
    Private Sub RALVANOR_ItemClick(sender As Object, e As TileItemEventArgs) Handles RALVANOR.ItemClick
        ProgramCalistir("Ralvanor.exe", ProcessWindowStyle.Normal)
    End Sub

    Private Sub WorkerLogBosalt_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerLogBosalt.DoWork
        ' Old POS data is removed only when PosLogTemizleme is enabled; otherwise the worker
        ' finishes without doing anything.
        If PosLogTemizleme Then
            Dim b As New EskiPosBilgileriniSil
            b.Yap()
        End If
    End Sub


    Private Sub TimmerMerkeziPaket_Tick(sender As Object, e As EventArgs) Handles TimmerMerkeziPaket.Tick
        If Not WorkerMerkeziPaket.IsBusy Then
            ' The first tick uses whatever interval the timer was created with; from then on
            ' polling runs every 20 seconds. The IsBusy check keeps a slow query from starting a
            ' second run.
            TimmerMerkeziPaket.Interval = 20000
            WorkerMerkeziPaket.RunWorkerAsync()
        End If
    End Sub

    Private Sub WorkerMerkeziPaket_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerMerkeziPaket.DoWork
        ' A MerkeziPaket is always returned as the result. Its Dt stays unset unless the network
        ' is up, synchronisation is enabled, no cancel is pending, the server database is
        ' reachable and the query yields a non-null table.
        Dim l As New MerkeziPaket
        If My.Computer.Network.IsAvailable AndAlso HasEszamanlama AndAlso Not WorkerMerkeziPaket.CancellationPending Then
            If DblServer.HasConnectDatabase() Then
                Using sonuc As ResultDataTable = DblServer.GetDataTableServer("POS_MERKEZDE_PAKET_VARMI", New Hashtable From {{"LOKASYON", Lokasyon}})
                    If sonuc.NotNothing() Then l.Dt = sonuc.Value
                End Using
            End If
        End If
        If WorkerMerkeziPaket.CancellationPending Then e.Cancel = True
        e.Result = l
    End Sub
    Private Sub WorkerMerkeziPaket_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerMerkeziPaket.RunWorkerCompleted
        ' The cancel check comes before Stop, so a cancelled run leaves the timer running as it
        ' was. Otherwise the timer is paused while the result is handled and restarted at the end.
        If e.Cancelled = True Then Exit Sub
        TimmerMerkeziPaket.Stop()
        Dim m As MerkeziPaket = CType(e.Result, MerkeziPaket)
        If Not IsOpenedForm("MERKEZDEN_GELEN_PAKET") Then
            If Not IsNothing(m.Dt) AndAlso m.Dt.Rows.Count > 0 Then
                ' While the POS screen is open and has products in its panel, only a two-second
                ' notice is shown and the package form is not opened. The same rows are found
                ' again on a later poll.
                If IsOpenedForm(Pos_ekrani.Name.ToString) AndAlso Pos_ekrani.urunlerPanel.Controls.Count > 0 Then
                    Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MERKEZI_SIPATIS_VAR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Else
                    MerkezdenGelenPaketFrm.Paket = m.Dt
                    MerkezdenGelenPaketFrm.Show()
                End If
            End If
        End If
        TimmerMerkeziPaket.Start()
    End Sub

    Private Sub WorkerTarihAlici_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerTarihAlici.DoWork
        ' The worker does nothing without an internet connection, and any failure is only logged.
        ' In both cases NetTarihi keeps its previous value.
        If InternetConnection.GetInstance().IsConnededNet() Then
            Try
                Kontrol()
                If Not IsRestorant Then
                    If Utility.SearchEngine.Instance IsNot Nothing Then
                    End If
                End If
                NetTarihi = GetServerTime()
            Catch ex As Exception
                GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            End Try
        End If
    End Sub
    Private Sub TarihAliciRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerTarihAlici.RunWorkerCompleted
        ' When the fetched date differs from today's local date, the question is shown and the
        ' program closes whatever the answer is, because the SorSoru result is not checked.
        If NetTarihi.Date = "#12:00:00 AM#" Then
        ElseIf NetTarihi.Date <> Date.Now.Date Then
            SorSoru(Dil.Cevir("TARIH_DUZELT", False) & vbNewLine & NetTarihi.Date.ToShortDateString, "DIKKAT", "", False, False, False, "EVET", "HAYIR", 0)
            TarihYanlisProgramiKapat()
        End If
    End Sub
    Private Sub TarihYanlisProgramiKapat()
        ' The second screen is closed before the main form so that both windows go away together.
        IkinciEkraniKapat()
        Close()
    End Sub

    ''' <summary>
    ''' Queries each server on TCP port 13 (the daytime protocol) with a one-second connect timeout
    ''' and reads until the server closes the stream. If no server gives a usable reply, the
    ''' DateTime.Now captured on entry is returned, which makes the date check in
    ''' TarihAliciRunWorkerCompleted see no mismatch.
    ''' </summary>
    Public Shared Function GetServerTime() As DateTime
        Dim serverTime As Date = DateTime.Now
        ' Servers (the ZamanSunuculari setting, comma separated) are tried in list order, and the first healthy reply is returned.
        Dim timeServers() As String = System.Configuration.ConfigurationManager.AppSettings("ZamanSunuculari").Split(","c)
        For Each server As String In timeServers
            Try
                Dim timeResponse As String = System.String.Empty
                Using client = New TcpClient()
                    If client.ConnectAsync(server, 13).Wait(1000) Then
                        Using reader As New StreamReader(client.GetStream())
                            timeResponse = reader.ReadToEnd()
                        End Using
                    End If
                    If Not String.IsNullOrEmpty(timeResponse) Then
                        Dim tokens As String() = timeResponse.Split(" "c)
                        ' Replies are split on spaces. Token 5 is the health flag and must be "0";
                        ' token 1 is a two-digit-year date, Y-M-D separated by '-'; token 2 is
                        ' H:M:S.
                        If tokens.Length >= 6 AndAlso tokens(5) = "0" Then
                            Dim d As String() = tokens(1).Split("-"c)
                            Dim t As String() = tokens(2).Split(":"c)
                            ' 2000 is added to the two-digit year. Because the new DateTime has
                            ' Unspecified kind, ToLocalTime treats the value as UTC and converts
                            ' it to local time.
                            serverTime = New DateTime(Convert.ToInt32(d(0)) + 2000, Convert.ToInt32(d(1)), Convert.ToInt32(d(2)), Convert.ToInt32(t(0)), Convert.ToInt32(t(1)), Convert.ToInt32(t(2))).ToLocalTime()
                            Return serverTime
                        End If
                    End If
                End Using
            Catch
            End Try
        Next
        Return serverTime
    End Function
    Private Sub YedekAlItemClick(sender As Object, e As TileItemEventArgs) Handles yedekAl.ItemClick
        DblLocal.SetBackup()
    End Sub

    Private Sub ZAMAN_DoubleClick(sender As Object, e As EventArgs) Handles ZAMAN.DoubleClick
        ' Double-clicking the clock deletes every row of the local POS_ACIK table.
        DblLocal.SaveRow("DELETE FROM POS_ACIK", True)
    End Sub

    Private Sub CARILER_ItemClick(sender As Object, e As TileItemEventArgs) Handles CARILER.ItemClick
        Using frm As New CariSecFrm
            ' AnaEkrandanGedli is set before ShowDialog so the customer form knows it was opened
            ' from the main screen.
            frm.AnaEkrandanGedli = True
            frm.ShowDialog()
        End Using
    End Sub
    Private Sub _InternetConnection_ConnectionChanged(status As Boolean) Handles NetConnection.ConnectionChanged
        If status Then
            ' Only swaps the tile icon; the connection state itself is tracked by NetConnection.
            internet.Image = My.Resources.wifia
        Else
            internet.Image = My.Resources.wifiK
        End If
    End Sub

    Private Sub DEPO_SEFK_ItemClick(sender As Object, e As TileItemEventArgs) Handles DEPO_SEFK.ItemClick

        Using prs As New Process()
            prs.StartInfo.FileName = "DepoSevk.exe"
            ' The current user is passed as the only argument. WaitForExit blocks the UI thread
            ' until DepoSevk.exe exits.
            prs.StartInfo.Arguments = Kullanici.ToString
            prs.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            prs.Start()
            prs.WaitForExit()
        End Using
    End Sub

    Private Sub internet_ItemClick(sender As Object, e As TileItemEventArgs) Handles internet.ItemClick
        ' The question and the follow-up run on a thread-pool task, so the click handler returns
        ' at once. A No or Cancel answer ends the task before anything is opened.
        Task.Run(
          Async Function()
              Dim DlgResult = PRGSMS.ShowDialog(New Msgprm("MESAJ_SERVISE_GITSNMSI", "SORU", "EVET", "HAYIR"))
              If DlgResult = DialogResult.No OrElse DlgResult = DialogResult.Cancel Then Return
              Try
                  If InternetConnection.GetInstance.IsConnededNet Then
                      ' With internet available the SMS panel is opened in the browser; otherwise
                      ' a connection-check dialog is shown instead.
                      SMSIslemleriIcinYonlendir()
                  Else
                      Using Frm As New InternetKontrolFrm
                          Frm.ShowDialog()
                      End Using
                  End If
              Catch ex As Exception
                  GetLog(GetType(AnaFrm).ToString).WriteError(ex)
              End Try
          End Function)
    End Sub

    ''' <summary>
    ''' Opens the SMS service's panel (appSettings SmsPanelUrl) in the default browser.
    ''' </summary>
    Private Sub SMSIslemleriIcinYonlendir()
        Dim adres = System.Configuration.ConfigurationManager.AppSettings("SmsPanelUrl")
        ' A missing or blank SmsPanelUrl setting silently does nothing.
        If String.IsNullOrWhiteSpace(adres) Then Return
        Process.Start(adres)
    End Sub

    Private Sub GarsonCagirTimmer_Tick(sender As Object, e As EventArgs) Handles GarsonCagirTimmer.Tick
        Try
            ' The list is walked from the end so that RemoveAt does not shift entries that have
            ' not been visited yet. An item is removed only after its record is saved and its
            ' alert is shown. If an exception occurs, the loop ends and that item and all earlier
            ' ones stay queued for the next tick.
            For I As Integer = _garsonCagiranMasalar.Count - 1 To 0 Step -1
                Dim item = _garsonCagiranMasalar(I)
                Dim masaAdi As String
                Dim garson As Long
                Dim garsonAdi As String
                Using ls As New LocalDataLayer
                    ' The display name is built as "section / table" by joining the table row to
                    ' its parent row through USTID.
                    masaAdi = ls.GetString($"SELECT ISNULL(BOLUM.AD,'') + ' / ' + ISNULL(MASA.AD,'') AS AD FROM POS_MASA AS MASA INNER JOIN POS_MASA AS BOLUM ON MASA.USTID=BOLUM.ID WHERE MASA.ID = {item.Id}")
                    ' The waiter is the PERSONEL of the open (KAPANDI = 0) POS_GECICI record for
                    ' this table, and that ID is then used to look up the waiter's name in CARI.
                    garson = ls.GetLong($"SELECT PERSONEL FROM POS_GECICI WHERE KAPANDI = 0 AND MASA = {item.Id}")
                    garsonAdi = ls.GetString($"SELECT AD FROM CARI WHERE ID={garson}")
                    ' ID 0 together with IS "S" and the TABLO name describe a new row for
                    ' POS_GECICI_GARSON_CAGIR, saved through the local layer under the
                    ' "GarsonCagir" name.
                    Dim garsonCagirKayit As New Hashtable From {
                        {"ID", 0},
                        {"GARSON", garson},
                        {"MUTFAK", String.Format(Dil.Cevir("GARSON_CAGRILIYOR_DATA", False), masaAdi)},
                        {"PC_ID", PcId},
                        {"DURUM", 0},
                        {"IS", "S"},
                        {"TABLO", "POS_GECICI_GARSON_CAGIR"}
                    }
                    Dim ht As New ArrayList From {garsonCagirKayit}
                    ls.Save(ht, "GarsonCagir", Nothing)
                End Using
                ' An empty waiter name is replaced by the translated empty-table text before it is
                ' shown in the alert.
                If garsonAdi.ExEmpty Then garsonAdi = Dil.Cevir("BOS_MASA", False)
                If QrMenuMesajlariniGoster Then
                    ' The alert stays for 30 seconds, plays garsoncagri.wav, and closes when
                    ' clicked through GarsonIstegineDokundu. When QrMenuMesajlariniGoster is off,
                    ' the record is still saved but no alert is shown.
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSON_CAGRILIYOR", "", False, 30000, masaAdi, garsonAdi, "", Mesajci.MesajKonumu.SAG_UST, "garsoncagri.wav", AddressOf GarsonIstegineDokundu, Nothing)
                End If
                _garsonCagiranMasalar.RemoveAt(I)
            Next
        Catch ex As Exception
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Sub GarsonIstegineDokundu(ByVal alertForm As AlertForm)
        alertForm.Close()
    End Sub

    Private Sub ECallerTimmerTick(sender As Object, e As EventArgs) Handles eCallerTimmer.Tick
        Try
            ' Drained back to front like the waiter-call list. Each number opens the caller screen
            ' and is then removed; an exception stops the loop and keeps the remaining numbers for
            ' the next tick.
            For I As Integer = _eCallerIdGelenNumaralar.Count - 1 To 0 Step -1
                CallerManeger.GetInstance.Open(_eCallerIdGelenNumaralar(I), False, Nothing, Nothing, 1, Nothing)
                _eCallerIdGelenNumaralar.RemoveAt(I)
            Next
        Catch ex As Exception
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Function ExistsExeCallerId() As Boolean
        ' The relative path is resolved against the process's current directory, not the startup
        ' path used elsewhere.
        Return IO.File.Exists("12CallerId.exe")
    End Function

    Private Function ExistsExeGarsonCagir() As Boolean
        Return IO.File.Exists("garsoncagir/QrMenuGarsonCagir.exe")
    End Function
    Private Sub CidEntegrasyonuBaslat()
        Try
            ' AndAlso binds tighter than OrElse. The listener therefore starts when the caller-ID
            ' feature is permitted and its exe exists, or when the waiter-call exe exists and
            ' NorsatiaPaketKod is longer than 25 characters.
            If Yetki.TelefonSiparisiAlir AndAlso Yetki.PaketServis AndAlso ExistsExeCallerId() OrElse ExistsExeGarsonCagir() AndAlso NorsatiaPaketKod.Length > 25 Then
                _eCallerIdDinleyici = New UDPer()
                _eCallerIdDinleyici.Start()
            End If
            ' Phone-order handling needs both permissions. 12CallerId is closed first so that
            ' relaunching it never leaves two copies, and the drain timer starts only when the exe
            ' exists.
            If Yetki.TelefonSiparisiAlir AndAlso Yetki.PaketServis Then
                Arayanlari_listele()
                If ExistsExeCallerId() Then
                    ProgramKapat("12CallerId")
                    ProgramCalistir("12CallerId.exe", ProcessWindowStyle.Hidden)
                    eCallerTimmer.Start()
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FileNotFound", "12CallerId", False, 2000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing)
                End If
                ' The DidTelekom integration starts only when all four of its files are present in
                ' the startup folder.
                If File.Exists(Application.StartupPath & "\Devexpress.cip.dll") AndAlso File.Exists(Application.StartupPath & "\didreg.bat") AndAlso File.Exists(Application.StartupPath & "\SIPVoipSDK.dll") AndAlso File.Exists(Application.StartupPath & "\Interop.SIPVoipSDK.dll") Then
                    DidTelekom()
                End If
            End If
            ' The waiter-call helper is restarted, and its queue timer started, only when
            ' NorsatiaPaketKod is longer than 25 characters and the helper exe exists.
            If NorsatiaPaketKod.Length > 25 AndAlso ExistsExeGarsonCagir() Then
                ProgramKapat("QrMenuGarsonCagir")
                ProgramCalistir(Path.Combine(Application.StartupPath, "garsoncagir/QrMenuGarsonCagir.exe"), ProcessWindowStyle.Hidden)
                GarsonCagirTimmer.Start()
            End If
        Catch ExC As Exception
            MsgBox("Bilgisayarı kapatıp açmak çözüm olabilir " & vbCrLf & ExC.Message)
        End Try
    End Sub

    Private Sub UdepNumaraGeldi(numara As String) Handles _eCallerIdDinleyici.NumaraGeldi
        ' Messages starting with "SR:" count as waiter calls only when NorsatiaPaketKod is longer
        ' than 25 characters. Every other message, including "SR:" messages when that condition
        ' fails, goes to caller-ID handling.
        If NorsatiaPaketKod.Length > 25 AndAlso numara.StartsWith("SR:") Then
            GarsonGagrisiIlet(numara)
        Else
            CallerIdCagrisiIlet(numara)
        End If
    End Sub

    Private Sub CallerIdCagrisiIlet(numara As String)
        ' A message is accepted when it is shorter than 15 characters or starts with this PC's
        ' group code. For a message such as "A:B:123", the caller becomes the last segment, "123".
        ' Without a colon, the group code is removed from the text.
        If numara.Length < 15 OrElse numara.StartsWith(PcKodGrup) Then
            Dim arayan As String
            If numara.Contains(":") Then
                Dim parts = numara.Split(":")
                If parts.Length > 0 Then arayan = parts(parts.Length - 1) Else arayan = numara
            Else
                arayan = numara.Replace(PcKodGrup, "")
            End If
            ' Empty results and numbers already waiting in the queue are dropped, so a repeated
            ' signal opens one caller screen.
            If arayan.ExNotEmpty AndAlso Not _eCallerIdGelenNumaralar.Contains(arayan) Then
                _eCallerIdGelenNumaralar.Add(arayan)
            End If
        End If
    End Sub

    Private Sub GarsonGagrisiIlet(numara As String)
        ' The message must contain this PC's group code and have at least five colon-separated
        ' parts. For "SR:x:y:Garden 4:17", parts(3) "Garden 4" becomes the table name and parts(4)
        ' 17 becomes the ID. A non-numeric ID falls back to 0.
        If numara.Contains(PcKodGrup) Then
            Dim parts = numara.Split(":")
            If parts.Length >= 5 Then
                Dim garsonCagiran As New MasaAdId With {.Ad = parts(3), .Id = Conv.Clng_(parts(4), 0)}
                ' Duplicates are detected by table ID only, so a table that calls again before the
                ' timer drains the list is queued once.
                If Not _garsonCagiranMasalar.Any(Function(x) x.Id = garsonCagiran.Id) Then
                    _garsonCagiranMasalar.Add(garsonCagiran)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Upload order is: closed receipts, complimentary lines, complimentary receipts,
    ''' cancellations, Z report and drawer, e-receipt kick-off, finance, and finally the status
    ''' checks. A cancel check comes before each step and each item. Whatever happens, Finally hands
    ''' the partly filled WorkerParameters to RunWorkerCompleted.
    ''' </summary>
    Private Sub WorkerGonder_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerGonder.DoWork
        Dim sonuc As WorkerParameters = CType(e.Argument, WorkerParameters)
        Try
            If IsCancelled(e) Then Exit Sub
            sonuc.BaglantiVarmi = DblServer.HasConnectServer()
            If sonuc.BaglantiVarmi Then
                If IsCancelled(e) Then Exit Sub
                Dim fisIdleri As List(Of IdFisTipi) = DataDapper.GetList(Of IdFisTipi)("EXEC WORK_POS_FIS @PC_ID=" & PcId)
                If Not IsNothing(fisIdleri) AndAlso fisIdleri.Count > 0 Then
                    For Each item In fisIdleri
                        If IsCancelled(e) Then Exit Sub
                        If item.Id > 0 Then
                            ' FisTipi 2 is saved as an expense voucher and every other type as a
                            ' normal receipt. The server connection is re-checked before each
                            ' item; losing it marks BaglantiVarmi False and ends the whole run.
                            If item.FisTipi = 2 Then
                                If DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetGiderPusulasi(item.Id)
                                Else
                                    sonuc.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            Else
                                If DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetFis(item.Id)
                                Else
                                    sonuc.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End If
                If IsCancelled(e) Then Exit Sub
                Dim ikramSatirIdleri As List(Of IdFisTipi) = DataDapper.GetList(Of IdFisTipi)("EXEC WORK_POS_SATIR_IKRAM @PC_ID=" & PcId)
                If Not IsNothing(ikramSatirIdleri) AndAlso ikramSatirIdleri.Count > 0 Then
                    For Each item In ikramSatirIdleri
                        If IsCancelled(e) Then Exit Sub
                        If item.Id > 0 Then
                            If item.FisTipi = 2 Then
                                If DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetGiderPusulasi(item.Id)
                                Else
                                    sonuc.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            Else
                                If DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetFis(item.Id)
                                Else
                                    sonuc.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End If
                If IsCancelled(e) Then Exit Sub
                Dim ikramFisIdleri As List(Of Long) = DataDapper.GetList(Of Long)("EXEC WORK_POS_FIS_IKRAM @PC_ID=" & PcId)
                If Not IsNothing(ikramFisIdleri) AndAlso ikramFisIdleri.Count > 0 Then
                    For Each item In ikramFisIdleri
                        If IsCancelled(e) Then Exit Sub
                        If item > 0 Then
                            If DblServer.HasConnectServer Then
                                FisiKapat.GetInstance.KaydetIkram(item)
                            Else
                                sonuc.BaglantiVarmi = False
                                Exit Sub
                            End If
                        End If
                    Next
                End If
                If IsCancelled(e) Then Exit Sub
                Dim iptalFisIdleri As List(Of Long) = DataDapper.GetList(Of Long)("EXEC WORK_POS_IPTAL @PC_ID=" & PcId)
                If Not IsNothing(iptalFisIdleri) AndAlso iptalFisIdleri.Count > 0 Then
                    For Each item In iptalFisIdleri
                        If IsCancelled(e) Then Exit Sub
                        If item > 0 Then
                            If DblServer.HasConnectServer Then
                                FisiKapat.GetInstance.KaydetIptal(item)
                            Else
                                sonuc.BaglantiVarmi = False
                                Exit Sub
                            End If
                        End If
                    Next
                End If
                If IsCancelled(e) Then Exit Sub
                FisiKapat.GetInstance.ZVeCekmeceGonder()
                If IsCancelled(e) Then Exit Sub
                If Not IsNothing(FactoryFatura.GetInstance.Gonderici) Then
                    If FactoryFatura.GetInstance.Gonderici.EFis OrElse EAdisyon Then
                        ' The e-receipt worker is only started here and runs on its own, so this
                        ' run does not wait for the sending to finish.
                        If Not WorkerEfis.IsBusy Then WorkerEfis.RunWorkerAsync()
                    End If
                End If
                If IsCancelled(e) Then Exit Sub
                If DblServer.HasConnectServer Then
                    FinansKapat.GetInstance.Start()
                Else
                    sonuc.BaglantiVarmi = False
                    Exit Sub
                End If
                If IsCancelled(e) Then Exit Sub
                ' Reports whether locally saved receipts are still unsent, which drives the
                ' GONDERILMEMIS label.
                sonuc.ServeraGonderilmemisFisVarmi = DblLocal.HasResult("EXEC WORK_POS_GONDERILMEMIS_VARMI @PD_ID=" & PcId).Value
                If Not IsNothing(OtomatikZRaporu) Then OtomatikZRaporu.BugunuKotrolEt()
                If IsCancelled(e) Then Exit Sub
                ' The count of incoming depot transfers is fetched only for users with the depot
                ' transfer permission; otherwise the value in the result object is left as is.
                If Yetki.DepoSefk Then
                    sonuc.BekleyenGelenDepoFisiSayisi = DblServer.GetInt("EXEC POS_LOKASYON_SEVK_GELEN_ADET @LOKASYON=" & Lokasyon)
                End If
            End If
        Catch ex As Exception
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        Finally
            e.Result = sonuc
        End Try
    End Sub
    ''' <summary>
    ''' Besides reporting the pending cancel, it sets e.Cancel, so RunWorkerCompleted sees Cancelled
    ''' and skips the result.
    ''' </summary>
    Private Function IsCancelled(ByRef e As DoWorkEventArgs) As Boolean
        If WorkerGonder.CancellationPending Then
            e.Cancel = True
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub WorkerGonder_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerGonder.RunWorkerCompleted
        ' A cancelled run leaves the status tiles unchanged. A missing result is treated as no
        ' server connection.
        If Not e.Cancelled Then
            If Not IsNothing(e.Result) Then
                Dim sonuc As WorkerParameters = CType(e.Result, WorkerParameters)
                DblServer.ConnetDataStatus = sonuc.BaglantiVarmi
                If sonuc.BaglantiVarmi Then
                    SERVER_BAGALNTI_VARMI.BackColor = Color.Green
                Else
                    SERVER_BAGALNTI_VARMI.BackColor = Color.Red
                End If
                ' The label shows the fixed unsent-receipts text while unsent receipts remain, and
                ' is cleared otherwise.
                If sonuc.ServeraGonderilmemisFisVarmi Then
                    GONDERILMEMIS.Text = SabitText.ServeraGonderilmemisFislerVar
                Else
                    GONDERILMEMIS.Text = String.Empty
                End If
                DepoSefkSayisi(sonuc.BekleyenGelenDepoFisiSayisi)
                ' The result object is disposed once its values have been copied into the UI.
                sonuc.Dispose()
            Else
                SERVER_BAGALNTI_VARMI.BackColor = Color.Red
                DblServer.ConnetDataStatus = False
            End If
        End If
        Application.DoEvents()
    End Sub

    Private Sub WorkerEfis_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerEfis.DoWork
        If WorkerEfis.CancellationPending Then
            Exit Sub
        End If
        ' Sending happens only when internet is available. e-Adisyon is sent only for the two
        ' listed integrators and only when EAdisyon is enabled.
        If InternetConnection.GetInstance.IsConnededNet Then
            If FactoryFatura.GetInstance.Gonderici.EFis Then EFisManage.GetInstance.Send()
            If FactoryFatura.GetInstance.Gonderici.Entegrator.In(Enumlar.Entegratorler.PARAMOUNT_FOOD_SERVICES, Enumlar.Entegratorler.TURKIYE_ELEKTRONIK_FATURA) Then
                If EAdisyon Then
                    EAdisyonManage.GetInstance.Send()
                End If
            End If
        End If
        ' A second phase, skipped when a cancel is pending, checks the status of sent e-receipts
        ' whenever internet is available, even if nothing was sent in the first phase.
        If WorkerEfis.CancellationPending Then
            Exit Sub
        End If
        If InternetConnection.GetInstance.IsConnededNet Then
            EFisManage.GetInstance.Check()
        End If
    End Sub
    Private Sub TimmerYazKotrol_Tick(sender As Object, e As EventArgs) Handles TimmerYazKotrol.Tick
        ' Printing work runs only in restaurant mode on the PC configured as the kitchen printer
        ' PC, with at most one WorkerYaz run at a time. IptalIstekleri is started on every such
        ' tick that passes the Re check.
        If IsRestorant AndAlso PosMutfakYaziciPc = PcId Then
            If Not WorkerYaz.IsBusy Then WorkerYaz.RunWorkerAsync()
            If Re Then IptalIstekleri.GetInstance.Start()
        End If
    End Sub

End Class
