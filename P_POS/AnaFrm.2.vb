Imports P_POS.SabitlerConst
Imports DevExpress.XtraEditors.TileControlImages
Imports DevExpress.XtraTabbedMdi
Imports System.IO
Imports Newtonsoft.Json
Imports Extensions

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Obtained from InternetConnection.GetInstance in the constructor; WithEvents lets Handles
    ''' clauses on this form receive its events.
    ''' </summary>
    Private WithEvents NetConnection As InternetConnection
    ' joined from AnaFrm.7.vb / AnaFrm.4.Designer.vb (left-out copies): the call pop-up (AramaFrm) stops and
    ' restarts these polling timers; this version polls the platforms through ManageEntegrasyon, so no Tick is handled here.
    Friend WithEvents YemekSepetiTimer As New System.Windows.Forms.Timer
    Friend WithEvents NorsatiaPaketTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Swaps the tables tile's content for a single 24x24 image only when masalar.png exists in the
    ''' startup folder; otherwise the designer content stays. Image.FromFile keeps the file locked
    ''' while the image is alive.
    ''' </summary>
    Private Sub MasalarImageChange()
        If File.Exists(Application.StartupPath & "\masalar.png") Then
            ' Clearing first means repeated calls leave exactly one element instead of stacking
            ' images.
            FK_MASALAR.Elements.Clear()
            Dim imgElErtesi = New DevExpress.XtraEditors.TileItemElement With {.Image = Image.FromFile(Application.StartupPath & "\masalar.png"), .ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft, .TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomRight, .ImageSize = New Drawing.Size(New Point With {.X = 24, .Y = 24})}
            FK_MASALAR.Elements.Add(imgElErtesi)
        End If
    End Sub

    Private _silinecekAramalar As New ArrayList

    Private _tekOrnekMutex As Threading.Mutex


    ''' <summary>
    ''' Starts True and is set to False only when no local database is found, just before
    ''' Application.Exit.
    ''' </summary>
    Dim _dataVar As Boolean = True

    Public PosYetkiDegisti As Boolean = False
    ''' <summary>
    ''' The culture is built and applied before InitializeComponent, so the designer-created
    ''' controls are made while the thread already uses it.
    ''' </summary>
    Public Sub New()

        Dim profilePath As String = System.Windows.Forms.Application.StartupPath
        ' Multicore JIT records a profile in the startup folder and replays it on later runs to
        ' shorten startup.
        System.Runtime.ProfileOptimization.SetProfileRoot(profilePath)
        System.Runtime.ProfileOptimization.StartProfile("P_POS.Profile")

        Dim culture As System.Globalization.CultureInfo

        ' The Language key must exist: if it is missing, ToString on Nothing throws before the
        ' form is built. An unknown culture name also throws here.
        Dim dil As String = System.Configuration.ConfigurationManager.AppSettings("Language").ToString()
        culture = System.Globalization.CultureInfo.CreateSpecificCulture(dil)
        ' The separators are forced whatever the language, so with N2 the value 1234.5 formats as
        ' 1,234.50, and "12.5" parses as 12.5 in every language.
        culture.NumberFormat.NumberDecimalSeparator = "."
        culture.NumberFormat.NumberGroupSeparator = ","
        culture.NumberFormat.CurrencyDecimalSeparator = "."
        culture.NumberFormat.CurrencyGroupSeparator = ","
        ' Day 5 of month 3 shows as 05.03 followed by the four-digit year; the long pattern adds
        ' the month name and the weekday name.
        culture.DateTimeFormat.DateSeparator = "."
        culture.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy"
        culture.DateTimeFormat.LongDatePattern = "d MMMM yyyy dddd"


        System.Threading.Thread.CurrentThread.CurrentUICulture = culture
        System.Threading.Thread.CurrentThread.CurrentCulture = culture
        System.Windows.Forms.Application.CurrentCulture = culture
        ' Setting the default thread cultures as well makes the thread-pool tasks and background
        ' workers started later in Load format the same way as the UI thread.
        System.Globalization.CultureInfo.DefaultThreadCurrentCulture = culture
        System.Globalization.CultureInfo.DefaultThreadCurrentUICulture = culture

        InitializeComponent()
        Tile_Control.Visible = False

        ' Applies to every later connection made through ServicePointManager in this process.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12 Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls

        NetConnection = InternetConnection.GetInstance()

    End Sub

    ''' <summary>
    ''' A one-shot Idle handler: it unsubscribes first, so Isit runs once at the first idle moment
    ''' rather than on every idle. Errors are logged so none escape from the Idle event.
    ''' </summary>
    Private Sub TahsilatEkraniniIsit(sender As Object, e As EventArgs)
        RemoveHandler Application.Idle, AddressOf TahsilatEkraniniIsit
        Try
            My.Forms.TahsilatFrm.Isit()

        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
        End Try
    End Sub
    Private oldYear As Integer = DateTime.Now.Year
    Private _value As Integer = 50
    Private _eCallerIdGelenNumaralar As New List(Of String)
    Private _garsonCagiranMasalar As New List(Of MasaAdId)

    ''' <summary>
    ''' Runs the whole startup in a fixed order. It cleans up old files, then checks and repairs the
    ''' database, then creates the folders and reads the config. After that it checks the
    ''' connection, syncs, compares versions, starts the cash register, loads images and asks for
    ''' the password, and only then starts the integrations and the opening screen. Each failure
    ''' path leaves differently: Application.Exit, End, a closing timer, or Me.Close.
    ''' </summary>
    Private Sub AnaFrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The file cleanups run before any check, so leftovers are removed even when the load
        ' aborts later.
        EskiDosyalariSil()
        Me.SuspendLayout()
        OrtakIniDelete()
        ' Stays hidden during startup; the Finally block shows it again only if the login path
        ' survived.
        KAPAT.Visible = False

        MasalarImageChange()
        ' Turns False only when the password dialog is not confirmed or EbelgeZorunluluklar
        ' returns False. It decides whether Finally shows KAPAT, and whether the form closes.
        Dim girmePozisyonu As Boolean = True
        GetEszamanlamaPriyot()
        aktifKasaAdi.Text = String.Empty
        ' This changes the shared skin element, so every tab header that uses the default look and
        ' feel gets these margins.
        Dim skin As DevExpress.Skins.Skin = DevExpress.Skins.TabSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel)
        Dim elmementHeader As DevExpress.Skins.SkinElement = skin(DevExpress.Skins.TabSkins.SkinTabHeader)
        elmementHeader.ContentMargins.Top = 16
        elmementHeader.ContentMargins.Bottom = 15

        Sabitler.BekleyiciMesaj = Sabitler.Dil.Cevir("...", True)
        ' Every early exit below closes this waiting message before showing its message box.
        WaitingMessage.BekleyiciMessageOpen()

        Dim localDl As New LocalDataLayer
        Try

            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("DATA_KONTROL_EDILIYOR", True))
            ' With no database the code exits through Application.Exit and Exit Sub. Finally still
            ' runs with girmePozisyonu True, so localDl is disposed.
            If localDl.IsFindDatabase = False Then
                WaitingMessage.BekleyiciMessageClose()
                MsgBox(Sabitler.Dil.Cevir("DATA_YOK", True), vbOKOnly, "Ralvanor")
                _dataVar = False
                Application.Exit()
                Exit Sub
            End If

            Dim onlineDatabase As Boolean = localDl.IsOnlineDatabase

            ' Only a server machine repairs. A client whose database is offline carries on without
            ' a repair.
            If onlineDatabase = False AndAlso Sabitler.IsServer Then

                WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("DATA_ONARILIYOR"))
                localDl.RepairDatabase()
                onlineDatabase = localDl.IsOnlineDatabase

                ' End stops the process at once, and Finally blocks are not executed.
                If onlineDatabase = False Then
                    WaitingMessage.BekleyiciMessageClose()
                    MsgBox(Sabitler.Dil.Cevir("DATA_ONARILAMADI"), vbOKOnly, "Ralvanor")
                    End
                End If
            End If

            Dim multiUserDatabase As Boolean = localDl.IsMultiUserDatabase

            If multiUserDatabase = False AndAlso Sabitler.IsServer Then

                WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("DATA_ONARILIYOR"))
                ' The True argument asks RepairDatabase to handle the multi-user check rather than
                ' the online one.
                localDl.RepairDatabase(True)
                multiUserDatabase = localDl.IsMultiUserDatabase
                If multiUserDatabase = False Then
                    WaitingMessage.BekleyiciMessageClose()
                    MsgBox(Sabitler.Dil.Cevir("DATA_ONARILAMADI"), vbOKOnly, "Ralvanor")
                    End
                End If
            End If

            Sabitler.DataVersiyonu = localDl.GetDouble("SELECT VERSION FROM VERSION")
            ' The server version starts equal to the local one. Unless the sync branch reads the
            ' server value, the later comparison then depends only on the local version.
            Sabitler.DataVersiyonuServer = Sabitler.DataVersiyonu

            If My.Computer.FileSystem.DirectoryExists("C:\VERA") = False Then
                My.Computer.FileSystem.CreateDirectory("C:\VERA")
            End If

            If My.Computer.FileSystem.DirectoryExists("C:\Market") = False Then
                My.Computer.FileSystem.CreateDirectory("C:\Market")
            End If

            If My.Computer.FileSystem.DirectoryExists("C:\Market\bekleyen") = False Then
                My.Computer.FileSystem.CreateDirectory("C:\Market\bekleyen")
            End If


            If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\HAPY_HOURS_RESIM") = False Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\HAPY_HOURS_RESIM")
            End If


            If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\REKLAM_RESIM") = False Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")

            Else
                ' If any RESIM row has a negative ID, the advert image folder is emptied by
                ' deleting it and creating it again.
                If Sabitler.DblLocal.HasResult("SELECT ID FROM RESIM WHERE ID<0").Value Then
                    My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\REKLAM_RESIM", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")
                End If
            End If


            If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\URUN_RESIM") = False Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\URUN_RESIM")
            End If

            Dim tekOrnekMutex As New Threading.Mutex(False, "SINGLE_INSTANCE_APP_MUTEX")
            If Not tekOrnekMutex.WaitOne(0, False) Then
                tekOrnekMutex.Close()
                WaitingMessage.BekleyiciMessageClose()
                Application.Exit()
                Exit Sub
            End If
            _tekOrnekMutex = tekOrnekMutex

            SetDateTimeValue()

            Dim lokasyonSecmi As String = System.Configuration.ConfigurationManager.AppSettings("LokasyonSecimi")

            ' True only for the exact text EVET after trimming. A missing key or any other value
            ' gives False; later, when MerkeziPaketSistemi is off, it is forced to False anyway.
            If (Not IsNothing(lokasyonSecmi)) AndAlso lokasyonSecmi.Trim = "EVET" Then
                LokasyonSecimi = True
            Else
                LokasyonSecimi = False
            End If

            ConLokasyon = Clng_(System.Configuration.ConfigurationManager.AppSettings("Lokasyon"))
            ConKasa = Clng_(System.Configuration.ConfigurationManager.AppSettings("Kasa"))
            ConRestorant = CBool_(System.Configuration.ConfigurationManager.AppSettings("RESTORANTMI"))
            ButonDil()

            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("DATA_BAGLANTISI_KONTROL_EDILIYOR"))
            ' With no connection the panel is hidden and a 5000 ms timer is armed. Exit Sub skips
            ' everything below, including the integrations and the opening screen, though Finally
            ' still runs.
            If localDl.HasConnetDatabase = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU)
                DIS_PANEL.Visible = False
                TimmerBaglantiYoksaKapat.Interval = 5000
                TimmerBaglantiYoksaKapat.Enabled = True
                WaitingMessage.BekleyiciMessageClose()
                Exit Sub
            End If


            WaitingMessage.BekleyiciMessageClose()
            localDl.LocalDataGuncelle()
            WaitingMessage.BekleyiciMessageOpen()


            ' There are three paths. Sync against "SERVER" checks the central connection. Sync
            ' against any other server only closes the waiting message and skips CheckAppId. With
            ' no sync, the status is set to True, CheckAppId runs and the server label is hidden.
            If Sabitler.HasEszamanlama Then
                Sabitler.VarsayilanCari = Sabitler.DblLocal.GetLong("SELECT TOP 1 VARSAYILANCARI FROM FIRMASABITLERI")

                If Sabitler.DblServer.Server = "SERVER" Then

                    Using localDbl As New ServerDataLayer

                        WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("MERKEZ_BAGLANTISI_KONTROL_EDILIYOR"))
                        ' Needs both a network and a reachable server. Otherwise the status is set
                        ' to False, CheckAppId still runs and the label turns red.
                        If My.Computer.Network.IsAvailable = True AndAlso localDbl.HasConnectServer = True Then

                            Sabitler.DblServer.ConnetDataStatus = True
                            Sabitler.EszamalamadaFinansDetayAliniyormu = localDbl.Has("SELECT TOP 1 1 FROM POS_ALINACAK_TABLOLAR WHERE AD='FINANS_DETAY'").Value


                            SERVER_BAGALNTI_VARMI.Text = "Server"


                            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("MERKEZDEN_GUNCEL_BILGILIER_ALINIYOR"))

                            ' The only place where the server version can come to differ from the
                            ' local one.
                            Sabitler.DataVersiyonuServer = localDbl.GetDouble("SELECT VERSION FROM VERSION")

                            BILGI_ALIM_DURUMU.Text = localDbl.ServerdanAlGiris()
                            CheckAppId()

                        Else
                            Sabitler.DblServer.ConnetDataStatus = False
                            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("PC_ID_ALINIYOR"))
                            CheckAppId()
                            SERVER_BAGALNTI_VARMI.Text = "Server"
                            SERVER_BAGALNTI_VARMI.BackColor = Color.Red
                        End If
                        WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("ON_DEGERLER_ALINIYOR"))
                    End Using
                Else
                    WaitingMessage.BekleyiciMessageClose()

                End If
            Else
                Sabitler.DblServer.ConnetDataStatus = True
                WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("PC_ID_ALINIYOR"))
                CheckAppId()
                SERVER_BAGALNTI_VARMI.Visible = False

                WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("ON_DEGERLER_ALINIYOR"))
            End If
            SesKontrol()
            ' The 0.0001 tolerance compares the doubles. Equal versions of 1011 give the exe
            ' message, 1010.5 gives the data message, exactly 1010.7 or 0 gives none, and any
            ' mismatch with the server gives the data message.
            If Math.Abs(Sabitler.DataVersiyonu - Sabitler.DataVersiyonuServer) < 0.0001 Then

                If Sabitler.DataVersiyonu > 0 Then
                    If Sabitler.DataVersiyonu > 1010.7 Then
                        VersiyonBilgilendir("EXE_VERSION_UYUMSUZLUGU", "BU_MAKINA_GUNCELLENMELI")
                    ElseIf Sabitler.DataVersiyonu < 1010.7 Then
                        VersiyonBilgilendir("DATA_VERSION_UYUMSUZLUGU", "ANA_MAKINA_GUNCELLENMELI")
                    End If
                End If
            Else
                VersiyonBilgilendir("DATA_VERSION_UYUMSUZLUGU", "ANA_MAKINA_GUNCELLENMELI")
            End If

            ' Shows the local version, the server version and the constant they are compared
            ' against.
            VRS.Text = "d: " & Sabitler.DataVersiyonu & " ds: " & Sabitler.DataVersiyonuServer & " e: " & 1010.7
            Giris.GirisKontrol()


            Gosterge.GetInstance.Acilis()


            ' On a 64-bit process with a cash register configured, this call ends the process.
            KasaMetodlariniBaslat()

            SabitText.OzelKod = localDl.GetString("SELECT ACIKLAMA FROM POS_FIS_OZELKOD_1")

            If Sabitler.IsRestorant Then

                PAKET_SERVIS.Text = If(Not String.IsNullOrWhiteSpace(TempPaketServis), TempPaketServis, Sabitler.Dil.Cevir("PAKET_SERVIS"))


                FK_MASALAR.Text = If(Not String.IsNullOrWhiteSpace(TempMaslar), TempMaslar, Sabitler.Dil.Cevir("MASALAR"))


                FK_REZERVASYON.Text = Sabitler.Dil.Cevir("REZERVASYON")
                FK_REZERVASYON_LISTESI.Text = Sabitler.Dil.Cevir("REZERVASYON_LISTESI")

                ' In restaurant mode, every start deletes this PC's POS_ACIK rows; PcId is
                ' concatenated into the SQL text.
                Sabitler.DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID =" & Sabitler.PcId, True)
            Else

                ' Outside restaurant mode the reservation and table tiles are disabled and hidden.
                FK_REZERVASYON_LISTESI.Enabled = False
                FK_REZERVASYON_LISTESI.Visible = False
                FK_REZERVASYON.Enabled = False
                FK_REZERVASYON.Visible = False

                FK_MASALAR.Enabled = False
                FK_MASALAR.Visible = False

            End If


            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("RESIMLER_DISKE_ALINIYOR"))

            localDl.ResimStokEkran()
            localDl.ResimStokIkinciEkran()
            ' Lets pending window messages be processed before the waiting message closes.
            Application.DoEvents()
            WaitingMessage.BekleyiciMessageClose()



            Using sifreFrm As New SifreGirisFrm(False)

                sifreFrm.ShowDialog()
                ' Any result other than OK cancels the login path, which leads to Me.Close below.
                If sifreFrm.DialogResult = DialogResult.OK Then
                    SifreYetkiKotrol()
                Else
                    girmePozisyonu = False
                End If
            End Using
            If girmePozisyonu Then
                girmePozisyonu = EbelgeZorunluluklar()
            End If
            If girmePozisyonu Then
                ' Started on the thread pool without being awaited, so exceptions thrown inside
                ' these checks are not observed by Load.
                Task.Run(AddressOf ServerAppIdkntrl)


                If Sabitler.IsRestorant = False Then
                    Task.Run(AddressOf ServerOdemeTipiKontrol)

                End If
                ' Any row in INDEX_CONTROL shows a data-problem warning after login.
                If Sabitler.DblLocal.HasResult("SELECT AD FROM INDEX_CONTROL").Value Then
                    Msg.ShowMessage(Mesajci.MesajTuru.DATA_SORUNU, "INDEX_SORUNU_VAR")
                End If


                If Sabitler.Yetki.CariSecemez Then

                    CARILER.Visible = False

                End If
                If Not MerkeziPaketSistemi Then
                    LokasyonSecimi = False
                End If
                TimmerGonger.Enabled = True
                TerminalYazidmaVeTahsilat()
                CidEntegrasyonuBaslat()

                TSantralEntegrasyonuBaslat()

                ' The arguments alternate key and value, for example TAHSILAT with EVET and
                ' Lokasyon with 0. The message texts carry placeholders such as {0} for composite
                ' formatting.
                APPSETTING_EKSIKLERI_EKLE("TAHSILAT", "EVET", "Lokasyon", "0", "LokasyonSecimi", "HAYIR", "PaketMesaj", "Sayin {0} paketiniz yola cakti", "VeresiyeMesaj", "Sayın, {0} {1} tarihinde ki satış bedeli olan {2} TL hesabınıza borç olarak kaydedilmistir.")
                ' RunWorkerAsync throws if the worker is already busy, so this block must run only
                ' once per worker.
                WorkerLogBosalt.RunWorkerAsync()
                WorkerTarihAlici.RunWorkerAsync()
            Else
                ' Closing from inside Load. Exit Sub skips the integrations and the opening
                ' screen, while Finally still resumes the layout.
                Me.Close()
                Exit Sub
            End If

            If Sabitler.IsServer Then
                yedekAl.Visible = Not Sabitler.Yetki.YedekAlamaz
            End If
            FK_REZERVASYON.Appearance.BackColor = Sabitler.MasaRenkRezervasyon
            FK_REZERVASYON_LISTESI.Appearance.BackColor = Sabitler.MasaRenkRezervasyon

            If Not IsNothing(Sabitler.OtomatikZRaporu) Then
                Sabitler.OtomatikZRaporu.DunuKotrolEt()

            End If

            ' And evaluates both operands. Dumy is called before the Idle handler is attached, and
            ' removing the handler first keeps at most one subscription.
            If Sabitler.Yetki.Tahsilat And TahsilatYapabilirApp Then

                My.Forms.TahsilatFrm.Dumy()
                RemoveHandler Application.Idle, AddressOf TahsilatEkraniniIsit

                AddHandler Application.Idle, AddressOf TahsilatEkraniniIsit

            End If
            If Sabitler.IsRestorant AndAlso Sabitler.Yetki.PaketServis Then
                My.Forms.PaketServisFrm.Dumy()

            End If
        Catch ex As Exception
            ' An exception is logged and the form closes. Exit Sub skips the integration start
            ' and the opening screen.
            Sabitler.GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            Me.Close()
            Exit Sub
        Finally
            If girmePozisyonu Then
                If KAPAT.Visible = False Then
                    KAPAT.Visible = True
                End If
                BekleyiciReset()
            End If
            localDl.Dispose()
            ' Always pairs with the SuspendLayout at the start of Load, whichever path was taken.
            Me.ResumeLayout()
        End Try


        ' Reached after the Try block unless an Exit Sub left earlier. The status handler is
        ' attached only when an integration exists.
        ManageEntegrasyon.GetInstance.Baslat()
        If ManageEntegrasyon.GetInstance.HasEntagrasyon Then
            AddHandler ManageEntegrasyon.GetInstance.StatusDegisti, AddressOf _manageEntegrasyonStatusDegisti
        End If

        ' The central package timer runs only when sync, the central package system and central
        ' package receiving are all on.
        If Sabitler.HasEszamanlama AndAlso Sabitler.MerkeziPaketSistemi AndAlso Sabitler.MerkeziPaketAlir Then
            TimmerMerkeziPaket.Enabled = True
        Else
            TimmerMerkeziPaket.Enabled = False
        End If

        ' A value of 1 opens the sales screen and 2 the tables screen; any other value opens
        ' neither.
        If Sabitler.AcilisEkrani = 1 Then
            SatisEkraniniShow()
        ElseIf Sabitler.AcilisEkrani = 2 Then
            MasalarEkraniniShow()
        End If
        EskiSybenoLoglariniSil()
    End Sub

    ''' <summary>
    ''' Deletes these two files from the startup folder on every start. This runs outside Load's
    ''' Try, so a failure to delete propagates out of Load.
    ''' </summary>
    ''' <summary>
    ''' Background check after login: with sync on and the server reachable, this PC (by its hardware
    ''' code) must stand on the server under the same ID it uses locally, as CheckAppId lined them up.
    ''' A missing or different server record is written to the log and shown as a warning.
    ''' </summary>
    Private Sub ServerAppIdkntrl()
        Try
            If Not Sabitler.HasEszamanlama OrElse Not Sabitler.DblServer.HasConnectServer() Then Exit Sub
            Dim serverPc As GetPosPc
            Using baglanti As New SqlClient.SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                serverPc = Dapper.SqlMapper.Query(Of GetPosPc)(baglanti, "EXEC GET_POS_PC @KOD=@KOD", New With {.KOD = Sabitler.PcKod}).FirstOrDefault()
            End Using
            If IsNothing(serverPc) OrElse serverPc.ID <> Sabitler.PcId Then
                Dim mesaj = String.Format("PC {0}: local ID {1}, server ID {2}", Sabitler.PcKod, Sabitler.PcId, If(IsNothing(serverPc), "-", serverPc.ID.ToString()))
                Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteLog(mesaj)
                BeginInvoke(New Action(Sub() Msg.ShowMessage(Mesajci.MesajTuru.HATA, "", mesaj)))
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteLog(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Background check after login outside restaurant mode: with sync on and the server reachable,
    ''' every payment type (BANKA_KART row) the server holds must also be on this PC, or the till
    ''' cannot take it. The IDs missing here are written to the log and shown as a warning.
    ''' </summary>
    Private Sub ServerOdemeTipiKontrol()
        Try
            If Not Sabitler.HasEszamanlama OrElse Not Sabitler.DblServer.HasConnectServer() Then Exit Sub
            Dim serverdakiler = DataDapper.GetListServer(Of Long)("SELECT ID FROM BANKA_KART")
            Dim buradakiler = DataDapper.GetList(Of Long)("SELECT ID FROM BANKA_KART")
            If IsNothing(serverdakiler) OrElse IsNothing(buradakiler) Then Exit Sub
            Dim eksikler = serverdakiler.Except(buradakiler).ToList()
            If eksikler.Count > 0 Then
                Dim mesaj = "BANKA_KART: " & String.Join(",", eksikler)
                Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteLog(mesaj)
                BeginInvoke(New Action(Sub() Msg.ShowMessage(Mesajci.MesajTuru.HATA, "", mesaj)))
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(AnaFrm).ToString()).WriteLog(ex.Message)
        End Try
    End Sub

    Private Sub EskiDosyalariSil()
        Dim exeFile As String = Application.StartupPath & "\P_POS_32.exe"
        Dim connectFile As String = Application.StartupPath & "\Connect.exe"


        If IO.File.Exists(exeFile) Then

            IO.File.Delete(exeFile)
        End If
        If IO.File.Exists(connectFile) Then

            IO.File.Delete(connectFile)
        End If
    End Sub

    ''' <summary>
    ''' Only for SybenoV2. The files are searched in the current directory, not the startup
    ''' folder, and compared by creation time. A file created four days ago is deleted; one created
    ''' two days ago is kept.
    ''' </summary>
    Private Sub EskiSybenoLoglariniSil()
        If (YazarKasaUtil.Marka = YazarKasaUtil.Markalar.SybenoV2) Then
            Dim curDir As String = Environment.CurrentDirectory
            Dim gmplogfiles As String() = Directory.GetFiles(curDir, "GMPDLL_*.txt")
            Dim threedyago As DateTime = DateTime.Now.AddDays(-3)
            For Each curFile As String In gmplogfiles
                Try
                    Dim crdate As DateTime = File.GetCreationTime(curFile)
                    If crdate < threedyago Then
                        File.Delete(curFile)
                    End If

                Catch ex As Exception
                    'do nothing
                End Try
            Next
        End If
    End Sub

    Private Sub GetEszamanlamaPriyot()
        Try

            ' A missing or empty setting, or JSON that fails to parse (its exception is
            ' swallowed), leaves EszamanlamaPeriyotu unchanged.
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("EszamanlamaPeriyot")) Then

                Dim eszamanlaSetting As String = System.Configuration.ConfigurationManager.AppSettings("EszamanlamaPeriyot")

                If Not eszamanlaSetting.ExEmpty() Then
                    EszamanlamaPeriyotu = JsonConvert.DeserializeObject(Of EszamanlamaPeriyot)(eszamanlaSetting)

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub KasaMetodlariniBaslat()
        ' With no cash register the method returns, leaving the empty name that Load set.
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.None Then
            Exit Sub
        End If
        ' IntPtr.Size is 8 only in a 64-bit process; after the warning dialog, End terminates the
        ' application.
        If IntPtr.Size = 8 Then
            Using bilgilendirneden As New BilgilendirFrm
                bilgilendirneden.baslikLabel.Text = "D İ K K A T"
                bilgilendirneden.metinLabel.Text = "<size=20>Yazarkasa varken 32 bit exe'yi kullanın !</size>"
                bilgilendirneden.ShowDialog()
            End Using
            End
        End If

        aktifKasaAdi.Text = YazarKasaUtil.Marka.ToString
        ' The label reads: brand name, two spaces, then the license text for the device serial
        ' number.
        aktifKasaAdi.Text &= "  " & Sabitler.YazarKasaLisans.ToStringX(YazarKasaUtil.Serino)
    End Sub

    ''' <summary>
    ''' The arguments are ignored. The colour always reflects the overall state reported by
    ''' StatusuKapaliOlanVarmi.
    ''' </summary>
    Private Sub _manageEntegrasyonStatusDegisti(newStatus As Entegrasyon.EntegrasyonStatus, oldStatus As Entegrasyon.EntegrasyonStatus, firma As Entegrasyon.EntFirma)
        If ManageEntegrasyon.GetInstance.StatusuKapaliOlanVarmi() Then
            ENT_DURUM.AppearanceItem.Normal.BackColor = Color.Crimson
            ENT_DURUM.AppearanceItem.Normal.BorderColor = Color.Crimson
        Else
            ENT_DURUM.AppearanceItem.Normal.BackColor = Color.MediumSeaGreen
            ENT_DURUM.AppearanceItem.Normal.BorderColor = Color.MediumSeaGreen
        End If
    End Sub

    Private Sub TerminalYazidmaVeTahsilat()

        If Sabitler.IsRestorant Then


            ' The kitchen print timer starts only in restaurant mode, when Re or Rt is set and
            ' this PC is the configured kitchen printer PC.
            If (Sabitler.Re Or Sabitler.Rt) AndAlso Sabitler.PosMutfakYaziciPc = Sabitler.PcId Then
                TimmerYazKotrol.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes ortak.ini from the startup folder at every start, if it exists.
    ''' </summary>
    Private Sub OrtakIniDelete()
        Dim ortakCofigPath As String = IO.Path.Combine(Application.StartupPath, "ortak.ini")

        If File.Exists(ortakCofigPath) Then
            File.Delete(ortakCofigPath)
        End If
    End Sub

End Class
