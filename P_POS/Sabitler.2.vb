' Holds the program's shared state and a set of helper routines in one module, so every form reads
' and writes the same values. The state covers the session (user, location, PC, open table),
' settings loaded elsewhere, display metrics, colors, and the shared service and data-layer
' instances. The helpers include safe conversions, the rounding rules, text cleaning, SQL date
' literals, barcode and tax-number checks, button styling, and checks for whether a table is open
' on another PC. Several rounding and formatting helpers read BankaciYuvarlamasi and the precision
' fields, so those settings must be loaded before totals are computed. The field initializers run
' when the module is first used and read the Language and ESZAMANLAMA app settings, so both keys
' must exist.
Imports System.Configuration
Imports System.Text.RegularExpressions
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Extensions.Extensions
Imports Utility
Imports Utility.Enumlar

Module Sabitler

    Public DataVersiyonu As Double = 0
    Public DataVersiyonuServer As Double = 0
    Public IlogItem As log4net.ILog

    Public GetLog As New Log4
    Public Msg As New Mesajci
    ''' <summary>
    ''' Several fields here hold the single shared instance returned by each class's GetInstance.
    ''' Every part of the program that reads them therefore works on the same object rather than a
    ''' copy.
    ''' </summary>
    Public HataYaz As LogFile = LogFile.GetInstance
    Public Conv As CastConvert = CastConvert.GetInstance()
    ''' <summary>
    ''' Built from the Language app setting when the module first loads. A missing key makes
    ''' ToString fail during module initialization, and then no member of the module can be used.
    ''' </summary>
    Public Kultur As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture(System.Configuration.ConfigurationManager.AppSettings("Language").ToString)
    ''' <summary>
    ''' Resources are looked up under the base name P_POS.Login in the assembly that contains
    ''' AnaFrm, so resource files must be embedded under that name.
    ''' </summary>
    Public ResourceManeger As New System.Resources.ResourceManager("P_POS.Login", GetType(AnaFrm).Assembly)
    Public Dil As Language = Language.GetInstance
    Public SabitText As SabitTexList = SabitTexList.GetInstance
    Public Yetki As YetkiSabitleri = YetkiSabitleri.GetInstance
    Public CommandTimeoutLocal As Integer = 60
    Public CommandTimeoutServer As Integer = 90
    Public YemekCekiKdvOrani As Decimal = 10
    Public DigiWindows As DigiWin
    ''' <summary>
    ''' Evaluated once at load. The value must be exactly "EVET" after trimming, and the comparison
    ''' is case-sensitive. Changing the setting later through APPSETTING_GUNCELLE does not recompute
    ''' this field.
    ''' </summary>
    Public HasEszamanlama As Boolean = ConfigurationManager.AppSettings("ESZAMANLAMA").ToString.Trim = "EVET"
    ''' <summary>
    ''' Both data layers are created once at load. Apart from CariRiskBakiyesi, the database helpers
    ''' in this module never touch DblServer.
    ''' </summary>
    Public DblLocal As LocalDataLayerBase = New LocalDataLayerBase
    Public DblServer As ServerDataLayerBase = New ServerDataLayerBase
    Public PrintFastReport As FastreportClas = FastreportClas.GetInstance
    Public NetTarihi As DateTime
    Public MasaSonIslemGoren As Long = 0
    Public MasaSuAnAcikOlan As Long = 0
    Public IsRestorant As Boolean = True 'Info : Ticari yada Perakende olduğnu bilmek için fiyatlar adet adet yada kı-ba fiyatları olacağı için lazım oluyor
    Public PcKapanacakmi As Boolean = False
    Public IlilceUstidkontrol As New Hashtable
    Public H As Hashtable = New Hashtable
    Public S As Hashtable = New Hashtable

    Public KendiYazicisi As String = String.Empty
    ''' <summary>
    ''' Assigning Nothing to a Long stores 0, so this field and the PcId and PcGrupId fields below
    ''' start at zero.
    ''' </summary>
    Public PosYetki As Long = Nothing

    Public YuzTanima As Boolean
    Public IsDizayn As Boolean = False
    Public AcilanFormLeft As Integer = 80
    Public AcilanFormHeight As Integer = 438
    Public AcilanFormTop As Integer = 1
    Public Screen As System.Windows.Forms.Screen
    Public LokasyonSecimi As Boolean = False

    Public ConLokasyon As Long
    Public ConKasa As Long
    Public ConRestorant As Boolean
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
    Public PostaSatirBirlestirme As Boolean
    Public IslemSiraNo As Integer
    Public Kackullanici As Integer = 1
    Public PostaKisaSifre As Boolean
    Public PosRenkBeden As Boolean
    Public PosHizliVarsayilanBirim As Boolean = False
    Public PosStokArama As String = "POS_STOK_ARAMA"
    Public DepFisleriniHariciYaziciyaYaz As Boolean
    Public HediyeCekiUretimi As Boolean
    Public HediyeCekiLimitleri As New List(Of HediyeCekibilgi)
    Public HediyeCekiUretimLimitiKatlariKullanilir As Boolean
    Public TahsilattanSonraKasayaYaz As Boolean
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
    Public DefaultFisTipi As Integer = 0
    Public SatisFiyatiniPersonelFiyatindanAlir As Boolean = False
    Public SaticiSecmekMecburmu As Boolean = False
    Public IptalAdisyonu As Boolean = False
    Public MutfakIptalleriAdisyonYazicisindanDaCikar As Boolean = False
    Public PosEkranindaSadeceVarsayilanAdresler As Boolean = False
    Public PosTahsilattaParayaKonumlan As Boolean = False
    Public IkinciEkranNo As Integer = 2
    Public IkinciEkrandaUrunlerPaneli As Boolean = True
    Public StokSeviyeUyarisi As Int32 = 1

    Public PosGostergeKacKarekter As Integer = 40
    Public PosTeraziPortu As String = "COM7"
    Public CekmecePortu As String = "BOS"
    Public YemekSepetiEntegrasyonuVarmi As Boolean = False
    Public NorsatiaPaketEntegrasyonuVarmi As Boolean = True
    Public BurdanbiEntegrasyonuVarmi As Boolean = True
    Public ZayiGorunurmu As Boolean = False
    Public DovizKurSecimiId As Long
    Public VarsayilanEFaturaTipi As Integer = 1 'Basılı
    Public AdisyonKopyaSayisi As Integer = 1
    Public PaketKopyaSayisi As Integer = 1
    Public RaporKopyaSayisi As Integer = 1
    Public MutfakKopyaSayisi As Integer = 1
    Public EtiketKopyaSayisi As Integer = 1
    Public EszamalamaEtiketId As Long = 0
    Public MaliYaziciSor As Boolean = False

    Public FaturaKopyaSayisi As Integer = 1
    Public IrsaliyeKopyaSayisi As Integer = 1
    Public GiderPusulasiKopyaSayisi As Integer = 1
    Public DigiDosyaBaslangici As String
    Public DigiDosyaYolu As String
    Public BizerbaDosyaYolu As String
    Public Dotmatrix As Boolean
    Public DotmatrixMaliAdisyon As Boolean
    Public DotmatrixFis As Boolean
    Public DotmatrixAdisyon As Boolean

    ''' <summary>
    ''' This is the SQL Server minimum datetime. It is converted to text and parsed back under the
    ''' current culture. CDate_ returns it for input that is not a date, so callers can test against
    ''' it instead of Nothing.
    ''' </summary>
    Public IlkTarih As Date = Date.Parse(System.Data.SqlTypes.SqlDateTime.MinValue.ToString)

    Public Dara As Decimal = 0
    ''' <summary>
    ''' The serial port names are read once at startup. A port plugged in later is not in this
    ''' array, and CashBoxOpen then falls back to the printer path.
    ''' </summary>
    Public Portlar() As String = System.IO.Ports.SerialPort.GetPortNames
    Public GarsoniyeBarkodu As String = String.Empty
    Public GarsoniyeUygulamaAltSiniri As Decimal
    Public GarsoniyeKisiSayisiBarkodu As String = String.Empty
    Public GarsoniyeUrundeHapyHoursVarsaUygulanmaz As Boolean
    Public HediyeCekiBarkodu As String = String.Empty
    Public GarsoniyeFiyati As Decimal = 0
    Public GarsoniyeKisiSayisindan As Boolean = False
    Public PosKisisayisiZorunlu As Boolean = False 'Kasadada adisyon almadan önce masa kapatılırken mutlaka kişi sayısının sorulup girilmesi gerekrmi?
    Public DevirMasrafKarti As Long
    Public CariIskontosuIcinFisAltLimiti As Decimal
    Public GarsoniyeVarmi As Boolean = False
    Public GarsoniyeUygulananBolumler As New List(Of Long)   'hangi bölümlerde garsoniye varmı?
    Public MasaAdiSorulacakBolumler As New List(Of Long)   'adisyon alınırken masa adı sorulacak bölüler
    Public IkramEdilemezUrunler As New List(Of Long)
    Public IndirimYapilamazUrunler As New List(Of Long)
    Public IndirimYapilamazFiyatlar As New List(Of Long)
    Public MutfakYazicilariListesi As List(Of MutfakYazici)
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
    Public VarsayilanEntagrasyonCariGrubu As Long
    Public VarsayilanCariGrupLokasyon As Long
    Public TeraziTutarBayragi As String
    Public TeraziAdetBayragi As String
    Public TeraziTartimBayragi As List(Of String)
    ''' <summary>
    ''' Yuvarlamasayisi sets the line-level precision used by YuvarlaSatir and
    ''' UzunOlamazSatirYuvarlamadan. YuvarlamasayisiAlt sets the total-level precision used by
    ''' Yuvarla, StringFormat and UzunOlamazAltYuvarlamadan.
    ''' </summary>
    Public Yuvarlamasayisi As Integer = 2
    Public YuvarlamasayisiAlt As Integer = 2
    Public YuvarlamaSayisiDoviz As Integer
    ''' <summary>
    ''' Chooses MidpointRounding.ToEven when True and AwayFromZero when False in every Yuvarla
    ''' function except YuvarlaDovizVirgulsuz, which always floors.
    ''' </summary>
    Public BankaciYuvarlamasi As Boolean
    Public VarsayilanCari As Long
    Public VarsayilanCariAdres As Long

    Public VarsayilanProje As Long
    Public MerkeziPaketAlir As Boolean = False

    Public FiyatSorulacakBirim As New List(Of Long)
    Public PuaninParasalKarsiligi As Decimal
    Public PuanKartId As Long
    Public KupunKartId As Long = 119

    Public IlIlce As Long = 0
    Public PosIsk1 As Int32
    Public PosIsk2 As Int32
    Public PosIsk3 As Int32
    Public PosIsk4 As Int32
    Public PosArt1 As Int32
    Public PosArt2 As Int32
    Public PosArt3 As Int32
    Public PosArt4 As Int32
    Public PosIskontoUstLimit As Decimal
    Public PosArttirimUstLimit As Decimal
    Public MasadaAdisyonNumarasi As Boolean
    Public PersonelinGorecegiBolum As New List(Of Long)
    Public PosCarpan5 As Decimal
    Public PosCarpan6 As Decimal
    Public PosCarpan7 As Decimal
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
    Public MerkeziPaketSistemi As Boolean
    Public LokasyonStokKisitlamasiVarmi As Boolean
    Public HediyeCekiKullanimLimiti As Decimal = 0

    Public Re As Boolean = False
    Public Rt As Boolean = False
    Public R As Boolean = False
    Public P As Boolean = False
    Public Ts As Boolean = False
    Public Gl As Boolean = False
    Public Ysl As Boolean = False
    Public Trnd As Boolean = True
    Public Mgrs As Boolean = True
    Public EAdisyon As Boolean = True
    Public Seti As Int16
    Public Ci As Boolean = False
    Public MarsVar As Boolean = False
    Public BurdanbiStatusx As Int32 = 0
    Public BurdanbiTasimaStokBarkod As String
    Public BurdanbiPosetStokBarkod As String
    Public TanimsizUrunBarkodu As String
    Public MusteriKartBaslangici As String
    Public PosMusteriOzelGunIndirimOrani As Integer
    Public PosMutfakYaziciPc As Long = Nothing
    Public PosTeraziYoksaTutar As Boolean

    'Pos Numaralandirma
    Public SayiFormatiToplam As String = "{0:n2}"
    ''' <summary>
    ''' These are composite format strings for String.Format. For example, String.Format("{0:n2}",
    ''' 1234.5) gives "1,234.50" under an English culture; separators follow the culture in use.
    ''' </summary>
    Public SayiFormatiSatir As String = "{0:n4}"

    ''' <summary>
    ''' Only the primary screen's size is captured, and only once. SetLocationCenter and the
    ''' SetLocation* routines place forms on that screen even when they are shown elsewhere.
    ''' </summary>
    Public ScreenW As Int32 = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
    Public ScreenH As Int32 = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
    Public VarsayilanFont As String = "Segoe UI"
    Public VarsayilanFontSize As Single = 8.25
    Public VarsayilanFontSizeBuyuk As Int64 = 10
    Public UrunYaziEnbuyukFont As Int32 = 16
    Public Font As System.Drawing.Font
    Public FontBuyuk As System.Drawing.Font
    Public FontGrid As New System.Drawing.Font("Segoe UI Semibold", 10, FontStyle.Bold)

    Public PcId As Long = Nothing
    Public PcGrupId As Long = Nothing
    Public PcAd As String = String.Empty
    Public PcKod As String = String.Empty
    Public PcKodGrup As String = String.Empty
    Public Zaman As String = String.Empty
    Public ESeriNolar As EBelgeSeriNolar
    Public TarihSaat As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Public TahsilatButonlariInfoListData As List(Of BankaPosInfo)
    Public FisTipleriData As DataTable

    Public Sifreler As New List(Of String)
    Public SesVerebilirmi As Boolean = True
    Public Sehemalar As New Hashtable

    Public TanimliYazicilar As New List(Of String)

    Public FontSizeTahsilat As Integer = 0

    Public KlavyeButon As New KeyboardManager 'Klavye Buton bu buton kolay erişimin sağlanması için

    Public IsTeraziSabitDaraTanimi As Int16 = -1
    Public IskontoTanimlariKullanilirmi As Boolean
    Public AltUrunSecildigindeEkraniKapat As Boolean
    Public HediyeCekiGecerlilikSuresi As Int32
    Public HediyeCekiKullanildiysaUretme As Boolean
    Public PosAutocomplateYok As Boolean
    Public GrupNotlariOtomatikAcilir As Boolean
    Public CariKartBaslangicKoduOlmadanCariArama As Boolean
    Public BekleyenleriBirlestirmeSorusu As Boolean
    Public BekleyenleriBirlestirYapilmaz As Boolean
    Public BirlikteSatlanlariOtomatikAcma As Boolean
    Public PaketServisMutfagaYazilmaz As Boolean
    Public PaketMutfakYazicisiOlarak3NoluYazici As Boolean = True
    Public IkinciEkranZeminRengiBeyazOlsun As Boolean
    Public AsortiliUrunSatilincaAltBarkodlarSatilir As Boolean
    Public LisansIrsaliye As Boolean = False
    Public CekmeceYazildiktanSonraAcilir As Boolean = False
    Public IstihbaratiOlanUrunler As List(Of IdAdDto)
    Public PosStokIstihbaratiDegisebilirmi As Boolean
    Public YemekSepetiOnlineTahsilatId As Long
    Public GetirOnlineTahsilatId As Long
    Public BurdanbiOnlineTahsilatId As Long
    Public TrendYolOnlineTahsilatId As Long
    Public MigrosOnlineTahsilatId As Long
    Public UrunSecilerekTahsilatYapilamaz As Boolean
    Public ZRaporuAlindigindaBosaltilacakKartTuru As Long
    Public KartOkutuldugundaPaketteAra As Boolean
    Public PaketServisindeGarsoniyeUygulanir As Boolean
    Public GunNoGunlukVerilir As Boolean
    Public TahsilatEkraniGruplu As Boolean
    Public LokasyonlarKisayolUrunSiralamasiniAlir As Boolean
    Public PostanCariTanitirkenSmsOnayiAlinir As Boolean
    Public BirlikteSatilanlarinFiyatlariniDatadanAl As Boolean
    Public BiNorsatiaPaketOtomatikPark As Boolean
    Public YemekSepetiOtomatikPark As Boolean
    Public GetirOtomatikPark As Boolean
    Public TrendyolOtomatikPark As Boolean
    Public MigrosOtomatikPark As Boolean

    ''' <summary>
    ''' Each table color is parsed once through ColorTranslatorFromHtml. A bad value would become
    ''' black rather than raise an error at startup.
    ''' </summary>
    Public MasaBos As Color = ColorTranslatorFromHtml("#9370db") 'Boş
    Public Masa030 As Color = ColorTranslatorFromHtml("#cd9b7e")
    Public Masa3060 As Color = ColorTranslatorFromHtml("#8b644b")
    Public Masa6090 As Color = ColorTranslatorFromHtml("#8b4512")
    Public Masa90Arti As Color = ColorTranslatorFromHtml("#66023C")
    Public MasaSonIslem As Color = ColorTranslatorFromHtml("#dc143c")
    Public MasaRenkAdisyonYazildi As Color = ColorTranslatorFromHtml("#3cb371")
    Public MasaRenkMouseDown As Color = ColorTranslatorFromHtml("#ffd700")
    Public MasaRenkRezervasyon As Color = ColorTranslatorFromHtml("#8b4513")

    Public SeciliUrunRenk As Color = ColorTranslatorFromHtml("#ffdead")
    Public SatirWidth As Int32 = 385
    Public SatirYatay As Boolean = False

    Public EkranXmlVarmi As Boolean

    Public SifreUzunlugu As Int32 = 6
    Public NorsatiaPaketKod As String
    Public SifreKaristirma As Boolean = False
    Public IsTekkart As Boolean = False
    Public TekkartKullaniciAd As String = String.Empty
    Public TekkartSifre As String = String.Empty
    Public SandalyeRenkleri As Dictionary(Of Integer, System.Drawing.Color)
    Public OtomatikZRaporu As OtomatikZRaporuAl
    Public KuponKullanilaBilirmi As New KuponDurumu
    Public EskiFisBarkoduOkutulmadanIadeYapilmaz As Boolean
    Public NakitKasalar As List(Of Long)
    ''' <summary>
    ''' Backing field for Lokasyon. Writing it directly skips the StokSeviyeUyarisi refresh that the
    ''' property setter performs.
    ''' </summary>
    Private _lokasyon As Long
    Public TempMaslar As String
    Public TempAcikMasalar As String = String.Empty
    Public TempPaketServis As String
    Public TempPark As String
    Public TempNakit As String
    Public kartOkuyucuPortu As String = String.Empty
    Public kartOkuyucuVarmi As Boolean = False
    Public VarsayilanCariToplamaUrunPromasyonundanYararlani As Boolean = False
    Public VarsayilanCariUruneUrunPromasyonundanYararlanir As Boolean = False
    Public EszamalamadaFinansDetayAliniyormu As Boolean = True

    ''' <summary>
    ''' Finds a record flagged as loaded on the cash register by its id. The id is matched by
    ''' absolute value, so 5 and -5 return the same record. An unknown id returns an object with
    ''' Yuklumu False and Id 0.
    ''' </summary>
    Public Function YemekCekiInfo(value As Long) As YemekCekiId
        ' The list is loaded from CARI on the first call only. If that query returns nothing, an
        ' empty list stays cached and later calls do not query again.
        If IsNothing(_yazarkasadaYukluYemekCekleri) Then
            _yazarkasadaYukluYemekCekleri = New List(Of YemekCekiId)
            Dim data = DblLocal.GetDataTable("SELECT ID,BANAK_AQ FROM CARI WHERE YAZARKASADA_YUKLU = 1")
            If data.NotNothing Then
                For Each row As DataRow In data.Value.Rows
                    ' Clng_ turns a DBNull or non-numeric ID or BANAK_AQ into 0 instead of
                    ' throwing.
                    _yazarkasadaYukluYemekCekleri.Add(New YemekCekiId With {.Id = Clng_(row("ID"), 0), .Aq = Clng_(row("BANAK_AQ"), 0)})
                Next
            End If
        End If

        For Each info In _yazarkasadaYukluYemekCekleri.Where(Function(its) its.Id = Math.Abs(value))
            Return info
        Next

        ' Only this fallback object carries Yuklumu False. Records built from the query keep the
        ' class default of True.
        Return New YemekCekiId With {.Yuklumu = False}
    End Function

    ''' <summary>
    ''' Yuklumu defaults to True, so callers can tell a found record from the not-found result of
    ''' YemekCekiInfo by that flag alone.
    ''' </summary>
    Public Class YemekCekiId
        Public Id As Long
        Public Aq As Long
        Public Yuklumu As Boolean = True
    End Class

    ''' <summary>
    ''' Read-only to callers. The value can change only through SetLokasyonGiris, which keeps every
    ''' write in one place.
    ''' </summary>
    Public ReadOnly Property LokasyonGiris As Long
        Get
            Return _LokasyonGiris
        End Get
    End Property

    Public Sub SetLokasyonGiris(value As Long)
        _LokasyonGiris = value
    End Sub

    ''' <summary>
    ''' Setting the location also reloads StokSeviyeUyarisi for it. Each assignment therefore costs
    ''' a database query, while reading the property costs none.
    ''' </summary>
    Public Property Lokasyon As Long
        Get
            Return _lokasyon
        End Get
        Set(ByVal value As Long)
            _lokasyon = value
            ' ISNULL makes a location with no stock-level value yield 1, which matches the field's
            ' own default.
            StokSeviyeUyarisi = DblLocal.GetInt("SELECT ISNULL(STOK_SEVIYE_UYARISI,1) FROM LOKASYON WHERE ID=" & _lokasyon)
        End Set
    End Property

    Public EntLog As String = String.Empty
    Private _LokasyonGiris As Long
    Public StokAutocomplateCollection As New AutoCompleteStringCollection
    Public StokHastable As New Hashtable

    Public SureliTakip As Boolean = False
    Public TakipliUrunlerEkrandaki As New List(Of MyUrunButon)
    Public MasaListesi As Masalar

    Public MasalarToplamKisiSayisi As Int32
    Public MasalarToplamMasaSayisi As Int32

    Public TeraziTuru As String = String.Empty
    Public TeraziEkransizKullanilaBilirmi As Boolean
    Public TeraziyiEkransizKullan As Boolean = False
    Public TeraziStabil As Boolean = False
    Public IptalFisiComaGonder As Boolean = False
    Public FixFiyatlar As List(Of Long)
    Public QrMenuMesajlariniGoster As Boolean
    Public IkinciEkranArtiFont As Integer

    Public StokEkNotuOlanStoklar As List(Of Long)
    Public StokEkNotuOlanGruplar As List(Of Long)
    Public StokEkNotuVarmi As Boolean
    Public StokBirlikteSatilaniOlanStoklar As List(Of Long)
    Public NotlarinGosterilmeyecegiBarkodlar As List(Of String)
    Public LoginSybenoMobilInfo As SybenoMobil.LoginSybenoMobil
    Public PelnovanAuth As PelnovanCloud.PelnovanAuth
    Public ManageMobilPos As IMobilPos

    Public AcilisEkrani As Int32
    Public MobilMf As Boolean
    Public VeresiyeSms As Boolean
    Public PaketYoldaSms As Boolean

    Public MarginDikey As New System.Windows.Forms.Padding(0, 0, 0, 1)
    Public MarginYatay As New System.Windows.Forms.Padding(0, 0, 1, 1)
    Private _yazarkasadaYukluYemekCekleri As List(Of YemekCekiId)

    Public TahsilatButonlariInfoListesi As TahsilatButonInfoList
    Public MaximumSatisAdetKotrolu As MaximumSatis

    Public ToplamAlaniYazicisi As Int32
    Public ToplamAlaniYazicisiKullanilir As Boolean


    Public PaketMesaj As String
    Public VeresiyeMesaj As String
    Public MasaAdiFonutuEkBuyukluk As Int32

    Public PosYaziciAdlari As List(Of AdAciklamaDto)

    Public YazarKasaLisans As Yazarkasa.KasalarDto

    ''' <summary>
    ''' Returns the stored value when the key exists, or else zero converted to TV. For example, a
    ''' Decimal TV yields 0D. A TV that zero cannot be converted to makes Convert.ChangeType throw.
    ''' </summary>
    Private Function GetYemekSepetiOptionsCarpan(Of T, TV)(dictionry As Dictionary(Of T, TV), key As T) As TV
        If dictionry.ContainsKey(key) Then
            Return dictionry(key)
        End If
        Return CType(Convert.ChangeType(0, GetType(TV)), TV)
    End Function

    ''' <summary>
    ''' Loads the id and name rows of the print-type table for a comma-separated id list into
    ''' FisTipleriData. Any failure, including an empty id list, is swallowed, and FisTipleriData
    ''' keeps its previous value.
    ''' </summary>
    Public Sub FillEfaturaTipleriData(value As String)
        Dim sqlPlanEfaturaTipleri As String

        ' Only entries that parse as Long are kept, and each one is trimmed. For example, " 1,
        ' 2,x,3" becomes "1,2,3", so non-numeric text never reaches the IN clause.
        Dim idListesi As String = String.Join(",", If(value, String.Empty).Split(","c).Where(Function(x) Long.TryParse(x.Trim, Nothing)).Select(Function(x) Long.Parse(x.Trim)))
        sqlPlanEfaturaTipleri = "SELECT ID ,AD FROM FIS_BASIM_TIPI WHERE ID IN (" & idListesi & ")"
        Try
            Dim dtb = DblLocal.GetDataTable(sqlPlanEfaturaTipleri)
            If dtb.NotNothing Then
                FisTipleriData = dtb.Value

                If Not IsNothing(FisTipleriData) Then
                    ' Setting ID as the primary key lets callers look up a type with
                    ' Rows.Find(id).
                    FisTipleriData.PrimaryKey = New DataColumn() {FisTipleriData.Columns("ID")}
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public DovizAldariData As DataTable
    Public UlkerKodlarData As DataTable

    Public BekleyiciMesaj As String = "KASAYA_YAZDIRILIYOR"

    Public Sayi As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit

    ''' <summary>
    ''' Restores the default waiting message after a caller has replaced BekleyiciMesaj.
    ''' </summary>
    Public Sub BekleyiciReset()
        BekleyiciMesaj = "KASAYA_YAZDIRILIYOR"
    End Sub

    ''' <summary>
    ''' An empty string yields 0. Otherwise the text is parsed under the thread's current culture,
    ''' so "1,5" is 1.5 where the comma is the decimal separator and 15 where it groups thousands.
    ''' </summary>
    Public Function BolgeselSayi(gelenSayi As String) As Decimal
        If gelenSayi.ExEmpty Then
            gelenSayi = "0"
        End If
        Return Decimal.Parse(gelenSayi)
    End Function

    ''' <summary>
    ''' A blank or unparsable HTML color gives a black button. ColorTranslatorFromHtml already
    ''' returns black on bad input, so the Catch is rarely reached.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As MyTahsilatButon, bckColor As String)
        Try
            If Not String.IsNullOrWhiteSpace(bckColor) Then
                buton.BackColor = ColorTranslatorFromHtml(bckColor)
            Else
                buton.BackColor = Color.Black
            End If
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            ' The white set here is immediately replaced by BUTON_TIP, which picks black or white
            ' from the background's brightness.
            buton.ForeColor = Color.White
            BUTON_TIP(buton)
        End Try
    End Sub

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
    ''' Applies the common flat look: no border, a red hover color, and a text color chosen by
    ''' YaziRengi for contrast with the current BackColor. BackColor must therefore be set before
    ''' this call.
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
    ''' Optional Color parameters default to Color.Empty, so IsEmpty tells "no default given" apart
    ''' from an explicit color. With neither a value nor a default, the result is black.
    ''' </summary>
    Public Function RenkDatadan(gelen As String, Optional defaultColor As Color = Nothing) As Color
        If String.IsNullOrWhiteSpace(gelen) Then
            If Not defaultColor.IsEmpty Then
                Return defaultColor
            Else
                Return Color.Black
            End If
        Else
            Return ColorTranslatorFromHtml(gelen)
        End If
    End Function

    ''' <summary>
    ''' Picks black or white text for a background by its weighted brightness. The weights are 0.299
    ''' for red, 0.587 for green and 0.114 for blue. The dictionary is created anew on every call,
    ''' so each call computes the result again.
    ''' </summary>
    Public Function YaziRengi(abgColor As Color) As Color
        Dim renkSozlugu As New Dictionary(Of Color, Color)
        If Not renkSozlugu.ContainsKey(abgColor) Then
            Dim yaziRenk As Color
            Dim kirmizi As Byte = abgColor.R
            Dim yesil As Byte = abgColor.G
            Dim mavi As Byte = abgColor.B
            ' Black is chosen when the brightness is above 60 percent. White gives 1 - 1 = 0, so
            ' black text. Pure red gives 1 - 0.299 = 0.701, so white text. Yellow (255,255,0)
            ' gives 0.114, so black text.
            If 1 - (0.299 * kirmizi + 0.587 * yesil + 0.114 * mavi) / 255 < 0.4 Then
                yaziRenk = Color.Black
            Else
                yaziRenk = Color.White
            End If
            renkSozlugu.Add(abgColor, yaziRenk)
        End If
        Return renkSozlugu(abgColor)
    End Function

    ''' <summary>
    ''' Whole numbers are shown without decimals, so 5.00 becomes "5". A value such as 2.5 goes
    ''' through Double and shows as "2.5" in the current culture. Only values whose fractional part
    ''' is above 0.99, such as 2.995, keep the Decimal's own text.
    ''' </summary>
    Public Function EkranRakam(gelen As Decimal) As String
        Dim kalan As Decimal = gelen Mod 1D
        If kalan = 0 Then
            Return CInt_(gelen, 0).ToString
        ElseIf CDbl(kalan) <= 0.99 Then
            Return CDbl_(gelen, 0).ToString
        Else
            Return gelen.ToString
        End If
    End Function

    ''' <summary>
    ''' Non-numeric input is replaced by "0.0". The value is rounded to three places and formatted
    ''' with N3, so "1.23456" becomes 1.235 and carries grouping and decimal separators from the
    ''' current culture.
    ''' </summary>
    Public Function TeraziUcHane(gelen As String) As String
        If Not IsNumeric(gelen) Then
            gelen = "0.".PadRight(3, "0"c)
        End If
        Dim sonuc As String = Math.Round(CDbl(gelen.ToString), 3).ToString("N3")
        Return sonuc
    End Function

    Public Function TeraziDortHane(gelen As String) As String
        If Not IsNumeric(gelen) Then
            gelen = "0.".PadRight(4, "0"c)
        End If
        Dim sonuc As String = Math.Round(CDbl(gelen.ToString), 4).ToString("N4")
        Return sonuc
    End Function

    ''' <summary>
    ''' Rounds to the total-level precision YuvarlamasayisiAlt. With 2 places, 2.345 becomes 2.34
    ''' under banker's rounding and 2.35 otherwise. Decimal holds 2.345 exactly, so the midpoint
    ''' rule really decides the result.
    ''' </summary>
    Public Function Yuvarla(gelen As Decimal) As Decimal
        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, YuvarlamasayisiAlt, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, YuvarlamasayisiAlt, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Same as Yuvarla but uses the line-level precision Yuvarlamasayisi, so line amounts can keep
    ''' more places than totals.
    ''' </summary>
    Public Function YuvarlaSatir(gelen As Decimal) As Decimal
        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, Yuvarlamasayisi, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, Yuvarlamasayisi, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Lets the caller give the number of places while keeping the shared midpoint rule chosen by
    ''' BankaciYuvarlamasi.
    ''' </summary>
    Public Function Yuvarla(gelen As Decimal, decimalPoint As Integer) As Decimal
        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, decimalPoint, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, decimalPoint, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Drops the fraction by flooring, not rounding. 3.99 becomes 3 and -1.5 becomes -2.
    ''' </summary>
    Public Function YuvarlaDovizVirgulsuz(gelen As Decimal) As Decimal
        Return Math.Floor(gelen)
    End Function

    ''' <summary>
    ''' Fifteen places is close to Decimal's limit, so this mostly trims long results of division
    ''' while still applying the shared midpoint rule.
    ''' </summary>
    Public Function Yuvarla15(gelen As Decimal) As Decimal
        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, 15, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, 15, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Turns a date text into yyyyMMdd. A blank input gives an empty string, and a text that CDate
    ''' cannot parse under the current culture throws.
    ''' </summary>
    Public Function TarihiCevir(gelenTarih As String) As String
        ' Err is the Visual Basic error object shared with any earlier On Error code on this
        ' thread. If it still holds number 450, the input is ignored and today's date is used.
        If Err.Number = 450 Then
            gelenTarih = Date.Now.Date.ToString
        End If
        ' A text made only of dots and spaces, such as " .  . ", counts as an empty date and
        ' becomes today.
        If Replace(gelenTarih, " ", "") = ".." Then
            gelenTarih = Date.Now.Date.ToString
        End If
        If Not String.IsNullOrWhiteSpace(gelenTarih) Then
            Return CDate(gelenTarih).Year & CDate(gelenTarih).Month.ToString.PadLeft(2, "0"c) & CDate(gelenTarih).Day.ToString.PadLeft(2, "0"c)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns the date already wrapped in single quotes, so it can be placed directly in SQL text
    ''' as a day-only literal.
    ''' </summary>
    Public Function Tarih_cevir_KisaKod(trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Gives an inclusive end-of-day bound for a range. It is meant to pair with
    ''' Tarih_cevir_KisaKod as the start.
    ''' </summary>
    Public Function TarihCevirKisaKodSon(trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & " 23:59:59'"
    End Function

    ''' <summary>
    ''' Unlike its neighbours, this returns no quotes and no seconds, so callers must add quotes
    ''' themselves when building SQL.
    ''' </summary>
    Public Function Tarih_cevir(trh As Date) As String
        Dim sonuc As String = Format(trh, "yyyy-MM-dd HH:mm")
        Return sonuc
    End Function

    ''' <summary>
    ''' Quoted literal with second precision, for SQL text.
    ''' </summary>
    Public Function TarihCevirSaniye(trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd HH:mm:ss") & "'"
    End Function

    ''' <summary>
    ''' A null byte array clears the image reference. Otherwise the bytes are loaded into a memory
    ''' stream and decoded with embedded color management enabled.
    ''' </summary>
    Public Sub ResimVer(ByRef img As Image, imageData As Byte())
        If Not IsNothing(imageData) Then
            Using ms As New IO.MemoryStream(imageData, 0, imageData.Length)
                ms.Write(imageData, 0, imageData.Length)
                ms.Position = 0
                img = Image.FromStream(ms, True)
            End Using
        Else
            img = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The DevExpress editor's MaskBox is cast to a WinForms TextBox so its built-in
    ''' suggest-and-append auto-complete can use the given collection. Any failure, such as a
    ''' MaskBox that is not a TextBox, leaves the editor unchanged.
    ''' </summary>
    Public Sub AutoCompleteStringCollection_txte_bagla(ByRef text As DevExpress.XtraEditors.TextEdit, hangiKarta As AutoCompleteStringCollection)
        Try
            CType(text.MaskBox, TextBox).AutoCompleteCustomSource.Clear()
            CType(text.MaskBox, TextBox).AutoCompleteCustomSource = hangiKarta
            CType(text.MaskBox, TextBox).AutoCompleteSource = AutoCompleteSource.CustomSource
            CType(text.MaskBox, TextBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cash drawer. When the configured port is a known serial port, one character is
    ''' written at 9600 baud. Otherwise the request goes through the receipt printer. Errors are
    ''' logged under "CashBoxOpen" and not rethrown.
    ''' </summary>
    Public Sub CashBoxOpen()
        Try
            ' A port value equal to SabitText.Acilmaz means the drawer is never opened.
            If CekmecePortu = SabitText.Acilmaz Then
                Exit Sub
            End If
            If Portlar.Contains(CekmecePortu) Then
                Using port = My.Computer.Ports.OpenSerialPort(CekmecePortu, 9600)
                    port.Write("a")
                End Using
            Else
                ' Any port value missing from Portlar, including the default "BOS", takes this
                ' printer route.
                Call New Printt().ParaCekmecesiniAc()
            End If
        Catch ex As Exception
            HataYaz.Log(ex, "CashBoxOpen")
        End Try
    End Sub

    ''' <summary>
    ''' Makes text safe for fixed character sets. It blanks quote and wildcard characters, maps
    ''' Turkish letters to plain Latin letters, turns path and time separators into hyphens, braces
    ''' into parentheses, and each CRLF into three spaces.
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
        ' Hyphens are blanked before slashes, backslashes and colons are turned into hyphens, so
        ' those new hyphens survive. For example, "12/05-A" becomes "12-05 A".
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, "_", " ")
        kod = Replace(kod, "/", "-")
        kod = Replace(kod, "\", "-")
        kod = Replace(kod, ":", "-")
        kod = Replace(kod, "|", "")
        kod = Replace(kod, "{", "(")
        kod = Replace(kod, "}", ")")
        kod = Replace(kod, vbCrLf, "   ")
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Maps only the twelve Turkish letters to Latin ones and leaves all punctuation, unlike
    ''' Turkcelestir.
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
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Uppercases first, using the current culture, and then deletes the listed punctuation. Braces
    ''' become parentheses and CRLF becomes one space. Turkish letters are left as uppercase Turkish
    ''' letters.
    ''' </summary>
    Public Function PbtTemizleKasa(kod As String) As String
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
        kod = Replace(kod, vbCrLf, " ")
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Replaces each listed symbol, bracket and CRLF with a space and keeps letters as they are.
    ''' The text length is therefore preserved except where a two-character CRLF becomes one space.
    ''' </summary>
    Public Function AdTemizele(kod As String) As String
        kod = Replace(kod, "'", " ")
        kod = Replace(kod, "<", " ")
        kod = Replace(kod, "é", " ")
        kod = Replace(kod, "!", " ")
        kod = Replace(kod, ">", " ")
        kod = Replace(kod, "£", " ")
        kod = Replace(kod, "^", " ")
        kod = Replace(kod, "#", " ")
        kod = Replace(kod, "+", " ")
        kod = Replace(kod, "$", " ")
        kod = Replace(kod, "%", " ")
        kod = Replace(kod, "½", " ")
        kod = Replace(kod, "&", " ")
        kod = Replace(kod, "/", " ")
        kod = Replace(kod, "{", " ")
        kod = Replace(kod, "(", " ")
        kod = Replace(kod, "[", " ")
        kod = Replace(kod, ")", " ")
        kod = Replace(kod, "]", " ")
        kod = Replace(kod, "=", " ")
        kod = Replace(kod, "}", " ")
        kod = Replace(kod, "?", " ")
        kod = Replace(kod, "\", " ")
        kod = Replace(kod, "|", " ")
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, vbCrLf, " ")
        Return kod
    End Function

    ''' <summary>
    ''' Uppercases, then deletes quote, wildcard, sign and separator characters. Dots are removed
    ''' only when nokta is True, so "1.5-A" gives "1.5A" by default and "15A" with nokta.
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
        kod = Replace(kod, "'", "")
        kod = Replace(kod, "&", "")
        kod = Replace(kod, "-", "")
        kod = Replace(kod, "_", "")
        kod = Replace(kod, "+", "")
        If nokta Then
            kod = Replace(kod, ".", "")
        End If
        kod = Replace(kod, ",", "")
        kod = Replace(kod, "/", "")
        kod = Replace(kod, vbCrLf, " ")
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Removes single quotes only. Other characters pass through as they are.
    ''' </summary>
    Public Function TemizleSql(kod As String) As String
        kod = Replace(kod, "'", "")
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Does what Temizle does, plus it turns braces into parentheses, deletes pipes, and turns null
    ''' and vertical-tab characters into spaces. It also deletes the zero-width space character
    ''' ChrW(&amp;H200B), which barcode scanners or pasted text can carry.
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
        If nokta Then
            kod = Replace(kod, ".", "")
        End If
        kod = Replace(kod, ",", "")
        kod = Replace(kod, "/", "")
        kod = Replace(kod, "|", "")
        kod = Replace(kod, "{", "(")
        kod = Replace(kod, "}", ")")
        kod = Replace(kod, vbCrLf, " ")
        kod = Replace(kod, vbNullChar, " ")
        kod = Replace(kod, vbVerticalTab, " ")
        kod = Replace(kod, "\u200B", "")
        kod = Replace(kod, ChrW(&H200B), "")
        kod.TrimControlChar()
        Dim sonuc As String = kod
        Return sonuc
    End Function

    ''' <summary>
    ''' Returns a shape mask of the cleaned text: each non-space character becomes "W" and spaces
    ''' stay. For example, "ab-c" becomes "AB C" and then "WW W", which keeps the text's length and
    ''' word breaks.
    ''' </summary>
    Public Function TemizleGetsize(kod As String) As String
        kod = kod.ToUpper
        kod = Replace(kod, vbCrLf, " ")
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, "+", " ")
        ' A single Replace pass collapses pairs of spaces. Three spaces become two, not one.
        kod = Replace(kod, "  ", " ")
        Dim boyut As String = String.Empty
        For i As Integer = 1 To kod.Length
            If Mid(kod, i, 1) <> " " Then
                boyut &= "W"
            Else
                boyut &= " "
            End If
        Next
        Return boyut
    End Function

    ''' <summary>
    ''' Like Temizle, but text that is blank after trimming returns an empty string without further
    ''' work. The argument must not be Nothing, because Trim is called on it first.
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
            If nokta Then
                kod = Replace(kod, ".", "")
            End If
            kod = Replace(kod, ",", "")
            kod = Replace(kod, "/", "")
            kod = Replace(kod, " ", " ")
            kod = Replace(kod, vbCrLf, " ")
            Return kod
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Returns False when no network is available, when the text is not a four-part IPv4 address,
    ''' or when the ping throws. Otherwise it returns the ping result.
    ''' </summary>
    Public Function PingSet(ipGelen As String) As Boolean
        Try
            If My.Computer.Network.IsAvailable Then
                If IsIp(ipGelen) Then
                    Return My.Computer.Network.Ping(ipGelen)
                End If
                Return False
            End If
            Return False
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' IPAddress.TryParse alone accepts shorthand such as "10.1" and also IPv6 text. Requiring
    ''' exactly four dot-separated parts limits the result to the full dotted IPv4 form.
    ''' </summary>
    Public Function IsIp(gelen As String) As Boolean
        Dim adres As System.Net.IPAddress = Nothing
        If gelen.Split("."c).Length = 4 AndAlso System.Net.IPAddress.TryParse(gelen, adres) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks an EAN-13 code. The 13th character is the check digit, the first 12 must be digits,
    ''' and any characters after the 13th are ignored. Shorter input makes Substring throw, which
    ''' the Catch turns into False.
    ''' </summary>
    Public Function BarkodChecksumEan13(eanBarcode As String) As Boolean
        Try
            Dim kontrolHanesi As String = eanBarcode.Substring(12, 1)
            eanBarcode = eanBarcode.Substring(0, 12)
            If eanBarcode.Length <> 12 Then
                Return False
            End If
            Dim tekCarpan As Long = 1
            Dim ciftCarpan As Long = 3
            Dim tek As Boolean = False
            Dim toplam As Long
            Dim kalan As Long
            Dim hesaplanan As String
            Dim sayi As Long = 0
            If Long.TryParse(eanBarcode, sayi) Then
                ' Digits are read from the right, weighted 3,1,3,1 and so on. For 123456789012 the
                ' weighted sum is 92, the remainder is 2 and the check digit is 10 - 2 = 8, so
                ' "1234567890128" passes.
                For Each hane As String In eanBarcode.Reverse
                    If tek Then
                        toplam += Long.Parse(hane) * tekCarpan
                    Else
                        toplam += Long.Parse(hane) * ciftCarpan
                    End If
                    tek = Not tek
                Next
                kalan = toplam Mod 10
            Else
                Return False
            End If
            ' A remainder of 0 gives check digit 0, not 10.
            hesaplanan = If(kalan <> 0, (10 - kalan).ToString, "0")
            If kontrolHanesi.ToString.Trim = hesaplanan.ToString.Trim Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The EAN-8 form of the same check. Seven data digits are read from the right, starting with
    ''' weight 3. For 1234567 the sum is 21+6+15+4+9+2+3 = 60, so the check digit is 0 and
    ''' "12345670" passes.
    ''' </summary>
    Public Function BarkodChecksumEan8(eanBarcode As String) As Boolean
        Try
            Dim kontrolHanesi As String = eanBarcode.Substring(7, 1)
            eanBarcode = eanBarcode.Substring(0, 7)
            If eanBarcode.Length <> 7 Then
                Return False
            End If
            Dim tekCarpan As Long = 3
            Dim ciftCarpan As Long = 1
            Dim tek As Boolean = True
            Dim toplam As Long
            Dim kalan As Long
            Dim hesaplanan As String
            Dim sayi As Long = 0
            If Long.TryParse(eanBarcode, sayi) Then
                For Each hane As String In eanBarcode.Reverse
                    If tek Then
                        toplam += Long.Parse(hane) * tekCarpan
                    Else
                        toplam += Long.Parse(hane) * ciftCarpan
                    End If
                    tek = Not tek
                Next
                kalan = toplam Mod 10
            Else
                Return False
            End If
            hesaplanan = If(kalan <> 0, (10 - kalan).ToString, "0")
            If kontrolHanesi.ToString.Trim = hesaplanan.ToString.Trim Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the check digit to 7 digits for EAN-8 or 12 digits for EAN-13, using the same
    ''' weights as the checks above. For example, "1234567" returns "12345670". A wrong length,
    ''' another type or a non-numeric input throws a plain Exception.
    ''' </summary>
    Public Function SetCheckDigitBarkod(eanBarcode As String, Optional eanType As Long = 8) As String
        Dim tekCarpan, ciftCarpan As Long
        Dim tek As Boolean
        If eanType = 8 Then
            If eanBarcode.Length <> 7 Then
                Throw New Exception()
            End If
            tekCarpan = 3
            ciftCarpan = 1
            tek = True
        ElseIf eanType = 13 Then
            If eanBarcode.Length <> 12 Then
                Throw New Exception()
            End If
            tekCarpan = 1
            ciftCarpan = 3
            tek = False
        Else
            Throw New Exception()
        End If
        Dim kalan As Long
        Dim toplam As Long
        Dim sayi As Long = 0
        If Long.TryParse(eanBarcode, sayi) Then
            For Each hane As String In eanBarcode.Reverse
                If tek Then
                    toplam += Long.Parse(hane) * tekCarpan
                Else
                    toplam += Long.Parse(hane) * ciftCarpan
                End If
                tek = Not tek
            Next
            kalan = toplam Mod 10
        Else
            Throw New Exception()
        End If
        If kalan <> 0 Then
            Return eanBarcode & CStr(10 - kalan)
        End If
        Return eanBarcode & "0"
    End Function

    ''' <summary>
    ''' Shows a modal yes/no dialog and returns True only when it closes with DialogResult.OK.
    ''' Closing it any other way counts as no.
    ''' </summary>
    Public Function SorSoru(soru As String, baslik As String, Optional sFromat As String = "", Optional yenidenDene As Boolean = False, Optional evetDooubleClick As Boolean = False, Optional hayirButonuVarmi As Boolean = True, Optional evetButonuMetni As String = "EVET", Optional hayirButonuMetni As String = "HAYIR", Optional height As Integer = 0) As Boolean
        Using frm As New SorMesajciFrm
            frm.MesajMetni = soru
            frm.MesajBasligi = baslik
            frm.SFormat = sFromat
            frm.YenidenDene = yenidenDene
            frm.EvetDoubleClick = evetDooubleClick
            frm.HayirButonuVarmi = hayirButonuVarmi
            ' Each button's Name is set to its caption as well as its Text, so the dialog form can
            ' identify the buttons by the caption passed in.
            CType(frm.EVET, Control).Name = evetButonuMetni
            frm.EVET.Text = evetButonuMetni
            CType(frm.HAYIR, Control).Name = hayirButonuMetni
            frm.HAYIR.Text = hayirButonuMetni
            ' The dialog keeps its designed height unless a positive height is passed.
            If height > 0 Then
                frm.Height = height
            End If
            If frm.ShowDialog = DialogResult.OK Then
                Return True
            End If
            Return False
        End Using
    End Function

    ''' <summary>
    ''' Formats a number of minutes as hours:minutes with the minutes padded to two digits. For
    ''' example, 135 gives 2 hours and 135 - 120 = 15 minutes, so "2:15". A Long is always numeric,
    ''' so the Else branch is not taken.
    ''' </summary>
    Public Function SaatToDakika(gelen As Long) As String
        If IsNumeric(gelen) Then
            Dim saat As Long = CInt_(gelen \ 60, 0)
            Dim dakika As Long = gelen - 60 * saat
            Return saat & ":" & dakika.ToString.PadLeft(2, "0"c)
        Else
            Return gelen.ToString
        End If
    End Function

    ''' <summary>
    ''' Each result except Ticks passes through CInt_, so it must fit in Integer range. Ticks are
    ''' returned as a Long. CInt rounds halves to even: 90 s in minutes is 1.5, giving 2; 150 s
    ''' is 2.5, also giving 2.
    ''' </summary>
    Public Function TarihCikar(newDate As DateTimeOffset, oldDate As DateTimeOffset, farkTipi As ZamanAd) As Long
        Dim fark As TimeSpan = newDate - oldDate
        Select Case farkTipi
            Case ZamanAd.Ticks
                Return fark.Ticks
            Case ZamanAd.MiliSaniye
                Return CInt_(fark.TotalMilliseconds, 0)
            Case ZamanAd.Saniye
                Return CInt_(fark.TotalSeconds, 0)
            Case ZamanAd.Dakika
                Return CInt_(fark.TotalMinutes, 0)
            Case ZamanAd.Saat
                Return CInt_(fark.TotalHours, 0)
            Case ZamanAd.Gun
                Return CInt_(fark.TotalDays, 0)
            ' Any ZamanAd value not listed above yields 0 rather than an error.
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Reports True as soon as WMI returns one sound device that has at least one property. It
    ''' reports False when there are none or when the WMI query fails.
    ''' </summary>
    Public Function Play_device_found() As Boolean
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_SoundDevice")
                Using cihazlar As System.Management.ManagementObjectCollection = searcher.Get
                    For Each cihaz As System.Management.ManagementObject In cihazlar
                        For Each ozellik As System.Management.PropertyData In cihaz.Properties
                            Return True
                        Next
                    Next
                End Using
            End Using
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes to the executable's config file. A missing key is always added and saved. An existing
    ''' key is overwritten only when update is True, and otherwise the call does nothing.
    ''' </summary>
    Public Sub APPSETTING_GUNCELLE(key As String, value As String, Optional update As Boolean = False)
        Dim config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim settings As KeyValueConfigurationCollection = config.AppSettings.Settings
        If settings(key) Is Nothing Then
            settings.Add(key, value)
            config.Save()
            ' Refreshing the section makes later ConfigurationManager.AppSettings reads return the
            ' saved value. Fields already initialized from settings keep their old values.
            ConfigurationManager.RefreshSection("appSettings")
            Exit Sub
        End If
        If update Then
            settings(key).Value = value
            config.Save()
            ConfigurationManager.RefreshSection("appSettings")
        End If
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match of the trimmed name against TanimliYazicilar. The Integer
    ''' overload compares the number's decimal text, so 3 matches "3".
    ''' </summary>
    Public Function HasYazici(yazici As String) As Boolean
        Return TanimliYazicilar.Contains(yazici.Trim)
    End Function

    Public Function HasYazici(yazici As Integer) As Boolean
        Return TanimliYazicilar.Contains(yazici.ToString.Trim)
    End Function

    ''' <summary>
    ''' Checks an 11-digit Turkish identity number. The 10th digit is (10 - (odd-position sum × 3 +
    ''' even-position sum) mod 10) mod 10. The 11th digit uses the even positions plus the 10th
    ''' digit times 3, plus the odd positions. The number is valid only if both computed digits
    ''' equal the last two.
    ''' </summary>
    Public Function Tcn(tc As String) As Boolean
        If tc.ExEmpty OrElse Not IsNumeric(tc) OrElse tc.Length <> 11 Then
            Return False
        Else
            Dim tcNo As Long = Long.Parse(tc)
            Dim ilkDokuz As Long = Long.Parse(Left(tc, 9))
            Dim h1 As Long = Long.Parse(Mid(tc, 1, 1))
            Dim h2 As Long = Long.Parse(Mid(tc, 2, 1))
            Dim h3 As Long = Long.Parse(Mid(tc, 3, 1))
            Dim h4 As Long = Long.Parse(Mid(tc, 4, 1))
            Dim h5 As Long = Long.Parse(Mid(tc, 5, 1))
            Dim h6 As Long = Long.Parse(Mid(tc, 6, 1))
            Dim h7 As Long = Long.Parse(Mid(tc, 7, 1))
            Dim h8 As Long = Long.Parse(Mid(tc, 8, 1))
            Dim h9 As Long = Long.Parse(Mid(tc, 9, 1))
            ' In Visual Basic, Mod binds tighter than subtraction, so this computes (10 - (sum Mod
            ' 10)) Mod 10. For first nine digits 100000000, the 10th digit is (10 - 3) mod 10 = 7
            ' and the 11th is (10 - 22 mod 10) mod 10 = 8.
            Dim hane10 As Long = (10 - ((h1 + h3 + h5 + h7 + h9) * 3 + (h2 + h4 + h6 + h8)) Mod 10) Mod 10
            Dim hane11 As Long = (10 - ((h2 + h4 + h6 + h8 + hane10) * 3 + (h1 + h3 + h5 + h7 + h9)) Mod 10) Mod 10
            If ilkDokuz * 100 + hane10 * 10 + hane11 = tcNo Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks a 10-digit Turkish tax number. Each of the first nine digits gets its position offset
    ''' added mod 10, is then multiplied by a descending power of two and reduced mod 9, and the
    ''' tenth digit must equal 10 minus the sum mod 10.
    ''' </summary>
    Public Function Vkn(vn As String) As Boolean
        If vn.ExEmpty OrElse Not IsNumeric(vn) OrElse vn.Length <> 10 Then
            Return False
        ElseIf vn.Length = 10 Then
            Dim v1 As Integer = (CInt_(Mid(vn, 1, 1), 0) + 9) Mod 10
            Dim v2 As Integer = (CInt_(Mid(vn, 2, 1), 0) + 8) Mod 10
            Dim v3 As Integer = (CInt_(Mid(vn, 3, 1), 0) + 7) Mod 10
            Dim v4 As Integer = (CInt_(Mid(vn, 4, 1), 0) + 6) Mod 10
            Dim v5 As Integer = (CInt_(Mid(vn, 5, 1), 0) + 5) Mod 10
            Dim v6 As Integer = (CInt_(Mid(vn, 6, 1), 0) + 4) Mod 10
            Dim v7 As Integer = (CInt_(Mid(vn, 7, 1), 0) + 3) Mod 10
            Dim v8 As Integer = (CInt_(Mid(vn, 8, 1), 0) + 2) Mod 10
            Dim v9 As Integer = (CInt_(Mid(vn, 9, 1), 0) + 1) Mod 10
            Dim p1, p2, p3, p4, p5, p6, p7, p8, p9 As Integer
            Dim sonHane As Integer = CInt_(Mid(vn, 10, 1), 0)
            ' Each weight is a power of two, from 512 down to 2, reduced mod 9. For "0000000000",
            ' v1 to v9 are 9 to 1 and the p values are 9,5,5,6,7,1,6,8,2. Their sum is 49, so the
            ' last digit must be 1.
            p1 = (v1 * 512) Mod 9
            p2 = (v2 * 256) Mod 9
            p3 = (v3 * 128) Mod 9
            p4 = (v4 * 64) Mod 9
            p5 = (v5 * 32) Mod 9
            p6 = (v6 * 16) Mod 9
            p7 = (v7 * 8) Mod 9
            p8 = (v8 * 4) Mod 9
            p9 = (v9 * 2) Mod 9
            ' A nonzero digit whose product is divisible by 9 scores 9 instead of 0. A zero digit
            ' still scores 0.
            If v1 <> 0 AndAlso p1 = 0 Then p1 = 9
            If v2 <> 0 AndAlso p2 = 0 Then p2 = 9
            If v3 <> 0 AndAlso p3 = 0 Then p3 = 9
            If v4 <> 0 AndAlso p4 = 0 Then p4 = 9
            If v5 <> 0 AndAlso p5 = 0 Then p5 = 9
            If v6 <> 0 AndAlso p6 = 0 Then p6 = 9
            If v7 <> 0 AndAlso p7 = 0 Then p7 = 9
            If v8 <> 0 AndAlso p8 = 0 Then p8 = 9
            If v9 <> 0 AndAlso p9 = 0 Then p9 = 9
            Dim toplam As Integer = p1 + p2 + p3 + p4 + p5 + p6 + p7 + p8 + p9
            ' A sum ending in 0 requires last digit 0. Otherwise the last digit is the amount
            ' needed to reach the next multiple of ten.
            If toplam Mod 10 = 0 Then
                toplam = 0
            Else
                toplam = 10 - toplam Mod 10
            End If
            If toplam = sonHane Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts an existing file through the shell with the "runas" verb, which asks for elevation,
    ''' and passes "PCKOD:" plus PcKodGrup as its argument. A missing file shows a short error
    ''' message. Start failures, such as refused elevation, are swallowed.
    ''' </summary>
    Public Sub ProgramCalistir(program As String, Optional wstyl As ProcessWindowStyle = ProcessWindowStyle.Normal)
        Try
            If IO.File.Exists(program) Then
                Process.Start(New ProcessStartInfo With {.UseShellExecute = True, .FileName = program, .WindowStyle = wstyl, .Arguments = "PCKOD:" & PcKodGrup, .Verb = "runas"})
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "PROGRAM_BULUNAMADI", program, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces six Turkish letters with the Latin-1 characters that share their code values in
    ''' Windows-1254, so text written as Latin-1 bytes shows the Turkish letters when read as
    ''' Windows-1254. For example, ş becomes þ.
    ''' </summary>
    Public Function Trd(str As String) As String
        Dim hedef() As Char = {"ð"c, "þ"c, "ý"c, "Þ"c, "Ý"c, "Ð"c}
        Dim kaynak() As Char = {"ğ"c, "ş"c, "ı"c, "Ş"c, "İ"c, "Ğ"c}
        For i As Integer = 0 To kaynak.Length - 1
            str = str.Replace(kaynak(i), hedef(i))
        Next
        Return str
    End Function

    ''' <summary>
    ''' Matches by the form's Name property, not its caption or type, and returns True if any open
    ''' form has that name.
    ''' </summary>
    Public Function IsOpenedForm(formU As String) As Boolean
        Return Not IsNothing(Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = formU))
    End Function

    ''' <summary>
    ''' Converts with CDec only when IsNumeric accepts the value, and returns the default otherwise.
    ''' IsNumeric accepts Booleans, so True converts to -1 here.
    ''' </summary>
    Public Function CDec_(gelen As Object, Optional defaultDeger As Decimal = 0D) As Decimal
        If IsNumeric(gelen) Then
            Return CDec(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    Public Function CDbl_(gelen As Object, Optional defaultDeger As Double = 0) As Double
        If IsNumeric(gelen) Then
            Return CDbl(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Like CDec_, but Booleans pass IsNumeric and would give -1 through CInt. The text check maps
    ''' True to 1 and False to 0 instead. A numeric string such as "2.5" is rounded by CInt to 2.
    ''' </summary>
    Public Function CInt_(gelen As Object, Optional defaultDeger As Integer = 0) As Integer
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return 1
            Else
                Return CInt(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Same Boolean mapping as CInt_. A negative or too-large number makes CUShort throw, because
    ''' only non-numeric input falls back to the default.
    ''' </summary>
    Public Function CUshort_(gelen As Object, Optional defaultDeger As UShort = 0) As UShort
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return 1
            Else
                Return CUShort(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Same Boolean mapping. Convert.ToUInt64 rounds fractions to even and throws on negative
    ''' values.
    ''' </summary>
    Public Function CUInt64_(gelen As Object, Optional defaultDeger As ULong = 0UL) As ULong
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString) = UCase("False") Then
                Return 0UL
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return 1UL
            Else
                Return Convert.ToUInt64(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Has no Boolean mapping, so True becomes -1, unlike CInt_. Non-numeric input, including
    ''' DBNull, returns the default.
    ''' </summary>
    Public Function Clng_(gelen As Object, Optional defaultDeger As Long = 0) As Long
        If IsNumeric(gelen) Then
            Return CLng(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Numeric 0 and 1 map directly. A Boolean True fails the 0-or-1 test, because CInt(True) is
    ''' -1, and is then caught by the "TRUE" text check. Any other number, such as 2, returns the
    ''' default, as do Nothing and unrecognized text.
    ''' </summary>
    Public Function CBool_(gelen As Object, Optional defaultDeger As Boolean = False) As Boolean
        If Not IsNothing(gelen) Then
            If IsNumeric(gelen) AndAlso (CInt(gelen) = 0 Or CInt(gelen) = 1) Then
                Return CBool(gelen)
            ElseIf UCase(gelen.ToString) = UCase("False") Then
                Return False
            ElseIf UCase(gelen.ToString) = UCase("True") Then
                Return True
            Else
                Return defaultDeger
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Input that IsDate rejects returns IlkTarih, never Nothing, so callers compare against
    ''' IlkTarih to detect a missing date.
    ''' </summary>
    Public Function CDate_(gelen As Object) As Date
        If IsDate(gelen) Then
            Return CDate(gelen)
        Else
            Return IlkTarih
        End If
    End Function

    ''' <summary>
    ''' An EditValueChanging handler that rejects a new value with more than 18 integer characters
    ''' or more decimals than YuvarlamasayisiAlt. Only "." is treated as the decimal point, so text
    ''' with a comma is judged by total length alone.
    ''' </summary>
    Public Sub UzunOlamazAltYuvarlamadan(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If e.NewValue IsNot Nothing Then
            Dim parcalar() As String = Split(e.NewValue.ToString, ".")
            If parcalar.Length = 1 Then
                If e.NewValue.ToString.Length > 18 Then
                    e.Cancel = True
                End If
            ElseIf parcalar.Length = 2 AndAlso (parcalar(0).Length > 18 Or parcalar(1).Length > YuvarlamasayisiAlt) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The same limits as UzunOlamazAltYuvarlamadan, except that decimals are limited by the
    ''' line-level precision Yuvarlamasayisi.
    ''' </summary>
    Public Sub UzunOlamazSatirYuvarlamadan(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If e.NewValue IsNot Nothing Then
            Dim parcalar() As String = Split(e.NewValue.ToString, ".")
            If parcalar.Length = 1 Then
                If e.NewValue.ToString.Length > 18 Then
                    e.Cancel = True
                End If
            ElseIf parcalar.Length = 2 AndAlso (parcalar(0).Length > 18 Or parcalar(1).Length > Yuvarlamasayisi) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text without a dot may be at most three characters long. Text with a dot may have up to 18
    ''' integer characters and two decimals.
    ''' </summary>
    Public Sub UzunOlamaz3Ten(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If e.NewValue IsNot Nothing Then
            Dim parcalar() As String = Split(e.NewValue.ToString, ".")
            If parcalar.Length = 1 Then
                If e.NewValue.ToString.Length > 3 Then
                    e.Cancel = True
                End If
            ElseIf parcalar.Length = 2 AndAlso (parcalar(0).Length > 18 Or parcalar(1).Length > 2) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds yyMMdd. The year's third and fourth characters give the two-digit year, and month and
    ''' day are zero-padded.
    ''' </summary>
    Public Function DateTimePickerDateString(dtp As Date) As String
        Return Mid(dtp.Year.ToString, 3, 2) & Mid(dtp.Month.ToString, 1, 2).PadLeft(2, "0"c) & Mid(dtp.Day.ToString, 1, 2).PadLeft(2, "0"c)
    End Function

    ''' <summary>
    ''' Stops the periodic send. The timer is disabled first so no new run starts, and then the
    ''' background worker is asked to cancel. Cancellation works only if the worker checks
    ''' CancellationPending. The result is True when the worker has stopped.
    ''' </summary>
    Public Function MerkezeGonderimiKapat() As Boolean
        My.Forms.AnaFrm.TimmerGonger.Enabled = False
        Application.DoEvents()
        My.Forms.AnaFrm.WorkerGonder.CancelAsync()
        Dim sayac As Integer
        ' Messages are pumped while waiting so the worker's completion can be processed on the UI
        ' thread. The loop gives up after about 100 rounds rather than blocking indefinitely.
        While My.Forms.AnaFrm.WorkerGonder.IsBusy
            Application.DoEvents()
            My.Forms.AnaFrm.WorkerGonder.CancelAsync()
            Application.DoEvents()
            sayac += 1
            If sayac > 100 Then
                Exit While
            End If
        End While
        Return Not My.Forms.AnaFrm.WorkerGonder.IsBusy
    End Function

    ''' <summary>
    ''' Re-enables only the timer. The worker is started again by whatever the timer's tick does.
    ''' </summary>
    Public Sub MerkezeGonderimiAc()
        My.Forms.AnaFrm.TimmerGonger.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns two grid dimensions, as "a-b" text, for laying out the given number of items. A
    ''' perfect square gives "k-k". Otherwise the square root is rounded to the nearest whole number
    ''' and the other side is increased if needed. For example, 10 gives "3-4", 7 gives "3-3" and 13
    ''' gives "4-4".
    ''' </summary>
    Public Function EnBuyukOrtakBolen(gelen As Integer, Optional masalar As Boolean = False) As String
        If gelen = 0 Then
            gelen = 1
        End If
        Dim kok As Double = Math.Sqrt(gelen)
        ' Mod on a Double is zero only when the root is whole. For example, 16 gives "4-4", while
        ' 10 Mod 3.16 is not zero.
        If gelen Mod kok = 0 Then
            Dim ikinci As Double = kok
            Return kok & "-" & ikinci
        Else
            ' Rounding to nearest rather than down is why 7 needs no increase: the root 2.65
            ' rounds to 3, and 3 × 3 covers 7. With masalar the larger side comes first, so 10
            ' gives "4-3".
            Dim alt As Integer = CInt_(kok, 0)
            Dim ust As Integer
            If alt * alt >= gelen Then
                ust = alt
            Else
                ust = alt + 1
            End If
            If Not masalar Then
                Return alt.ToString & "-" & ust.ToString
            Else
                Return ust.ToString & "-" & alt.ToString
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the invariant culture with total-level precision, so 1234.5 with 2 places gives
    ''' "1,234.50" whatever the user's culture.
    ''' </summary>
    Public Function StringFormat(gelen As Decimal) As String
        Return gelen.ToString("N" & YuvarlamasayisiAlt, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The whole trimmed text must match the pattern, with letters compared case-insensitively.
    ''' Only ArgumentException is caught.
    ''' </summary>
    Public Function IsEmai(emailAddress As String) As Boolean
        Dim uygun As Boolean
        Try
            uygun = Regex.IsMatch(emailAddress.Trim, "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z", RegexOptions.IgnoreCase)
        Catch ex As ArgumentException
            Return False
        End Try
        Return uygun
    End Function

    ''' <summary>
    ''' Decodes the bytes and saves them again as a JPEG whose quality is oran, on the 0–100 scale
    ''' of GDI+. The file is URUN_RESIM under the startup folder, named after the row's ID. Any
    ''' failure, including a missing folder, leaves no file and raises nothing.
    ''' </summary>
    Public Sub ResmiKaydet(ByRef row As DataRow, ByRef data As Byte(), oran As Integer)
        Try
            Using resim As New Bitmap(New IO.MemoryStream(data))
                Dim codec As Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                If Not IsNothing(codec) Then
                    Dim kaliteEncoder As Imaging.Encoder = Imaging.Encoder.Quality
                    Dim parametreler As New Imaging.EncoderParameters(1)
                    Dim parametre As New Imaging.EncoderParameter(kaliteEncoder, CLng(oran))
                    parametreler.Param(0) = parametre
                    resim.Save(Application.StartupPath & "\URUN_RESIM\" & row("ID").ToString & ".jpg", codec, parametreler)
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the GDI+ codec whose format id matches. It returns Nothing if none matches or the
    ''' lookup fails, and ResmiKaydet then skips saving.
    ''' </summary>
    Private Function GetEncoder(format As Imaging.ImageFormat) As Imaging.ImageCodecInfo
        Try
            Dim codecs As Imaging.ImageCodecInfo() = Imaging.ImageCodecInfo.GetImageDecoders()
            For Each codec As Imaging.ImageCodecInfo In codecs
                If codec.FormatID = format.Guid Then
                    Return codec
                End If
            Next
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts HTML to plain text in a fixed order: decode entities, remove the gap between tags,
    ''' turn br tags into line breaks, then strip the remaining tags. With enterTemizle, those line
    ''' breaks become spaces on Windows.
    ''' </summary>
    Public Function HtmlToPlainText(html As String, enterTemizle As Boolean) As String
        Dim lineBreakRegex As New Regex("<(br|BR)\s{0,1}\/{0,1}>", RegexOptions.Multiline)
        ' Entities are decoded first, so encoded markup such as &lt;b&gt; becomes a real tag and
        ' is stripped too. A lone "<" with no ">" removes the rest of the text.
        Dim stripFormattingRegex As New Regex("<[^>]*(>|$)", RegexOptions.Multiline)
        ' Everything between a closing ">" and the next "<" that is made of non-word characters is
        ' removed. For example, "</b>, <i>" loses the comma as well as the space.
        Dim tagWhiteSpaceRegex As New Regex("(>|$)(\W|\n|\r)+<", RegexOptions.Multiline)
        Dim metin As String = html
        metin = System.Net.WebUtility.HtmlDecode(metin)
        metin = tagWhiteSpaceRegex.Replace(metin, "><")
        metin = lineBreakRegex.Replace(metin, Environment.NewLine)
        metin = stripFormattingRegex.Replace(metin, String.Empty)
        If enterTemizle Then
            metin = metin.Replace(vbCrLf, " ")
        End If
        Return metin
    End Function

    ''' <summary>
    ''' Up to 804 pixels of line width, the form sits at the configured left edge and is 45 pixels
    ''' wider than a line. Beyond that it is fixed at 804 wide and centered, for example at x =
    ''' (1920 - 804) \ 2 = 558 on a 1920-pixel screen.
    ''' </summary>
    Public Sub SetLocationProductListTop(form As Form)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, AcilanFormTop)
            form.Width = SatirWidth + 45
            Exit Sub
        End If
        form.Location = New Point((ScreenW - 804) \ 2, AcilanFormTop)
        form.Width = 804
    End Sub

    ''' <summary>
    ''' The same placement rule as SetLocationProductListTop, with the caller choosing the vertical
    ''' position.
    ''' </summary>
    Public Sub SetLocationTop(form As Form, top As Integer)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, top)
            form.Width = SatirWidth + 45
            Exit Sub
        End If
        form.Location = New Point((ScreenW - 804) \ 2, top)
        form.Width = 804
    End Sub

    ''' <summary>
    ''' Centers against the primary screen size captured at startup, using the form's current size.
    ''' The form must already have its final Width and Height.
    ''' </summary>
    Public Sub SetLocationCenter(form As Form)
        Dim x As Integer = (ScreenW - form.Width) \ 2
        Dim y As Integer = (ScreenH - form.Height) \ 2
        form.Location = New Point(x, y)
    End Sub

    ''' <summary>
    ''' Returns True, after showing a warning, when another PC has this table open and either
    ''' payment has started there or the table has no unclosed lines. It returns False when no other
    ''' PC has the table, when it has open lines, or when the id is not positive.
    ''' </summary>
    Public Function KontrolMasaAcikVeBos(gelenMasaId As Long, gelenMasaAdi As String) As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim hangiPc As String = String.Empty
            Dim kimKullaniyor As String = String.Empty
            Dim tahsilat As Boolean = False
            If DblLocal.Has("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI,POS_ACIK.TAHSILAT FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, hangiPc, kimKullaniyor, tahsilat) Then
                ' A table that is being paid on another PC blocks the caller even if it still has
                ' lines.
                If CBool_(tahsilat, False) Then
                    MasaTahsilataBasladiUyariMesajiVer(gelenMasaAdi, hangiPc, kimKullaniyor, "")
                    Return True
                End If
                ' "Open but empty" means no POS_GECICI row with KAPANDI = 0 exists for the table.
                If Not DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0").Value Then
                    MasaAcikUyariMesajiVer(gelenMasaAdi, hangiPc, kimKullaniyor, "")
                    Return True
                End If
            End If
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The opposite case from KontrolMasaAcikVeBos: the result is True only when another PC has the
    ''' table open and it still has unclosed lines. Payment status is not checked.
    ''' </summary>
    Public Function KontrolMasaAcikVeDolu(gelenMasaId As Long, gelenMasaAdi As String, Optional ekMesaj As String = "") As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim hangiPc As String = String.Empty
            Dim kimKullaniyor As String = String.Empty
            If DblLocal.Has("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, hangiPc, kimKullaniyor) AndAlso DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0").Value Then
                MasaAcikUyariMesajiVer(gelenMasaAdi, hangiPc, kimKullaniyor, ekMesaj)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The translated message is formatted with {0} as the PC name, {1} as the table name and {2}
    ''' as the user. The translation text must use those positions.
    ''' </summary>
    Private Sub MasaAcikUyariMesajiVer(gelenMasaAdi As String, masaHangiPCdeAcik As String, kimMasayiKullaniyor As String, Optional ekMesaj As String = "")
        Using frm As New BilgilendirFrm
            If Not String.IsNullOrWhiteSpace(ekMesaj) Then
                frm.EkAcikalama = Dil.Cevir(ekMesaj, False)
            End If
            frm.metinLabel.Text = String.Format(Dil.Cevir("MASA_BASKA_BIR_KULANICI_EKRANINDA_ACIK", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub MasaTahsilataBasladiUyariMesajiVer(gelenMasaAdi As String, masaHangiPCdeAcik As String, kimMasayiKullaniyor As String, Optional ekMesaj As String = "")
        Using frm As New BilgilendirFrm
            If Not String.IsNullOrWhiteSpace(ekMesaj) Then
                frm.EkAcikalama = Dil.Cevir(ekMesaj, False)
            End If
            frm.metinLabel.Text = String.Format(Dil.Cevir("MASADA_TAHSILAT_BAŞLADI", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces every comma, including a thousands separator, so "1,5 " becomes "1.5" but "1,234.5"
    ''' becomes "1.234.5".
    ''' </summary>
    Public Function VirgulToNokta(gelen As String) As String
        Return gelen.Replace(",", ".").Trim
    End Function

    ''' <summary>
    ''' Records who approved a restricted action as one row of POS_YETKILI_ISLEMLERI, saved through
    ''' a short-lived LocalDataLayer. The question is translated and ekbilgi is appended in braces,
    ''' so question Q with ekbilgi "12" is stored as "Q{12}". CInt_ stores satirMi True as 1, not
    ''' -1.
    ''' </summary>
    Public Sub KaydetPosYetkiIslemleri(id As Long, masaId As Long, satirMi As Boolean, sorunalYetki As String, yetkiyiKullanan As Long, Optional ekbilgi As String = "", Optional joker As String = "")
        Dim kayit As New Hashtable From {
            {"ID", 0},
            {"POS_GECICI", id},
            {"SATIR", CInt_(satirMi, 0)},
            {"POS_YETKI_SORUSU", Dil.Cevir(sorunalYetki, False) & If(Not String.IsNullOrWhiteSpace(ekbilgi), "{" & ekbilgi & "}", "")},
            {"KULLANICI", Kullanici},
            {"YETKILI_KULLANICI", yetkiyiKullanan},
            {"MASA", masaId},
            {"JOKER", joker},
            {"IS", "S"},
            {"TABLO", "POS_YETKILI_ISLEMLERI"}}
        Using dbl As New LocalDataLayer
            dbl.Save(New ArrayList From {kayit}, "SIFRE_SOR", Nothing)
        End Using
    End Sub

    Public Function HashTableToJson(ek As Hashtable) As String
        Dim json As String = "{"
        For Each item As DictionaryEntry In ek
            ' Every value is written as a JSON string with quotes, backslashes and control
            ' characters escaped; a null value is written as an empty string. Key order
            ' follows Hashtable enumeration, not insertion, and an empty table gives "{}".
            json = json & """" & JsonKacis(item.Key.ToString) & """:""" & JsonKacis(If(item.Value, String.Empty).ToString) & ""","
        Next
        json = json.TrimEnd(","c) & "}"
        Return json
    End Function

    Private Function JsonKacis(metin As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In metin
            If c = """"c Then
                sb.Append("\""")
            ElseIf c = "\"c Then
                sb.Append("\\")
            ElseIf AscW(c) < 32 Then
                sb.Append("\u" & AscW(c).ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Runs the asynchronous Send on a thread pool thread and blocks the caller until it finishes.
    ''' A failure inside Send comes out of Result as an AggregateException. An error result shows a
    ''' message and returns False.
    ''' </summary>
    Public Function SendToSec() As Boolean
        Dim gorev As Task(Of ResulBoolen) = Task.Run(Async Function() Await SecMarketManage.GetInstance.Send(0))
        If gorev.IsFaulted AndAlso gorev.Exception IsNot Nothing Then
            Throw gorev.Exception
        End If
        ' Reading Result waits for the task. The IsFaulted check above sees only a task that has
        ' already failed at that moment.
        Dim sonuc As ResulBoolen = gorev.Result
        If sonuc.IsError Then
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, sonuc.ErrorMessage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        Return Not sonuc.IsError
    End Function

    ''' <summary>
    ''' Passes POS_Z_RAPORU_AL together with the current PC, the current time, the location and the
    ''' user name to DblLocal.GetInt, and returns the integer it produces.
    ''' </summary>
    Public Function KasadanZRaporuAlindiPostanRaporAl() As Integer
        Dim parametreler As New Hashtable From {
            {"PC_ID", PcId},
            {"OTOMATIK_Z_GUNU", Date.Now},
            {"LOKASYON", Lokasyon},
            {"KULLANICI", KullaniciAd}}
        Return DblLocal.GetInt("POS_Z_RAPORU_AL", parametreler)
    End Function

    ''' <summary>
    ''' Produces a random order of the ten digits 0 to 9. Each round moves one randomly chosen
    ''' remaining digit into the result, and the last remaining digit is appended once one is left.
    ''' </summary>
    Public Function SifreRakamSirasiVer() As ArrayList
        Dim rakamlar As New ArrayList From {0, 1, 2, 3, 4, 5, 6, 7, 8, 9}
        Dim sira As New ArrayList
        Dim rnd As New Random
        While sira.Count < 10
            If rakamlar.Count > 1 Then
                Dim index As Integer = rnd.Next(0, rakamlar.Count)
                If Not sira.Contains(rakamlar(index)) Then
                    sira.Add(rakamlar(index))
                    rakamlar.Remove(rakamlar(index))
                End If
            Else
                sira.Add(rakamlar(0))
                rakamlar.Remove(0)
            End If
        End While
        Return sira
    End Function

    ''' <summary>
    ''' Joins the items with commas and no spaces, which is the form StringToList reads back. For
    ''' example, {3, 5} gives "3,5".
    ''' </summary>
    Public Function ListToString(Of T)(list As List(Of T)) As String
        Return String.Join(",", list)
    End Function

    ''' <summary>
    ''' Splits on commas and converts each part with Convert.ChangeType under the current culture.
    ''' Empty input returns Nothing, not an empty list, so callers must test for Nothing. A part
    ''' that cannot be converted throws.
    ''' </summary>
    Public Function StringToList(Of T)(temp As String) As List(Of T)
        Dim liste As List(Of T) = Nothing
        If temp.ExNotEmpty Then
            For Each item As String In temp.Split(","c)
                If IsNothing(liste) Then
                    liste = New List(Of T)
                End If
                liste.Add(CType(Convert.ChangeType(item, GetType(T)), T))
            Next
        End If
        Return liste
    End Function

    ''' <summary>
    ''' Ignores case and all spaces, so " tek Kart " counts as a match.
    ''' </summary>
    Public Function TextIsTekkart(value As String) As Boolean
        If value.Trim.Replace(" ", "").ToUpper = "TEKKART" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts either "r,g,b" numbers or any form ColorTranslator.FromHtml understands, such as
    ''' "#9370db" or a color name. For example, "255,0,0" gives red. A component above 255 or any
    ''' parse failure gives black.
    ''' </summary>
    Public Function ColorTranslatorFromHtml(gelen As String) As Color
        Try
            Dim parcalar() As String = gelen.Split(","c)
            If parcalar.Length >= 3 AndAlso IsNumeric(parcalar(0)) Then
                Return Color.FromArgb(CInt_(parcalar(0), 0), CInt_(parcalar(1), 0), CInt_(parcalar(2), 0))
            End If
            Return ColorTranslator.FromHtml(gelen)
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    ''' <summary>
    ''' Terminates every running process with either of the two names, which includes the calling
    ''' program if its own process name matches one of them.
    ''' </summary>
    Public Sub ProgramlariKapat()
        ProgramKapat("RALVANOR")
        ProgramKapat("P_POS")
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets the loop continue past processes that cannot be killed or have
    ''' already exited. Err is cleared at the end so no error number is left for later checks such
    ''' as the one in TarihiCevir.
    ''' </summary>
    Private Sub ProgramKapat(sTitle As String)
        On Error Resume Next
        Dim prosesler As Process() = Process.GetProcessesByName(sTitle)
        For Each proses As Process In prosesler
            proses.Kill()
        Next
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Lists the full paths of the files in the rapor\&lt;type&gt; folder under the startup folder.
    ''' A missing folder is created and Nothing is returned, and an empty folder also returns
    ''' Nothing, so callers must handle Nothing rather than an empty list.
    ''' </summary>
    Public Function KlasordekiDosyalar(dosyaTipi As String) As List(Of String)
        Dim klasor As String = Application.StartupPath & "\rapor\" & dosyaTipi
        If Not My.Computer.FileSystem.DirectoryExists(klasor) Then
            My.Computer.FileSystem.CreateDirectory(klasor)
            Return Nothing
        Else
            Dim dosyalar() As String = IO.Directory.GetFiles(klasor)
            If Not IsNothing(dosyalar) AndAlso dosyalar.Length > 0 Then
                Return New List(Of String)(dosyalar)
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\rapor\a.frx" gives "a.frx". A path without
    ''' a backslash is returned unchanged.
    ''' </summary>
    Public Function GetFileNameToPath(path As String) As String
        Dim parcalar() As String = path.Split("\"c)
        If parcalar.Length > 0 Then
            Return parcalar(parcalar.Length - 1)
        Else
            Return parcalar(0)
        End If
    End Function

    ''' <summary>
    ''' Without synchronization, the risk balance comes from the local database. With
    ''' synchronization, the server is used when it can be reached, and otherwise the local database
    ''' is used.
    ''' </summary>
    Public Function CariRiskBakiyesi(cariId As Long) As DataTable
        If Not HasEszamanlama Then
            Return DblLocal.GetDataTable("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
        ElseIf DblServer.HasConnectDatabase() Then
            Return DblServer.GetDataTableServer("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
        Else
            Return DblLocal.GetDataTable("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
        End If
    End Function

    ''' <summary>
    ''' Runs only when S_TATILMI is empty. It then inserts one row per day for 7300 days, starting
    ''' today, with Saturdays and Sundays flagged as holidays. An error stops the loop silently, and
    ''' any rows already inserted make later calls skip the work.
    ''' </summary>
    Public Sub TatilGunleriniIsle()
        Try
            If Not DblLocal.HasResult("SELECT TOP 1 GUNAY FROM S_TATILMI").Value Then
                Dim tarih As Date
                Dim tatilmi As Integer
                tarih = Date.Now.Date
                For i As Integer = 1 To 7300
                    ' With Monday as the first day, Weekday returns 6 for Saturday and 7 for
                    ' Sunday.
                    Dim gun As Long = Weekday(tarih, FirstDayOfWeek.Monday)
                    If gun = 6 Or gun = 7 Then
                        tatilmi = 1
                    Else
                        tatilmi = 0
                    End If
                    Dim gunAy As String = TarihCevirStatilmi(tarih)
                    DblLocal.SaveRow("INSERT into S_TATILMI(GUNAY, TATILMI, TARIH) VALUES (" & gunAy & "," & tatilmi & ",'" & gunAy & "')", True)
                    tarih = DateAdd(DateInterval.Day, 1, tarih)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function TarihCevirStatilmi(trh As Date) As String
        Return Format(trh, "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Like StringToList, but splits on carriage returns only. CRLF-separated text therefore leaves
    ''' a leading line feed on every item after the first, which numeric conversion tolerates as
    ''' whitespace.
    ''' </summary>
    Public Function StringToListf(Of T)(temp As String) As List(Of T)
        Dim liste As List(Of T) = Nothing
        If temp.ExNotEmpty Then
            For Each item As String In temp.Split(ControlChars.Cr)
                If IsNothing(liste) Then
                    liste = New List(Of T)
                End If
                liste.Add(CType(Convert.ChangeType(item, GetType(T)), T))
            Next
        End If
        Return liste
    End Function

    ''' <summary>
    ''' A KeyPress handler for decimal entry. Backspace passes, a comma is turned into a dot, and
    ''' "c" or "C" clears the editor. Every other non-digit is blocked. Several dots are not
    ''' prevented.
    ''' </summary>
    Public Sub NumericTextKeyPress(sender As DevExpress.XtraEditors.TextEdit, e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then
            ' this is the backspace key's keyascii code, so you know they
            'are trying to erase something, so let it happen
        Else
            If Asc(e.KeyChar) = 44 Then
                'this is a comma
                e.KeyChar = "."c
            Else
                If Asc(e.KeyChar) = 46 Then
                    e.KeyChar = "."c
                Else
                    If e.KeyChar = "c" Or e.KeyChar = "C" Then
                        e.Handled = True
                        sender.Text = String.Empty
                        sender.Focus()
                    Else
                        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                            '48 to 57 are the digits
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The integer-only form of NumericTextKeyPress: neither a dot nor a comma is accepted.
    ''' </summary>
    Public Sub NumberTextKeyPress(sender As DevExpress.XtraEditors.TextEdit, e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then
            ' this is the backspace key's keyascii code, so you know they
            'are trying to erase something, so let it happen
        Else
            If e.KeyChar = "c" Or e.KeyChar = "C" Then
                e.Handled = True
                sender.Text = String.Empty
                sender.Focus()
            Else
                If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                    '48 to 57 are the digits
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a new GUID in its default 36-character hyphenated text form.
    ''' </summary>
    Public Function GetGuid() As String
        Dim guidText As String = Guid.NewGuid().ToString
        Return guidText
    End Function
    ''' <summary>
    ''' Builds "PRI:" followed by PcId, a hyphen and the id minus 8000000000000000000. For example,
    ''' PcId 5 with id 8000000000000000123 gives "PRI:5-123".
    ''' </summary>
    Public Function GetBelgeNo(id As Long) As String
        Dim belgeNo As String = "PRI:" & PcId & "-" & (id - 8000000000000000000).ToString
        Return belgeNo
    End Function

    Private _ikinciEkranIslemi As Boolean? = Nothing
    ''' <summary>
    ''' Worked out on the first call and then remembered. Later changes to
    ''' IkinciEkrandaUrunlerPaneli, or opening or closing IkinciEkranFrm, do not change the answer.
    ''' </summary>
    Public Function IkinciEkranIslemiYapilirmi() As Boolean
        If IsNothing(_ikinciEkranIslemi) Then
            _ikinciEkranIslemi = IkinciEkrandaUrunlerPaneli AndAlso IsOpenedForm("IkinciEkranFrm")
        End If
        Return _ikinciEkranIslemi.Value
    End Function
    ''' <summary>
    ''' Empties a grid and swallows any error. A view that is not editable simply loses its data
    ''' source. An editable view has its rows deleted through the view, so the bound data source
    ''' sees the deletions.
    ''' </summary>
    Public Sub GridBosalt(grd As GridControl)
        SyncLock New Object
            Try
                If Not IsNothing(grd) AndAlso Not IsNothing(grd.DefaultView) Then
                    ' Pending UI messages are processed right after detaching so the grid repaints
                    ' empty before the caller continues.
                    If Not grd.DefaultView.Editable Then
                        If Not IsNothing(grd.DataSource) Then
                            grd.DataSource = Nothing
                            Application.DoEvents()
                        End If
                    Else
                        ' Cell merging is switched off and multi-select on so that SelectAll
                        ' covers every row. The original settings are restored afterwards, and a
                        ' second select-and-delete pass catches rows left by the first.
                        Dim grdView = DirectCast(grd.DefaultView, GridView)
                        Dim beforAllowCellMerge As Boolean = grdView.OptionsView.AllowCellMerge
                        grdView.OptionsView.AllowCellMerge = False
                        Dim multiSelect As Boolean = grdView.IsMultiSelect
                        grdView.OptionsSelection.MultiSelect = True
                        grdView.BeginSelection()
                        grdView.SelectAll()
                        grdView.EndSelection()
                        grdView.DeleteSelectedRows()
                        If grdView.RowCount <> 0 Then
                            grdView.SelectAll()
                            grdView.DeleteSelectedRows()
                        End If
                        grdView.OptionsSelection.MultiSelect = multiSelect
                        grdView.OptionsView.AllowCellMerge = beforAllowCellMerge

                        ' Any rows that are still left are deleted one at a time from the last
                        ' index down, so each deletion does not shift the indexes still to be
                        ' visited.
                        Dim rowcount = grdView.RowCount
                        If rowcount > 0 Then
                            For ix As Integer = rowcount - 1 To 0 Step -1
                                grdView.DeleteRow(ix)
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' The host is the part of the local connection's data source before the first backslash, so
    ''' "HOST\INST" gives "HOST". The result is True only when that host equals this machine's name
    ''' or is ".".
    ''' </summary>
    Public Function IsServer() As Boolean
        Dim serverName As String = Split(DblLocal.LocalConnectionStringBuilder.DataSource & "\", "\")(0).Trim
        If SystemInformation.ComputerName.ToString.Trim = serverName OrElse serverName = "." Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Loads the sections this user may see from the KULLANILACAKLAR key of the BOLUM section in
    ''' genel.ini, as a comma-separated id list. The file is read only while the list is empty, and
    ''' an empty or missing value leaves the list as it was.
    ''' </summary>
    Public Sub PersonelinGorecegiBolumleriDoldur()
        If PersonelinGorecegiBolum.ExNotEmptyList() Then Exit Sub

        Using _ini As New IniFile.Ini(Application.StartupPath, "genel.ini")
            Dim personelBolumListesi = StringToList(Of Long)(_ini.GetString("BOLUM", "KULLANILACAKLAR", "").Trim)
            If Not IsNothing(personelBolumListesi) AndAlso personelBolumListesi.Count > 0 Then
                PersonelinGorecegiBolum = personelBolumListesi
            End If
        End Using
    End Sub

    Private _hasEszamanlamaAlmaz As New ExBool()
    ''' <summary>
    ''' Read from the app setting once and then kept in _hasEszamanlamaAlmaz. A missing key gives
    ''' False. Otherwise the value must be exactly "EVET" after trimming.
    ''' </summary>
    Public ReadOnly Property HasEszamanlamaAlmaz As Boolean
        Get
            If Not _hasEszamanlamaAlmaz.IsNotting Then
                Return _hasEszamanlamaAlmaz.Value
            End If
            If IsNothing(ConfigurationManager.AppSettings("ESZAMANLAMA_ALMAZ")) Then
                _hasEszamanlamaAlmaz.Value = False
                Return False
            End If
            _hasEszamanlamaAlmaz.Value = ConfigurationManager.AppSettings("ESZAMANLAMA_ALMAZ").ToString.Trim = "EVET"
            Return _hasEszamanlamaAlmaz.Value
        End Get
    End Property


End Module
