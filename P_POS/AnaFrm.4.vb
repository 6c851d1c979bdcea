Imports P_POS.LogManager
Imports Utility

Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Ports
Imports System.Management
Imports System.Math
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ErgosisReader
Imports Extensions

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets UdepNumaraGeldi handle its NumaraGeldi event. CidEntegrasyonuBaslat creates
    ''' it only when the caller-ID or waiter-call conditions hold.
    ''' </summary>
    Private WithEvents _eCallerIdDinleyici As UDPer
    Private Sub RESIM_Click(sender As Object, e As EventArgs) Handles RESIM.Click
        ' Toggles between full screen and a small strip in the top-right corner. Shrinking is
        ' allowed only with the MasaUstu permission, while growing back is always allowed.
        If WindowState = FormWindowState.Maximized Then
            If Sabitler.Yetki.MasaUstu = False Then Return
            VRS.Visible = False
            ' Width is captured before leaving the maximized state, so it is the screen-wide
            ' width. For example, 1920 gives Left = 1490, and the 400-pixel strip then ends 30
            ' pixels from the right edge.
            Dim x = Width
            WindowState = FormWindowState.Normal
            Width = 400
            Height = 120
            Top = 0
            Left = x - 430
            DIS_PANEL.RowStyles(1).Height = 0
        Else
            WindowState = FormWindowState.Maximized
            DIS_PANEL.RowStyles(1).Height = 450
            VRS.Visible = True
        End If
        Exit Sub
    End Sub

    Private Sub ARAYANLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles ARAYANLAR.ItemClick
        Using f = New ArayanlarFrm
            f.ShowDialog()
        End Using
    End Sub

    Private Sub MALI_RAPORLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles MALI_RAPORLAR.ItemClick
        If YazarKasaUtil.Marka.HasMaliRapor Then
            Using f = New F_MALI_RAPORLARFORMU
                f.ShowDialog()
            End Using
        End If
    End Sub

#Region "Giris"

    Private Sub Ana_frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Other code sets this public flag. Permissions are then re-checked once, the next time
        ' this form gains focus, and the flag is cleared so later activations skip the check.
        If PosYetkiDegisti = True Then
            SifreYetkiKotrol()
            PosYetkiDegisti = False
        End If
    End Sub

    Private Sub AD_KULLANICI_Click(sender As Object, e As EventArgs) Handles AD_KULLANICI.Click
        ' The login dialog opens only in full-screen mode. If it returns anything other than OK,
        ' including a plain close, the main form closes.
        If WindowState = FormWindowState.Maximized Then

            Using f = New SifreGirisFrm(True)
                f.ShowDialog()
                If f.DialogResult <> DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub
#End Region


#Region "SES AYARLARI"
    Private Sub SES_ItemClick(sender As Object, e As TileItemEventArgs) Handles SES.ItemClick
        SesAyari()
    End Sub

    Private Sub SesKontrol()
        ' A machine whose code equals this fixed value skips volume detection. The sound tiles and
        ' SesVerebilirmi then keep whatever state they already had.
        If Sabitler.PcKod = "BFEBFBFF000906EA5D73_79D7_7B5F_1B4B_AAAD_4089_ECD2_7442." Then
            Return
        End If
        Try
            If Sabitler.Play_device_found Then
                Dim v As New SystemVolumeConfigurator
                If v.VarMi AndAlso v.CihazVar Then
                    ' A volume of 0 shows the muted icon and leaves _value alone. Any other level
                    ' is remembered so that a later unmute has a level to restore.
                    If v.GetVolume = 0 Then
                        SES.Image = My.Resources.VD
                    Else
                        _value = v.GetVolume
                        SES.Image = My.Resources.VE
                    End If
                    ' SesVerebilirmi is True only when a usable device was found. Every other
                    ' branch, including an exception, sets it False and hides both sound tiles.
                    Sabitler.SesVerebilirmi = True
                Else
                    Sabitler.SesVerebilirmi = False
                    SES.Visible = False
                    SES_AYAR.Visible = False
                End If
            Else
                Sabitler.SesVerebilirmi = False
                SES.Visible = False
                SES_AYAR.Visible = False
            End If
        Catch ex As Exception
            Sabitler.SesVerebilirmi = False
            SES.Visible = False
            SES_AYAR.Visible = False
        End Try
    End Sub

    Private Sub SesAyari()
        Try
            Dim v As New SystemVolumeConfigurator
            ' The current level is read before toggling. For example, at 35 this stores 35 and
            ' mutes. The next click reads 0 and restores 35.
            If v.GetVolume > 0 Then
                _value = v.GetVolume
            End If
            If v.GetVolume = 0 Then
                v.SetVolume(_value)
                SES.Image = My.Resources.VE
            Else
                v.SetVolume(0)
                SES.Image = My.Resources.VD
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub AYARLAR_ItemClick(sender As Object, e As TileItemEventArgs) Handles SES_AYAR.ItemClick
        Using f = New SesAyarlariFrm
            f.ShowDialog()
        End Using

    End Sub
