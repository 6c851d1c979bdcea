' Sets up the point-of-sale main form. The constructor fixes the process culture, TLS protocols
' and the internet-connection singleton before InitializeComponent runs. The Load handler then
' walks a fixed startup chain behind a waiting message: database checks and repair, folders,
' single-instance lock, config values, local and central connection checks, version comparison,
' password dialog, then background tasks, timers and integrations. Any early exit stops the chain,
' and the Finally block always restores layout and disposes the local data layer. The small
' helpers it calls set the tables tile image, check the cash register, colour the integration
' status and start the kitchen print timer.
Imports System.Globalization
Imports System.Threading
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.StyleFormatConditions
Imports Entegrasyon
Imports Entegrasyonlar.Utils
Imports System.Net

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the calendar year at the moment this form instance is constructed.
    ''' </summary>
    Private oldYear As Integer = Date.Now.Year
    ''' <summary>
    ''' Shared so the mutex taken in Load stays referenced for the whole process. While it is held,
    ''' a second instance's zero-timeout WaitOne fails and that instance exits.
    ''' </summary>
    Private Shared tekOrnekMutex As Mutex

    Public Sub New()

        ' SetProfileRoot must run before StartProfile. Later starts use the profile file in the
        ' startup folder to compile methods in the background.
        System.Runtime.ProfileOptimization.SetProfileRoot(System.Windows.Forms.Application.StartupPath)
        'Tüm Modul için Gerekli Dil Dosyaları: ..\POS\bin\Debug\DILLER
        System.Runtime.ProfileOptimization.StartProfile("P_POS.Profile")

        ' The Language key must exist in app.config, because ToString on a missing value throws
        ' and the form is never built.
        Dim cult As CultureInfo = CultureInfo.CreateSpecificCulture(System.Configuration.ConfigurationManager.AppSettings("Language").ToString())
        ' These separators replace the language's own, whatever it is. For example, 1234.5
        ' formatted with "N2" becomes "1,234.50", and dates look like 05.03.2024.
        cult.NumberFormat.NumberDecimalSeparator = "."
        cult.NumberFormat.NumberGroupSeparator = ","
        cult.NumberFormat.CurrencyDecimalSeparator = "."
        cult.NumberFormat.CurrencyGroupSeparator = ","
        cult.DateTimeFormat.DateSeparator = "."
        cult.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy"
        cult.DateTimeFormat.LongDatePattern = "d MMMM yyyy dddd"
        ' Setting the culture on the current thread, on Application and as the default for new
        ' threads makes BackgroundWorker and Task.Run code format numbers and dates the same way
        ' as the UI.
        Thread.CurrentThread.CurrentUICulture = cult
        Thread.CurrentThread.CurrentCulture = cult
        Application.CurrentCulture = cult
        CultureInfo.DefaultThreadCurrentCulture = cult
        CultureInfo.DefaultThreadCurrentUICulture = cult
        InitializeComponent()
        Tile_Control.Visible = False

        ' The flags are combined with Or, so TLS 1.0, 1.1 and 1.2 are all allowed for outgoing
        ' connections.
        Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls

        NetConnection = InternetConnection.GetInstance

    End Sub
#Region "Load"

    ''' <summary>
    ''' Only when masalar.png exists in the startup folder are the designer elements of the tables
    ''' tile replaced by one 24x24 image element. Image.FromFile keeps the file open while the image
    ''' is alive.
    ''' </summary>
    Private Sub MasalarImageChange()

        If IO.File.Exists(Application.StartupPath & "\masalar.png") Then
            FK_MASALAR.Elements.Clear()
            Dim masalarElement As New TileItemElement
            masalarElement.Image = Image.FromFile(Application.StartupPath & "\masalar.png")
            masalarElement.ImageAlignment = TileItemContentAlignment.TopLeft
            masalarElement.TextAlignment = TileItemContentAlignment.BottomRight
            masalarElement.ImageSize = New Size(New Point(24, 24))
            FK_MASALAR.Elements.Add(masalarElement)
        End If
    End Sub

    ''' <summary>
    ''' The steps depend on each other: connection results set ConnetDataStatus, versions feed the
    ''' version message, and the password result decides whether timers, workers and integrations
    ''' start.
    ''' </summary>
    Private Sub AnaFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Paired with ResumeLayout in Finally, which also runs on every Exit Sub inside the Try.
        Me.SuspendLayout()
        Me.OrtakIniDelete()
        KAPAT.Visible = False
        MasalarImageChange()
        ' Starts True, so the early exits (no database, second instance, no connection) still make
        ' Finally show KAPAT. Only a non-OK password or EbelgeZorunluluklar returning False clears
        ' it.
        Dim goster As Boolean = True
        aktifKasaAdi.Text = String.Empty

        Dim theSkin As DevExpress.Skins.Skin = DevExpress.Skins.TabSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default.ActiveLookAndFeel)
        Dim tabHeaderElem As DevExpress.Skins.SkinElement = theSkin(DevExpress.Skins.TabSkins.SkinTabHeader)
        ' The margins are written into the tab header element of the active skin object, not into
        ' a control on this form.
        tabHeaderElem.ContentMargins.Top = 16
        tabHeaderElem.ContentMargins.Bottom = 15
        BekleyiciMesaj = Dil.Cevir("...", True)
        BekleyiciMessageOpen()

        Dim dlocal As LocalDataLayer = New LocalDataLayer
        Try
            BekleyiciMessageSetDescription(Dil.Cevir("DATA_KONTROL_EDILIYOR", True))
            'Datanın olup olmadığı kontrolü vardalı
            Dim hasDb = dlocal.IsFindDatabase
            ' Application.Exit only posts the shutdown, so Exit Sub is still needed to leave
            ' before any later step runs.
            If hasDb = False Then
                BekleyiciMessageClose()
                MsgBox(Dil.Cevir("DATA_YOK", True), 0, "Ralvanor")
                _dataVar = False
                Application.Exit()
                Exit Sub
            End If
            Dim isonline = dlocal.IsOnlineDatabase
            ' Repair is attempted only on the server machine. A client with an offline database
            ' simply continues. The End below stops the process at once, unlike Application.Exit.
            If isonline = False AndAlso IsServer() Then
                BekleyiciMessageSetDescription(Dil.Cevir("DATA_ONARILIYOR", False))
                dlocal.RepairDatabase(False)
                'Kontrol1 Başarılı mı?
                isonline = dlocal.IsOnlineDatabase
                If isonline = False Then
                    'Kontrol1 başarısız, hata uygulamadan kapatılsın
                    BekleyiciMessageClose()
                    MsgBox(Dil.Cevir("DATA_ONARILAMADI", False), 0, "Ralvanor")
                    End
                End If
            End If
            ' Same check-repair-recheck pattern as above, but RepairDatabase is called with True
            ' for the multi-user state.
            Dim ismultiuser = dlocal.IsMultiUserDatabase
            If ismultiuser = False AndAlso IsServer() Then
                BekleyiciMessageSetDescription(Dil.Cevir("DATA_ONARILIYOR", False))
                dlocal.RepairDatabase(True)
                'Kontrol1 Başarılı mı?
                ismultiuser = dlocal.IsMultiUserDatabase
                If ismultiuser = False Then
                    'Kontrol1 başarısız, hata uygulamadan kapatılsın
                    BekleyiciMessageClose()
                    MsgBox(Dil.Cevir("DATA_ONARILAMADI", False), 0, "Ralvanor")
                    End
                End If
            End If

            ' The server version starts equal to the local one, so the later comparison passes
            ' whenever no central server is reached.
            DataVersiyonu = dlocal.GetDouble("SELECT VERSION FROM VERSION")
            DataVersiyonuServer = DataVersiyonu
            If Not My.Computer.FileSystem.DirectoryExists("C:\VERA") Then
                My.Computer.FileSystem.CreateDirectory("C:\VERA")
            End If
            If Not My.Computer.FileSystem.DirectoryExists("C:\Market") Then
                My.Computer.FileSystem.CreateDirectory("C:\Market")
            End If
            If Not My.Computer.FileSystem.DirectoryExists("C:\Market\bekleyen") Then
                My.Computer.FileSystem.CreateDirectory("C:\Market\bekleyen")
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\HAPY_HOURS_RESIM") Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\HAPY_HOURS_RESIM")
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\REKLAM_RESIM") Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")
            Else
                ' If RESIM has any row with a negative ID, the existing REKLAM_RESIM folder is
                ' deleted with all its contents and created empty.
                Dim has = DblLocal.HasResult("SELECT ID FROM RESIM WHERE ID<0")
                If has.Value Then
                    My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\REKLAM_RESIM", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\REKLAM_RESIM")
                End If
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\URUN_RESIM") Then
                My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\URUN_RESIM")
            End If

            ' A named mutex with a zero timeout: WaitOne returns at once. If another process owns
            ' it, this handle is closed and the app exits without touching anything else.
            Dim m = New System.Threading.Mutex(False, "SINGLE_INSTANCE_APP_MUTEX")
            If Not m.WaitOne(0, False) Then
                m.Close()
                BekleyiciMessageClose()
                Application.Exit()
                Exit Sub
            End If
            tekOrnekMutex = m

            SetDateTimeValue()
            Dim LokasyonSecimi_ = System.Configuration.ConfigurationManager.AppSettings("LokasyonSecimi")
            ' Only the exact text "EVET" after trimming enables location choice. A missing key, or
            ' any other text including lower case, gives False.
            If Not IsNothing(LokasyonSecimi_) AndAlso LokasyonSecimi_.ToString.Trim = "EVET" Then
                LokasyonSecimi = True
            Else
                LokasyonSecimi = False
            End If

            ConLokasyon = Clng_(System.Configuration.ConfigurationManager.AppSettings("Lokasyon"), 0)
            ConKasa = Clng_(System.Configuration.ConfigurationManager.AppSettings("Kasa"), 0)
            ConRestorant = CBool_(System.Configuration.ConfigurationManager.AppSettings("RESTORANTMI"), True)

            ButonDil()
            BekleyiciMessageSetDescription(Dil.Cevir("DATA_BAGLANTISI_KONTROL_EDILIYOR", False))
            ' Without a database connection the main panel is hidden and TimmerBaglantiYoksaKapat
            ' is started with a 5000 ms interval; the rest of startup is skipped.
            If dlocal.HasConnetDatabase() = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                DIS_PANEL.Visible = False
                TimmerBaglantiYoksaKapat.Interval = 5000
                TimmerBaglantiYoksaKapat.Enabled = True
                BekleyiciMessageClose()
                Exit Sub
            End If

            ' The waiting message is closed while LocalDataGuncelle runs and reopened afterwards.
            BekleyiciMessageClose()
            dlocal.LocalDataGuncelle()
            BekleyiciMessageOpen()

            ' With synchronisation on, the central server is contacted only when DblServer.Server
            ' is "SERVER". Otherwise the waiting message is just closed and CheckAppId is not
            ' called here. Without synchronisation, ConnetDataStatus is forced True and the server
            ' label is hidden.
            If HasEszamanlama Then
                VarsayilanCari = DblLocal.GetLong("SELECT TOP 1 VARSAYILANCARI FROM FIRMASABITLERI")
                If DblServer.Server = "SERVER" Then
                    Using remote As ServerDataLayer = New ServerDataLayer
                        BekleyiciMessageSetDescription(Dil.Cevir("MERKEZ_BAGLANTISI_KONTROL_EDILIYOR", False))
                        ' Both network availability and a successful server connection are
                        ' required. Otherwise ConnetDataStatus is False and the label turns red,
                        ' but CheckAppId still runs.
                        If My.Computer.Network.IsAvailable AndAlso remote.HasConnectServer Then
                            DblServer.ConnetDataStatus = True
                            EszamalamadaFinansDetayAliniyormu = remote.Has("SELECT TOP 1 1 FROM POS_ALINACAK_TABLOLAR WHERE AD='FINANS_DETAY'").Value

                            SERVER_BAGALNTI_VARMI.Text = "Server".ToString

                            BekleyiciMessageSetDescription(Dil.Cevir("MERKEZDEN_GUNCEL_BILGILIER_ALINIYOR", False))
                            DataVersiyonuServer = remote.GetDouble("SELECT VERSION FROM VERSION")
                            BILGI_ALIM_DURUMU.Text = remote.ServerdanAlGiris
                            CheckAppId()
                        Else
                            DblServer.ConnetDataStatus = False
                            BekleyiciMessageSetDescription(Dil.Cevir("PC_ID_ALINIYOR", False))
                            CheckAppId()
                            SERVER_BAGALNTI_VARMI.Text = "Server".ToString
                            SERVER_BAGALNTI_VARMI.BackColor = Color.Red
                        End If
                        'BEKLEYİŞİCİ MESAJ
                        BekleyiciMessageSetDescription(Dil.Cevir("ON_DEGERLER_ALINIYOR", False))
                    End Using
                Else
                    BekleyiciMessageClose()
                End If
            Else
                DblServer.ConnetDataStatus = True
                BekleyiciMessageSetDescription(Dil.Cevir("PC_ID_ALINIYOR", False))
                CheckAppId()
                SERVER_BAGALNTI_VARMI.Visible = False
                BekleyiciMessageSetDescription(Dil.Cevir("ON_DEGERLER_ALINIYOR", False))
            End If
            SesKontrol()
            ' Doubles are compared with a 0.0001 tolerance. Equal at 71.0 gives the EXE message.
            ' Equal at 70.5 gives the data message. Exactly 70.8, or 0.0, gives none. Different
            ' values such as 70.8 and 70.9 always give the data message.
            If Math.Abs(DataVersiyonu - DataVersiyonuServer) < 0.0001 Then
                'DataUyuşuyor
                If DataVersiyonu > 0.0 Then
                    If DataVersiyonu > 70.8 Then
                        VersiyonBilgilendir("EXE_VERSION_UYUMSUZLUGU", "BU_MAKINA_GUNCELLENMELI")
                    ElseIf DataVersiyonu < 70.8 Then
                        VersiyonBilgilendir("DATA_VERSION_UYUMSUZLUGU", "ANA_MAKINA_GUNCELLENMELI")
                    End If
                End If
            Else
                'Data Uyuşmuyor
                VersiyonBilgilendir("DATA_VERSION_UYUMSUZLUGU", "ANA_MAKINA_GUNCELLENMELI")
            End If
            ' Shows local version, server version and the fixed 70.8 in one label.
            VRS.Text = "d: " & DataVersiyonu & " ds: " & DataVersiyonuServer & " e: " & 70.8
            Giris.GirisKontrol()
            Gosterge.GetInstance.Acilis()
            ' Runs after GirisKontrol and Acilis. It can end the process when a cash register is
            ' configured in a 64-bit process.
            KasaMetodlariniBaslat()

            SabitText.OzelKod = dlocal.GetString("SELECT ACIKLAMA FROM POS_FIS_OZELKOD_1")
            If IsRestorant Then
                PAKET_SERVIS.Text = If(String.IsNullOrWhiteSpace(TempPaketServis), Dil.Cevir("PAKET_SERVIS", False), TempPaketServis)
                FK_MASALAR.Text = If(String.IsNullOrWhiteSpace(TempMaslar), Dil.Cevir("MASALAR", False), TempMaslar)
                FK_REZERVASYON.Text = Dil.Cevir("REZERVASYON", False)
                FK_REZERVASYON_LISTESI.Text = Dil.Cevir("REZERVASYON_LISTESI", False)
                ' Open rows of POS_ACIK are cleared only for this machine's PcId, and only in
                ' restaurant mode.
                DblLocal.SaveRow("DELETE FROM POS_ACIK WHERE PC_ID =" & PcId, True)
            Else
                FK_REZERVASYON_LISTESI.Enabled = False
                FK_REZERVASYON_LISTESI.Visible = False
                FK_REZERVASYON.Enabled = False
                FK_REZERVASYON.Visible = False
                FK_MASALAR.Enabled = False
                FK_MASALAR.Visible = False
            End If
            BekleyiciMessageSetDescription(Dil.Cevir("RESIMLER_DISKE_ALINIYOR", False))
            dlocal.ResimStokEkran()
            dlocal.ResimStokIkinciEkran()
            Application.DoEvents()

            BekleyiciMessageClose()
            Using sifre = New SifreGirisFrm(False)
                sifre.ShowDialog()
                ' Any result other than OK leads to Me.Close below. The Finally then skips the
                ' KAPAT and BekleyiciReset steps.
                If sifre.DialogResult = Windows.Forms.DialogResult.OK Then
                    SifreYetkiKotrol()
                Else
                    goster = False
                End If
            End Using

            If goster Then
                ' Evaluated only after a successful password. A False result takes the same close
                ' path as a cancelled dialog.
                goster = EbelgeZorunluluklar()
            End If

            If goster Then
                ' The price and promotion tasks are not awaited, so Load continues at once, and
                ' exceptions inside them do not reach the Catch below.
                Task.Run(Async Function()
                             Dim stock = Await StockPrice.UpdateStockPricesAsync(False)
                         End Function)
                If IsRestorant = False Then
                    Task.Run(Async Function()
                                 Dim HasPromosyon As Boolean = Await PromosyonData.GetPromotionsAsync
                             End Function)
                End If
                If DblLocal.HasResult("SELECT AD FROM INDEX_CONTROL").Value Then
                    Msg.ShowMessage(Mesajci.MesajTuru.DATA_SORUNU, "INDEX_SORUNU_VAR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
                If Yetki.CariSecemez = True Then
                    CARILER.Visible = False
                End If
                ' Without the central package system, location choice is forced off whatever the
                ' config said.
                If Not MerkeziPaketSistemi Then
                    LokasyonSecimi = False
                End If

                TimmerGonger.Enabled = True
                TerminalYazidmaVeTahsilat()
                CidEntegrasyonuBaslat()
                TSantralEntegrasyonuBaslat()
                APPSETTING_GUNCELLE("TAHSILAT", "EVET", False)
                ' Lokasyon and LokasyonSecimi were already read into ConLokasyon and
                ' LokasyonSecimi earlier in this method, so these calls do not change this run's
                ' values.
                APPSETTING_GUNCELLE("Lokasyon", "0", False)
                APPSETTING_GUNCELLE("LokasyonSecimi", "HAYIR", False)
                APPSETTING_GUNCELLE("PaketMesaj", "Sayin {0} paketiniz yola cakti", False)
                APPSETTING_GUNCELLE("VeresiyeMesaj", "Sayın, {0} {1} tarihinde ki satış bedeli olan {2} TL hesabınıza borç olarak kaydedilmistir.", False)
                WorkerLogBosalt.RunWorkerAsync()
                WorkerTarihAlici.RunWorkerAsync()
            Else
                Me.Close()
                Exit Sub
            End If

            ' The backup button is only considered on the server machine; there it is visible
            ' unless the user lacks backup permission.
            If IsServer() Then
                yedekAl.Visible = Not Yetki.YedekAlamaz
            End If

            FK_REZERVASYON.Appearance.BackColor = MasaRenkRezervasyon
            FK_REZERVASYON_LISTESI.Appearance.BackColor = MasaRenkRezervasyon


            ' OtomatikZRaporu may be Nothing, in which case the previous-day check is skipped.
            If Not IsNothing(OtomatikZRaporu) Then
                OtomatikZRaporu.DunuKotrolEt()
            End If


            ' And does not short-circuit, so both values are evaluated.
            If Yetki.Tahsilat And SabitlerConst.TahsilatYapabilirApp Then
                TahsilatFrm.Dumy()
            End If

            If IsRestorant AndAlso Yetki.PaketServis Then
                PaketServisFrm.Dumy()
            End If

        Catch ex As Exception
            ' Exceptions are logged and startup stops here, so integrations and the opening
            ' screen do not start after a failed startup.
            GetLog(GetType(AnaFrm).ToString).WriteError(ex)
            Exit Sub
        Finally
            If goster Then
                If KAPAT.Visible = False Then
                    KAPAT.Visible = True
                End If
                BekleyiciReset()
            End If
            ' Disposed on every path. The remote layer was already disposed by its Using block.
            dlocal.Dispose()
            Me.ResumeLayout()
        End Try
        ' Reached only when the Try finished without Exit Sub, so integrations and timers never
        ' start after a failed or cancelled startup. The status handler is attached only when an
        ' integration exists.
        ManageEntegrasyon.GetInstance.Baslat()
        If ManageEntegrasyon.GetInstance.HasEntagrasyon Then
            AddHandler ManageEntegrasyon.GetInstance.StatusDegisti, AddressOf _manageEntegrasyonStatusDegisti
        End If
        ' The central package timer runs only when synchronisation, the central package system and
        ' package receiving are all on.
        If HasEszamanlama AndAlso MerkeziPaketSistemi AndAlso MerkeziPaketAlir Then
            TimmerMerkeziPaket.Enabled = True
        Else
            TimmerMerkeziPaket.Enabled = False
        End If

        ' AcilisEkrani 1 opens the sales screen, 2 the tables screen; any other value leaves the
        ' main form as it is.
        If AcilisEkrani = 1 Then
            SatisEkraniniShow()
        ElseIf AcilisEkrani = 2 Then
            MasalarEkraniniShow()

        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no cash register brand is set. IntPtr.Size of 8 means a 64-bit process: a
    ''' warning dialog is shown and End stops the application. In a 32-bit process the brand name
    ''' goes into aktifKasaAdi.
    ''' </summary>
    Private Sub KasaMetodlariniBaslat()
        If (YazarKasaUtil.Marka = Yazarkasa.YzCihazlar.Yok) Then
            Exit Sub
        End If
        If IntPtr.Size = 8 Then
            Using dlg = New BilgilendirFrm
                dlg.baslikLabel.Text = "D İ K K A T"
                dlg.metinLabel.Text = "<size=20>Yazarkasa varken 32 bit exe'yi kullanın !</size>"
                dlg.ShowDialog()
            End Using
            End
        End If
        aktifKasaAdi.Text = YazarKasaUtil.Marka.ToString
    End Sub

    ''' <summary>
    ''' The arguments are not used. The colour is recomputed from all integrations: crimson if any
    ''' has a closed status, green otherwise.
    ''' </summary>
    Private Sub _manageEntegrasyonStatusDegisti(ByVal newStatus As EntegrasyonStatus, ByVal oldStatus As EntegrasyonStatus, ByVal firma As EntFirma)
        If ManageEntegrasyon.GetInstance.StatusuKapaliOlanVarmi() Then
            ENT_DURUM.AppearanceItem.Normal.BackColor = Color.Crimson
            ENT_DURUM.AppearanceItem.Normal.BorderColor = Color.Crimson
        Else
            ENT_DURUM.AppearanceItem.Normal.BackColor = Color.MediumSeaGreen
            ENT_DURUM.AppearanceItem.Normal.BorderColor = Color.MediumSeaGreen
        End If
    End Sub

    ''' <summary>
    ''' The kitchen print timer starts only in restaurant mode, when Re or Rt is True and this PC's
    ''' PcId matches PosMutfakYaziciPc.
    ''' </summary>
    Private Sub TerminalYazidmaVeTahsilat()
        If IsRestorant AndAlso (Re Or Rt) Then
            If PosMutfakYaziciPc = PcId Then
                TimmerYazKotrol.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared because it touches no form state. Load calls it first, so any ortak.ini in the
    ''' startup folder is removed before the startup steps run.
    ''' </summary>
    Private Shared Sub OrtakIniDelete()
        Dim ortakIni = IO.Path.Combine(Application.StartupPath, "ortak.ini")
        If IO.File.Exists(ortakIni) Then
            IO.File.Delete(ortakIni)
        End If
    End Sub

#End Region

End Class
