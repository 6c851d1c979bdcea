''' <summary>
''' Holds the POS application's process-wide state and shared helpers in one module: configuration
''' flags, device handles, database access objects, colour and font caches, and many utility
''' routines used across forms. Most fields are plain globals that other code sets and reads. A few
''' are filled once when the module loads, from app settings, the primary screen and the serial port
''' list, so they show conditions at start-up only. PcKotrol links the device to a PC_AD row through
''' a hardware code built in CpuId, and the resulting PcId then limits the table-lock queries in
''' KontrolMasaAcikVeBos and KontrolMasaAcikVeDolu to other PCs. The remaining helpers clean text
''' for customer displays and fiscal devices, round by the configured step and precision, verify
''' barcode and tax-number check digits, write to serial displays, play sounds and style buttons,
''' with YaziRengi picking a readable text colour for every styled button.
''' </summary>
Module Sabitler
#Region "COMOBOJ"
    Public Const SIFIR As Char = "0"c
    Public Const EXE_VERSIYONU As Double = 48.1
    Public Const LOCAL As String = "LOCAL"
    Public DataVersiyonu As Double = 0.0
    Public DataVersiyonuServer As Double = 0.0
    ''' <summary>
    ''' Puts BekleyiciMesaj back to the same key it is initialised with further down, so code that
    ''' swaps the waiting message can restore the default.
    ''' </summary>
    Public Sub BekleyiciReset()
        BekleyiciMesaj = "KASAYA_YAZDIRILIYOR"
    End Sub
    Public IlogItem As log4net.ILog
    Public GetLog As New Log4
    Public Msg As New Mesajci
    ''' <summary>
    ''' Aritmetik, Language, SabitTexList and YetkiSabitleri are taken from their GetInstance
    ''' methods, so every form that reads these fields works on the same shared objects.
    ''' </summary>
    Public Art As Aritmetik = Aritmetik.GetInstance
    ''' <summary>
    ''' Built once at module load from the Language app setting. If the key is missing, ToString
    ''' runs on Nothing and the module fails to initialise, so every later access to the module
    ''' fails as well.
    ''' </summary>
    Public Kultur As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture(Configuration.ConfigurationManager.AppSettings("Language").ToString)
    Public ResourceManeger As Resources.ResourceManager = New Resources.ResourceManager("P_POS.Login", GetType(AnaFrm).Assembly)
    Public Dil As Language = Language.GetInstance
    Public SabitText As SabitTexList = SabitTexList.GetInstance
    Public Yetki As YetkiSabitleri = YetkiSabitleri.GetInstance
    ''' <summary>
    ''' These device wrappers start as Nothing and are filled by the code that selects a device;
    ''' SendSerialData creates Pbt990 on demand for the YazarkasaMarkasi = 2 branch.
    ''' </summary>
    Public Vera As VeraMain
    Public VerifonMx915 As VerifonMxMain
    Public Sybeno As SybenoMain
    Public Arcelik As BekoMain
    Public Pbt990 As OlivettiPbtMain
    Public Hugin As HuginMain
    Public Infotext As SyritraMain
    Public DigiWindows As DigiWin
    Public Hata As New HataClass
    ''' <summary>
    ''' Evaluated once at load. It is True only when the ESZAMANLAMA setting, once trimmed, is
    ''' exactly EVET, and the comparison is case-sensitive. A missing key fails module
    ''' initialisation, as it does for Kultur.
    ''' </summary>
    Public EszamanlamaVarmi As Boolean = (Configuration.ConfigurationManager.AppSettings("ESZAMANLAMA").ToString().Trim = "EVET")
    ''' <summary>
    ''' The local and server data objects are created when the module loads and live for the whole
    ''' process; most queries in this module go through DblLocal.
    ''' </summary>
    Public DblLocal As New DataBase
    Public DblServer As New DataServerBase
    Public PosEkranidaGrupVarmi As Boolean
    Public NetTarihi As Date
    Public SatisEkranindaUrunGrupYeriDegis As Boolean = False
    Public MasaSonIslemGoren As Long = 0
    Public MasaSuAnAcikOlan As Long = 0
    Public RestorantMi As Boolean = True
    Public PcKapanacakmi As Boolean = False
    Public AktifGrup As Button = Nothing
#End Region
#Region "HAL IO"
    Public AktifAltGrup As Button = Nothing
    Public IlilceUstidkontrol As New Hashtable
    ''' <summary>
    ''' Created but not opened here; opening, settings and closing are left to the code that uses
    ''' it.
    ''' </summary>
    Public HuginPort As New IO.Ports.SerialPort
    Public Client As Net.Sockets.Socket = Nothing
    Public HPrinter As Global.Hugin.POS.CompactPrinter.FP300.CompactPrinter = Nothing
    ''' <summary>
    ''' In Visual Basic each name in this declaration gets its own New Hashtable, so H and S are two
    ''' separate tables. KasadanZRaporuAlindiPostanRaporAl declares a local H that hides this field
    ''' inside that function.
    ''' </summary>
    Public H, S As New Hashtable
    Public KendiYazicisi As String = ""
#End Region
    Public PosYetki As Long = 0
    Public PosYetkiDegisti As Boolean = False
    Public YuzTanima As Boolean
    Public DizaynMi As Boolean = False
    Public AcilanFormLeft As Integer = 80
    Public AcilanFormHeight As Integer = 438
    Public AcilanFormTop As Integer = 1
    Public Screen As Screen
    Public LokasyonSecimi As Boolean
    ''' <summary>
    ''' Both names are declared As Long; only ConRestorant on the next line is Boolean.
    ''' </summary>
    Public ConLokasyon, ConKasa As Long
    Public ConRestorant As Boolean
#Region "Hashtableler"


    Public Bolunenler As New ArrayList
    Public Kullanici As Long
    Public PersonelTur As Long
    Public KullaniciAd As String
    Public KullaniciFiyatId As Long
    Public KullaniciFiyatAd As String
    Public FiyatiPersoneldenAldi As Boolean = False
    Public KullaniciKasasi As Long
    Public DovizAdId As Long
    Public PosFaturaMakbuzOnizle As Boolean
    Public PosMakbuzYazdirilirMi As Boolean
#End Region
    Public PostaSatirBirlestirme As Boolean
    Public IslemSiraNo As Integer
    Public Kackullanici As Integer = 1
    Public YemekSepetiDukkans As New List(Of YsDukkan)
    Public EFaturaFirmaKodu As String
    Public EFaturaKullaniciAdi As String
    Public EFaturaSifre As String
    Public EFaturaTipi As Int32
    Public PostaKisaSifre As Boolean

    Public PosRenkBeden As Boolean
    Public PosHizliVarsayilanBirim As Boolean = False
    Public PosStokArama As String = "POS_STOK_ARAMA"

    Public DepFisleriniHariciYaziciyaYaz As Boolean

    Public HediyeCekiUretimi As Boolean
    Public HediyeCekiUretimLimiti As Decimal
    Public HediyeCekiUretimTutari As Decimal
    Public HediyeCekiUretimLimitiKatlariKullanilir As Boolean

    Public TahsilattanSonraKasayaYaz As Boolean

    Public MasaKartBaslangici As String
    Public PersonelKartBaslangici As String

    Public UrnuParcalarken1Ebol As Boolean
    Public PosLokasonFiyatlariCariFiyatlariniEzer As Boolean
    Public PosFisteSonBakiyeYazilirMi As Boolean
    Public PosRaporlardaYaziciSor As Boolean

    Public PosLogTemizleme As Boolean

    Public RetoranttaBirimcarpanlariniGosterme As Boolean
    Public PostaTahsilatLokasyonBakiyesineBakar As Boolean
    Public MarsTaMutfagaTumuUrunleriGonder As Boolean
    Public PosStokAramaLokasyonFiyat As Boolean
    Public PaketAdisyonundaParkEt As Boolean
    Public PosSatislarindaVarsayilanFisTuru As Integer
    Public SatisFiyatiniPersonelFiyatindanAlir As Boolean = False
    Public SaticiSecmekMecburmu As Boolean = False
    Public IptalAdisyonu As Boolean = False
    Public MutfakIptalleriAdisyonYazicisindanDaCikar As Boolean = False
    Public PosEkranindaSadeceVarsayilanAdresler As Boolean = False
    Public PosTahsilattaParayaKonumlan As Boolean = False
    ''' <summary>
    ''' Numbering of the second screen; the default of 2 applies until settings change it.
    ''' </summary>
    Public IkinciEkranNo As Integer = 2
    Public StokSeviyeUyarisi As Integer = 1

    Public PosGostergeKacKarekter As Integer = 40 ''4x20 pos ekranı için
    ''' <summary>
    ''' Default port names. SendSerialData, GostergeAcilis and GostergeBekleme do nothing unless
    ''' this name appears in Portlar.
    ''' </summary>
    Public PosGostergePortu As String = "COM6"
    Public PosTeraziPortu As String = "COM7"
    ''' <summary>
    ''' CekmecePortu starts as BOS, which is not a COM port name, so CashBoxOpenUsb writes nothing
    ''' until a real port is configured.
    ''' </summary>
    Public CekmecePortu As String = "BOS"
    Public YemekSepetiEntegrasyonuVarmi As Boolean = False
    Public NorsatiaPaketEntegrasyonuVarmi As Boolean = True
    Public ZayiGorunurmu As Boolean = False

    Public DovizKurSecimiId As Long
    ''' <summary>
    ''' Copy counts default to one print per document type until settings replace them.
    ''' </summary>
    Public AdisyonKopyaSayisi As Integer = 1
    Public RaporKopyaSayisi As Integer = 1
    Public MutfakKopyaSayisi As Integer = 1
    Public EtiketKopyaSayisi As Integer = 1
    Public EszamalamaEtiketId As Long = 0
    Public FaturaKopyaSayisi As Integer = 1
    Public IrsaliyeKopyaSayisi As Integer = 1

    Public GiderPusulasiKopyaSayisi As Integer = 1

    Public DigiDosyaBaslangici As String
    Public DigiDosyaYolu As String
    Public BizerbaDosyaYolu As String

    Public Dotmatrix As String = "HAYIR"


    ''' <summary>
    ''' SqlDateTime.MinValue is turned into text and parsed back with Date.Parse in the current
    ''' culture, giving the earliest date SQL Server datetime accepts. CDate_ returns this value for
    ''' any input that is not a date.
    ''' </summary>
    Public IlkTarih As Date = Date.Parse(SqlTypes.SqlDateTime.MinValue.ToString)

    Public Dara As Decimal = 0
    ''' <summary>
    ''' A snapshot of the serial port names taken when the module loads. A display, scale or drawer
    ''' plugged in later is not in this array, so the port checks in SendSerialData and
    ''' CashBoxOpenUsb skip it until the program restarts.
    ''' </summary>
    Public Portlar As String() = IO.Ports.SerialPort.GetPortNames()
    Public PosGarsoniyeUrunu As String = ""
    Public HediyeCekiBarkodu As String = ""
    Public PosGarsoniyeFiyati As Decimal = 0

    Public PosGarsoniyeKisiSayisindan As Boolean = False
    Public PosKisisayisiZorunlu As Boolean = False

    Public DevirMasrafKarti As Long
    Public CariIskontosuIcinFisAltLimiti As Decimal

    Public GarsoniyeVarmi As Boolean = False
    Public GarsoniyeUygulananBolumler As New List(Of Long)
    Public MasaAdiSorulacakBolumler As New List(Of Long)

    Public PosSatirKdvBirim As Boolean = False
    Public PosSatirBarkod As Boolean = False

    Public PosSatirSaat As Boolean = False
    Public PosSatirGarson As Boolean = False
    Public TahsilatEkranindaDovizKurlariGozukurmu As Boolean = False

    Public MasaTasimadaAcikMasaKontrolu As Boolean
    Public MasaKapatmadaAcikMasaKotrolu As Boolean
    Public UrunlerleAltGrup As Boolean
    Public FirmaAdi As String = "Ralvanor"
    Public VarsayilanFiyatId As Long
    Public VarsayilanCariGrup As Long
#Region "TERAZİ PARAMETRELERİ"

    Public Terazitutarbayragi As String
    Public Teraziadetbayragi As String
    Public Terazitartimbayragi As String()