#End Region


    Private Sub AYARLAR_ItemClick_1(sender As Object, e As TileItemEventArgs) Handles INI_AYARLAR.ItemClick
        Using f = New AyarlarFrm
            f.ShowDialog()
        End Using
    End Sub

    Private Sub ERP12_ItemClick(sender As Object, e As TileItemEventArgs) Handles ERP12.ItemClick
        Sabitler.ProgramCalistir("Erp12.exe", ProcessWindowStyle.Normal)
    End Sub

#Region "Watching"
    Private Sub WorkerLogBosalt_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerLogBosalt.DoWork
        ' Old POS data is cleared on the background worker, and only when PosLogTemizleme is
        ' enabled.
        If Sabitler.PosLogTemizleme Then
            Dim sil = New EskiPosBilgileriniSil
            sil.Yap()
        End If
    End Sub

#Region "MERKEZDEN_GELEN_PAKET"

    Private Sub TimmerMerkeziPaket_Tick(sender As Object, e As EventArgs) Handles TimmerMerkeziPaket.Tick
        If WorkerMerkeziPaket.IsBusy <> True Then
            ' Whatever interval the timer started with, every tick after the first comes 20
            ' seconds later. A tick that finds the worker still busy is skipped.
            TimmerMerkeziPaket.Interval = 20000
            WorkerMerkeziPaket.RunWorkerAsync()
        End If
    End Sub

    Private Sub WorkerMerkeziPaket_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerMerkeziPaket.DoWork
        Dim sonuc = New MerkeziPaket
        ' The server is queried only with a network, synchronisation enabled, no cancellation
        ' pending and a reachable database. Otherwise the result is a MerkeziPaket whose Dt is
        ' never set.
        If My.Computer.Network.IsAvailable AndAlso Sabitler.HasEszamanlama Then
            If Not WorkerMerkeziPaket.CancellationPending Then
                If Sabitler.DblServer.HasConnectDatabase Then
                    Using dt = Sabitler.DblServer.GetDataTableServer("POS_MERKEZDE_PAKET_VARMI", New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}})
                        If dt.NotNothing Then
                            sonuc.Dt = dt.Value
                        End If
                    End Using
                End If
            End If
        End If

        ' Result is set even when cancelled. The completion handler ignores it in that case.
        If WorkerMerkeziPaket.CancellationPending Then e.Cancel = True
        e.Result = sonuc
    End Sub

    Private Sub WorkerMerkeziPaket_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerMerkeziPaket.RunWorkerCompleted
        If e.Cancelled = False Then
            TimmerMerkeziPaket.Stop()
            Dim sonuc = CType(e.Result, MerkeziPaket)
            ' Nothing happens if the package form is already open or no rows came back.
            If Sabitler.IsOpenedForm("MERKEZDEN_GELEN_PAKET") = False Then
                If IsNothing(sonuc.Dt) = False AndAlso sonuc.Dt.Rows.Count > 0 Then
                    ' If the sales screen is open with products on its panel, a two-second message
                    ' at the top is shown instead of opening the package form over it.
                    If Sabitler.IsOpenedForm(Pos_ekrani.Name.ToString) AndAlso Pos_ekrani.urunlerPanel.Controls.Count > 0 Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MERKEZI_SIPATIS_VAR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        MerkezdenGelenPaketFrm.Paket = sonuc.Dt
                        MerkezdenGelenPaketFrm.Show()
                    End If
                End If
            End If

            TimmerMerkeziPaket.Start()
        End If
    End Sub
