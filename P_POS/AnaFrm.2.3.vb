' Runs the main POS form's startup sequence and wires up its optional order channels. Load checks
' and, on the main machine, repairs the local database, then confirms a single instance and reads
' location and till settings from app.config. It then optionally syncs with a central server,
' compares data versions, creates the configured fiscal device driver and asks for a password.
' Only after a successful login does it start the timers, background workers and caller-ID or VoIP
' hooks that the user's permissions allow. DidTelekom, NumaraGeldi and RegisterBilgileriGonderildi
' share one setup object's events, and SifreYetkiKotrol decides which tiles the logged-in user can
' see.
Imports System.IO
Imports System.Threading
Imports Axcidv5callerid
Imports Devexpress.Cip
Imports System.ServiceModel.Configuration

Partial Public Class AnaFrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Several early exits leave this method. Exit Sub still runs the Finally block, so the waiting
    ''' message is reset and the DataLayer is disposed. End and Application.ExitThread stop the
    ''' program instead of returning normally.
    ''' </summary>
    Private Sub AnaFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        aktifKasaAdi.Text = String.Empty

        ' Widens the tab header's top and bottom content margins in the skin for the active look
        ' and feel.
        Dim skin As DevExpress.Skins.SkinElement = DevExpress.Skins.TabSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel)(DevExpress.Skins.TabSkins.SkinTabHeader)
        skin.ContentMargins.Top = 16
        skin.ContentMargins.Bottom = 15

        ' Sets the waiting text before the splash opens; Sabitler.BekleyiciReset in Finally undoes
        ' it on every normal exit path.
        Sabitler.BekleyiciMesaj = Sabitler.Dil.Cevir("...", False)
        SplashScreenManagerr.OpenSplashScreen()
        Dim dbl As New DataLayer
        Try

            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("DATA_KONTROL_EDILIYOR", True))
            ' With no database found there is nothing to run against. _dataVar is cleared and the
            ' application is asked to exit before anything else is touched.
            If Not dbl.IsFindDatabase Then
                SplashScreenManagerr.CloseSplashScreen()
                MsgBox(Sabitler.Dil.Cevir("DATA_YOK", True), MsgBoxStyle.OkOnly, "Erp12")
                _dataVar = False
                Application.Exit()
                Exit Sub
            End If

            ' Only the main machine may repair. Other machines skip the repair and carry on even
            ' if the database is offline or not multi-user. After a repair the check is repeated,
            ' and a second failure ends the process with End.
            If Not dbl.IsOnlineDatabase Then
                If dbl.AnaMakinaMi Then
                    SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("DATA_ONARILIYOR", False))
                    dbl.RepairDatabase(False)
                    If Not dbl.IsOnlineDatabase Then
                        SplashScreenManagerr.CloseSplashScreen()
                        MsgBox(Sabitler.Dil.Cevir("DATA_ONARILAMADI", False), MsgBoxStyle.OkOnly, "Erp12")
                        End
                    End If
                End If
            End If
            ' Same repair-then-recheck pattern, passing True to RepairDatabase for the multi-user
            ' condition instead of False.
            If Not dbl.IsMultiUserDatabase Then
                If dbl.AnaMakinaMi Then
                    SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("DATA_ONARILIYOR", False))
                    dbl.RepairDatabase(True)
                    If Not dbl.IsMultiUserDatabase Then
                        SplashScreenManagerr.CloseSplashScreen()
                        MsgBox(Sabitler.Dil.Cevir("DATA_ONARILAMADI", False), MsgBoxStyle.OkOnly, "Erp12")
                        End
                    End If
                End If
            End If
            ' Server version starts equal to the local one, so the comparison further down only
            ' reports a mismatch when a reachable server returned a different value.
            Sabitler.DataVersiyonu = dbl.GetDouble("SELECT VERSION FROM VERSION")
            Sabitler.DataVersiyonuServer = Sabitler.DataVersiyonu

            SesKontrol()
            If Not My.Computer.FileSystem.DirectoryExists("C:\VERA") Then
                My.Computer.FileSystem.CreateDirectory("C:\VERA")
            End If

            If Not My.Computer.FileSystem.DirectoryExists("C:\Market") Then
                My.Computer.FileSystem.CreateDirectory("C:\Market")
            End If

            If Not My.Computer.FileSystem.DirectoryExists("C:\Market\bekleyen") Then
                My.Computer.FileSystem.CreateDirectory("C:\Market\bekleyen")
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\REKLAM_RESIM") Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")
            Else

                ' The folder is only inspected when it already exists. Any RESIM row with a
                ' negative ID causes the whole folder to be deleted with its contents and
                ' recreated empty.
                Dim sonuc As Boolean = Sabitler.DblLocal.IsFind("SELECT ID FROM RESIM WHERE ID<0")
                If sonuc Then
                    My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\REKLAM_RESIM", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")
                End If

            End If

            ' A zero-timeout WaitOne on the named mutex returns False when another process already
            ' holds it, so a second copy closes its handle and exits here.
            Dim hMutex As New Mutex(False, "SINGLE_INSTANCE_APP_MUTEX")
            If Not hMutex.WaitOne(0, False) Then
                hMutex.Close()
                SplashScreenManagerr.CloseSplashScreen()
                Application.Exit()
                Exit Sub
            End If

            ZAMAN.Text = DateTime.Now.ToShortDateString & Chr(13) & Chr(10) & DateTime.Now.ToShortTimeString
            Dim lok As String = System.Configuration.ConfigurationManager.AppSettings("LokasyonSecimi")
            If Not IsNothing(lok) Then
                If lok.ToString.Trim = "EVET" Then
                    Sabitler.LokasyonSecimi = True
                Else
                    Sabitler.LokasyonSecimi = False
                End If
            Else
                Sabitler.LokasyonSecimi = False

            End If
            ' Missing or unparsable values go through Clng_ and CBool_ with 0L and True as their
            ' second arguments.
            Sabitler.ConLokasyon = Sabitler.Clng_(System.Configuration.ConfigurationManager.AppSettings("Lokasyon"), 0L)
            Sabitler.ConKasa = Sabitler.Clng_(System.Configuration.ConfigurationManager.AppSettings("Kasa"), 0L)
            Sabitler.ConRestorant = Sabitler.CBool_(System.Configuration.ConfigurationManager.AppSettings("RESTORANTMI"), True)
            SATIS.Text = Sabitler.Dil.Cevir("SATIS", False)
            RAPORLAR.Text = Sabitler.Dil.Cevir("RAPORLAR", False)
            TAHSILAT.Text = Sabitler.Dil.Cevir("TAHSILAT", False)
            ODEME.Text = Sabitler.Dil.Cevir("ODEME", False)
            MASRAF_GIRISI.Text = Sabitler.Dil.Cevir("MASRAF_GIRISI", False)
            ARAYANLAR.Text = Sabitler.Dil.Cevir("ARAYANLAR", False)

            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("DATA_BAGLANTISI_KONTROL_EDILIYOR", False))
            ' When the local database cannot be reached, a message is shown and the outer panel
            ' hidden. BAGLANTI_YOKSA_KAPAT is then started with a 5000 ms interval, and the method
            ' returns before any login or timer setup.
            If Not dbl.IsConnetDatabase Then

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                DIS_PANEL.Visible = False
                BAGLANTI_YOKSA_KAPAT.Interval = 5000
                BAGLANTI_YOKSA_KAPAT.Enabled = True
                BAGLANTI_YOKSA_KAPAT.Start()
                SplashScreenManagerr.CloseSplashScreen()
                Exit Sub
            End If
            SplashScreenManagerr.CloseSplashScreen()
            dbl.Pbt900DataGuncelle()

            ' Loads images on a BackgroundWorker while startup continues; the splash is reopened
            ' right after for the sync phase.
            RESIMLERI_AL.RunWorkerAsync()

            SplashScreenManagerr.OpenSplashScreen()
            If Sabitler.EszamanlamaVarmi Then

                ' With synchronisation on, only a server named exactly "SERVER" lets startup
                ' continue. Any other value closes the splash and ends the UI thread without a
                ' message.
                If Sabitler.DblServer.Server = "SERVER" Then

                    Using dblserver As New DataServer
                        SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("MERKEZ_BAGLANTISI_KONTROL_EDILIYOR", False))
                        ' The server branch needs both a network and a live server connection. It
                        ' then replaces the server version and shows the ServerdanAl result in
                        ' BILGI_ALIM_DURUMU. Both branches require Sabitler.PcKotrol to pass, or
                        ' the program ends.
                        If My.Computer.Network.IsAvailable AndAlso dblserver.IsConnetDatabase Then
                            SERVER_BAGALNTI_VARMI.Text = "Server".ToString()
                            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("MERKEZDEN_GUNCEL_BILGILIER_ALINIYOR", False))

                            Sabitler.DataVersiyonuServer = dblserver.GetDouble("SELECT VERSION FROM VERSION")
                            BILGI_ALIM_DURUMU.Text = dblserver.ServerdanAl(True)
                            If Not Sabitler.PcKotrol Then
                                SplashScreenManagerr.CloseSplashScreen()
                                Application.ExitThread()
                                End
                            End If
                        Else
                            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("PC_ID_ALINIYOR", False))

                            If Not Sabitler.PcKotrol Then
                                SplashScreenManagerr.CloseSplashScreen()
                                Application.ExitThread()
                                End
                            End If
                            ' When the server is unreachable, the label still reads "Server" but
                            ' is turned red to show the offline state.
                            SERVER_BAGALNTI_VARMI.Text = "Server".ToString()
                            SERVER_BAGALNTI_VARMI.BackColor = Color.Red
                        End If
                        SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("ON_DEGERLER_ALINIYOR", False))
                    End Using

                Else
                    Application.DoEvents()
                    SplashScreenManagerr.CloseSplashScreen()
                    Application.ExitThread()
                    Exit Sub
                End If
            Else
                SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("PC_ID_ALINIYOR", False))
                If Not Sabitler.PcKotrol Then
                    SplashScreenManagerr.CloseSplashScreen()
                    Application.ExitThread()
                    End
                End If
                ' Without synchronisation there is no server state to show, so the label is
                ' hidden.
                SERVER_BAGALNTI_VARMI.Visible = False
                SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("ON_DEGERLER_ALINIYOR", False))
            End If

            ' Example: local and server both 50 shows BU_MAKINA_GUNCELLENMELI, and both 47 shows
            ' ANA_MAKINA_GUNCELLENMELI. Both exactly 48.1, or both 0 or less, shows nothing. Local
            ' 48.1 with server 49 falls to the Else branch and shows ANA_MAKINA_GUNCELLENMELI.
            If Sabitler.DataVersiyonu = Sabitler.DataVersiyonuServer Then

                If Sabitler.DataVersiyonu > 0 Then
                    If Sabitler.DataVersiyonu > 48.1 Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "BU_MAKINA_GUNCELLENMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Else
                        If Sabitler.DataVersiyonu < 48.1 Then
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ANA_MAKINA_GUNCELLENMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    End If
                End If

            Else

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ANA_MAKINA_GUNCELLENMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

            End If

            ' Shows local, server and comparison values side by side; with no sync both first
            ' values are always equal.
            VRS.Text = ("d:" & Sabitler.DataVersiyonu & " ds:" & Sabitler.DataVersiyonuServer & " e:" & 48.1).ToString

            Giris.Giris_kotrol()
            Sabitler.GostergeAcilis()

            Select Case Sabitler.YazarkasaMarkasi
                Case 1
                    aktifKasaAdi.Text = "Vera".ToString()

                Case 2
                    If IsNothing(Sabitler.Pbt990) Then Sabitler.Pbt990 = New OlivettiPbtMain
                    aktifKasaAdi.Text = "Pbt 990".ToString()

                Case 3
                    If IsNothing(Sabitler.Hugin) Then Sabitler.Hugin = New HuginMain
                    aktifKasaAdi.Text = "Hugin".ToString()
                Case 4
                    If IsNothing(Sabitler.Arcelik) Then Sabitler.Arcelik = New BekoMain
                    aktifKasaAdi.Text = "Beko".ToString()
                Case 5
                    If IsNothing(Sabitler.VerifonMx915) Then Sabitler.VerifonMx915 = New VerifonMxMain
                    aktifKasaAdi.Text = "Verifone".ToString()
                Case 6
                    If IsNothing(Sabitler.Sybeno) Then Sabitler.Sybeno = New SybenoMain()
                    aktifKasaAdi.Text = "Sybeno".ToString()
            End Select

            Sabitler.SabitText.OzelKod = dbl.GetString("SELECT ACIKLAMA FROM POS_FIS_OZELKOD_1")
            ' In restaurant mode, the Temp texts replace the translated captions when they are
            ' non-empty. Rows in POS_ACIK for this PcId are also deleted from the local database.
            If Sabitler.RestorantMi Then
                PAKET_SERVIS.Text = If(Sabitler.TempPaketServis <> "", Sabitler.TempPaketServis, Sabitler.Dil.Cevir("PAKET_SERVIS", False))
                FK_MASALAR.Text = If(Sabitler.TempMaslar <> "", Sabitler.TempMaslar, Sabitler.Dil.Cevir("MASALAR", False))
                FK_REZERVASYON.Text = Sabitler.Dil.Cevir("REZERVASYON", False)
                FK_REZERVASYON_LISTESI.Text = Sabitler.Dil.Cevir("REZERVASYON_LISTESI", False)
                YS_ACIK.Text = Sabitler.Dil.Cevir("YS_ACIK", False)
                YS_KAPALI.Text = Sabitler.Dil.Cevir("YS_KAPALI", False)
                YS_YOGUN.Text = Sabitler.Dil.Cevir("YS_YOGUN", False)
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID =" & Sabitler.PcId, True)
            Else
                FK_REZERVASYON_LISTESI.Enabled = False
                FK_REZERVASYON_LISTESI.Visible = False
                FK_REZERVASYON.Enabled = False
                FK_REZERVASYON.Visible = False
                FK_MASALAR.Enabled = False
                FK_MASALAR.Visible = False
            End If

            NORSATIA_ACIK.Text = Sabitler.Dil.Cevir("YS_ACIK", False)
            NORSATIA_KAPALI.Text = Sabitler.Dil.Cevir("YS_KAPALI", False)
            NORSATIA_YOGUN.Text = Sabitler.Dil.Cevir("YS_YOGUN", False)
            Dim sifre As Boolean = True

            ' Reading these controls through the VB default form instances creates those forms
            ' now, before they are first shown.
            TahsilatFrm.ADRES_TXT.Text = " ".ToString()
            Pos_ekrani.Aranan.Text = " ".ToString()
            Pos_ekrani.Aranan.Text = ""
            BirlikteSatilanUrunlerFrm.EKNOT.Text = " ".ToString()
            BirlikteSatilanUrunlerFrm.EKNOT.Text = "".ToString()

            MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.MASALAR_EKRANINDAN_GELDI

            SplashScreenManagerr.CloseSplashScreen()
            ' The dialog result decides everything that follows. OK applies permissions and starts
            ' background work, while any other result sets sifre False, which leads to Me.Close.
            Using s As New SifreGirisFrm
                s.ShowDialog()
                If s.DialogResult = Windows.Forms.DialogResult.OK Then
                    SifreYetkiKotrol()
                Else
                    sifre = False

                End If
            End Using
            If sifre Then
                GONDER_TIMMER.Enabled = True
                ' Caller ID needs both phone-order and delivery permission; the control runs
                ' hidden. VoIP is attempted only when all three files exist. The paths are
                ' resolved against StartupPath, not the current directory.
                If Sabitler.Yetki.TelefonSiparisiAlir AndAlso Sabitler.Yetki.PaketServis Then
                    Arayanlari_listele()
                    AxCIDv51.Hide()
                    AxCIDv51.Start()
                    If File.Exists(Application.StartupPath & "\Devexpress.cip.dll") AndAlso File.Exists(Application.StartupPath & "\didreg.bat") AndAlso File.Exists(Application.StartupPath & "\SIPVoipSDK.dll") Then
                        DidTelekom()
                    End If

                End If

                If Sabitler.RestorantMi Then

                    ' Only the PC registered as kitchen printer, with Re or Rt set, starts the
                    ' print-check timer. The Tick handler repeats the restaurant and PC checks on
                    ' every tick.
                    If (Sabitler.Re Or Sabitler.Rt) AndAlso Sabitler.PosMutfakYaziciPc = Sabitler.PcId Then
                        YAZ_KOTROL_TIMMER.Enabled = True
                        YAZ_KOTROL_TIMMER.Start()
                    End If

                    ' GetConfigContract is evaluated first and reads the exe config each time.
                    ' Status values 0, 1 and 2 check KAPALI, YOGUN and ACIK respectively. Any
                    ' other value leaves the check states unchanged.
                    If GetConfigContract() AndAlso Sabitler.YemekSepetiEntegrasyonuVarmi AndAlso Sabitler.Yetki.YemekSepetiSiparisiAlir Then
                        YemekSepetiTimer.Enabled = True
                        YemekSepetiTimer.Start()
                        YS_ACIK.Visible = True
                        YS_KAPALI.Visible = True
                        YS_YOGUN.Visible = True
                        Select Case Sabitler.YsStatus
                            Case 0
                                YS_ACIK.Checked = False
                                YS_KAPALI.Checked = True
                                YS_YOGUN.Checked = False

                            Case 1
                                YS_ACIK.Checked = False
                                YS_KAPALI.Checked = False
                                YS_YOGUN.Checked = True
                            Case 2
                                YS_ACIK.Checked = True
                                YS_KAPALI.Checked = False
                                YS_YOGUN.Checked = False
                        End Select
                    Else
                        YemekSepetiTimer.Enabled = False
                        YS_ACIK.Visible = False
                        YS_KAPALI.Visible = False
                        YS_YOGUN.Visible = False
                    End If

                    ' The central package timer needs synchronisation, the central package system
                    ' and the permission to receive central packages all at once.
                    If Sabitler.EszamanlamaVarmi AndAlso Sabitler.MerkeziPaketSestemi AndAlso Sabitler.MekeziPaketAlir Then
                        MERKEZ_PAKET_TIMMER.Enabled = True
                        MERKEZ_PAKET_TIMMER.Start()
                    Else
                        MERKEZ_PAKET_TIMMER.Enabled = False
                    End If

                Else
                    YemekSepetiTimer.Enabled = False
                    YS_ACIK.Visible = False
                    YS_KAPALI.Visible = False
                    YS_YOGUN.Visible = False
                    MERKEZ_PAKET_TIMMER.Enabled = False
                End If
                GONDER_TIMMER.Enabled = True
                ' Without the central package system, location selection is switched off even if
                ' app.config asked for it.
                If Not Sabitler.MerkeziPaketSestemi Then Sabitler.LokasyonSecimi = False

                If Sabitler.NorsatiaPaketEntegrasyonuVarmi AndAlso Sabitler.Yetki.NorsatiaPaketSiparisiAlir Then
                    NorsatiaPaketTimer.Enabled = True
                    NORSATIA_ACIK.Visible = True
                    NORSATIA_KAPALI.Visible = True
                    NORSATIA_YOGUN.Visible = True
                    ' Same status mapping as the YS tiles: 0 checks KAPALI, 1 checks YOGUN, 2
                    ' checks ACIK, and other values change nothing.
                    Select Case Sabitler.NorsatiaStatus
                        Case 0
                            NORSATIA_ACIK.Checked = False
                            NORSATIA_KAPALI.Checked = True
                            NORSATIA_YOGUN.Checked = False

                        Case 1
                            NORSATIA_ACIK.Checked = False
                            NORSATIA_KAPALI.Checked = False
                            NORSATIA_YOGUN.Checked = True
                        Case 2
                            NORSATIA_ACIK.Checked = True
                            NORSATIA_KAPALI.Checked = False
                            NORSATIA_YOGUN.Checked = False
                    End Select
                Else
                    NorsatiaPaketTimer.Enabled = False
                    NORSATIA_ACIK.Visible = False
                    NORSATIA_KAPALI.Visible = False
                    NORSATIA_YOGUN.Visible = False
                End If

                ' Till brand 2 passes the four FPU port, connection-mode and log settings to
                ' APPSETTING_GUNCELLE with False as the last argument.
                If Sabitler.YazarkasaMarkasi = 2 Then
                    Sabitler.APPSETTING_GUNCELLE("FPUPort", "COM2", False)
                    Sabitler.APPSETTING_GUNCELLE("FPUConnMode", "2", False)
                    Sabitler.APPSETTING_GUNCELLE("PMode", "True", False)
                    Sabitler.APPSETTING_GUNCELLE("FPULogLevel", "1", False)

                End If
                ' These values are passed to APPSETTING_GUNCELLE after SifreYetkiKotrol has
                ' already read TAHSILAT for this session.
                Sabitler.APPSETTING_GUNCELLE("TAHSILAT", "EVET", False)

                Sabitler.APPSETTING_GUNCELLE("Lokasyon", "0", False)
                Sabitler.APPSETTING_GUNCELLE("LokasyonSecimi", "HAYIR", False)

                ' Both workers are started only on the logged-in path; RunWorkerAsync throws if a
                ' worker is already busy, which cannot happen on first load.
                LOGBOSALT_WORK.RunWorkerAsync()
                TARIH_ALICI.RunWorkerAsync()
            Else
                ' Close is requested but execution continues below, so the backup tile,
                ' reservation colours and the Z-report check still run.
                Me.Close()
            End If

            ' The backup tile is shown only when the DataLayer reports this machine as the server.
            If dbl.IsServer Then
                yedekAl.Visible = True

            Else
                yedekAl.Visible = False
            End If
            FK_REZERVASYON.Appearance.BackColor = Sabitler.MasaRenkRezervasyon
            FK_REZERVASYON_LISTESI.Appearance.BackColor = Sabitler.MasaRenkRezervasyon
            ' The day-before check runs only when an automatic Z-report object was set up
            ' elsewhere.
            If Not IsNothing(Sabitler.OtomatikZRaporu) Then Sabitler.OtomatikZRaporu.DunuKotrolEt()
        Catch ex As Exception
            ' Any exception during startup is only logged under the form's type name. The form
            ' stays in whatever partial state it reached, and Finally still runs.
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        Finally
            Sabitler.BekleyiciReset()
            dbl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the exe configuration and scans the client endpoints of the service model section. It
    ''' returns True on the first endpoint whose Contract equals the literal, and False when none
    ''' match or the list is empty.
    ''' </summary>
    Private Function GetConfigContract() As Boolean

        Dim cc As ChannelEndpointElementCollection = ServiceModelSectionGroup _
            .GetSectionGroup(System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)) _
            .Client.Endpoints
        For Each ch As ChannelEndpointElement In cc
            If ch.Contract = "YS.IntegrationSoap" Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' The caller-ID event checks PaketServis again when the call arrives and opens the call form
    ''' with the number as text.
    ''' </summary>
    Private Sub AxCIDv51_OnCallerID(sender As Object, e As ICIDv5Events_OnCallerIDEvent) Handles AxCIDv51.OnCallerID
        If Sabitler.Yetki.PaketServis Then Sabitler.AramaFormunuAc(e.phoneNumber.ToString(), Nothing)
    End Sub
    ''' <summary>
    ''' Needs all three of didDomain, didUser and didpassword to be present and non-blank, or it
    ''' returns silently. The setup object reports back through OnIsRegister and OnNumaraGeldi.
    ''' Every exception is swallowed, so a VoIP failure never stops startup.
    ''' </summary>
    Private Sub DidTelekom()
        Try
            Dim didKListesi As String = System.Configuration.ConfigurationManager.AppSettings("didDomain")
            If IsNothing(didKListesi) OrElse didKListesi.Trim = String.Empty Then Exit Sub

            Dim didUser As String = System.Configuration.ConfigurationManager.AppSettings("didUser")
            If IsNothing(didUser) OrElse didUser.Trim = String.Empty Then Exit Sub

            Dim didpassword As String = System.Configuration.ConfigurationManager.AppSettings("didpassword")
            If IsNothing(didpassword) OrElse didpassword.Trim = String.Empty Then Exit Sub

            Dim setup As New Devexpress.Cip.Setup
            ' The registration handler is attached before Registers is called so the result event
            ' cannot be missed.
            AddHandler setup.OnIsRegister, AddressOf RegisterBilgileriGonderildi

            setup.Registers(didKListesi, didUser, didpassword)
            ' Only a trimmed status of exactly "OK" subscribes to incoming numbers. Otherwise
            ' didreg.bat is run hidden and the status text is shown in an error dialog.
            If setup.status.Trim = "OK" Then
                AddHandler setup.OnNumaraGeldi, AddressOf NumaraGeldi
            Else
                If File.Exists(Application.StartupPath & "\didreg.bat") Then
                    ' Disposing the Process object after Start only releases the handle; the batch
                    ' file keeps running and is not waited for.
                    Using asd As New Diagnostics.Process
                        asd.StartInfo.FileName = Application.StartupPath & "\didreg.bat"
                        asd.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        asd.StartInfo.CreateNoWindow = True
                        asd.Start()
                    End Using
                End If

                Using hataNedeni As New BilgilendirFrm
                    RemoveHandler setup.OnNumaraGeldi, AddressOf NumaraGeldi
                    hataNedeni.EkAcikalama = "<size=24>" & "Ip santral bilgilerinde <color=red>HATA</color>" & "</size>"
                    hataNedeni.METIN.Text = setup.status
                    hataNedeni.ShowDialog()
                End Using

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Incoming VoIP numbers take the same path as caller-ID calls and also require PaketServis.
    ''' </summary>
    Private Sub NumaraGeldi(ByVal sendder As Object, ByVal numara As Devexpress.Cip.Sonuc)
        If Sabitler.Yetki.PaketServis Then Sabitler.AramaFormunuAc(numara.Number, Nothing)
    End Sub


    ''' <summary>
    ''' Any RegisterStatus text lacking the substring "200" counts as a failed registration.
    ''' Incoming numbers are then unsubscribed from the sending setup object and the status text is
    ''' shown to the user.
    ''' </summary>
    Private Sub RegisterBilgileriGonderildi(sender As Object, sonuc As Devexpress.Cip.Register)
        If Sabitler.Yetki.PaketServis AndAlso Not sonuc.RegisterStatus.Contains("200") Then

            Using hataNedeni As New BilgilendirFrm
                RemoveHandler TryCast(sender, Devexpress.Cip.Setup).OnNumaraGeldi, AddressOf NumaraGeldi
                hataNedeni.EkAcikalama = "<size=24>" & "Ip santral bilgilerinde <color=red>HATA</color>" & "</size>"
                hataNedeni.METIN.Text = sonuc.RegisterStatus
                hataNedeni.ShowDialog()
            End Using

        End If
    End Sub
    ''' <summary>
    ''' Each tile's Enabled and Visible follow one permission flag from Sabitler.Yetki. A TAHSILAT
    ''' setting other than "EVET" can hide six tiles afterwards, overriding their permissions for
    ''' visibility only.
    ''' </summary>
    Private Sub SifreYetkiKotrol()
        Me.TAHSILAT.Enabled = Sabitler.Yetki.CariTahsilat
        Me.TAHSILAT.Visible = Sabitler.Yetki.CariTahsilat
        MASRAF_GIRISI.Enabled = Sabitler.Yetki.MasrafYapabilir
        MASRAF_GIRISI.Visible = Sabitler.Yetki.MasrafYapabilir
        ODEME.Enabled = Sabitler.Yetki.OdemeYapabilir
        ODEME.Visible = Sabitler.Yetki.OdemeYapabilir

        RAPORLAR.Enabled = Sabitler.Yetki.Rapor
        RAPORLAR.Visible = Sabitler.Yetki.Rapor

        ARAYANLAR.Enabled = Sabitler.Yetki.Arayanlar
        ARAYANLAR.Visible = Sabitler.Yetki.Arayanlar
        SATIS.Enabled = Sabitler.Yetki.Satis
        SATIS.Visible = Sabitler.Yetki.Satis

        PAKET_SERVIS.Enabled = Sabitler.Yetki.PaketServis
        PAKET_SERVIS.Visible = Sabitler.Yetki.PaketServis

        ' This relative path is resolved against the current directory, unlike the StartupPath
        ' checks used for the VoIP files.
        If File.Exists("Erp12.exe") Then
            ERP12.Enabled = Sabitler.Yetki.Erp12Ac
            ERP12.Visible = Sabitler.Yetki.Erp12Ac
        Else
            ERP12.Enabled = False
            ERP12.Visible = False
        End If

        ' When the ARAYANLAR tile is hidden, PAKET_SERVIS is widened; otherwise it uses the
        ' default size.
        If Not Sabitler.Yetki.Arayanlar Then
            PAKET_SERVIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Else
            PAKET_SERVIS.ItemSize = DevExpress.XtraEditors.TileItemSize.Default
        End If
        If Sabitler.RestorantMi Then
            FK_REZERVASYON.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON.Visible = Sabitler.Yetki.RezervasyonYapabilir


            FK_REZERVASYON_LISTESI.Enabled = Sabitler.Yetki.RezervasyonYapabilir
            FK_REZERVASYON_LISTESI.Visible = Sabitler.Yetki.RezervasyonYapabilir
            FK_MASALAR.Enabled = Sabitler.Yetki.Masalar
            FK_MASALAR.Visible = Sabitler.Yetki.Masalar
        End If
        ' The fiscal reports tile needs a till brand above 0 as well as the permission, and its
        ' caption is looked up by the control's own name.
        If Sabitler.YazarkasaMarkasi > 0 AndAlso Sabitler.Yetki.MaliRaporlar Then
            MALI_RAPORLAR.Visible = True
            MALI_RAPORLAR.Enabled = True
            MALI_RAPORLAR.Text = Sabitler.Dil.Cevir(MALI_RAPORLAR.Name, False)
        Else

            MALI_RAPORLAR.Visible = False
            MALI_RAPORLAR.Enabled = False
        End If


        ' A missing TAHSILAT key changes nothing; only a present value that is not "EVET" hides
        ' these tiles, while their Enabled state is kept.
        Dim tahsilat As String = System.Configuration.ConfigurationManager.AppSettings("TAHSILAT")
        If Not IsNothing(tahsilat) AndAlso tahsilat.ToString.Trim <> "EVET" Then
            RAPORLAR.Visible = False
            MALI_RAPORLAR.Visible = False
            Me.TAHSILAT.Visible = False
            ODEME.Visible = False
            MASRAF_GIRISI.Visible = False

            ARAYANLAR.Visible = False
        End If

        SES.Visible = Sabitler.Yetki.SesAyarlari
        SES_AYAR.Visible = Sabitler.Yetki.SesAyarlari
        INI_AYARLAR.Visible = Sabitler.Yetki.IniAyarlari
        INI_AYARLAR.Enabled = Sabitler.Yetki.IniAyarlari
    End Sub
    ''' <summary>
    ''' The IsBusy check keeps a slow print job from overlapping, since RunWorkerAsync throws while
    ''' the worker is still running.
    ''' </summary>
    Private Sub YAZ_KOTROL_Tick(sender As Object, e As EventArgs) Handles YAZ_KOTROL_TIMMER.Tick
        If Sabitler.RestorantMi AndAlso Sabitler.PosMutfakYaziciPc = Sabitler.PcId AndAlso Not YAZ_WORK.IsBusy Then YAZ_WORK.RunWorkerAsync()
    End Sub
End Class