#End Region
    ''' <summary>
    ''' Precision and step for YuvarlaSatir (Yuvarlamasayisi, YuvarlamBoleni) and YuvarlaAlt (the
    ''' Alt pair). The input validators UzunOlamazSatirYuvarlamadan and UzunOlamazAltYuvarlamadan
    ''' also use these precisions as the maximum number of decimal digits.
    ''' </summary>
    Public Yuvarlamasayisi As Integer = 2
    Public YuvarlamasayisiAlt As Integer = 2
    Public YuvarlamBoleni As Decimal = CDec(0.1)
    Public YuvarlamaBoleniAlt As Decimal = CDec(0.1)
    ''' <summary>
    ''' All three names are declared As Long.
    ''' </summary>
    Public VarsayilanCari, VarsayilanCariAdres, VarsayilanProje As Long
    Public MekeziPaketAlir As Boolean = False
    Public FiyatSorulacakBirim As Long

    Public PuaninParasalKarsiligi As Decimal
    Public PuanKartId As Long
    Public IlIlce As Long = 0


    Public PosIsk1 As Integer
    Public PosIsk2 As Integer
    Public PosIsk3 As Integer
    Public PosIsk4 As Integer
    Public PosArt1 As Integer
    Public PosArt2 As Integer
    Public PosArt3 As Integer
    Public PosArt4 As Integer
    Public PosIskontoUstLimit As Decimal
    Public PosArttirimUstLimit As Decimal
    Public MasadaAdisyonNumarasi As Boolean

    Public PersonelPosBolum As Long = 0

    ''' <summary>
    ''' All three multipliers are Decimal and start at zero.
    ''' </summary>
    Public PosCarpan5, PosCarpan6, PosCarpan7 As Decimal

    ''' <summary>
    ''' Amounts for the quick cash buttons, kept as text; PosSabitTutar1 uses a dot as the decimal
    ''' separator.
    ''' </summary>
    Public PosPara1 As String = "1"
    Public PosPara5 As String = "5"
    Public PosPara10 As String = "10"
    Public PosPara20 As String = "20"
    Public PosPara50 As String = "50"
    Public PosPara100 As String = "100"
    Public PosPara200 As String = "200"
    Public PosSabitTutar1 As String = "7.5"
    Public PosSabitTutar2 As String = "10"
    Public PosMiktar As Boolean
    Public PosHizliMenuSectigimSirada As Boolean
    Public MerkeziPaketSestemi As Boolean
    Public LokasyonStokKisitlamasiVarmi As Boolean

    Public FisLimiti As Decimal = 800
    Public HediyeCekiKullanimLimiti As Decimal = 0

    Public Re As Boolean = False
    Public Rt As Boolean = False
    Public R As Boolean = False
    Public P As Boolean = False
    Public Km As Boolean = False
    Public MarsVar As Boolean = False

    Public YsCatalogName As String
    Public YsCategoryName As String
    Public YsStatus As Integer = 0

    Public NorsatiaStatus As Integer = 0
    Public MusteriKartBaslangici As String

    Public PosMusteriOzelGunIndirimOrani As Integer
    Public PosMutfakYaziciPc As Long = 0
    Public PosTeraziYoksaTutar As Boolean


#Region "SAYI FORMATLARİ"

    ''' <summary>
    ''' Composite format strings for String.Format: totals show two decimals with grouping, line
    ''' values show four.
    ''' </summary>
    Public SayiFormatiToplam As String = "{0:n2}"
    Public SayiFormatiSatir As String = "{0:n4}"

#End Region

    ''' <summary>
    ''' Primary screen size read once at load; SetLocation centres wide forms with ScreenW, so a
    ''' later resolution change is not seen.
    ''' </summary>
    Public ScreenW As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
    Public ScreenH As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
    Public VarsayilanFont As String = "Segoe UI Semibold"
    Public VarsayilanFontSize As Single = 8.25

    Public VarsayilanFontSizeBuyuk As Long = 10
    ''' <summary>
    ''' Font and FontBuyuk stay Nothing until set elsewhere; FontGrid is built at load from
    ''' VarsayilanFont at size 10, bold.
    ''' </summary>
    Public Font As Font
    Public FontBuyuk As Font
    Public FontGrid As New Font(VarsayilanFont, 10, FontStyle.Bold)
#Region "SON KULLANICI VE PC BİLGİLERİ"

    Public EFatura As Boolean
    Public EArsiv As Boolean

    Public PcId As Long = 0
    Public PcAd As String = String.Empty
    Public PcKod As String = String.Empty
    Public Zaman As String = String.Empty
    Public PcSira As Integer
#End Region
    Public TarihSaat As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    ''Kasa Marka
    Public YazarkasaMarkasi As Integer = 0
    Public YazarkasaSerino As String
    Public CihazModel As String
    Public IsyeriNo As Integer
    Public BankaVarmi As Boolean
    Public TerminalNo As Integer
    Public DevamliDepartmanSat As Boolean = False
    Public Versiyon As Integer
    Public YazarkasaPort As Integer
    Public YazarkasaIp As String
    Public YazarkasaMac As String
    Public YukluYemekCekleri As List(Of Long)
    Public MacKontolOncesiIp As String
    Public VendorSerial As String
    Public VendorName As String
    Public VendorModel As String

#Region "Banka Aq dan Banka id ye ve Banka idden aq ya geçiş"
    ''' <summary>
    ''' Two lookup tables for translating between the two bank keys in opposite directions; both
    ''' start empty and are filled elsewhere.
    ''' </summary>
    Public BankaAqDanId As New Hashtable
    Public BankaIdDenAq As New Hashtable
    Public BankaDt As DataTable

    Public KasadanBarkodYazdir As Boolean = False
    Public FisTipleriData As DataTable
    Public DovizAldariData As DataTable
    Public OzelKodlarData As DataTable
    ''' <summary>
    ''' Holds a message key, not display text. BekleyiciReset sets it back to this same value.
    ''' </summary>
    Public BekleyiciMesaj As String = "KASAYA_YAZDIRILIYOR"
    Public Sifreler As New ArrayList
    Public SesVerebilirmi As Boolean = True
#End Region
#Region "Garson Cagir"
    ''' <summary>
    ''' Kept per process and filled elsewhere.
    ''' </summary>
    Public Sehemalar As New Hashtable
#End Region
    Public TanimliYazicilar As New ArrayList
    Public FontSizeTahsilat As Integer = 0
    Public KlavyeButon As New KeyboardManager
    ''' <summary>
    ''' Starts at -1 until a scale tare setting is loaded.
    ''' </summary>
    Public IsTeraziSabitDaraTanimi As Short = -1
    Public IskontoTanimlariKullanilirmi As Boolean

    Public AltUrunSecildigindeEkraniKapat As Boolean
    Public HediyeCekiGecerlilikSuresi As Integer
    Public HediyeCekiKullanildiysaUretme As Boolean
    Public GrupNotlariOtomatikAcilir As Boolean
    Public CariKartBaslangicKoduOlmadanCariArama As Boolean

    ''' <summary>
    ''' Table state colours are parsed when the module loads through ColorTranslatorFromHtml, which
    ''' gives black for any text it cannot parse.
    ''' </summary>
    Public MasaBos As Color = ColorTranslatorFromHtml("#9370db")

    Public Masa030 As Color = ColorTranslatorFromHtml("#cd9b7e")
    Public Masa3060 As Color = ColorTranslatorFromHtml("#8b644b")
    Public Masa6090 As Color = ColorTranslatorFromHtml("#8b4512")
    Public Masa90Arti As Color = ColorTranslatorFromHtml("#66023C")


    Public MasaSonIslem As Color = ColorTranslatorFromHtml("#dc143c")
    Public MasaRenkAdisyonYazildi As Color = ColorTranslatorFromHtml("#3cb371")
    Public MasaRenkMouseDown As Color = ColorTranslatorFromHtml("#ffd700")
    Public MasaRenkRezervasyon As Color = ColorTranslatorFromHtml("#8b4513")
    Public SeciliUrunRenk As Color = ColorTranslatorFromHtml("#ffdead")
    ''' <summary>
    ''' SetLocation and SetLocationTop use this width: up to 804 the form follows it plus 45, and
    ''' above that the form is fixed at 804 wide and centred.
    ''' </summary>
    Public SatirWidth As Integer = 385
    Public SatirYatay As Boolean = False
    Public EkranXmlVarmi As Boolean
    Public SifreUzunlugu As Integer = 6
    Public NorsatiaPaketKod As String
    Public SifreKaristirma As Boolean = False
    Public IsServerDataSourceIp As Integer = -1 'offline gecislerde Referans oldugu ipnin sira no su
    Public IsLocakDataSourceIp As Integer = -1 'offline gecislerde Referans oldugu ipnin sira no su
    Public IsTekkart As Boolean = False
    Public TekkartKullaniciAd As String = String.Empty
    Public TekkartSifre As String = String.Empty
    ''' <summary>
    ''' Starts as Nothing and is not created here, so code must assign it before reading or adding.
    ''' </summary>
    Public SandalyeRenkleri As Dictionary(Of Integer, Color)
    ''' <summary>
    ''' Font cache keyed by text and shared across the process; fonts added here are reused and not
    ''' disposed.
    ''' </summary>
    Public KisayolUrunleriFontList As New Dictionary(Of String, Font)

    Public OtomatikZRaporu As OtomatikZRaporuAl

    Public KuponKullanilaBilirmi As New KuponDurumu
    Public EskiFisBarkoduOkutulmadanIadeYapilmaz As Boolean
    Public NakitKasalar As List(Of Long)
    ''' <summary>
    ''' Backing field for Lokasyon; the two currency names below are lazy caches filled by
    ''' GetDoviz1Ad and GetDoviz2Ad.
    ''' </summary>
    Private _lokasyon As Long
    Private _doviz1Ad As String = Nothing
    Private _doviz2Ad As String = Nothing

    ''' <summary>
    ''' Reads the currency name for DOVIZ_AD row 2 only on the first call and returns the cached
    ''' value afterwards. The cache is never cleared, so a rename in the table is not seen until
    ''' restart. If the query gives Nothing, the lookup runs again on the next call.
    ''' </summary>
    Public Function GetDoviz1Ad() As String
        If IsNothing(_doviz1Ad) Then _doviz1Ad = DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=2")
        Return _doviz1Ad
    End Function

    ''' <summary>
    ''' Same lazy pattern as GetDoviz1Ad, for DOVIZ_AD row 3.
    ''' </summary>
    Public Function GetDoviz2Ad() As String
        If IsNothing(_doviz2Ad) Then _doviz2Ad = DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=3")
        Return _doviz2Ad
    End Function

    ''' <summary>
    ''' Setting the location has a side effect: StokSeviyeUyarisi is reloaded from that LOKASYON
    ''' row. ISNULL makes a null column come back as 1. The id is appended to the SQL text directly,
    ''' which is possible because it is a Long.
    ''' </summary>
    Public Property Lokasyon() As Long
        Get
            Return _lokasyon
        End Get
        Set(ByVal value As Long)
            _lokasyon = value

            StokSeviyeUyarisi = DblLocal.GetInt("SELECT ISNULL(STOK_SEVIYE_UYARISI,1) FROM LOKASYON WHERE ID=" & _lokasyon)
        End Set
    End Property

    Public TempMaslar As String
    Public TempAcikMasalar As String
    Public TempPaketServis As String
    Public StokAutocomplateCollection As New AutoCompleteStringCollection
    Public StokHastable As New Hashtable

    ''' <summary>
    ''' Builds the hardware code and looks it up in PC_AD. ROW_NUMBER ordered by ID gives the row's
    ''' 1-based position, which becomes PcSira. If no row exists, the device is registered on the
    ''' server and False is returned, because the local table does not yet have the row and PcId
    ''' stays unset. A changed computer name is pushed to the server.
    ''' </summary>
    Public Function PcKotrol() As Boolean
        PcKod = CpuId()
        PcAd = SystemInformation.ComputerName
        ' Doubling each single quote keeps any quote inside the hardware code from ending the SQL
        ' string literal early.
        Using pcTablosu As DataTable = DblLocal.GetDataTable("WITH SIRAVER AS(SELECT ROW_NUMBER() OVER(ORDER BY ID ASC) AS SIRA ,ID,AD,KOD FROM PC_AD)SELECT * FROM SIRAVER WHERE KOD='" & PcKod.Replace("'", "''") & "'")
            If IsNothing(pcTablosu) OrElse pcTablosu.Rows.Count = 0 Then
                PcKaydet()
                Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Gul, "CIHAZ_SISTEME_KAYDEDILIYOR", "", False, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
                Return False
            End If
            ' Clng_ and CInt_ fall back to 0 when a column is not numeric, so a bad row gives PcId
            ' 0 instead of an exception.
            PcId = Clng_(pcTablosu.Rows(0).Item("ID"), 0)
            PcSira = CInt_(pcTablosu.Rows(0).Item("SIRA"), 0)
            If PcAd.Trim <> pcTablosu.Rows(0).Item("AD").ToString.Trim Then
                PcGuncelle()
            End If
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Sends one change row with ID, AD, IS = S and TABLO = PC_AD to the server through
    ''' LocalToServer. Nothing happens when the server cannot be reached, and no message is shown.
    ''' </summary>
    Private Sub PcGuncelle()
        Using sunucu As New DataServer
            If sunucu.IsConnetDatabase() Then
                Dim liste As New ArrayList
                Dim kayit As New Hashtable From {{"ID", PcId}, {"AD", PcAd}, {"IS", "S"}, {"TABLO", "PC_AD"}}
                liste.Add(kayit)
                sunucu.LocalToServer(liste, "PC_KAYDET", Nothing)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Registers this device on the server only when the server has no PC_AD row with the same KOD,
    ''' so a repeated start before the local copy is updated does not create a duplicate. An
    ''' existing row means nothing is done. No connection shows the no-connection message.
    ''' </summary>
    Private Sub PcKaydet()
        Using sunucu As New DataServer
            If sunucu.IsConnetDatabase() Then
                If Not sunucu.IsFind("SELECT ID FROM PC_AD WHERE KOD='" & PcKod.Replace("'", "''") & "'") Then
                    Dim liste As New ArrayList
                    ' ID 0 marks a new record for LocalToServer, unlike PcGuncelle, which sends
                    ' the existing PcId.
                    Dim kayit As New Hashtable From {{"ID", 0}, {"KOD", PcKod}, {"AD", PcAd}, {"IS", "S"}, {"TABLO", "PC_AD"}}
                    liste.Add(kayit)
                    sunucu.LocalToServer(liste, "PC_KAYDET", Nothing)
                    Return
                End If
            Else
                Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Uzul, "connectionyok", "SERVER", False, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Builds the device code from WMI. The main path joins all processor IDs with ", " and adds
    ''' the first physical disk's serial; if the disk serial is empty, the first BIOS serial is
    ''' added instead. Any failure moves to the fallback path in the Catch. Both paths pass the
    ''' result through CpuIdCheck, and a hardware change gives a new code, which PcKotrol treats as
    ''' a new device.
    ''' </summary>
    Public Function CpuId() As String
        Try
            Dim bilgisayar As String = "."
            Dim islemciler As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & bilgisayar & "\root\cimv2").ExecQuery("Select * from Win32_Processor")
            Dim cpuIds As String = ""
            For Each islemci As Object In islemciler
                cpuIds = cpuIds.ToString & ", " & islemci.ProcessorId.ToString
            Next
            ' Each processor ID was added with a leading ", ", so Substring(2) removes only the
            ' first separator. For example, ", A, B" becomes "A, B".
            If cpuIds.Length > 0 Then cpuIds = cpuIds.Substring(2)
            ' Only PHYSICALDRIVE0 is queried, and Exit For keeps the first match.
            Dim diskArama As New Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive  WHERE DeviceID= '\\\\.\\PHYSICALDRIVE0'")
            Dim diskSeri As String = ""
            For Each disk As Management.ManagementObject In diskArama.Get()
                diskSeri = disk("SerialNumber").ToString.Trim
                Exit For
            Next
            cpuIds &= diskSeri
            If diskSeri.Trim = "" Then
                Dim biosSeri As String = ""
                Try
                    Dim biosArama As New Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                    For Each bios As Management.ManagementObject In biosArama.Get()
                        biosSeri = bios("SerialNumber").ToString.Trim
                        Exit For
                    Next
                Catch exBios As Exception
                    biosSeri = String.Empty
                End Try
                cpuIds &= biosSeri
            End If
            Return CpuIdCheck(cpuIds)
        Catch ex As Exception
            ' Fallback code: processor ID, then all baseboard serials run together, then the first
            ' BIOS serial. Each part has its own Try, so one failing query only leaves that part
            ' empty. The processor loop overwrites islemciNo, so with several processors the last
            ' ID is the one kept.
            Dim islemciNo As String = String.Empty
            Dim anakartSeri As String = String.Empty
            Dim biosNo As String = String.Empty
            Try
                Dim islemciSinifi As New Management.ManagementClass("win32_processor")
                Dim islemciListesi As Management.ManagementObjectCollection = islemciSinifi.GetInstances()
                For Each islemciObj As Management.ManagementObject In islemciListesi
                    islemciNo = islemciObj.Properties("processorID").Value.ToString
                Next
            Catch exIslemci As Exception
                islemciNo = String.Empty
            End Try
            Try
                Dim anakartlar As Object = GetObject("WinMgmts: ").InstancesOf("Win32_BaseBoard")
                For Each anakart As Object In anakartlar
                    anakartSeri = anakartSeri & anakart.SerialNumber
                Next
            Catch exAnakart As Exception
                anakartSeri = String.Empty
            End Try
            Try
                Dim biosAramasi As New Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                For Each biosObj As Management.ManagementObject In biosAramasi.Get()
                    biosNo = biosObj("SerialNumber").ToString.Trim
                    Exit For
                Next
            Catch exBiosNo As Exception
                biosNo = String.Empty
            End Try
            Return CpuIdCheck(islemciNo & anakartSeri & biosNo)
        End Try
    End Function

    ''' <summary>
    ''' If the code contains Volume in any letter case, the whole string is uppercased and each
    ''' occurrence is replaced with the MAC address from MacVer. Otherwise the text is returned
    ''' unchanged, including its original case.
    ''' </summary>
    Private Function CpuIdCheck(cpuIds As String) As String
        If InStr(cpuIds.ToUpper, "Volume".ToUpper) > 0 Then
            cpuIds = cpuIds.ToUpper.Replace("Volume".ToUpper, MacVer())
        End If
        Return cpuIds
    End Function

    ''' <summary>
    ''' Returns the MacAddress of the first adapter whose IPEnabled is true, in WMI enumeration
    ''' order, or an empty string when there is none.
    ''' </summary>
    Private Function MacVer() As String
        Dim agSinifi As New Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        For Each ag As Management.ManagementObject In agSinifi.GetInstances()
            If CBool_(ag("IPEnabled"), False) Then
                Return ag("MacAddress").ToString
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Combines chained discounts written as a+b+c and returns the total percentage. Each rate
    ''' applies to what is left: for 10+5, 100 becomes 90, then 90 minus 5 percent gives 85.5, so
    ''' the result is 14.5. Empty, 0 or a failed parse gives 0.
    ''' </summary>
    Public Function IndirimYuzdesi(gelen As String) As Decimal
        Dim sonuc As Decimal
        Dim kalan As Decimal
        If gelen.Trim <> "" AndAlso gelen.Trim <> "0" Then
            Try
                kalan = 100
                Dim iskontolar As String() = Split(gelen, "+")
                For i As Integer = 0 To UBound(iskontolar)
                    ' Commas become dots before CDec_, and a part that is not numeric counts as a
                    ' rate of 0.
                    Dim oran As Decimal = CDec_(VirgulToNokta(iskontolar(i)), 0)
                    If iskontolar(i).Trim <> "" Then
                        ' If one rate pushes the remainder below zero, later rates are subtracted
                        ' as flat points: 150+10 gives -50, then -60, so the result is 160. A
                        ' remainder of exactly 0, as after 100+5, skips all later rates.
                        If kalan > 0 Then
                            kalan = kalan - ((kalan / 100) * oran)
                        ElseIf kalan < 0 Then
                            kalan = kalan - oran
                        End If
                    End If
                Next
            Catch ex As Exception
                kalan = 100
            Finally
                sonuc = 100 - kalan
            End Try
        End If
        Return sonuc
    End Function

    ''' <summary>
    ''' An empty string is read as 0. Any other text goes to Decimal.Parse in the current culture,
    ''' so whitespace or a separator that culture does not accept raises an exception.
    ''' </summary>
    Public Function BOLGESEL_SAYI(gelenSayi As String) As Decimal
        If gelenSayi = "" Then gelenSayi = "0"
        Return Decimal.Parse(gelenSayi)
    End Function

    ''' <summary>
    ''' Applies the shared flat button style. A button with an image gets a white background and
    ''' otherwise the given colour. The text colour is then chosen by YaziRengi against the final
    ''' background, which overrides the white set a few lines earlier.
    ''' </summary>
    Public Sub ButonDuzenle(ByRef buton As Button, bckColor As Color, resimVarmi As Boolean)
        buton.FlatStyle = FlatStyle.Flat
        buton.FlatAppearance.BorderSize = 0
        buton.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        buton.ForeColor = Color.White
        buton.ImageAlign = ContentAlignment.MiddleCenter
        buton.TextAlign = ContentAlignment.MiddleCenter
        buton.Margin = New Padding(0, 0, 1, 1)
        buton.Padding = New Padding(0)
        buton.TabStop = False
        If resimVarmi Then
            buton.BackColor = Color.White
        Else
            buton.BackColor = bckColor
        End If
        buton.ForeColor = YaziRengi(buton.BackColor)
        ' The comparison is by Color.Name, so it matches only the named Red and Crimson values. A
        ' colour built from the same RGB numbers has a different Name and gets the Crimson hover.
        If bckColor.Name = Color.Red.Name OrElse bckColor.Name = Color.Crimson.Name Then
            buton.FlatAppearance.MouseOverBackColor = Color.Black
        Else
            buton.FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
        buton.Visible = True
    End Sub

    ''' <summary>
    ''' Styles a caption strip docked to the bottom of its parent: black background, and YaziRengi
    ''' then gives white text for black.
    ''' </summary>
    Public Sub Resim_Etiketi_Duzenle(ByRef buton As Button)
        buton.FlatStyle = FlatStyle.Flat
        buton.FlatAppearance.BorderSize = 0
        buton.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        buton.ForeColor = Color.White
        buton.ImageAlign = ContentAlignment.MiddleCenter
        buton.TextAlign = ContentAlignment.MiddleCenter
        buton.Dock = DockStyle.Bottom
        buton.Margin = New Padding(0, 0, 0, 0)
        buton.Padding = New Padding(0)
        buton.TabStop = False
        buton.BackColor = Color.Black
        buton.ForeColor = Color.White
        buton.Visible = True
        buton.ForeColor = YaziRengi(buton.BackColor)
        buton.FlatAppearance.MouseOverBackColor = Color.Crimson
    End Sub

    ''' <summary>
    ''' Text that cannot be turned into a colour already comes back as black from
    ''' ColorTranslatorFromHtml, and an empty string also gives black. In Finally, the white text
    ''' colour is replaced by BUTON_TIP with the colour YaziRengi picks for the background.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As Button, bckColor As String)
        Try
            If bckColor <> "" Then
                buton.BackColor = ColorTranslatorFromHtml(bckColor)
            Else
                buton.BackColor = Color.Black
            End If
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            buton.ForeColor = Color.White
            BUTON_TIP(buton)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the Button overload, for MyTahsilatButon.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As MyTahsilatButon, bckColor As String)
        Try
            If bckColor <> "" Then
                buton.BackColor = ColorTranslatorFromHtml(bckColor)
            Else
                buton.BackColor = Color.Black
            End If
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            buton.ForeColor = Color.White
            BUTON_TIP(buton)
        End Try
    End Sub

    ''' <summary>
    ''' Overload that takes a Color directly; the Finally block gives the same hover and contrast
    ''' styling as the string overloads.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As Button, bckColor As Color)
        Try
            buton.BackColor = bckColor
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            buton.ForeColor = Color.White
            BUTON_TIP(buton)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the flat style with no border and a red hover, and picks a readable text colour for the
    ''' current background.
    ''' </summary>
    Public Sub BUTON_TIP(ByRef buton As Button)
        buton.FlatStyle = FlatStyle.Flat
        buton.FlatAppearance.MouseOverBackColor = Color.Red
        buton.FlatAppearance.BorderSize = 0
        buton.ForeColor = YaziRengi(buton.BackColor)
    End Sub

    Public Sub BUTON_TIP(ByRef buton As MyTahsilatButon)
        buton.FlatStyle = FlatStyle.Flat
        buton.FlatAppearance.MouseOverBackColor = Color.Red
        buton.FlatAppearance.BorderSize = 0
        buton.ForeColor = YaziRengi(buton.BackColor)
    End Sub

    ''' <summary>
    ''' Binary search for the largest font size whose measured text fits the button's display area
    ''' minus margin, stopping once max minus min is 0.1 or less. For the range 11 to 20 that takes
    ''' about seven rounds. The final minSize is rounded by CInt_ and reduced by 4, so a fit of 14.3
    ''' returns 10. Empty text returns minSize without the reduction.
    ''' </summary>
    Public Function GetFontSize(label As Button, text As String, margin As Integer, minSize As Single, maxSize As Single) As Single
        If text.Length = 0 Then
            Return minSize
        Else
            Dim genislik As Integer = label.DisplayRectangle.Width - margin
            Dim yukseklik As Integer = label.DisplayRectangle.Height - margin
            Using cizim As Graphics = label.CreateGraphics()
                While maxSize - minSize > 0.1F
                    Dim orta As Single = (minSize + maxSize) / 2
                    Using denemeFont As New Font(label.Font.FontFamily, orta)
                        Dim olcu As SizeF = cizim.MeasureString(text, denemeFont)
                        ' The text is too large if either width or height goes over the area, and
                        ' then the upper bound moves down. Otherwise the size fits and becomes the
                        ' new lower bound.
                        If olcu.Width > genislik OrElse olcu.Height > yukseklik Then
                            maxSize = orta
                        Else
                            minSize = orta
                        End If
                    End Using
                End While
                Return CInt_(minSize, 0) - 4
            End Using
        End If
    End Function

    ''' <summary>
    ''' Label version of the same binary search, with the same stopping rule and the same minus 4 on
    ''' the result.
    ''' </summary>
    Public Function GetFontSize(label As Label, text As String, margin As Integer, minSize As Single, maxSize As Single) As Single
        If text.Length = 0 Then
            Return minSize
        Else
            Dim genislik As Integer = label.DisplayRectangle.Width - margin
            Dim yukseklik As Integer = label.DisplayRectangle.Height - margin
            Using cizim As Graphics = label.CreateGraphics()
                While maxSize - minSize > 0.1F
                    Dim orta As Single = (minSize + maxSize) / 2
                    Using denemeFont As New Font(label.Font.FontFamily, orta)
                        Dim olcu As SizeF = cizim.MeasureString(text, denemeFont)
                        If olcu.Width > genislik OrElse olcu.Height > yukseklik Then
                            maxSize = orta
                        Else
                            minSize = orta
                        End If
                    End Using
                End While
                Return CInt_(minSize, 0) - 4
            End Using
        End If
    End Function