#End Region
#End Region
#Region "TARIH KONTROLU"
    Private Sub WorkerTarihAlici_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerTarihAlici.DoWork
        ' Runs only with an internet connection. Any error is logged and leaves NetTarihi
        ' unchanged.
        If InternetConnection.GetInstance().IsConnededNet(False, -1) Then
            Try
                Kontrol()
                If Sabitler.IsRestorant = False Then
                    ' For non-restaurant tills the SearchEngine instance is fetched here, on the
                    ' background thread.
                    Dim search As SearchEngine = SearchEngine.Instance
                End If
                Sabitler.NetTarihi = GetServerTime()
            Catch ex As Exception
                Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            End Try
        End If
    End Sub

    Private Sub TarihAliciRunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerTarihAlici.RunWorkerCompleted
        ' The check is skipped while NetTarihi still holds the default date. If the internet date
        ' differs from the local date, the user is shown the internet date and the program then
        ' closes whatever answer is given.
        If Sabitler.NetTarihi.Date <> #12:00:00 AM# AndAlso Sabitler.NetTarihi.Date <> Date.Now.Date Then
            Sabitler.SorSoru(Sabitler.Dil.Cevir("TARIH_DUZELT", False) & vbCrLf & Sabitler.NetTarihi.Date.ToShortDateString, "DIKKAT", "", False, False, False, "EVET", "HAYIR", 0, False)
            TarihYanlisProgramiKapat()
        End If
    End Sub

    Private Sub TarihYanlisProgramiKapat()
        ' The second screen is closed before the main form.
        IkinciEkraniKapat()
        Me.Close()
    End Sub

    Public Function GetServerTime() As DateTime
        ' The local clock is the fallback. If no server answers, it is returned, and the
        ' completion handler then sees today's date and does nothing.
        Dim now = DateTime.Now
        Dim timeServerList = New String() {"time-c.nist.gov", "time-d.nist.gov", "nist1-macon.macon.ga.us", "wolfnisttime.com", "nist.netservicesgroup.com", "nisttime.carsoncity.k12.mi.us", "nist1-lnk.binary.net", "wwv.nist.gov", "time.nist.gov", "utcnist.colorado.edu", "utcnist2.colorado.edu", "nist-time-server.eoni.com", "nist-time-server.eoni.com"}
        ' The servers are tried in order until one gives a usable reply. Each connection may wait
        ' up to one second, so a fully offline pass takes about one second per entry.
        For Each timeServer As String In timeServerList
            Try
                Dim utcDateTimeString = String.Empty
                Using tc = New TcpClient()
                    ' Port 13 is the daytime protocol. The server sends one line and closes, so
                    ' ReadToEnd returns once the connection ends.
                    If (tc.ConnectAsync(timeServer, 13).Wait(1000)) Then
                        Using sr As StreamReader = New StreamReader(tc.GetStream())
                            utcDateTimeString = sr.ReadToEnd()
                        End Using
                    End If
                    If (Not String.IsNullOrEmpty(utcDateTimeString)) Then
                        ' The reply is split on spaces. Field 1 is the date as YY-MM-DD, field 2
                        ' is the time as HH:MM:SS, and field 5 is the health code, where only "0"
                        ' is accepted.
                        Dim temp = utcDateTimeString.Split(New Char() {" "c})
                        If (temp.Length >= 6) Then
                            Dim status = temp(5)
                            If (status = "0") Then
                                Dim utcDate = temp(1).Split(New Char() {"-"c})
                                Dim utcTime = temp(2).Split(New Char() {":"c})
                                ' Adding 2000 gives a four-digit year from the two-digit field.
                                ' The DateTime has no Kind, and ToLocalTime treats an unspecified
                                ' Kind as UTC, so the result is local time.
                                now = New DateTime(Convert.ToInt32(utcDate(0)) + 2000, Convert.ToInt32(utcDate(1)), Convert.ToInt32(utcDate(2)), Convert.ToInt32(utcTime(0)), Convert.ToInt32(utcTime(1)), Convert.ToInt32(utcTime(2))).ToLocalTime()
                                Return now
                            End If
                        End If
                    End If
                End Using
            Catch ex As Exception
            End Try
        Next

        Return now
    End Function
#End Region