#Region "FONTLAR"


#End Region
    ''' <summary>
    ''' Per-process cache of payment-button fonts, keyed by button name and size; the fonts stay
    ''' alive for the life of the process.
    ''' </summary>
    Private ReadOnly tahsilatButonlariFontList As New Dictionary(Of String, Font)()

    ''' <summary>
    ''' The key includes name, width and height, so a resized button gets its own measured font.
    ''' Only on the first call for a key does the text change, with spaces becoming line breaks when
    ''' yatay is true. Later calls with the same key reuse the font and leave the text as it is.
    ''' </summary>
    Public Sub TahsilatButonlariFontYap(buton As Button, Optional yatay As Boolean = True)
        Dim keyName As String = buton.Name & "W-" & buton.Width & "H-" & buton.Height
        If Not tahsilatButonlariFontList.ContainsKey(keyName) Then
            If yatay Then buton.Text = buton.Text.Trim.Replace(" ", vbCrLf)
            tahsilatButonlariFontList.Add(keyName, New Font("Segoe UI", GetFontSize(buton, buton.Text, 0, 11, 20), FontStyle.Regular))
        End If
        buton.Font = tahsilatButonlariFontList.Item(keyName)
    End Sub

#Region "Renkleri Datadan Almak ve Renklendirmek"
    ''' <summary>
    ''' A blank value gives black. Any other value goes through ColorTranslatorFromHtml, which
    ''' accepts r,g,b as well as HTML colour text.
    ''' </summary>
    Public Function RenkDatadan(gelen As String) As Color
        If gelen.Trim = String.Empty Then Return Color.Black Else Return Sabitler.ColorTranslatorFromHtml(gelen)
    End Function

    ''' <summary>
    ''' Cache of the chosen text colour for each background. Color equality also looks at whether a
    ''' colour is named, so Color.White and FromArgb(255,255,255) are stored as two entries with the
    ''' same result.
    ''' </summary>
    Private ReadOnly zeminYaziRenk As New Dictionary(Of Color, Color)

    ''' <summary>
    ''' Uses weighted luminance. Darkness is 1 minus (0.299R + 0.587G + 0.114B)/255, and a value
    ''' below 0.4 means a light background, so the text is black. White gives darkness 0, so black
    ''' text. Crimson (220,20,60) gives about 0.67, so white text.
    ''' </summary>
    Public Function YaziRengi(abgColor As Color) As Color
        If Not zeminYaziRenk.ContainsKey(abgColor) Then
            Dim R As Byte = abgColor.R
            Dim G As Byte = abgColor.G
            Dim B As Byte = abgColor.B
            If (1 - (((0.299 * R) + (0.587 * G) + (0.114 * B)) / 255)) < 0.4 Then
                zeminYaziRenk.Add(abgColor, Color.Black)
            Else
                zeminYaziRenk.Add(abgColor, Color.White)
            End If
        End If
        Return zeminYaziRenk.Item(abgColor)
    End Function
#End Region
#Region "5. VA 6. HANELERİ YUVARLA"
    ''' <summary>
    ''' Formats a number for display. A whole value such as 3.00 becomes "3". A fraction goes
    ''' through Double, which drops trailing zeros, so 2.50 becomes "2.5". A Decimal remainder from
    ''' Mod 1 stays below 1 in size, so for Decimal input the last branch is reached only when the
    ''' fraction is above 0.99.
    ''' </summary>
    Public Function EkranRakam(gelen As Decimal) As String
        Dim kalan As Decimal = gelen Mod 1
        Dim sonuc As String
        If kalan = 0 Then
            sonuc = CInt_(gelen, 0).ToString
        Else
            If kalan <= 0.99 Then
                sonuc = CDbl_(gelen, 0).ToString
            Else
                sonuc = gelen.ToString
            End If
        End If

        Return sonuc
    End Function

    ''' <summary>
    ''' Non-numeric input becomes "0.0" through PadRight(3), and the output is therefore "0.000". A
    ''' numeric value is rounded to three places and formatted with N3 in the current culture, so
    ''' 1.23456 becomes 1.235.
    ''' </summary>
    Public Function TeraziUcHane(gelen As String) As String
        If Not IsNumeric(gelen) Then gelen = "0.".PadRight(3, "0"c)
        Return Math.Round(CDbl(gelen.ToString), 3).ToString("N3")
    End Function