#Region "POS DEN GELEN SALISI BEKLET"
    Private Sub YedekAlItemClick(sender As Object, e As TileItemEventArgs) Handles yedekAl.ItemClick
        Sabitler.DblLocal.SetBackup()

    End Sub

    Private Sub ZAMAN_DoubleClick(sender As Object, e As EventArgs) Handles ZAMAN.DoubleClick
        ' A double-click on the clock deletes every row of POS_ACIK in the local database, with no
        ' confirmation.
        Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK", True)
    End Sub

#End Region
#Region "CARİ İŞLEMLERİ"

    Private Sub CARILER_ItemClick(sender As Object, e As TileItemEventArgs) Handles CARILER.ItemClick
        Using f = New CariSecFrm
            f.AnaEkrandanGedli = True
            f.ShowDialog()
        End Using
    End Sub

#End Region
#Region "ENTERNET DURUMU"

    ''' <summary>
    ''' Swaps the internet tile's icon whenever NetConnection reports a change in connection state.
    ''' </summary>
    Private Sub _InternetConnection_ConnectionChanged(status As Boolean) Handles NetConnection.ConnectionChanged
        If status Then
            internet.Image = My.Resources.wifia
        Else
            internet.Image = My.Resources.wifiK
        End If
    End Sub
#End Region

    Private Sub DEPO_SEFK_ItemClick(sender As Object, e As TileItemEventArgs) Handles DEPO_SEFK.ItemClick
        ' WaitForExit blocks the UI thread until the depot program closes. The program gets the
        ' current user as its only argument.
        Using p As New Process
            p.StartInfo.FileName = "DepoSevk.exe"
            p.StartInfo.Arguments = Sabitler.Kullanici.ToString
            p.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            p.Start()
            p.WaitForExit()
        End Using
    End Sub

    Private Sub internet_ItemClick(sender As Object, e As TileItemEventArgs) Handles internet.ItemClick
        ' showMenu runs on the thread pool, not the UI thread.
        Task.Run(AddressOf showMenu)
    End Sub
#Region "CallerId Telefon numarası dinleme"

    Private Function ExistsExeCallerId() As Boolean
        Return File.Exists("12CallerId.exe")
    End Function

    Private Function ExistsExeGarsonCagir() As Boolean
        Return File.Exists("garsoncagir/QrMenuGarsonCagir.exe")
    End Function

    Private Sub CidEntegrasyonuBaslat()
        Try
            ' One UDP listener serves both features. It starts if phone ordering, delivery and the
            ' caller-ID program are all present, or if the waiter-call program exists and
            ' NorsatiaPaketKod is longer than 25 characters.
            If (Sabitler.Yetki.TelefonSiparisiAlir AndAlso Sabitler.Yetki.PaketServis AndAlso ExistsExeCallerId()) OrElse
               (ExistsExeGarsonCagir() AndAlso Sabitler.NorsatiaPaketKod.Length > 25) Then
                _eCallerIdDinleyici = New UDPer
                _eCallerIdDinleyici.Start()
            End If
            If Sabitler.Yetki.TelefonSiparisiAlir AndAlso Sabitler.Yetki.PaketServis Then
                Arayanlari_listele()
                If ExistsExeCallerId() Then
                    ' Any running copy is closed before a hidden one is started, so only the new
                    ' instance stays alive. The timer then drains the numbers queued by UDP
                    ' messages.
                    KlavyeYerlestir.ProgramKapat("12CallerId")
                    Sabitler.ProgramCalistir("12CallerId.exe", ProcessWindowStyle.Hidden) ' Paket Servis Gelen Sessiz Mod.
                    eCallerTimmer.Start()
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FileNotFound", "12CallerId", False, 2000, "", "", "", Mesajci.MesajKonumu.ORTADA, "", Nothing, Nothing, Nothing)
                End If
                ' The DidTelekom integration starts only when all four of its files are present.
                If File.Exists("Devexpress.cip.dll") AndAlso File.Exists("didreg.bat") AndAlso File.Exists("SIPVoipSDK.dll") AndAlso File.Exists("Interop.SIPVoipSDK.dll") Then
                    DidTelekom()
                End If
            End If
            ' The waiter-call program is restarted in the same way as the caller-ID program. Its
            ' timer forwards the tables queued by GarsonGagrisiIlet.
            If Sabitler.NorsatiaPaketKod.Length > 25 AndAlso ExistsExeGarsonCagir() Then
                KlavyeYerlestir.ProgramKapat("QrMenuGarsonCagir")
                Sabitler.ProgramCalistir(Path.Combine(Application.StartupPath, "garsoncagir/QrMenuGarsonCagir.exe"), ProcessWindowStyle.Hidden)
                GarsonCagirTimmer.Start()
            End If
        Catch ex As Exception
            ' Any startup error is shown in a message box with the exception text, and the
            ' remaining steps are skipped.
            MsgBox("Bilgisayarı kapatıp açmak çözüm olabilir " + vbCrLf + ex.Message)
        End Try
    End Sub

    Private Sub UdepNumaraGeldi(numara As String) Handles _eCallerIdDinleyici.NumaraGeldi
        ' Messages starting with "SR:" count as waiter calls only when NorsatiaPaketKod is longer than
        ' 25 characters. Every other message is treated as a caller-ID number.
        If Sabitler.NorsatiaPaketKod.Length > 25 AndAlso numara.StartsWith("SR:") Then
            GarsonGagrisiIlet(numara)
        Else
            CallerIdCagrisiIlet(numara)
        End If
    End Sub

    Private Sub CallerIdCagrisiIlet(numara As String)
        ' A message of 15 or more characters that does not start with this PC's group code is
        ' ignored. Shorter messages are accepted whatever their prefix.
        If numara.Length >= 15 AndAlso numara.StartsWith(Sabitler.PcKodGrup) = False Then Return
        Dim telefon As String
        ' With colons, the number is the last field. For example, "X:Y:1234" gives "1234". Without
        ' colons, the group code is removed from the text.
        If numara.Contains(":") Then
            Dim bolunmus = numara.Split(":"c)
            If bolunmus.Length > 0 Then
                telefon = bolunmus(bolunmus.Length - 1)
            Else
                telefon = numara
            End If
        Else
            telefon = numara.Replace(Sabitler.PcKodGrup, "")
        End If
        ' Empty results and numbers already waiting in the queue are dropped.
        If telefon.ExNotEmpty() AndAlso Not _eCallerIdGelenNumaralar.Contains(telefon) Then
            _eCallerIdGelenNumaralar.Add(telefon)
        End If
    End Sub

    Private Sub GarsonGagrisiIlet(numara As String)
        ' The message must contain this PC's group code and have at least five colon-separated
        ' fields. For example, "SR:a:b:Salon:42" gives name "Salon" and Id 42.
        If Not numara.Contains(Sabitler.PcKodGrup) Then Return
        Dim bolunmus = numara.Split(":"c)
        If bolunmus.Length < 5 Then Return
        ' An Id that fails to parse becomes 0.
        Dim salonMasa = New MasaAdId With {.Ad = bolunmus(3), .Id = Sabitler.Conv.Clng_(bolunmus(4), 0L)}
        If Not _garsonCagiranMasalar.Any(Function(masaAdId) masaAdId.Id = salonMasa.Id) Then
            _garsonCagiranMasalar.Add(salonMasa)
        End If
    End Sub


    Private Sub GarsonCagirTimmer_Tick(sender As Object, e As EventArgs) Handles GarsonCagirTimmer.Tick
        Try
            ' The loop runs backwards so that RemoveAt(i) never shifts an entry not yet visited.
            ' An exception stops the loop, and the entries still in the list are tried again on
            ' the next tick.
            For i = _garsonCagiranMasalar.Count - 1 To 0 Step -1
                Dim masaAdId = _garsonCagiranMasalar(i)
                Dim masa As String
                Dim gececiId As Long
                Dim personel As String
                Using _dal As New LocalDataLayer
                    ' The display name is built as section name, then " / ", then table name, from
                    ' the table's parent row in POS_MASA. The staff member is taken from the open
                    ' POS_GECICI row for that table.
                    masa = _dal.GetString("SELECT ISNULL(BOLUM.AD,'') + ' / ' + ISNULL(MASA.AD,'') AS AD FROM POS_MASA AS MASA INNER JOIN POS_MASA AS BOLUM ON MASA.USTID=BOLUM.ID WHERE MASA.ID = " & masaAdId.Id)
                    gececiId = _dal.GetLong("SELECT PERSONEL FROM POS_GECICI WHERE KAPANDI = 0 AND MASA = " & masaAdId.Id)
                    personel = _dal.GetString("SELECT AD FROM CARI WHERE ID=" & gececiId)

                    ' A row is saved to POS_GECICI_GARSON_CAGIR with ID 0, holding that staff
                    ' member, a translated text naming the table, this PC and status 0.
                    _dal.Save(New ArrayList From {New Hashtable From {{"ID", 0},
                                                                      {"GARSON", gececiId},
                                                                      {"MUTFAK", String.Format(Sabitler.Dil.Cevir("GARSON_CAGRILIYOR_DATA", False), masa)},
                                                                      {"PC_ID", Sabitler.PcId},
                                                                      {"DURUM", 0},
                                                                      {"IS", "S"},
                                                                      {"TABLO", "POS_GECICI_GARSON_CAGIR"}}}, "GarsonCagir", Nothing)
                End Using
                ' When no staff name is found, the alert shows the translated BOS_MASA text
                ' instead.
                If personel.ExEmpty Then personel = Sabitler.Dil.Cevir("BOS_MASA", False)
                If Sabitler.QrMenuMesajlariniGoster Then
                    ' The alert stays for 30 seconds in the top-right corner and plays
                    ' garsoncagri.wav. Touching it calls GarsonIstegineDokundu.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "GARSON_CAGRILIYOR", "", False, 30000, masa, personel, "", Mesajci.MesajKonumu.SAG_UST, "garsoncagri.wav", Sub(alertForm As DevExpress.XtraBars.Alerter.AlertForm)
                                                                                                                                                                                  GarsonIstegineDokundu(alertForm)
                                                                                                                                                                              End Sub, Nothing, Nothing)
                End If
                ' The entry is removed only after its row is saved, whether or not an alert was
                ' shown.
                _garsonCagiranMasalar.RemoveAt(i)
            Next
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Sub GarsonIstegineDokundu(alertForm As DevExpress.XtraBars.Alerter.AlertForm)
        ' The messenger's close callback is cleared before this alert is closed.
        Sabitler.Msg.closeCallBack = Nothing
        alertForm.Close()
    End Sub

    Private Sub ECallerTimmerTick(sender As Object, e As EventArgs) Handles eCallerTimmer.Tick
        Try
            ' One caller window is opened for each queued number, newest first, and each number is
            ' removed once its window is opened.
            For i = _eCallerIdGelenNumaralar.Count - 1 To 0 Step -1
                CallerManeger.GetInstance().Open(_eCallerIdGelenNumaralar(i), False, Nothing, Nothing, 1, Nothing)
                _eCallerIdGelenNumaralar.RemoveAt(i)
            Next
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub
#End Region

#Region "TİMMERLAR"
    Private Sub WorkerGonder_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerGonder.DoWork
        ' The steps run in a fixed order. Receipts come first, then line-level entries, treat
        ' orders, cancellations, Z report and drawer data, e-receipts, finance, the unsent flag,
        ' the automatic Z report and the incoming depot count.
        Dim worker As WorkerParameters = CType(e.Argument, WorkerParameters)
        Try
            ' Cancellation is checked between steps and between items, and it exits with e.Cancel
            ' set. Finally still assigns Result, but the completion handler returns before reading
            ' it.
            If IsCancelled(e) Then
                Exit Sub
            End If
            worker.BaglantiVarmi = Sabitler.DblServer.HasConnectServer
            If worker.BaglantiVarmi Then
                If IsCancelled(e) Then
                    Exit Sub
                End If
                Dim lst As List(Of IdFisTipi) = DataDapper.GetList(Of IdFisTipi)("EXEC WORK_POS_FIS @PC_ID=" & Sabitler.PcId)
                If IsNothing(lst) = False AndAlso lst.Count > 0 Then
                    For Each itm In lst
                        If IsCancelled(e) Then
                            Exit Sub
                        End If
                        If itm.Id > 0 Then
                            ' Type 2 records are saved as expense vouchers, and every other type
                            ' as receipts. The connection is re-checked before each item. If it
                            ' has dropped, BaglantiVarmi is set False and the pass stops, so the
                            ' remaining items wait for the next run.
                            If itm.FisTipi = 2 Then
                                If Sabitler.DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetGiderPusulasi(itm.Id)
                                Else
                                    worker.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            Else
                                If Sabitler.DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetFis(itm.Id)
                                Else
                                    worker.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            End If
                        End If

                    Next
                End If
                If IsCancelled(e) Then
                    Exit Sub
                End If

                ' The same type-based routing applies to the IDs returned for line-level entries.
                Dim eIslem As List(Of IdFisTipi) = DataDapper.GetList(Of IdFisTipi)("EXEC WORK_POS_SATIR_IKRAM @PC_ID=" & Sabitler.PcId)
                If IsNothing(eIslem) = False AndAlso eIslem.Count > 0 Then
                    For Each itm In eIslem
                        If IsCancelled(e) Then
                            Exit Sub
                        End If
                        If itm.Id > 0 Then
                            If itm.FisTipi = 2 Then
                                If Sabitler.DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetGiderPusulasi(itm.Id)
                                Else
                                    worker.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            Else
                                If Sabitler.DblServer.HasConnectServer Then
                                    FisiKapat.GetInstance.KaydetFis(itm.Id)
                                Else
                                    worker.BaglantiVarmi = False
                                    Exit Sub
                                End If
                            End If
                        End If

                    Next
                End If
                If IsCancelled(e) Then
                    Exit Sub
                End If

                Dim ikramSiparis As List(Of Long) = DataDapper.GetList(Of Long)("EXEC WORK_POS_FIS_IKRAM @PC_ID=" & Sabitler.PcId)
                If IsNothing(ikramSiparis) = False AndAlso ikramSiparis.Count > 0 Then
                    For Each itm In ikramSiparis
                        If IsCancelled(e) Then
                            Exit Sub
                        End If
                        ' Only positive IDs are sent. Zero or negative entries are skipped without
                        ' ending the pass.
                        If itm > 0 Then
                            If Sabitler.DblServer.HasConnectServer Then
                                FisiKapat.GetInstance.KaydetIkram(itm)
                            Else
                                worker.BaglantiVarmi = False
                                Exit Sub
                            End If
                        End If
                    Next
                End If

                If IsCancelled(e) Then
                    Exit Sub
                End If

                Dim iptalFis As List(Of Long) = DataDapper.GetList(Of Long)("EXEC WORK_POS_IPTAL @PC_ID=" & Sabitler.PcId)
                If IsNothing(iptalFis) = False AndAlso iptalFis.Count > 0 Then
                    For Each itm In iptalFis
                        If IsCancelled(e) Then
                            Exit Sub
                        End If
                        If itm > 0 Then
                            If Sabitler.DblServer.HasConnectServer Then
                                FisiKapat.GetInstance.KaydetIptal(itm)
                            Else
                                worker.BaglantiVarmi = False
                                Exit Sub
                            End If
                        End If
                    Next
                End If

                If IsCancelled(e) Then
                    Exit Sub
                End If
                FisiKapat.GetInstance.ZVeCekmeceGonder()

                If IsCancelled(e) Then
                    Exit Sub
                End If
                ' The e-receipt worker starts only when a sender exists and e-receipts or
                ' e-adisyon are enabled. If it is already busy, this pass skips it.
                If IsNothing(FactoryFatura.GetInstance.Gonderici) = False AndAlso (FactoryFatura.GetInstance.Gonderici.EFis OrElse Sabitler.EAdisyon) Then
                    If Not WorkerEfis.IsBusy Then
                        WorkerEfis.RunWorkerAsync()
                    End If
                End If

                If IsCancelled(e) Then
                    Exit Sub
                End If
                If Sabitler.DblServer.HasConnectServer Then
                    FinansKapat.GetInstance.Start()
                Else
                    worker.BaglantiVarmi = False
                    Exit Sub
                End If

                If IsCancelled(e) Then
                    Exit Sub
                End If

                ' The flag comes from the local database, so it can be set even while server
                ' uploads are failing.
                worker.ServeraGonderilmemisFisVarmi = Sabitler.DblLocal.HasResult("EXEC WORK_POS_GONDERILMEMIS_VARMI @PD_ID=" & Sabitler.PcId).Value

                If IsNothing(Sabitler.OtomatikZRaporu) = False Then
                    Sabitler.OtomatikZRaporu.BugunuKotrolEt()
                End If

                If IsCancelled(e) Then
                    Exit Sub
                End If
                If Sabitler.Yetki.DepoSefk Then
                    ' The incoming depot count is fetched only when the user has depot permission.
                    ' Otherwise it keeps the value it already holds in the parameters object.
                    worker.BekleyenGelenDepoFisiSayisi = Sabitler.DblServer.GetInt("EXEC POS_LOKASYON_SEVK_GELEN_ADET @LOKASYON=" & Sabitler.Lokasyon)
                End If
            End If
        Catch ex As Exception
            ' Errors are logged, and the parameters built so far still reach the completion
            ' handler.
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        Finally
            e.Result = worker
        End Try
    End Sub

    Private Function IsCancelled(ByRef e As DoWorkEventArgs) As Boolean
        If WorkerGonder.CancellationPending Then
            ' The argument is passed ByRef, and setting Cancel here is what marks the worker
            ' result as cancelled.
            e.Cancel = True
            Return True
        End If
        Return False
    End Function

    Private Sub WorkerGonder_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WorkerGonder.RunWorkerCompleted
        If e.Cancelled Then Return
        If IsNothing(e.Result) = False Then
            Dim worker As WorkerParameters = CType(e.Result, WorkerParameters)
            ' The outcome of the pass becomes the shared connection status. It also colours the
            ' indicator green or red.
            Sabitler.DblServer.ConnetDataStatus = worker.BaglantiVarmi
            If worker.BaglantiVarmi Then
                SERVER_BAGALNTI_VARMI.BackColor = Color.Green
            Else
                SERVER_BAGALNTI_VARMI.BackColor = Color.Red
            End If
            If worker.ServeraGonderilmemisFisVarmi Then
                GONDERILMEMIS.Text = Sabitler.SabitText.ServeraGonderilmemisFislerVar
            Else
                GONDERILMEMIS.Text = String.Empty
            End If
            DepoSefkSayisi(worker.BekleyenGelenDepoFisiSayisi)
            ' The parameters object is disposed once its values have been shown, so it cannot be
            ' reused for another run.
            worker.Dispose()
        Else
            ' A missing result counts as no connection.
            SERVER_BAGALNTI_VARMI.BackColor = Color.Red
            Sabitler.DblServer.ConnetDataStatus = False
        End If

    End Sub

#Region "EFis ROPORTAL"

    Private Sub WorkerEfis_DoWork(sender As Object, e As DoWorkEventArgs) Handles WorkerEfis.DoWork
        ' Sending needs an internet connection. E-receipts go when the sender has EFis set, and
        ' e-adisyon goes only with a UYUMSOFT or UYUMSOFT_V2 integrator and EAdisyon enabled.
        If WorkerEfis.CancellationPending = True Then
            Return
        ElseIf InternetConnection.GetInstance().IsConnededNet(False, -1) Then

            'Fiş gönderme

            If FactoryFatura.GetInstance.Gonderici.EFis Then
                EFisManage.GetInstance.Send()
            End If
            If FactoryFatura.GetInstance.Gonderici.Entegrator.In(Enumlar.Entegratorler.UYUMSOFT, Enumlar.Entegratorler.UYUMSOFT_V2) AndAlso Sabitler.EAdisyon Then
                EAdisyonManage.GetInstance.Send()
            End If
        End If

        ' The status check of sent receipts runs whenever no cancellation is pending and the
        ' internet is reachable, even if nothing was sent above.
        If WorkerEfis.CancellationPending = True Then

        ElseIf InternetConnection.GetInstance().IsConnededNet(False, -1) Then
            'Fiş kontrol
            EFisManage.GetInstance.Check()
        End If

    End Sub
#End Region

#Region "KITCHEN PRİNT"
    Private Sub TimmerYazKotrol_Tick(sender As Object, e As EventArgs) Handles TimmerYazKotrol.Tick
        ' Only a restaurant till whose PcId equals PosMutfakYaziciPc starts the kitchen-print
        ' worker, and only when it is idle. That till also starts cancellation requests when Re is
        ' True.
        If Sabitler.IsRestorant Then
            If Sabitler.PosMutfakYaziciPc = Sabitler.PcId Then
                If Not WorkerYaz.IsBusy Then
                    WorkerYaz.RunWorkerAsync()
                End If

                If Sabitler.Re Then
                    IptalIstekleri.GetInstance().Start()
                End If
            End If
        End If


    End Sub
#End Region

#End Region

End Class