#End Region

    ''' <summary>
    ''' Rounds half up to the YuvarlamaBoleniAlt step: adding 0.5000001 before Floor makes an exact
    ''' half go up. The value then passes through a string with YuvarlamasayisiAlt decimals in the
    ''' current culture and is converted back to Decimal. With step 0.1, 12.35 becomes 12.4.
    ''' </summary>
    Public Function YuvarlaAlt(gelen As Decimal) As Decimal
        Return Math.Round((Math.Floor((gelen / YuvarlamaBoleniAlt) + 0.5000001) * YuvarlamaBoleniAlt), YuvarlamasayisiAlt).ToString("N" & YuvarlamasayisiAlt)
    End Function

    ''' <summary>
    ''' Math.Floor always moves toward negative infinity: 2.9 becomes 2 and -2.5 becomes -3.
    ''' </summary>
    Public Function YuvarlaDoviz(gelen As Decimal) As Decimal
        Return Math.Floor(gelen)
    End Function

    ''' <summary>
    ''' Same half-up step rounding as YuvarlaAlt, using YuvarlamBoleni and Yuvarlamasayisi. With
    ''' step 0.1 and two decimals, 12.34 divided by 0.1 gives 123.4, plus 0.5000001 and Floor give
    ''' 123, so the result is 12.30.
    ''' </summary>
    Public Function YuvarlaSatir(gelen As Decimal) As Decimal
        Return Math.Round((Math.Floor((gelen / YuvarlamBoleni) + 0.5000001) * YuvarlamBoleni), Yuvarlamasayisi).ToString("N" & Yuvarlamasayisi)
    End Function

    ''' <summary>
    ''' Half-up rounding to a step of 1e-15 without the string round trip the other two rounding
    ''' helpers use.
    ''' </summary>
    Public Function Yuvarla15(gelen As Decimal) As Decimal
        Return Math.Round((Math.Floor((gelen / 0.000000000000001) + 0.5000001) * 0.000000000000001), 15)
    End Function

    ''' <summary>
    ''' Rounds one decimal place at a time, from the current digit count down to the target, with
    ''' AwayFromZero. This can differ from a single rounding: 1.2345 to two places goes 1.2345,
    ''' 1.235, 1.24, where one step would give 1.23. Zero and values with no "." in their text are
    ''' returned as they are.
    ''' </summary>
    Public Function XRound(sayi As Decimal, Optional kacaYuvarlanacak As Integer = 2) As Decimal
        If sayi <> 0 Then
            Dim ondalik = sayi.ToString.LastIndexOf(".", StringComparison.Ordinal)
            If ondalik > -1 Then
                Dim ondalikKacHane = sayi.ToString.Length - (ondalik + 1)
                If ondalikKacHane > kacaYuvarlanacak Then
                    For yuvarla As Integer = ondalikKacHane To kacaYuvarlanacak Step -1
                        sayi = Math.Round(sayi, yuvarla, MidpointRounding.AwayFromZero)
                    Next
                End If
            End If
        Else
            sayi = 0
        End If
        Return sayi
    End Function
#Region "DATE TIME STRING TO DATE"
    ''' <summary>
    ''' Gives an eight-character year, month, day text with zero-padded month and day, or an empty
    ''' string for empty input. If the global Err object holds error 450, or the input is only dots
    ''' and spaces, today's date is used instead.
    ''' </summary>
    Public Function TarihiCevir(gelenTarih As String) As String
        If Err.Number = 450 Then gelenTarih = Date.Now.Date.ToString
        If Replace(gelenTarih, " ", "") = ".." Then gelenTarih = Date.Now.Date.ToString
        If gelenTarih <> "" Then Return CDate(gelenTarih).Year & CDate(gelenTarih).Month.ToString.PadLeft(2, "0"c) & CDate(gelenTarih).Day.ToString.PadLeft(2, "0"c) Else Return ""
    End Function

    ''' <summary>
    ''' Wraps the date in single quotes as yyyy-MM-dd, ready to paste into SQL as a literal.
    ''' </summary>
    Public Function Tarih_cevir_KisaKod(trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Same as Tarih_cevir_KisaKod but adds the last second of the day, for inclusive upper bounds
    ''' in date-range queries.
    ''' </summary>
    Public Function TarihCevirKisaKodSon(trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & " 23:59:59'"
    End Function

    ''' <summary>
    ''' Expects year, month and day as eight digits. It rebuilds them as day.month.year and lets
    ''' CDate parse that text in the current culture.
    ''' </summary>
    Public Function TariheCevir(gelenTarih As String) As Date
        Return CDate(Mid$(gelenTarih, 7, 2) & "." & Mid$(gelenTarih, 5, 2) & "." & Mid$(gelenTarih, 1, 4))
    End Function

    Public Function Tarih_cevir(trh As Date) As String
        Return Format(trh, "yyyy-MM-dd HH:mm")
    End Function


#End Region
#Region "IMAGE DOWNLOAD"
    ''' <summary>
    ''' Loads an image from bytes, or sets img to Nothing when no data is given; the caller receives
    ''' the result through the ByRef argument.
    ''' </summary>
    Public Sub ResimVer(ByRef img As Image, imageData As Byte())
        If imageData IsNot Nothing Then
            ' The stream stays open for the life of the image, as GDI+ reads from it later.
            Dim mstream = New IO.MemoryStream(imageData, 0, imageData.Length)
            mstream.Write(imageData, 0, imageData.Length)
            mstream.Position = 0
            img = Image.FromStream(mstream, True)
        Else
            img = Nothing
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Reaches the TextBox inside the editor's MaskBox. Clear empties the collection that was
    ''' assigned before, which affects any other editor still using that same collection. Any
    ''' failure is swallowed and leaves the editor as it was.
    ''' </summary>
    Public Sub AutoCompleteStringCollection_txte_bagla(ByRef text As DevExpress.XtraEditors.TextEdit, hangiKarta As AutoCompleteStringCollection) 'Bu fonksyion Otomatik bağlanacak texboxların auto complate ozellilerini ayarlar.
        Try
            DirectCast(text.MaskBox, TextBox).AutoCompleteCustomSource.Clear()
            DirectCast(text.MaskBox, TextBox).AutoCompleteCustomSource = hangiKarta
            DirectCast(text.MaskBox, TextBox).AutoCompleteSource = AutoCompleteSource.CustomSource
            DirectCast(text.MaskBox, TextBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When YazarkasaMarkasi is 2, the device buzzer sounds instead of any file. Otherwise, with
    ''' sound enabled, it plays Not.wav or the requested file from the sesler folder, falls back to
    ''' ding.wav, and finally to the system Beep. SoundPlayer.Play returns at once while the sound
    ''' plays.
    ''' </summary>
    Public Sub SesVer(Optional dosya As String = "")
        If YazarkasaMarkasi <> 2 Then
            If SesVerebilirmi Then
                If dosya = "" Then
                    If IO.File.Exists(Application.StartupPath & "\sesler\Not.wav") Then
                        Dim player As New Media.SoundPlayer(Application.StartupPath & "\sesler\Not.wav")
                        player.Play()
                    End If
                Else
                    If IO.File.Exists(Application.StartupPath & "\sesler\" & dosya) Then
                        Dim player As New Media.SoundPlayer(Application.StartupPath & "\sesler\" & dosya)
                        player.Play()
                    ElseIf IO.File.Exists(Application.StartupPath & "\sesler\ding.wav") Then
                        Dim player As New Media.SoundPlayer(Application.StartupPath & "\sesler\ding.wav")
                        player.Play()
                    Else
                        Beep()
                    End If
                End If
            Else
                Beep()
            End If
        Else
            Using beep1 As New BeepPbt
                beep1.Buzzer()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Plain alert that uses the device buzzer only for YazarkasaMarkasi 2 and the system Beep for
    ''' all others.
    ''' </summary>
    Public Sub Bep_()
        If YazarkasaMarkasi <> 2 Then
            Beep()
        Else
            Using beep1 As New BeepPbt
                beep1.Buzzer()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Plays ding.wav from the sesler folder when it exists, otherwise a Beep, with the same buzzer
    ''' branch for YazarkasaMarkasi 2.
    ''' </summary>
    Public Sub SesVerFiyatGor()
        If YazarkasaMarkasi <> 2 Then
            If IO.File.Exists(Application.StartupPath & "\sesler\ding.wav") Then
                Dim player As New Media.SoundPlayer(Application.StartupPath & "\sesler\ding.wav")
                player.Play()
            Else
                Beep()
            End If
        Else
            Using beep1 As New BeepPbt
                beep1.Buzzer()
            End Using
        End If
    End Sub

#Region "POS EKRANININ AYARLARI"
    ''' <summary>
    ''' Sends text to the customer display. Type 2 maps characters with Trd and writes through the
    ''' device object. Other types need the configured port to be in the start-up port list. The
    ''' port is then opened and closed for every call, and failures only show a message.
    ''' </summary>
    Public Sub SendSerialData(data As String)
        If YazarkasaMarkasi = 2 Then 'Olivetti
            Try
                data = Trd(data)
                If IsNothing(Pbt990) Then Pbt990 = New OlivettiPbtMain
                Pbt990.GostergeyeYaz(data)
            Catch ex As Exception
                Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Hata, "OLIVETTI", ex.Message, True, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
            End Try
        Else
            If Portlar.Contains(PosGostergePortu) Then
                If PosGostergeKacKarekter = 40 Then ''4x20 pos ekranı için
                    Try
                        Using _SerialPort = My.Computer.Ports.OpenSerialPort(PosGostergePortu)
                            ' Turkcelestir removes characters the display cannot show and pads to
                            ' 40. WriteLine adds its own newline after the extra vbCrLf.
                            data = Turkcelestir(data).ToString.PadRight(40, CChar(" "))
                            _SerialPort.WriteLine(data & vbCrLf)
                        End Using
                    Catch ex As Exception
                        Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Hata, "combulunamadi", PosGostergePortu, True, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
                    End Try
                ElseIf PosGostergeKacKarekter = 8 Then  ''8 karekterli teraziler için

                    Try

                        ' The 8-character display accepts only numeric text. A value with a dot
                        ' may take 9 characters because the dot takes a position, so 1234.567 is
                        ' sent whole, while whole numbers are cut or padded to 8.
                        If IsNumeric(data) Then
                            If InStr(data, ".") > 0 Then
                                data = Mid(data, 1, 9).PadRight(9, " "c)
                            Else
                                data = Mid(data, 1, 8).PadRight(8, " "c)
                            End If

                            ' Opened at 2400 baud. The control characters and the data go out as
                            ' separate writes ending with a carriage return, and the short sleep
                            ' gives the last bytes time to leave before the port closes.
                            Using _SerialPort = My.Computer.Ports.OpenSerialPort(PosGostergePortu, 2400)
                                With _SerialPort
                                    .Write(ChrW(&HC))
                                    .Write(ChrW(&H1B))
                                    .Write("Q")
                                    .Write("A")
                                    .Write(data)
                                    .Write(vbCr)
                                    Threading.Thread.Sleep(20)
                                End With
                            End Using
                        End If
                    Catch ex As Exception
                        Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Hata, "combulunamadi", "", False, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opening screen. The 40-character display, or device type 2, gets the firm text as a
    ''' 20-character line plus a second line, and the 8-character display shows 0.00. Nothing
    ''' happens unless the configured display port is in Portlar, including for type 2.
    ''' </summary>
    Public Sub GostergeAcilis()
        If Portlar.Contains(PosGostergePortu) Then
            If PosGostergeKacKarekter = 40 Or YazarkasaMarkasi = 2 Then ''4x20 pos ekranı için
                SendSerialData("Ralvanor".PadRight(20) & "www.ralvanor.com.tr")
            ElseIf PosGostergeKacKarekter = 8 Then
                SendSerialData("0.00")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Idle screen. FirmaAdi and the waiting message are each padded to 20 characters, making one
    ''' 40-character frame for SendSerialData.
    ''' </summary>
    Public Sub GostergeBekleme()
        If Portlar.Contains(PosGostergePortu) Then
            If PosGostergeKacKarekter = 40 Or YazarkasaMarkasi = 2 Then ''4x20 pos ekranı için
                SendSerialData(FirmaAdi.ToString.PadRight(20, CChar(" ")) & SabitText.GostergeBeklemeMesaji.ToString.PadRight(20, CChar(" ")))
            ElseIf PosGostergeKacKarekter = 8 Then
                SendSerialData("0.00")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the drawer port at 9600 baud and writes one character, only when that port name was
    ''' found at start-up.
    ''' </summary>
    Public Sub CashBoxOpenUsb()
        If Portlar.Contains(CekmecePortu) Then
            Using _SerialPort = My.Computer.Ports.OpenSerialPort(CekmecePortu, 9600)
                _SerialPort.Write("a")
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Cleans text for the 40-character display. Symbols become spaces, Turkish letters become
    ''' plain ASCII, path and time separators become "-", braces become parentheses, and line breaks
    ''' become three spaces. Hyphens are replaced with spaces before "/" is turned into "-", so
    ''' every "-" in the output comes from /, \ or :.
    ''' </summary>
    Public Function Turkcelestir(kod As String) As String
        kod = Replace(kod, "'", " ")
        kod = Replace(kod, "*", " ")
        kod = Replace(kod, "?", " ")
        kod = Replace(kod, "%", " ")
        kod = Replace(kod, "<", " ")
        kod = Replace(kod, ">", " ")
        kod = Replace(kod, "!", " ")
        kod = Replace(kod, "ı", "i")
        kod = Replace(kod, "Ü", "U")
        kod = Replace(kod, "ü", "u")
        kod = Replace(kod, "Ç", "C")
        kod = Replace(kod, "ç", "c")
        kod = Replace(kod, "Ğ", "G")
        kod = Replace(kod, "ğ", "g")
        kod = Replace(kod, "Ş", "S")
        kod = Replace(kod, "ş", "s")
        kod = Replace(kod, "ö", "o")
        kod = Replace(kod, "Ö", "O")
        kod = Replace(kod, "İ", "I")
        kod = Replace(kod, "&", " ")
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, "_", " ")
        kod = Replace(kod, "/", "-")
        kod = Replace(kod, "\", "-")
        kod = Replace(kod, ":", "-")
        kod = Replace(kod, "|", "")
        kod = Replace(kod, "{", "(")
        kod = Replace(kod, "}", ")")
        kod = Replace(kod, ControlChars.CrLf, "   ")
        Return kod
    End Function

    ''' <summary>
    ''' Only swaps Turkish letters for ASCII ones; punctuation and line breaks are kept.
    ''' </summary>
    Public Function PbtGosterge(kod As String) As String
        kod = Replace(kod, "ı", "i")
        kod = Replace(kod, "Ü", "U")
        kod = Replace(kod, "ü", "u")
        kod = Replace(kod, "Ç", "C")
        kod = Replace(kod, "ç", "c")
        kod = Replace(kod, "Ğ", "G")
        kod = Replace(kod, "ğ", "g")
        kod = Replace(kod, "Ş", "S")
        kod = Replace(kod, "ş", "s")
        kod = Replace(kod, "ö", "o")
        kod = Replace(kod, "Ö", "O")
        kod = Replace(kod, "İ", "I")
        Return kod
    End Function


    ''' <summary>
    ''' Uppercases first, then deletes symbols the fiscal device text should not contain, turns
    ''' braces into parentheses and line breaks into a single space. Unlike Temizle, it keeps "*"
    ''' and "-".
    ''' </summary>
    Public Function PbtTemizleKasa(kod As String, Optional nokta As Boolean = False) As String
        kod = UCase(kod)
        kod = Replace(kod, "'", "")
        kod = Replace(kod, "?", "")
        kod = Replace(kod, "%", "")
        kod = Replace(kod, "<", "")
        kod = Replace(kod, ">", "")
        kod = Replace(kod, "!", "")
        kod = Replace(kod, "&", "")
        kod = Replace(kod, "_", "")
        kod = Replace(kod, "+", "")
        kod = Replace(kod, ",", "")
        kod = Replace(kod, "/", "")
        kod = Replace(kod, "|", "")
        kod = Replace(kod, "{", "(")
        kod = Replace(kod, "}", ")")
        kod = Replace(kod, ControlChars.CrLf, " ")

        Return kod
    End Function

    ''' <summary>
    ''' Uppercases and deletes symbols for general codes and names. Dots are deleted only when nokta
    ''' is true, and line breaks become one space.
    ''' </summary>
    Public Function Temizle(kod As String, Optional nokta As Boolean = False) As String
        kod = UCase(kod)
        kod = Replace(kod, "'", "")
        kod = Replace(kod, "*", "")
        kod = Replace(kod, "?", "")
        kod = Replace(kod, "%", "")
        kod = Replace(kod, "<", "")
        kod = Replace(kod, ">", "")
        kod = Replace(kod, "!", "")
        kod = Replace(kod, "'", " ")
        kod = Replace(kod, "&", "")
        kod = Replace(kod, "-", "")
        kod = Replace(kod, "_", "")
        kod = Replace(kod, "+", "")
        If nokta Then kod = Replace(kod, ".", "")
        kod = Replace(kod, ",", "")
        kod = Replace(kod, "/", "")
        kod = Replace(kod, ControlChars.CrLf, " ")

        Return kod
    End Function

    ''' <summary>
    ''' Same deletions as Temizle, plus "|" removed and braces turned into parentheses.
    ''' </summary>
    Public Function TemizleKasa(kod As String, Optional nokta As Boolean = False) As String
        kod = UCase(kod)
        kod = Replace(kod, "'", "")
        kod = Replace(kod, "*", "")
        kod = Replace(kod, "?", "")
        kod = Replace(kod, "%", "")
        kod = Replace(kod, "<", "")
        kod = Replace(kod, ">", "")
        kod = Replace(kod, "!", "")
        kod = Replace(kod, "'", "")
        kod = Replace(kod, "&", "")
        kod = Replace(kod, "-", "")
        kod = Replace(kod, "_", "")
        kod = Replace(kod, "+", "")
        If nokta Then kod = Replace(kod, ".", "")
        kod = Replace(kod, ",", "")
        kod = Replace(kod, "/", "")
        kod = Replace(kod, "|", "")
        kod = Replace(kod, "{", "(")
        kod = Replace(kod, "}", ")")
        kod = Replace(kod, ControlChars.CrLf, " ")
        Return kod
    End Function


    ''' <summary>
    ''' Produces a width mask: after line breaks, hyphens and plus signs become spaces and double
    ''' spaces are merged once, each remaining non-space character becomes W. For example, AB-C
    ''' becomes WW W.
    ''' </summary>
    Public Function TemizleGetsize(kod As String) As String
        kod = kod.ToUpper
        kod = Replace(kod, ControlChars.CrLf, " ")
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, "+", " ")
        kod = Replace(kod, "  ", " ")
        Dim Sonuc As String = ""
        For i As Integer = 1 To kod.Length
            If Mid(kod, i, 1) <> " " Then
                Sonuc &= "W"
            Else
                Sonuc &= " "
            End If
        Next
        Return Sonuc
    End Function

    ''' <summary>
    ''' Same cleaning as Temizle. Blank or whitespace-only input returns an empty string instead of
    ''' spaces.
    ''' </summary>
    Public Function ClearText(kod As String, Optional nokta As Boolean = False) As String
        If kod.Trim.Length > 0 Then
            kod = UCase(kod)
            kod = Replace(kod, "'", "")
            kod = Replace(kod, "*", "")
            kod = Replace(kod, "?", "")
            kod = Replace(kod, "%", "")
            kod = Replace(kod, "<", "")
            kod = Replace(kod, ">", "")
            kod = Replace(kod, "!", "")
            kod = Replace(kod, "'", "")
            kod = Replace(kod, "&", "")
            kod = Replace(kod, "-", "")
            kod = Replace(kod, "_", "")
            kod = Replace(kod, "+", "")
            If nokta Then kod = Replace(kod, ".", "")
            kod = Replace(kod, ",", "")
            kod = Replace(kod, "/", "")
            kod = Replace(kod, " ", " ")
            kod = Replace(kod, ControlChars.CrLf, " ")
            Return kod
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' True only when a network is available and a ping to a fixed public host succeeds; any
    ''' exception gives False.
    ''' </summary>
    Public Function InternetBaglantisiVarmi() As Boolean
        Try
            If My.Computer.Network.IsAvailable Then
                Return My.Computer.Network.Ping("8.8.8.8")
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Pings only text that IsIp accepts as a four-part address; anything else, no network or an
    ''' exception gives False.
    ''' </summary>
    Public Function _ping(ipGelen As String) As Boolean
        Try
            If My.Computer.Network.IsAvailable Then
                If IsIp(ipGelen) Then
                    Return My.Computer.Network.Ping(ipGelen)
                Else
                    Return False
                End If

            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 or 0 rather than a Boolean. The anchored pattern requires four dotted octets, each
    ''' from 0 to 255.
    ''' </summary>
    Public Function IsIpPing(gelen As String) As Integer
        Dim ipre As String()
        Dim Count As Integer

        ipre = New String() {
        "^",
        "([01]?[0-9]?[0-9]|2[0-4][0-9]|25[0-5])\.",
        "([01]?[0-9]?[0-9]|2[0-4][0-9]|25[0-5])\.",
        "([01]?[0-9]?[0-9]|2[0-4][0-9]|25[0-5])\.",
        "([01]?[0-9]?[0-9]|2[0-4][0-9]|25[0-5])",
        "$"
    }

        If System.Text.RegularExpressions.Regex.IsMatch(gelen, String.Join(String.Empty, ipre)) Then
            Count = 1
        Else
            Count = 0
        End If
        Return Count
    End Function
    ''' <summary>
    ''' Requiring four dot-separated parts rejects the short forms IPAddress.TryParse would
    ''' otherwise accept, such as a single number, and also rejects IPv6 text.
    ''' </summary>
    Public Function IsIp(gelen As String) As Boolean
        Dim baglanan As Net.IPAddress
        If gelen.Split("."c).Length = 4 AndAlso Net.IPAddress.TryParse(gelen, baglanan) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks a 13-digit EAN check digit. The first 12 digits are read from right to left with
    ''' weights 3,1,3,... and the check digit is (10 - sum mod 10) mod 10. For 123456789012 the sum
    ''' is 92, so the check digit is 8. Shorter input fails in Substring and returns False through
    ''' the Catch.
    ''' </summary>
    Public Function IsChecksumEan13(eanBarcode As String) As Boolean
        Try
            Dim cs = eanBarcode.Substring(12, 1)
            eanBarcode = eanBarcode.Substring(0, 12)
            If eanBarcode.Length <> 12 Then Return False
            Dim sum As Long
            Dim x As Long = 1
            Dim x2 As Long = 3
            Dim switchXVal = False
            Dim n As Long
            If Long.TryParse(eanBarcode, n) Then
                For Each c As String In eanBarcode.Reverse
                    If switchXVal Then
                        sum += Long.Parse(c) * x
                    Else
                        sum += Long.Parse(c) * x2
                    End If
                    switchXVal = Not switchXVal
                Next
                n = sum Mod 10
            Else
                Return False
            End If

            Dim cSum As String
            If n <> 0 Then

                n = 10 - n
                cSum = n.ToString
            Else
                cSum = "0"
            End If

            If cs.ToString.Trim = cSum.ToString.Trim Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the EAN check digit. EAN-8 needs 7 digits and starts the right-to-left weights at 3,
    ''' EAN-13 needs 12 digits and also starts at 3 through x2. For 1234567 the sum is 60, so the
    ''' result is 12345670. A wrong length, type or non-digit text raises an exception.
    ''' </summary>
    Public Function Barkod_Checksum(eanBarcode As String, Optional eanType As Long = 8) As String

        Dim x As Long
        Dim x2 As Long
        Dim switchXVal As Boolean

        If eanType = 8 Then
            If eanBarcode.Length <> 7 Then Throw New Exception
            x = 3
            x2 = 1
            switchXVal = True
        ElseIf eanType = 13 Then
            If eanBarcode.Length <> 12 Then Throw New Exception
            x = 1
            x2 = 3
            switchXVal = False
        Else
            Throw New Exception
        End If

        Dim sum As Long
        Dim n As Long
        If Long.TryParse(eanBarcode, n) Then
            For Each c As String In eanBarcode.Reverse
                If switchXVal Then
                    sum += Long.Parse(c) * x
                Else
                    sum += Long.Parse(c) * x2
                End If
                switchXVal = Not switchXVal
            Next
            n = sum Mod 10

        Else
            Throw New Exception
        End If
        ' The & operator binds more loosely than subtraction, so 10 - n is worked out before the
        ' digit is appended.
        If n <> 0 Then Return (eanBarcode & 10 - n)
        Return (eanBarcode & "0")
    End Function

    ''' <summary>
    ''' Shows the question dialog modally and returns True only when it closes with DialogResult.OK.
    ''' </summary>
    Public Function SorSoru(soru As String, baslik As String, Optional sFromat As String = "", Optional yenidenDene As Boolean = False, Optional evetDooubleClick As Boolean = False, Optional hayirButonuVarmi As Boolean = True) As Boolean
        Using soruFrm As New SorMesajciFrm
            soruFrm.MesajMetni = soru
            soruFrm.MesajBasligi = baslik
            soruFrm.SFormat = sFromat
            soruFrm.YenidenDene = yenidenDene
            soruFrm.EvetDoubleClick = evetDooubleClick
            soruFrm.HayirButonuVarmi = hayirButonuVarmi
            If soruFrm.ShowDialog() = DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function

    ''' <summary>
    ''' Splits minutes into hours and zero-padded minutes: 135 becomes 2:15. IsNumeric is always
    ''' true for a Long, so the Else branch never runs.
    ''' </summary>
    Public Function SaatToDakika(gelen As Long) As String
        If IsNumeric(gelen) Then
            Dim Saat, Dakika As Long
            Saat = CInt_(gelen \ 60, 0)
            Dakika = gelen - (60 * Saat)
            Return Saat & ":" _
                & Dakika.ToString.PadLeft(2, "0"c)
        Else
            Return gelen.ToString
        End If
    End Function

    ''' <summary>
    ''' Returns the span from oldDate to newDate in the chosen unit. Totals other than ticks and
    ''' milliseconds are rounded to Integer by CInt_, and an unknown type returns 0.
    ''' </summary>
    Public Function TarihCikar(newDate As DateTimeOffset, oldDate As DateTimeOffset, type As String) As Long

        Dim deger As TimeSpan = newDate - oldDate

        Select Case type

            Case "tt"
                Return Clng_(deger.Ticks, 0)
            Case "milisaniye"
                Return Clng_(deger.TotalMilliseconds, 0)
            Case "saniye"
                Return CInt_(deger.TotalSeconds, 0)
            Case "dakika"
                Return CInt_(deger.TotalMinutes, 0)
            Case "saat"
                Return CInt_(deger.TotalHours, 0)
            Case "gun"
                Return CInt_(deger.TotalDays, 0)
            Case Else
                Return 0

        End Select

    End Function

    ''' <summary>
    ''' True as soon as any Win32_SoundDevice has at least one property, False when none is found or
    ''' the WMI query fails.
    ''' </summary>
    Public Function Play_device_found() As Boolean
        Try
            Dim strQuery As String = "SELECT * FROM Win32_SoundDevice"
            Dim objMOSRCH As New Management.ManagementObjectSearcher(strQuery)
            Dim objMOC As Management.ManagementObjectCollection = objMOSRCH.Get
            For Each objMO As Management.ManagementObject In objMOC
                For Each pd As Management.PropertyData In objMO.Properties
                    Return True
                Next
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A missing key is always added and saved. An existing key is overwritten only when update is
    ''' True. RefreshSection makes ConfigurationManager read the saved file again, but module fields
    ''' filled at load, such as Kultur, keep their start-up values.
    ''' </summary>
    Public Sub APPSETTING_GUNCELLE(key As String, value As String, Optional update As Boolean = False)
        Dim config As System.Configuration.Configuration = System.Configuration.ConfigurationManager.OpenExeConfiguration(System.Configuration.ConfigurationUserLevel.None)
        Dim settings As System.Configuration.KeyValueConfigurationCollection = config.AppSettings.Settings
        If settings(key) Is Nothing Then
            settings.Add(key, value)
            config.Save()
            System.Configuration.ConfigurationManager.RefreshSection("appSettings")
        Else
            If update Then
                settings(key).Value = value
                config.Save()
                System.Configuration.ConfigurationManager.RefreshSection("appSettings")
            End If

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Exact, case-sensitive match of the trimmed name against the registered printer list.
    ''' </summary>
    Public Function FindYazici(yazici As String) As Boolean
        Return TanimliYazicilar.Contains(yazici.Trim)
    End Function
    ''' <summary>
    ''' Checks an 11-digit identity number by recomputing digits 10 and 11. Digit 10 is (10 - (3
    ''' times the odd-position sum plus the even-position sum) mod 10) mod 10. With an odd sum of 1
    ''' and an even sum of 0, that is (10 - 3) mod 10 = 7. Digit 11 then uses digit 10 in its own
    ''' weighted sum.
    ''' </summary>
    Public Function Tcn(tc As String) As Boolean

        If Not IsNumeric(tc) Or tc.Length <> 11 Then Return False

        Dim Matris As Long
        Dim hesaplanan, ilkDokuz As Long
        Matris = Long.Parse(tc)

        ilkDokuz = Long.Parse(Left(tc, 9))
        'Kimlik No'nun 10. hanesini bulma hesaplaması
        Dim n1 = Long.Parse(Mid(tc, 1, 1))
        Dim n2 = Long.Parse(Mid(tc, 2, 1))
        Dim n3 = Long.Parse(Mid(tc, 3, 1))
        Dim n4 = Long.Parse(Mid(tc, 4, 1))
        Dim n5 = Long.Parse(Mid(tc, 5, 1))
        Dim n6 = Long.Parse(Mid(tc, 6, 1))
        Dim n7 = Long.Parse(Mid(tc, 7, 1))
        Dim n8 = Long.Parse(Mid(tc, 8, 1))
        Dim n9 = Long.Parse(Mid(tc, 9, 1))
        Dim n10 = ((10 - (((n1 + n3 + n5 + n7 + n9) * 3 + n2 + n4 + n6 + n8) Mod 10)) Mod 10)
        Dim n11 = ((10 - (((n2 + n4 + n6 + n8 + n10) * 3 + n1 + n3 + n5 + n7 + n9) Mod 10)) Mod 10)
        hesaplanan = ilkDokuz * 100 + n10 * 10 + n11
        If hesaplanan = Matris Then

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Checks a 10-digit tax number. Each of the first nine digits has (10 - position) added mod
    ''' 10, is multiplied by a power of two from 512 down to 2 and reduced mod 9. The sum then gives
    ''' the expected last digit as (10 - sum mod 10) mod 10.
    ''' </summary>
    Public Function Vkn(vn As String) As Boolean

        If Not IsNumeric(vn) Or vn.Length <> 10 Then Return False
        If vn.Length = 10 Then
            Dim i1 As Integer = (CInt_(Mid(vn, 1, 1), 0) + 9) Mod 10
            Dim i2 As Integer = (CInt_(Mid(vn, 2, 1), 0) + 8) Mod 10
            Dim i3 As Integer = (CInt_(Mid(vn, 3, 1), 0) + 7) Mod 10
            Dim i4 As Integer = (CInt_(Mid(vn, 4, 1), 0) + 6) Mod 10
            Dim i5 As Integer = (CInt_(Mid(vn, 5, 1), 0) + 5) Mod 10
            Dim i6 As Integer = (CInt_(Mid(vn, 6, 1), 0) + 4) Mod 10
            Dim i7 As Integer = (CInt_(Mid(vn, 7, 1), 0) + 3) Mod 10
            Dim i8 As Integer = (CInt_(Mid(vn, 8, 1), 0) + 2) Mod 10
            Dim i9 As Integer = (CInt_(Mid(vn, 9, 1), 0) + 1) Mod 10
            Dim vkn10 As Integer = CInt_(Mid(vn, 10, 1), 0)
            Dim c1 As Integer = (i1 * 512) Mod 9 'her sayi 2^9 mod9 hesaplanir
            Dim c2 As Integer = (i2 * 256) Mod 9 'Her sayi 2^8 mode 9 hesaplaniyor.
            Dim c3 As Integer = (i3 * 128) Mod 9
            Dim c4 As Integer = (i4 * 64) Mod 9
            Dim c5 As Integer = (i5 * 32) Mod 9
            Dim c6 As Integer = (i6 * 16) Mod 9
            Dim c7 As Integer = (i7 * 8) Mod 9
            Dim c8 As Integer = (i8 * 4) Mod 9
            Dim c9 As Integer = (i9 * 2) Mod 9
            'Istisna kontrol
            If i1 <> 0 And c1 = 0 Then c1 = 9
            If i2 <> 0 And c2 = 0 Then c2 = 9
            If i3 <> 0 And c3 = 0 Then c3 = 9
            If i4 <> 0 And c4 = 0 Then c4 = 9
            If i5 <> 0 And c5 = 0 Then c5 = 9
            If i6 <> 0 And c6 = 0 Then c6 = 9
            If i7 <> 0 And c7 = 0 Then c7 = 9
            If i8 <> 0 And c8 = 0 Then c8 = 9
            If i9 <> 0 And c9 = 0 Then c9 = 9

            Dim ctop = c1 + c2 + c3 + c4 + c5 + c6 + c7 + c8 + c9
            Dim nc As Integer
            'Son hane kontrol
            nc = CInt(ctop) Mod 10
            If nc = 0 Then nc = 0 Else nc = 10 - (nc Mod 10)

            'Kontrol
            If nc = vkn10 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts an existing file with the runas verb, which asks for elevation. If the user declines,
    ''' the exception is swallowed along with any other start failure; a missing file shows a
    ''' message.
    ''' </summary>
    Public Sub ProgramCalistir(program As String)
        Try

            If IO.File.Exists(program) Then
                Dim BaslatPYZ As New ProcessStartInfo
                BaslatPYZ.UseShellExecute = True
                BaslatPYZ.FileName = program
                BaslatPYZ.WindowStyle = ProcessWindowStyle.Normal
                BaslatPYZ.Verb = "runas"
                Process.Start(BaslatPYZ)
            Else
                Msg.Mesajiver(P_POS.Mesajci.MesajTuru.Hata, "PROGRAM_BULUNAMADI", program, False, 2000, "", "", "", P_POS.Mesajci.MesajKonumu.Ustte)
            End If
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Replaces each of six Turkish letters with the character at the same index in the first array
    ''' before the text goes to the type 2 display.
    ''' </summary>
    Public Function Trd(str As String) As String

        Dim tr As Char() = {"ð"c, "þ"c, "ý"c, "Þ"c, "Ý"c, "Ð"c}
        Dim eng As Char() = {"ğ"c, "ş"c, "ı"c, "Ş"c, "İ"c, "Ğ"c}
        Dim i As Integer
        For i = 0 To eng.Length - 1
            str = str.Replace(eng(i), tr(i))
        Next
        Return str
    End Function

    ''' <summary>
    ''' Matches on Form.Name, not the window caption, over all currently open forms.
    ''' </summary>
    Public Function FormAcikmi(formU As String) As Boolean
        Return Not IsNothing(Application.OpenForms().Cast(Of Form).FirstOrDefault(Function(x) x.Name = formU))
    End Function

    ''' <summary>
    ''' Converts only when IsNumeric accepts the value, otherwise returns the default; the
    ''' conversion itself uses the current culture.
    ''' </summary>
    Public Function CDec_(gelen As Object, Optional defaultDeger As Decimal = 0) As Decimal
        If IsNumeric(gelen) Then Return CDec(gelen) Else Return defaultDeger
    End Function

    Public Function CDbl_(gelen As Object, Optional defaultDeger As Double = 0) As Double
        If IsNumeric(gelen) Then Return CDbl(gelen) Else Return defaultDeger
    End Function

    ''' <summary>
    ''' Boolean-like text maps to 1 or 0 before CInt. CInt rounds half to even, so "2.5" gives 2 and
    ''' "12.6" gives 13.
    ''' </summary>
    Public Function CInt_(gelen As Object, Optional defaultDeger As Integer = 0) As Integer
        If IsNumeric(gelen) Then

            If UCase(gelen.ToString) = UCase("False") Then Return 0
            If UCase(gelen.ToString) = UCase("True") Then Return 1
            Return CInt(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    Public Function CUInt64_(gelen As Object, Optional defaultDeger As UInt64 = 0) As UInt64
        If IsNumeric(gelen) Then

            If UCase(gelen.ToString) = UCase("False") Then Return CType(0, UInt64)
            If UCase(gelen.ToString) = UCase("True") Then Return CType(1, UInt64)
            Return Convert.ToUInt64(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    Public Function Clng_(gelen As Object, Optional defaultDeger As Long = 0) As Long
        If IsNumeric(gelen) Then Return CLng(gelen) Else Return defaultDeger
    End Function

    ''' <summary>
    ''' Numeric 0 or 1 converts directly, and True or False text in any case is recognised. Other
    ''' numbers such as 2 fall through to the text checks and return the default.
    ''' </summary>
    Public Function CBool_(gelen As Object, Optional defaultDeger As Boolean = False) As Boolean
        If Not IsNothing(gelen) Then
            If (IsNumeric(gelen) AndAlso (CInt(gelen) = 0 Or CInt(gelen) = 1)) Then Return CBool(gelen)

            If UCase(gelen.ToString) = UCase("False") Then Return False
            If UCase(gelen.ToString) = UCase("True") Then Return True
            Return defaultDeger
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Any value IsDate rejects becomes IlkTarih, the earliest date SQL Server datetime accepts.
    ''' </summary>
    Public Function CDate_(gelen) As Date

        If IsDate(gelen) Then Return CDate(gelen) Else Return IlkTarih
    End Function

    ''' <summary>
    ''' Editor-changing handler that cancels the edit when the value is too long. Without a dot the
    ''' limit is 8 characters. With a dot, the limit is 9 digits before it and YuvarlamasayisiAlt
    ''' digits after it. A comma is not split, so such text falls under the 8-character rule.
    ''' </summary>
    Public Sub UzunOlamazAltYuvarlamadan(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If Not e.NewValue Is Nothing Then
            If e.NewValue.ToString.Split("."c).Length = 1 Then
                If e.NewValue.ToString.Length > 8 Then e.Cancel = True
            ElseIf e.NewValue.ToString.Split("."c).Length = 2 Then
                If e.NewValue.ToString.Split("."c)(0).Length > 9 Or e.NewValue.ToString.Split("."c)(1).Length > YuvarlamasayisiAlt Then e.Cancel = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same limits as UzunOlamazAltYuvarlamadan, but the number of decimal places comes from
    ''' Yuvarlamasayisi.
    ''' </summary>
    Public Sub UzunOlamazSatirYuvarlamadan(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If Not e.NewValue Is Nothing Then
            If e.NewValue.ToString.Split("."c).Length = 1 Then
                If e.NewValue.ToString.Length > 8 Then e.Cancel = True
            ElseIf e.NewValue.ToString.Split("."c).Length = 2 Then
                If e.NewValue.ToString.Split("."c)(0).Length > 9 Or e.NewValue.ToString.Split("."c)(1).Length > Yuvarlamasayisi Then e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Allows at most 3 characters without a dot and at most 2 decimal places with one, so values
    ''' like 100 or 12.50 pass and 1000 is refused.
    ''' </summary>
    Public Sub UzunOlamaz3Ten(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If Not e.NewValue Is Nothing Then
            If e.NewValue.ToString.Split("."c).Length = 1 Then
                If e.NewValue.ToString.Length > 3 Then e.Cancel = True
            ElseIf e.NewValue.ToString.Split("."c).Length = 2 Then
                If e.NewValue.ToString.Split("."c)(0).Length > 9 Or e.NewValue.ToString.Split("."c)(1).Length > 2 Then e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a six-character key from the two-digit year, zero-padded month and zero-padded day.
    ''' </summary>
    Public Function DateTimePickerDateString(dtp As Date) As String
        Dim Sonuc As String
        Sonuc = Mid(dtp.Year.ToString, 3, 2) & Mid(dtp.Month.ToString, 1, 2).PadLeft(2, "0"c) & Mid(dtp.Day.ToString, 1, 2).PadLeft(2, "0"c)
        Return Sonuc
    End Function


    ''' <summary>
    ''' Stops the send timer, then keeps asking the background worker to cancel and pumps UI
    ''' messages until IsBusy is false. It must run on the UI thread, and it only returns once the
    ''' worker's work method has finished.
    ''' </summary>
    Public Sub MerkezeGonderimiKapat()
        AnaFrm.GONDER_TIMMER.Enabled = False
        AnaFrm.GONDER_TIMMER.Stop()
        Application.DoEvents()

        AnaFrm.GONDER_WORK.CancelAsync()
        Do While AnaFrm.GONDER_WORK.IsBusy
            System.Windows.Forms.Application.DoEvents()
            AnaFrm.GONDER_WORK.CancelAsync()
            System.Windows.Forms.Application.DoEvents()
        Loop

    End Sub

    ''' <summary>
    ''' Turns the send timer back on after MerkezeGonderimiKapat; the worker is not started here.
    ''' </summary>
    Public Sub MerkezeGonderimiAc()
        AnaFrm.GONDER_TIMMER.Enabled = True
        AnaFrm.GONDER_TIMMER.Start()
    End Sub

    ''' <summary>
    ''' Returns a grid size as two numbers joined by "-". A perfect square gives its root twice: 9
    ''' gives 3-3. Otherwise b is the root rounded by CInt_ and s grows to cover the count: 10 gives
    ''' 3-4, or 4-3 with masalar. Zero is treated as 1.
    ''' </summary>
    Public Function EnBuyukOrtakBolen(gelen As Integer, Optional masalar As Boolean = False) As String
        If gelen = 0 Then gelen = 1
        Dim sayi = Math.Sqrt(gelen)
        If gelen Mod sayi = 0 Then
            Dim sayi2 = sayi
            Return sayi & "-" & sayi2
        Else
            Dim b As Integer = CInt_(sayi, 0)
            Dim s As Integer
            If b * b >= gelen Then
                s = b
            Else
                s = b + 1
            End If
            If Not masalar Then
                Return b.ToString & "-" & s.ToString
            Else
                Return s.ToString & "-" & b.ToString
            End If
        End If
    End Function

#Region "Miktar Tutar DECIMAL NOKTALI STRING OLARAK"
    ''' <summary>
    ''' Always uses a dot as the decimal separator and a comma for grouping, whatever the user's
    ''' culture: 1234.5 becomes 1,234.50 with two decimals.
    ''' </summary>
    Public Function StringFormat(gelen As Decimal) As String
        Return gelen.ToString("N" & YuvarlamasayisiAlt, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Case-insensitive match of the trimmed address against a fixed pattern; an ArgumentException
    ''' from the regex gives False.
    ''' </summary>
    Public Function IsEmai(emailAddress As String) As Boolean
        Dim pattern As String = "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z"
        Dim emailAddressMatch As Boolean

        Try
            emailAddressMatch = System.Text.RegularExpressions.Regex.IsMatch(emailAddress.Trim(), pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Catch e As ArgumentException
            Return False
        End Try

        Return emailAddressMatch

    End Function


    ''' <summary>
    ''' Drops zero, negative and non-numeric parts from a discount chain and joins the rest with
    ''' "+": 10+0+abc+5 becomes 10+5. Blank input returns an empty string.
    ''' </summary>
    Public Function IskontoDuzenle(gelen As String) As String

        If gelen.Trim <> "" Then
            Dim Sonuc As String = String.Empty

            For Each Iskonto In Split(gelen, "+")
                If CDec_(Iskonto, 0) > 0 Then
                    If Sonuc <> "" Then Sonuc &= "+" & Iskonto Else Sonuc = Iskonto
                End If
            Next

            Return Sonuc
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Saves the image bytes as a JPEG at quality oran under URUN_RESIM, named by the row's ID. The
    ''' folder must already exist, because Bitmap.Save does not create folders.
    ''' </summary>
    Public Sub ResmiKaydet(ByRef row As DataRow, ByRef data As Byte(), oran As Integer)

        Using bm As New Bitmap(New IO.MemoryStream(data))
            Dim encoder As Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
            Dim myEncoder As Imaging.Encoder = Imaging.Encoder.Quality
            Dim myEncoderParameters As New Imaging.EncoderParameters(1)
            Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, oran)
            myEncoderParameters.Param(0) = myEncoderParameter
            bm.Save(Application.StartupPath & "\URUN_RESIM\" & row.Item("ID").ToString & ".jpg", encoder, myEncoderParameters)

        End Using

    End Sub

    ''' <summary>
    ''' Looks up the codec for the given format by FormatID and returns Nothing when none matches.
    ''' </summary>
    Private Function GetEncoder(format As Imaging.ImageFormat) As Imaging.ImageCodecInfo
        Dim codecs As Imaging.ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageDecoders()
        Dim codec As Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function
#End Region

    ''' <summary>
    ''' Entities are decoded first, so encoded tags become real tags and are then stripped.
    ''' Whitespace between tags is merged, line-break tags become newlines, and every other tag is
    ''' removed. With enterTemizle, the newlines are then turned into spaces.
    ''' </summary>
    Public Function HtmlToPlainText(html As String, enterTemizle As Boolean) As String
        Dim trasportReg As New System.Text.RegularExpressions.Regex("<(br|BR)\s{0,1}\/{0,1}>", System.Text.RegularExpressions.RegexOptions.Multiline)
        Dim etiketReg As New System.Text.RegularExpressions.Regex("<[^>]*(>|$)", System.Text.RegularExpressions.RegexOptions.Multiline)
        Dim boslukReg As New System.Text.RegularExpressions.Regex("(>|$)(\W|\n|\r)+<", System.Text.RegularExpressions.RegexOptions.Multiline)
        Dim sonuc = html
        sonuc = System.Net.WebUtility.HtmlDecode(sonuc)
        sonuc = boslukReg.Replace(sonuc, "><")
        sonuc = trasportReg.Replace(sonuc, Environment.NewLine)
        sonuc = etiketReg.Replace(sonuc, String.Empty)
        If enterTemizle Then sonuc = sonuc.Replace(ControlChars.NewLine, " ")
        Return sonuc
    End Function

    ''' <summary>
    ''' Up to 804 wide, the form is placed at AcilanFormLeft with width SatirWidth plus 45, so the
    ''' default 385 gives 430. Wider than that, the form is fixed at 804 and centred: a 1920-pixel
    ''' screen gives a left edge of 558.
    ''' </summary>
    Public Sub SetLocation(form As Form)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, AcilanFormTop)
            form.Width = SatirWidth + 45
        Else
            form.Location = New Point((ScreenW - 804) \ 2, AcilanFormTop)
            form.Width = 804
        End If
    End Sub

    ''' <summary>
    ''' Same sizing rule as SetLocation, with a caller-supplied top.
    ''' </summary>
    Public Sub SetLocationTop(form As Form, top As Integer)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, top)
            form.Width = SatirWidth + 45
        Else
            form.Location = New Point((ScreenW - 804) \ 2, top)
            form.Width = 804
        End If
    End Sub

    ''' <summary>
    ''' Returns True and shows a warning when the table is open on another PC and either collection
    ''' has started there or the table has no unclosed POS_GECICI row. False means the table is free
    ''' here, or open elsewhere but still holding open lines.
    ''' </summary>
    Public Function KontrolMasaAcikVeBos(gelenMasaId As Long, gelenMasaAdi As String) As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim masaHangiPCdeAcik As String = String.Empty
            Dim kimMasayiKullaniyor As String = String.Empty
            Dim tahsilataBaslandiMi As Boolean = False

            ' PcId in the query leaves this PC out of the search. The PC name, user name and
            ' collection flag shown in the warnings come from the variables passed to IsFind.
            If DblLocal.IsFind("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI,POS_ACIK.TAHSILAT FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, masaHangiPCdeAcik, kimMasayiKullaniyor, tahsilataBaslandiMi) Then
                If CBool_(tahsilataBaslandiMi, False) Then
                    MasaTahsilataBasladiUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor)
                    Return True
                Else
                    If Not DblLocal.IsFind("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0") Then
                        MasaAcikUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor)
                        Return True
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True and warns only when the table is open on another PC and still has unclosed
    ''' POS_GECICI rows; the optional extra note is passed on to the dialog.
    ''' </summary>
    Public Function KontrolMasaAcikVeDolu(gelenMasaId As Long, gelenMasaAdi As String, Optional ekMesaj As String = "") As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim masaHangiPCdeAcik As String = String.Empty
            Dim kimMasayiKullaniyor As String = String.Empty

            If DblLocal.IsFind("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, masaHangiPCdeAcik, kimMasayiKullaniyor) Then
                If DblLocal.IsFind("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0") Then
                    MasaAcikUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor, ekMesaj)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The translated text gets the PC name as {0}, the table name as {1} and the user as {2}; an
    ''' extra note is translated and shown only when it is given.
    ''' </summary>
    Private Sub MasaAcikUyariMesajiVer(gelenMasaAdi As String, masaHangiPCdeAcik As String, kimMasayiKullaniyor As String, Optional ekMesaj As String = "")
        Using frm As New BilgilendirFrm
            If ekMesaj <> "" Then frm.EkAcikalama = Dil.Cevir(ekMesaj, False)
            frm.METIN.Text = String.Format(Dil.Cevir("MASA_BASKA_BIR_KULANICI_EKRANINDA_ACIK", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Same dialog as MasaAcikUyariMesajiVer, using the collection-started message key.
    ''' </summary>
    Private Sub MasaTahsilataBasladiUyariMesajiVer(gelenMasaAdi As String, masaHangiPCdeAcik As String, kimMasayiKullaniyor As String, Optional ekMesaj As String = "")
        Using frm As New BilgilendirFrm
            If ekMesaj <> "" Then frm.EkAcikalama = Dil.Cevir(ekMesaj, False)
            frm.METIN.Text = String.Format(Dil.Cevir("MASADA_TAHSILAT_BAŞLADI", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Turns every comma into a dot and trims the result: "12,5 " becomes "12.5".
    ''' </summary>
    Public Function VirgulToNokta(gelen As String) As String
        Return gelen.Replace(",", ".").Trim
    End Function

    ''' <summary>
    ''' Joins only the values, in the table's key order, which Hashtable does not define.
    ''' </summary>
    Public Function HastableToString(input As Hashtable, delimiter As String) As String
        Return String.Join(delimiter, (From name As Object In input.Keys Select Convert.ToString(input(name))).ToArray())
    End Function

    ''' <summary>
    ''' Writes one log row for a permission use. CInt_ turns the Boolean satirMi into 1 or 0, and
    ''' the extra information is added in braces after the translated question text.
    ''' </summary>
    Public Sub KaydetPosYetkiIslemleri(id As Long, masaId As Long, satirMi As Boolean, sorunalYetki As String, yetkiyiKullanan As Long, Optional ekbilgi As String = "")
        Dim kayit As New Hashtable
        kayit.Add("ID", 0)
        kayit.Add("POS_GECICI", id)
        kayit.Add("SATIR", CInt_(satirMi, 0))
        kayit.Add("POS_YETKI_SORUSU", Dil.Cevir(sorunalYetki, False) & If(ekbilgi <> "", "{" & ekbilgi & "}", ""))
        kayit.Add("KULLANICI", Kullanici)
        kayit.Add("YETKILI_KULLANICI", yetkiyiKullanan)
        kayit.Add("MASA", masaId)
        kayit.Add("IS", "S")
        kayit.Add("TABLO", "POS_YETKILI_ISLEMLERI")
        Using dbl As New DataLayer
            dbl.Save(New ArrayList From {kayit}, "SIFRE_SOR", Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' Runs POS_Z_RAPORU_AL with the PC, the current time, the location and the user name as named
    ''' parameters and returns its integer result. The local H hides the module field of the same
    ''' name.
    ''' </summary>
    Public Function KasadanZRaporuAlindiPostanRaporAl() As Integer
        Dim H As New Hashtable
        H.Add("PC_ID", PcId)
        H.Add("OTOMATIK_Z_GUNU", Date.Now)
        H.Add("LOKASYON", Lokasyon)
        H.Add("KULLANICI", KullaniciAd)
        Return DblLocal.GetInt("POS_Z_RAPORU_AL", H)
    End Function

    ''' <summary>
    ''' Shuffles the digits 0 to 9 by drawing a random index from the remaining list and moving that
    ''' digit over until one is left, which is appended directly. Each call creates a new Random.
    ''' </summary>
    Public Function SifreRakamSirasiVer() As ArrayList
        Dim Sonuc As New ArrayList From {0, 1, 2, 3, 4, 5, 6, 7, 8, 9}
        Dim Gelen As New ArrayList
        Dim rastgele As New Random
        While Gelen.Count < 10
            If Sonuc.Count > 1 Then
                Dim sira As Integer = rastgele.Next(0, Sonuc.Count)
                If Not Gelen.Contains(Sonuc(sira)) Then
                    Gelen.Add(Sonuc(sira))
                    Sonuc.Remove(Sonuc(sira))
                End If
            Else
                Gelen.Add(Sonuc(0))
                Sonuc.Remove(0)
            End If
        End While
        Return Gelen
    End Function

    ''' <summary>
    ''' Joins with commas without escaping, so a value that contains a comma comes back as two items
    ''' through StringToList.
    ''' </summary>
    Public Function ListToString(list As List(Of String)) As String
        Return String.Join(",", list)
    End Function

    ''' <summary>
    ''' Splits on commas and converts each part to T with Convert.ChangeType in the current culture.
    ''' Empty or whitespace-only input returns Nothing, not an empty list.
    ''' </summary>
    Public Function StringToList(Of T)(temp As String) As List(Of T)
        Dim template As List(Of T) = Nothing
        If temp.Trim <> String.Empty Then
            For Each str In temp.Split(CChar(","))
                If IsNothing(template) Then
                    template = New List(Of T)
                End If
                template.Add(CType(Convert.ChangeType(str, GetType(T)), T))
            Next
        End If
        Return template
    End Function

    ''' <summary>
    ''' Ignores case and all spaces, so "tek kart" also counts.
    ''' </summary>
    Public Function TextIsTekkart(value As String) As Boolean
        Return If(value.Trim.Replace(" ", "").ToUpper = "TEKKART", True, False)
    End Function

    ''' <summary>
    ''' Accepts r,g,b text, reading the first three parts with non-numeric ones taken as 0, or any
    ''' text ColorTranslator.FromHtml understands. Any failure, such as a component of 300, gives
    ''' black.
    ''' </summary>
    Public Function ColorTranslatorFromHtml(gelen As String) As Color
        Try
            Dim rgb = gelen.Split(","c)
            If rgb.Length >= 3 AndAlso IsNumeric(rgb(0)) Then
                Return Color.FromArgb(CInt_(rgb(0), 0), CInt_(rgb(1), 0), CInt_(rgb(2), 0))
            Else
                Return ColorTranslator.FromHtml(gelen)
            End If
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function
End Module
