Imports System.Configuration
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports Entegrasyon.IConnect
Imports Extensions.Extensions
Imports P_POS.Entegrasyon
Imports Utility
Imports Devexpress.cip


''' <summary>
''' Everything in this module is shared process-wide and read or written directly by the rest of the
''' program. Inline initializers run when the module is initialized, so the appSettings keys
''' "Language" and "ESZAMANLAMA" must be present at that point, since calling ToString on a missing
''' key's Nothing throws there.
''' </summary>
Module Sabitler
#Region "GENEL DEGISKENLER"

    Public DataVersiyonu As Double = 0
    Public DataVersiyonuServer As Double = 0
    Public IlogItem As log4net.ILog
    ' hata kayıtları için 
    Public GetLog As New Log4()
    Public Msg As New Mesajci(), HataYaz As LogFile = LogFile.GetInstance
    Public Conv As CastConvert = CastConvert.GetInstance
    'kültür atamaları
    Public Kultur As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture(System.Configuration.ConfigurationManager.AppSettings("Language").ToString())

    ''' <summary>
    ''' Resources are looked up under the base name "P_POS.Login" inside the assembly that contains
    ''' AnaFrm.
    ''' </summary>
    Public ResourceManeger As System.Resources.ResourceManager = New System.Resources.ResourceManager("P_POS.Login", GetType(AnaFrm).Assembly)

    Public Dil As Language = Language.GetInstance

    Public SabitText As SabitTexList = SabitTexList.GetInstance

    Public Yetki As YetkiSabitleri = YetkiSabitleri.GetInstance
    Public CommandTimeoutLocal As Integer = 60, CommandTimeoutServer As Integer = 90
    Public YemekCekiKdvOrani As Decimal = 10
    Public DigiWindows As DigiWin
    ''' <summary>
    ''' True only when the ESZAMANLAMA setting, trimmed, is exactly "EVET"; the comparison is
    ''' case-sensitive, so "evet" yields False. CariRiskBakiyesi uses this flag to decide whether to
    ''' try the server database.
    ''' </summary>
    Public HasEszamanlama As Boolean = ConfigurationManager.AppSettings("ESZAMANLAMA").ToString().Trim() = "EVET"

    ''' <summary>
    ''' Backing store for HasEszamanlamaAlmaz; the getter writes its Value on the first read so that
    ''' later reads skip the configuration lookup.
    ''' </summary>
    Private _hasEszamanlamaAlmaz As New ExBool
    Public ReadOnly Property HasEszamanlamaAlmaz As Boolean
        Get
            ' Once a value has been stored, this check returns it straight away, so a change to
            ' the config file after that point is not picked up.
            If Not _hasEszamanlamaAlmaz.IsNotting Then Return _hasEszamanlamaAlmaz.Value
            ' A missing ESZAMANLAMA_ALMAZ key means False and is cached like any other answer,
            ' whereas HasEszamanlama throws when its key is absent.
            If IsNothing(ConfigurationManager.AppSettings("ESZAMANLAMA_ALMAZ")) Then
                _hasEszamanlamaAlmaz.Value = False
                Return False
            End If
            ' Case-sensitive comparison against "EVET" after trimming, the same rule
            ' HasEszamanlama uses.
            _hasEszamanlamaAlmaz.Value = ConfigurationManager.AppSettings("ESZAMANLAMA_ALMAZ").ToString().Trim() = "EVET"
            Return _hasEszamanlamaAlmaz.Value
        End Get
    End Property
    ''' <summary>
    ''' Local database layer used by most helpers below, including the Lokasyon setter,
    ''' YemekCekiInfo, the table-lock checks and TatilGunleriniIsle.
    ''' </summary>
    Public DblLocal As LocalDataLayerBase = New LocalDataLayerBase()
    ''' <summary>
    ''' Server database layer; CariRiskBakiyesi reads through it only when synchronisation is on and
    ''' HasConnectDatabase reports a connection.
    ''' </summary>
    Public DblServer As ServerDataLayerBase = New ServerDataLayerBase()
    Public PrintFastReport As FastreportClas = FastreportClas.GetInstance
    Public NetTarihi As Date
    Public MasaSonIslemGoren As Long = 0, MasaSuAnAcikOlan As Long = 0
    Public IsRestorant As Boolean = True, PcKapanacakmi As Boolean = False
    Public IlilceUstidkontrol As New Hashtable
    ''' <summary>
    ''' With "As New" in a multi-variable declaration each variable gets its own Hashtable instance,
    ''' so H and S do not share contents.
    ''' </summary>
    Public H, S As New Hashtable
    Public KendiYazicisi As String = String.Empty
    Public PosYetki As Long = 0
    Public YuzTanima As Boolean
    Public IsDizayn As Boolean = False

    Public AcilanFormLeft As Integer = 80
    Public AcilanFormHeight As Integer = 438
    Public AcilanFormTop As Integer = 1
    ''' <summary>
    ''' This field is named Screen, so inside the module a bare Screen refers to it rather than to
    ''' the Windows Forms type; ScreenW and ScreenH reach the type through its full name.
    ''' </summary>
    Public Screen As Screen
    Public LokasyonSecimi As Boolean
    Public ConLokasyon As Long, ConKasa As Long
    Public ConRestorant As Boolean
    Public Bolunenler As New ArrayList
    'KY_201810242047_9673_SAE_14
#End Region

#Region "KULLANICI"
    ' kullanici giris degerleri
    Public Kullanici, PersonelTur As Long
    ''' <summary>
    ''' KullaniciAd is sent as KULLANICI with the Z-report request, whereas the numeric Kullanici is
    ''' what KaydetPosYetkiIslemleri stores in authorization records.
    ''' </summary>
    Public KullaniciAd As String
    ' kullanici fiyatlari
    Public KullaniciFiyatId As Long
    Public KullaniciFiyatAd As String

    Public FiyatiPersoneldenAldi As Boolean = False
    Public KullaniciKasasi As Long
    ' kullanici dovizlerinde sadece varsayilan doviz gelsin
    Public DovizAdId As Long

#End Region

    Public PosFaturaMakbuzOnizle As Boolean
    Public PosMakbuzYazdirilirMi As Boolean
#Region "PAKET"

    Public PostaSatirBirlestirme As Boolean
#End Region

    Public IslemSiraNo As Integer
    Public Kackullanici As Integer = 1
    Public PostaKisaSifre As Boolean
    Public PosRenkBeden As Boolean

#Region "STOK_BIRIM"
    'POS_HIZLI__VARSAYILAN_STOK_BIRIMI
    Public PosHizliVarsayilanBirim As Boolean = False
#End Region

#Region "POS_STOK_ARAMA"
    Public PosStokArama As String = "POS_STOK_ARAMA"
#End Region

    Public DepFisleriniHariciYaziciyaYaz As Boolean
    Public HediyeCekiUretimi As Boolean
    Public HediyeCekiLimitleri As New List(Of HediyeCekibilgi)
    Public HediyeCekiUretimLimitiKatlariKullanilir As Boolean
    Public TahsilattanSonraKasayaYaz As Boolean
    Public PersonelKartBaslangici As String

#Region "GARSONIYE"

    Public UrnuParcalarken1Ebol As Boolean
#End Region

#Region "CARI_RISPIG"
    Public PosLokasonFiyatlariCariFiyatlariniEzer As Boolean
#End Region

    Public PosFisteSonBakiyeYazilirMi As Boolean
    Public PosRaporlardaYaziciSor As Boolean
    Public PosLogTemizleme As Boolean

    Public RetoranttaBirimcarpanlariniGosterme As Boolean
    Public PostaTahsilatLokasyonBakiyesineBakar As Boolean

#Region "MUTFAK_KART"
    Public MarsTaMutfagaTumuUrunleriGonder As Boolean
#End Region

    Public PosStokAramaLokasyonFiyat As Boolean

    Public PaketAdisyonundaParkEt As Boolean
    ' posta parketme işleminden sonra uyarma  gösterilmesin

    Public PosSatislarindaVarsayilanFisTuru As Integer
    Public DefaultFisTipi As Integer = 0

    Public SatisFiyatiniPersonelFiyatindanAlir As Boolean = False
    Public SaticiSecmekMecburmu As Boolean = False
    Public IptalAdisyonu As Boolean = False
    Public MutfakIptalleriAdisyonYazicisindanDaCikar As Boolean = False

#Region "RESTORANT_POS_DIGER_DIZNLER"
    Public PosEkranindaSadeceVarsayilanAdresler As Boolean = False
    ' pos ekranında sadece varsayilan cari adresler alınsın
    Public PosTahsilattaParayaKonumlan As Boolean = False
    ' pos tahsilatta paraya konumlanılsın 

#End Region

    Public IkinciEkranNo As Integer = 2
    Public IkinciEkrandaUrunlerPaneli As Boolean = True

#Region "STOK_SERVER_LOKAL_HAREKETKLERI"
    ''' <summary>
    ''' Overwritten from the LOKASYON table each time Lokasyon is assigned; the default of 1 matches
    ''' the ISNULL fallback in that query.
    ''' </summary>
    Public StokSeviyeUyarisi As Integer = 1
#End Region

#Region "PosTeraziGelistirme"
    Public PosGostergeKacKarekter As Integer = 40
    Public PosTeraziPortu As String = "COM7"
#End Region

    ''' <summary>
    ''' CashBoxOpen returns at once when this equals SabitText.Acilmaz; any other value that is not
    ''' a detected serial port name makes it open the drawer through Printt instead.
    ''' </summary>
    Public CekmecePortu As String = "BOS"

#Region "YEMEK_SEPETI_ENTEGRASYONU"

    Public YemekSepetiEntegrasyonuVarmi As Boolean = False
#End Region

#Region "Retournata kullanılacak"
    Public NorsatiaPaketEntegrasyonuVarmi As Boolean = True
#End Region
#Region "SATIR_ISK_SIP_FLT_GIZLE"
    Public ZayiGorunurmu As Boolean = False
#End Region

    Public DovizKurSecimiId As Long

#Region "EFATRAlar"

    Public VarsayilanEFaturaTipi As Integer = 1

#End Region


    Public AdisyonKopyaSayisi As Integer = 1, PaketKopyaSayisi As Integer = 1, RaporKopyaSayisi As Integer = 1, MutfakKopyaSayisi As Integer = 1, EtiketKopyaSayisi As Integer = 1, EszamalamaEtiketId As Long = 0
    Public MaliYaziciSor As Boolean = False

    Public FaturaKopyaSayisi As Integer = 1
    Public IrsaliyeKopyaSayisi As Integer = 1
    Public GiderPusulasiKopyaSayisi As Integer = 1
    Public DigiDosyaBaslangici As String, DigiDosyaYolu As String
    Public BizerbaDosyaYolu As String
    Public Dotmatrix As Boolean
    Public DotmatrixMaliAdisyon As Boolean
    Public DotmatrixFis As Boolean
    Public DotmatrixAdisyon As Boolean

    ''' <summary>
    ''' The smallest value SqlDateTime accepts, round-tripped through its string form in the current
    ''' culture; CDate_ returns it for input that is not a date.
    ''' </summary>
    Public IlkTarih As Date = Date.Parse(System.Data.SqlTypes.SqlDateTime.MinValue.ToString())

#Region "KIRAS_KIRAS_NOKITA"
    Public Dara As Decimal = 0.0
    ' kıras teraziden gelen sabit tartı degerini tutan değişkeninin eklenmesi
#End Region

    ''' <summary>
    ''' Serial port names are read once when the module initializes, so a port attached later is
    ''' missing from this array and CashBoxOpen treats it as absent.
    ''' </summary>
    Public Portlar As String() = IO.Ports.SerialPort.GetPortNames()

#Region "YENI GARSONIYE"

    Public GarsoniyeBarkodu As String = String.Empty
    Public GarsoniyeUygulamaAltSiniri As Decimal
    ' yeni garsoniyede paketi bir alt limit
    Public GarsoniyeKisiSayisiBarkodu As String = String.Empty
    Public GarsoniyeUrundeHapyHoursVarsaUygulanmaz As Boolean
    Public HediyeCekiBarkodu As String = String.Empty
    Public GarsoniyeFiyati As Decimal = 0
    Public GarsoniyeKisiSayisindan As Boolean = False
    Public PosKisisayisiZorunlu As Boolean = False
    Public DevirMasrafKarti As Long
    Public CariIskontosuIcinFisAltLimiti As Decimal
#End Region

    Public GarsoniyeVarmi As Boolean = False
#Region "Garsoniye Uygulanacak Bölümler"
    Public GarsoniyeUygulananBolumler As List(Of Long) = New List(Of Long)
#End Region
#Region "Masa Adı Sorulacak Bölümler"
    Public MasaAdiSorulacakBolumler As List(Of Long) = New List(Of Long)
#End Region
#Region "İkram edilemez Ürünler"
    Public IkramEdilemezUrunler As List(Of Long) = New List(Of Long)
#End Region

#Region "İndirim Yapılamaz Ürünler"

    Public IndirimYapilamazUrunler As List(Of Long) = New List(Of Long)
#End Region


    Public IndirimYapilamazFiyatlar As List(Of Long) = New List(Of Long)
    Public MutfakYazicilariListesi As List(Of MutfakYazici)

#Region "SATIR_ÖZELLİKLERİ"
#Region "KDV_BIRIM"

    Public PosSatirKdvBirim As Boolean = False
#End Region

    Public PosSatirBarkod As Boolean = False
    ' satırda barkod gözüksün
    Public PosSatirSaat As Boolean = False

    Public PosSatirGarson As Boolean = False
#End Region
    Public TahsilatEkranindaDovizKurlariGozukurmu As Boolean = False
    Public MasaTasimadaAcikMasaKontrolu As Boolean

    Public MasaKapatmadaAcikMasaKotrolu As Boolean

#Region "Urunle Birlikte Alt Grupda gelsin"

    Public UrunlerleAltGrup As Boolean
#End Region



    Public FirmaAdi As String = "Erp12"
    Public VarsayilanFiyatId As Long
    Public VarsayilanCariGrup As Long
    Public VarsayilanEntagrasyonCariGrubu As Long
    Public VarsayilanCariGrupLokasyon As Long
    Public TeraziTutarBayragi As String
    Public TeraziAdetBayragi As String
    Public TeraziTartimBayragi As List(Of String)
    ''' <summary>
    ''' Yuvarlamasayisi sets the decimals for YuvarlaSatir and UzunOlamazSatirYuvarlamadan;
    ''' YuvarlamasayisiAlt sets them for Yuvarla, StringFormat and UzunOlamazAltYuvarlamadan.
    ''' YuvarlamaSayisiDoviz starts at 0.
    ''' </summary>
    Public Yuvarlamasayisi As Integer = 2, YuvarlamasayisiAlt As Integer = 2, YuvarlamaSayisiDoviz As Integer
    ''' <summary>
    ''' Read by every Yuvarla variant: True rounds midpoints to the even digit, False rounds them
    ''' away from zero.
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

#Region "Pos Defineds Pos İndirim Arttırım Oranları"
    Public IlIlce As Long = 0
    Public PosIsk1, PosIsk2, PosIsk3, PosIsk4, PosArt1, PosArt2, PosArt3, PosArt4 As Integer
    Public PosIskontoUstLimit, PosArttirimUstLimit As Decimal
#End Region
#Region "MASA_SECINCE_ADISYON_NO GIRILMESI DURUMU"
    Public MasadaAdisyonNumarasi As Boolean
#End Region

    Public PersonelinGorecegiBolum As New List(Of Long)

#Region "PosRakamYerineGeçecekYenitutarlar"
    Public PosCarpan5, PosCarpan6, PosCarpan7 As Decimal
    Public PosPara1 As String = "1", PosPara5 As String = "5", PosPara10 As String = "10", PosPara20 As String = "20", PosPara50 As String = "50", PosPara100 As String = "100", PosPara200 As String = "200"
    Public PosSabitTutar1 As String = "7.5", PosSabitTutar2 As String = "10"
    Public PosMiktar As Boolean
    Public PosHizliMenuSectigimSirada As Boolean
#End Region

    Public MerkeziPaketSistemi As Boolean
    Public LokasyonStokKisitlamasiVarmi As Boolean

#Region "HEDIYE COK DEGISLIK"

    Public HediyeCekiKullanimLimiti As Decimal = 0

#End Region
    Public Re As Boolean = False, Rt As Boolean = False, R As Boolean = False, P As Boolean = False, Ts As Boolean = False, Ysl As Boolean = False, Trnd As Boolean = True, Mgrs As Boolean = True, EAdisyon As Boolean = True
    ''' <summary>
    ''' Evaluated once at initialization. A missing eGiderPusulasi key becomes an empty string, and
    ''' the trimmed, upper-cased value must equal "EVET", so " evet " also counts as True.
    ''' </summary>
    Public ReadOnly EGiderPusulasi As Boolean = "EVET".Equals(If(ConfigurationManager.AppSettings("eGiderPusulasi"), String.Empty).Trim().ToUpperInvariant())
    Public Seti As Short
    Public PostaOtoUretim As Boolean = False, Ci As Boolean = False, MarsVar As Boolean = False
    Public BurdanbiTasimaStokBarkod As String
    Public TanimsizUrunBarkodu As String
    Public MusteriKartBaslangici As String
    Public PosMusteriOzelGunIndirimOrani As Integer
    'PcNoPosMutfakYazici Hangi Lokasyonda oluyorsa Dictionaryde o lokasyonu seçiyor
    Public PosMutfakYaziciPc As Long = 0
    Public PosTeraziYoksaTutar As Boolean
    'KY_201803291203_9165_SAE_6
    Public SayiFormatiToplam As String = "{0:n2}", SayiFormatiSatir As String = "{0:n4}"
    ' KY_201803291203_9165_SAE_6
    Public ScreenW As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width, ScreenH As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
    Public VarsayilanFont As String = "Segoe UI"
    Public VarsayilanFontSize As Single = 8.25, VarsayilanFontSizeBuyuk As Long = 10, UrunYaziEnbuyukFont As Integer = 16
    Public Font As Font, FontBuyuk As Font

    Public FontGrid As System.Drawing.Font = New System.Drawing.Font("Segoe UI Semibold", CSng(10), System.Drawing.FontStyle.Bold)

    ''' <summary>
    ''' PcId is excluded in the table-lock queries, so this station's own open tables are ignored,
    ''' and GetBelgeNo embeds it in document numbers.
    ''' </summary>
    Public PcId As Long = 0, PcGrupId As Long = 0
    Public PcAd As String = String.Empty
    Public PcKod As String = String.Empty
    ''' <summary>
    ''' Programs started by ProgramCalistir receive "PCKOD:" followed by this value as their
    ''' argument.
    ''' </summary>
    Public PcKodGrup As String = String.Empty
    Public Zaman As String = String.Empty
    Public FrncsId As String = String.Empty
    Public ESeriNolar As EBelgeSeriNolar
    Public TarihSaat As New RepositoryItemDateEdit
    Public TahsilatButonlariInfoListData As List(Of BankaPosInfo)
    Public FisTipleriData As DataTable
    Public DovizAldariData As DataTable
    Public UlkerKodlarData As DataTable

    ''' <summary>
    ''' BekleyiciReset puts this message key back to its initial value after callers have changed
    ''' it.
    ''' </summary>
    Public BekleyiciMesaj As String = "KASAYA_YAZDIRILIYOR"

    Public Sub BekleyiciReset()
        BekleyiciMesaj = "KASAYA_YAZDIRILIYOR"
    End Sub

    Public Sifreler As New List(Of String)
    Public SesVerebilirmi As Boolean = True
    Public Sehemalar As New Hashtable

    ''' <summary>
    ''' HasYazici matches entries here against a trimmed name using exact, case-sensitive equality.
    ''' </summary>
    Public TanimliYazicilar As New List(Of String)

    Public FontSizeTahsilat As Integer = 0

#Region "DOKUNMATIK_KLAVYE"
    Public KlavyeButon As New KeyboardManager

#End Region
#Region "Teraziler icin Kodlar"
    Public IsTeraziSabitDaraTanimi As Short = -1
#End Region

#Region "ISKONTO_KDV_VARS_GEL"

    Public IskontoTanimlariKullanilirmi As Boolean

#End Region

    Public AltUrunSecildigindeEkraniKapat As Boolean
    Public HediyeCekiGecerlilikSuresi As Integer
    Public HediyeCekiKullanildiysaUretme As Boolean


#Region "AUTOCOMPLATE"
    Public PosAutocomplateYok As Boolean
#End Region
    Public GrupNotlariOtomatikAcilir As Boolean
    Public CariKartBaslangicKoduOlmadanCariArama As Boolean

#Region "BEKLEYEN_BIRLESTIR_UYARISI"
    Public BekleyenleriBirlestirmeSorusu As Boolean
#End Region

#Region "BEKLEYEN_BIRLESTIR_YAPILMAZ"
    Public BekleyenleriBirlestirYapilmaz As Boolean
#End Region

    Public BirlikteSatlanlariOtomatikAcma As Boolean

    Public PaketServisMutfagaYazilmaz As Boolean
    Public PaketMutfakYazicisiOlarak3NoluYazici As Boolean = True

#Region "IKINCI_EKRAN_GRI_SEKİLDE"
    Public IkinciEkranZeminRengiBeyazOlsun As Boolean
#End Region
    Public AsortiliUrunSatilincaAltBarkodlarSatilir As Boolean
    ' posta urun satilirken assortileri barkot grid otomatik olarak girs_i mevcut sistem ise 
    Public LisansIrsaliye As Boolean = False

    Public CekmeceYazildiktanSonraAcilir As Boolean = False

    Public IstihbaratiOlanUrunler As List(Of IdAdDto)
    Public PosStokIstihbaratiDegisebilirmi As Boolean

    Public YemekSepetiOnlineTahsilatId As Long
    Public TrendYolOnlineTahsilatId As Long
    Public MigrosOnlineTahsilatId As Long
    Public EntCariId As Long

#Region "SECILEREK TAHSILAT OPTION"
    Public UrunSecilerekTahsilatYapilamaz As Boolean
#End Region
    Public ZRaporuAlindigindaBosaltilacakKartTuru As Long
    Public KartOkutuldugundaPaketteAra As Boolean

    Public PaketServisindeGarsoniyeUygulanir As Boolean
    Public GunNoGunlukVerilir As Boolean
#Region "Tek Pencerede Tahsilat"
    Public TahsilatEkraniGruplu As Boolean

#End Region

    Public LokasyonlarKisayolUrunSiralamasiniAlir As Boolean
    Public PostanCariTanitirkenSmsOnayiAlinir As Boolean

    Public BirlikteSatilanlarinFiyatlariniDatadanAl As Boolean

    Public BiNorsatiaPaketOtomatikPark, YemekSepetiOtomatikPark, TrendyolOtomatikPark, MigrosOtomatikPark As Boolean
#Region "Tasima Renkleri"

    ''' <summary>
    ''' These colours are parsed at initialization through ColorTranslatorFromHtml, which also
    ''' accepts "r,g,b" text and yields Black for anything it cannot read.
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
    ' seçili renk 
    Public SeciliUrunRenk As Color = ColorTranslatorFromHtml("#ffdead")
#End Region

    ''' <summary>
    ''' The SetLocation helpers compare this against 804. At the default of 385, a form is placed at
    ''' AcilanFormLeft and made 385 + 45 = 430 pixels wide.
    ''' </summary>
    Public SatirWidth As Integer = 385
    Public SatirYatay As Boolean = False

#Region "RESOURCE_EKRAN_RENK_HARDCODE"
    Public EkranXmlVarmi As Boolean
#End Region

#Region "KUMUS_KULLANICI_GIRIS"
    'Sifre Uzunlugu Degiskeni
    Public SifreUzunlugu As Integer = 6
    ' girilirken default 6 uzunlukta sorulur 
    Public NorsatiaPaketKod As String
    Public SifreKaristirma As Boolean = False
    'Sifre Karistirma Degiskeni
#End Region

#Region "TEKKART"

    Public IsTekkart As Boolean = False
    Public TekkartKullaniciAd As String = String.Empty
    Public TekkartSifre As String = String.Empty
#End Region

    Public PrivateCardType As String = String.Empty

    Public SandalyeRenkleri As Dictionary(Of Integer, Color)
#Region "OTZR_ceker"
    Public OtomatikZRaporu As OtomatikZRaporuAl
    Public KuponKullanilaBilirmi As KuponDurumu = New KuponDurumu()
#End Region

#Region "Eski_fis_ozelligi"
    Public EskiFisBarkoduOkutulmadanIadeYapilmaz As Boolean
#End Region

#Region "NakitKasaHaraketi"
    Public NakitKasalar As List(Of Long)
#End Region

    Public TempMaslar As String
    Public TempAcikMasalar As String = String.Empty
    Public TempPaketServis As String
    Public TempPark As String
    Public TempNakit As String
    Public kartOkuyucuPortu As String = String.Empty
    Public kartOkuyucuVarmi As Boolean = False

#Region "CariTİplerinde ise PromosyonUygula"
    Public VarsayilanCariToplamaUrunPromasyonundanYararlani As Boolean = False
    Public VarsayilanCariUruneUrunPromasyonundanYararlanir As Boolean = False
#End Region

    ''' <summary>Entegrasyonda finans detayının alınıp alınmayacağını kontrol</summary>
    Public EszamalamadaFinansDetayAliniyormu As Boolean = True

    Public Sayi As RepositoryItemTextEdit = New RepositoryItemTextEdit
    Public SureliTakip As Boolean = False
    Public TakipliUrunlerEkrandaki As New List(Of MyUrunButon)
    Public MasaListesi As Masalar
    Public MasalarToplamKisiSayisi As Integer, MasalarToplamMasaSayisi As Integer
    ' terazi oku yada degilse butun miktarlari 1 al
    Public TeraziTuru As String = String.Empty
    Public TeraziEkransizKullanilaBilirmi As Boolean
    Public TeraziyiEkransizKullan As Boolean = False
    Public TeraziStabil As Boolean = False

    Public IptalFisiComaGonder As Boolean = False

    Public FixFiyatlar As List(Of Long)
    Public QrMenuMesajlariniGoster As Boolean
    Public IkinciEkranArtiFont As Integer
    Public DaraliSecPasif As Boolean

#Region "STOK_EK_NOTU"
    Public StokEkNotuOlanStoklar As List(Of Long)
    Public StokEkNotuOlanGruplar As List(Of Long)
    Public StokEkNotuVarmi As Boolean
#End Region

#Region "BIRLIKTE_ALSINLAR"
    Public StokBirlikteSatilaniOlanStoklar As List(Of Long)
#End Region

#Region "NotlarinGosterilmediginiGrupBarkodlari"
    Public NotlarinGosterilmeyecegiBarkodlar As List(Of String)
#End Region

#Region "IPOS_CONNECT"
    Public SybenoMobilInfo As SybenoMobil.LoginSybenoMobil
#End Region

#Region "PAVOCLOUD_PELNOVAN_AUTH"

    Public PelnovanCloudInfo As PelnovanCloud.PelnovanAuth
#End Region

#Region "INPOS_ENTEGRASYONU"
    Public InposMobilInfo As InposMobil.LoginRequest
#End Region

#Region "BEKO_CLOD_ENTEGRASYON"
    Public BekoMobilInfo As CashRegister.Beko.Cloud.LoginRequest
#End Region

    Public MobilPosList As List(Of IMobilPos) = New List(Of IMobilPos)
    Public AcilisEkrani As Integer

    Public VeresiyeSms, PaketYoldaSms As Boolean

    Public MarginDikey As Padding = New Padding(0, 0, 0, 1)
    Public MarginYatay As Padding = New Padding(0, 0, 1, 1)
    Public TahsilatButonlariInfoListesi As TahsilatButonInfoList
    Public EntLog As String = String.Empty
    Public HariciOdemeIdleri As List(Of Long) = New List(Of Long) From {99999, 14200, 14201, 14202, 14203, 14204}

    ''' <summary>
    ''' Nothing until YemekCekiInfo first runs. After that the loaded list is kept for the rest of
    ''' the process, and the CARI table is not queried again.
    ''' </summary>
    Private _yazarkasadaYukluYemekCekleri As List(Of YemekCekiId)

    ''' <summary>
    ''' Returns the record whose Id equals the absolute value of value, loading the rows with
    ''' YAZARKASADA_YUKLU = 1 on the first call; so -42 and 42 find the same record. When nothing
    ''' matches, it returns a new YemekCekiId with Id 0, Aq 0 and Yuklumu False instead of Nothing.
    ''' </summary>
    Public Function YemekCekiInfo(ByVal value As Long) As YemekCekiId
        If IsNothing(_yazarkasadaYukluYemekCekleri) Then
            _yazarkasadaYukluYemekCekleri = New List(Of YemekCekiId)
            Dim rslt = DblLocal.GetDataTable("SELECT ID,BANAK_AQ FROM CARI WHERE YAZARKASADA_YUKLU = 1")
            ' If the query yields nothing, the list stays empty but is no longer Nothing. Later
            ' calls therefore do not retry, and every lookup falls through to the Yuklumu False
            ' result.
            If rslt.NotNothing Then
                For Each c As DataRow In rslt.Value.Rows
                    _yazarkasadaYukluYemekCekleri.Add(New YemekCekiId() With {.Id = Clng_(c("ID")),
                                                                              .Aq = Clng_(c("BANAK_AQ"))})
                Next
            End If
        End If
        ' The first matching row is returned, so if two rows share an ID the earlier one in the
        ' query result wins.
        For Each yemekCeki As YemekCekiId In _yazarkasadaYukluYemekCekleri.Where(Function(i1) i1.Id = Math.Abs(value))
            Return yemekCeki
        Next
        Return New YemekCekiId() With {.Yuklumu = False}
    End Function

    ''' <summary>
    ''' Yuklumu defaults to True, so every record built from the database reports True; only the
    ''' fallback at the end of YemekCekiInfo sets it to False.
    ''' </summary>
    Public Class YemekCekiId
        Public Id As Long
        Public Aq As Long
        Public Yuklumu As Boolean = True
    End Class

    Public MaximumSatisAdetKotrolu As MaximumSatis
    Public ToplamAlaniYazicisi As Integer
    Public ToplamAlaniYazicisiKullanilir As Boolean
    Public PaketMesaj As String
    Public VeresiyeMesaj As String
    Public MasaAdiFonutuEkBuyukluk As Integer
    Public PosYaziciAdlari As List(Of AdAciklamaDto)

    Public YazarKasaLisans As Yazarkasa.KasalarDto

    ''' <summary>
    ''' Set only through SetLokasyonGiris. Unlike the Lokasyon property, changing it does not reload
    ''' StokSeviyeUyarisi.
    ''' </summary>
    Private _LokasyonGiris As Long
    Public StokAutocomplateCollection As New AutoCompleteStringCollection
    Public StokHastable As New Hashtable

    Public ReadOnly Property LokasyonGiris As Long
        Get
            Return _LokasyonGiris
        End Get
    End Property

    Public Sub SetLokasyonGiris(ByVal value As Long)
        _LokasyonGiris = value
    End Sub

    ''' <summary>
    ''' Every assignment runs a query against LOKASYON and refreshes StokSeviyeUyarisi, so it must
    ''' not be set before DblLocal can reach the database. A location whose STOK_SEVIYE_UYARISI is
    ''' NULL yields 1.
    ''' </summary>
    Public Property Lokasyon As Long
        Get
            Return _lokasyon
        End Get
        Set(ByVal value As Long)
            _lokasyon = value
            StokSeviyeUyarisi = DblLocal.GetInt("SELECT ISNULL(STOK_SEVIYE_UYARISI,1) FROM LOKASYON WHERE ID=" & _lokasyon)
        End Set
    End Property

    Private _lokasyon As Long

    ''' <summary>
    ''' Parses with the current thread culture and treats text that ExEmpty reports as empty as
    ''' zero. Under a culture whose decimal separator is a comma, "1,5" gives 1.5 and "1.5" gives
    ''' 15, because the dot is then accepted as a group separator. Non-numeric text throws
    ''' FormatException.
    ''' </summary>
    Public Function BolgeselSayi(ByVal gelenSayi As String) As Decimal

        If gelenSayi.ExEmpty Then gelenSayi = "0"
        Return System.Decimal.Parse(gelenSayi)
    End Function


#Region "BUTON RENKLENDIR"

    ''' <summary>
    ''' Blank text gives Black; any other text is parsed by ColorTranslatorFromHtml. The Finally
    ''' block runs on every path, so BUTON_TIP always restyles the button, and its contrast colour
    ''' replaces the White set just before it.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As MyTahsilatButon, ByVal bckColor As String)
        Try
            If (Not String.IsNullOrWhiteSpace(bckColor)) Then
                buton.BackColor = ColorTranslatorFromHtml(bckColor)
            Else
                buton.BackColor = Color.Black
            End If
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            buton.ForeColor = Color.White
            Call Sabitler.BUTON_TIP(buton)
        End Try
    End Sub

    ''' <summary>
    ''' Same styling for a plain Button that is given a Color directly; BUTON_TIP picks the final
    ''' text colour from the assigned background.
    ''' </summary>
    Public Sub ButonRenklendir(ByRef buton As System.Windows.Forms.Button, ByVal bckColor As Color)
        Try
            buton.BackColor = bckColor
        Catch ex As Exception
            buton.BackColor = Color.Black
        Finally
            buton.ForeColor = Color.White
            Call Sabitler.BUTON_TIP(buton)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the button flat and borderless, red on hover, with black or white text chosen by
    ''' YaziRengi from the current BackColor. BackColor must therefore be set before this call.
    ''' </summary>
    Public Sub BUTON_TIP(ByRef buton As System.Windows.Forms.Button)
        buton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        buton.FlatAppearance.MouseOverBackColor = Color.Red
        buton.FlatAppearance.BorderSize = 0
        buton.ForeColor = Sabitler.YaziRengi(buton.BackColor)
    End Sub
    Public Sub BUTON_TIP(ByRef buton As MyTahsilatButon)
        buton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        buton.FlatAppearance.MouseOverBackColor = Color.Red
        buton.FlatAppearance.BorderSize = 0
        buton.ForeColor = Sabitler.YaziRengi(buton.BackColor)
    End Sub

    ''' <summary>
    ''' An omitted defaultColor arrives as Color.Empty, so blank input returns Black unless a real
    ''' colour is passed. Non-blank input goes through ColorTranslatorFromHtml, which also falls
    ''' back to Black.
    ''' </summary>
    Public Function RenkDatadan(ByVal gelen As String, Optional ByVal defaultColor As Color = Nothing) As Color
        If (String.IsNullOrWhiteSpace(gelen)) Then
            If Not defaultColor.IsEmpty Then Return defaultColor
            Return Color.Black
        End If
        Return ColorTranslatorFromHtml(gelen)
    End Function

    ''' <summary>
    ''' Chooses black or white text for a given background according to its perceived brightness.
    ''' </summary>
    Public Function YaziRengi(abgColor As Color) As Color
        Dim dClrs As New Dictionary(Of Color, Color)
        If Not dClrs.ContainsKey(abgColor) Then
            Dim foreColor As Color
            Dim R As Byte = abgColor.R
            Dim G As Byte = abgColor.G
            Dim B As Byte = abgColor.B
            ' Weighted luminance (0.299 R + 0.587 G + 0.114 B), divided by 255 and inverted. White
            ' gives 0 and black text; pure red (255,0,0) gives 1 - 0.299 = 0.701 and white text;
            ' yellow (255,255,0) gives about 0.114 and black text. Backgrounds with a luminance
            ' above 153 get black text.
            Dim gray As Double = 1 - (((0.299 * R) + (0.587 * G) + (0.114 * B)) / 255)
            If gray < 0.4 Then foreColor = Color.Black Else foreColor = Color.White
            dClrs.Add(abgColor, foreColor)
        End If
        Return dClrs.Item(abgColor)

    End Function

#End Region

    ''' <summary>
    ''' Formats a whole amount without decimals: 12.00 gives "12" through CInt_, while 12.5 gives
    ''' the CDbl_ text ("12.5" or "12,5", depending on the current culture). A fraction above 0.99,
    ''' such as 12.995, falls through to Decimal.ToString. Negative fractions are below 0.99, so
    ''' -12.5 takes the Double path, and whole values outside the Integer range overflow in CInt.
    ''' </summary>
    Public Function EkranRakam(ByVal gelen As Decimal) As String
        Dim kuruslu As Decimal = gelen Mod 1
        If kuruslu = 0 Then
            Return CInt_(gelen).ToString
        Else
            If kuruslu <= 0.99 Then Return CDbl_(gelen).ToString
        End If
        Return gelen.ToString
    End Function

    ''' <summary>
    ''' Non-numeric input is replaced by "0.0" (padded to three characters), which reads as zero.
    ''' The value is parsed with the current culture, rounded to 3 places and formatted N3 with
    ''' group separators; for example, 1234.5678 under en-US gives "1,234.568".
    ''' </summary>
    Public Function TeraziUcHane(ByVal gelen As String) As String

        If Not IsNumeric(gelen) Then gelen = "0.".PadRight(3, "0"c)
        Return Math.Round(CDbl(gelen.ToString()), 3).ToString("N3")
    End Function

    ''' <summary>
    ''' Four-place counterpart: invalid input becomes "0.00", and 2.34567 under en-US rounds to
    ''' 2.3457 and prints "2.3457".
    ''' </summary>
    Public Function TeraziDortHane(ByVal gelen As String) As String

        If Not IsNumeric(gelen) Then gelen = "0.".PadRight(4, "0"c)
        Return Math.Round(CDbl(gelen.ToString()), 4).ToString("N4")
    End Function

    ''' <summary>
    ''' Rounds totals to YuvarlamasayisiAlt places using the midpoint rule set by
    ''' BankaciYuvarlamasi. With 2 places, 2.345 gives 2.34 when rounding to even and 2.35 when
    ''' rounding away from zero; Decimal holds the midpoint exactly, so the rule decides every such
    ''' case.
    ''' </summary>
    Public Function Yuvarla(ByVal gelen As Decimal) As Decimal

        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, YuvarlamasayisiAlt, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, YuvarlamasayisiAlt, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Line-level rounding: the same midpoint rule, but with Yuvarlamasayisi places.
    ''' </summary>
    Public Function YuvarlaSatir(ByVal gelen As Decimal) As Decimal

        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, Yuvarlamasayisi, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, Yuvarlamasayisi, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Uses an explicit digit count; Math.Round throws ArgumentOutOfRangeException for a count
    ''' outside 0 to 28.
    ''' </summary>
    Public Function Yuvarla(ByVal gelen As Decimal, ByVal decimalPoint As Integer) As Decimal

        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, decimalPoint, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, decimalPoint, MidpointRounding.AwayFromZero)
        End If
    End Function

    ''' <summary>
    ''' Drops the decimals toward negative infinity and ignores BankaciYuvarlamasi: 12.9 gives 12,
    ''' and -12.1 gives -13.
    ''' </summary>
    Public Function YuvarlaDovizVirgulsuz(ByVal gelen As Decimal) As Decimal

        Return Math.Floor(gelen)

    End Function
    ''' <summary>
    ''' Rounds to a fixed 15 decimal places with the configured midpoint rule; values with fewer
    ''' decimals pass through unchanged.
    ''' </summary>
    Public Function Yuvarla15(ByVal gelen As Decimal) As Decimal

        If BankaciYuvarlamasi Then
            Return Math.Round(gelen, 15, MidpointRounding.ToEven)
        Else
            Return Math.Round(gelen, 15, MidpointRounding.AwayFromZero)
        End If
    End Function


    ''' <summary>
    ''' Turns date text into a yyyyMMdd string; month 3, day 7 gives the year followed by "0307".
    ''' Today's date is used instead if the thread's VB Err object still holds 450 from earlier
    ''' code, or if the text is just two dots with any spaces. Blank text returns an empty string,
    ''' and unparseable text throws from CDate.
    ''' </summary>
    Public Function TarihiCevir(ByVal gelenTarih As String) As String
        If Err.Number = 450 Then
            gelenTarih = System.DateTime.Now.Date.ToString
        End If
        If Replace(gelenTarih, " ", "") = ".." Then
            gelenTarih = System.DateTime.Now.Date.ToString
        End If
        If Not String.IsNullOrWhiteSpace(gelenTarih) Then
            Return CDate(gelenTarih).Year & CDate(gelenTarih).Month.ToString().PadLeft(2, "0"c) & CDate(gelenTarih).Day.ToString().PadLeft(2, "0"c)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds a quoted yyyy-MM-dd literal ready to be placed into SQL text.
    ''' </summary>
    Public Function Tarih_cevir_KisaKod(ByVal trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & "'"

    End Function
    ''' <summary>
    ''' End-of-day variant: the literal carries 23:59:59, so a range ending here covers the whole
    ''' day down to that second.
    ''' </summary>
    Public Function TarihCevirKisaKodSon(ByVal trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd") & " 23:59:59'"
    End Function

    ''' <summary>
    ''' Unquoted, 24-hour clock, minute precision.
    ''' </summary>
    Public Function Tarih_cevir(ByVal trh As Date) As String
        Return Format(trh, "yyyy-MM-dd HH:mm")
    End Function
    ''' <summary>
    ''' Quoted, 24-hour clock, second precision.
    ''' </summary>
    Public Function TarihCevirSaniye(ByVal trh As Date) As String
        Return "'" & Format(trh, "yyyy-MM-dd HH:mm:ss") & "'"
    End Function

    ''' <summary>
    ''' Decodes image bytes into img, and Nothing bytes clear img. The True argument asks GDI+ to
    ''' use embedded colour management. Bytes that are not an image make FromStream throw
    ''' ArgumentException to the caller.
    ''' </summary>
    Public Sub ResimVer(ByRef img As Image, imageData As Byte())
        If Not IsNothing(imageData) Then
            Dim FiBlob As New IO.MemoryStream(imageData, 0, imageData.Length)
            FiBlob.Write(imageData, 0, imageData.Length)
            FiBlob.Position = 0
            img = Image.FromStream(FiBlob, True)
        Else
            img = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Points the editor's inner TextBox at the given collection with suggest-and-append
    ''' completion. Any failure, such as MaskBox not being a TextBox, is swallowed silently.
    ''' </summary>
    Public Sub AutoCompleteStringCollection_txte_bagla(ByRef text As TextEdit, ByVal hangiKarta As AutoCompleteStringCollection)
        Try
            If CType(text.MaskBox, TextBox).AutoCompleteCustomSource IsNot hangiKarta Then CType(text.MaskBox, TextBox).AutoCompleteCustomSource.Clear()
            CType(text.MaskBox, TextBox).AutoCompleteCustomSource = hangiKarta
            CType(text.MaskBox, TextBox).AutoCompleteSource =
                System.Windows.Forms.AutoCompleteSource.CustomSource
            CType(text.MaskBox, TextBox).AutoCompleteMode =
                System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the cash drawer through the serial port named by CekmecePortu when Portlar lists it,
    ''' and through Printt otherwise. Errors are logged under "CashBoxOpen" and not rethrown, so the
    ''' caller gets no signal when the open fails.
    ''' </summary>
    Public Sub CashBoxOpen()
        Try
            If CekmecePortu = SabitText.Acilmaz Then
                Exit Sub
            End If

            If Portlar.Contains(CekmecePortu) Then
                ' Opens the port at 9600 baud, sends the single character "a" and closes the port
                ' when the Using block ends.
                Using ports As IO.Ports.SerialPort = My.Computer.Ports.OpenSerialPort(CekmecePortu, 9600)
                    ports.Write("a")
                End Using
            Else
                Call New Printt().ParaCekmecesiniAc()
            End If


        Catch ex As Exception
            HataYaz.Log(ex, "CashBoxOpen")
        End Try
    End Sub

#Region "SQL_KOD_TEMIZLE"
    ''' <summary>
    ''' Replaces characters that matter in SQL and wildcards, and maps Turkish letters to ASCII. The
    ''' order matters: hyphens become spaces before slashes, backslashes and colons become hyphens,
    ''' so "A-B/C" ends up as "A B-C".
    ''' </summary>
    Public Function Turkcelestir(ByVal kod As String) As String

        'Turkçe Textteki TÜRKÇE Ğ Ü Ş İ Ö Ç karakterler bu fonksiyon isimleri ile değişsin istendi.Tek stokta bir stok yazıldığında hata veriyordu.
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
        ' A CRLF pair becomes three spaces; a bare LF or CR is left in place.
        kod = Replace(kod, vbCrLf, "   ")

        Return kod
    End Function
#End Region
    ''' <summary>
    ''' Only maps Turkish letters to ASCII and keeps all punctuation; for example, "Çay Şekeri"
    ''' becomes "Cay Sekeri".
    ''' </summary>
    Public Function PbtGosterge(ByVal kod As String) As String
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
    ''' UCase runs first with the current culture, so Turkish letters stay in upper case. The listed
    ''' symbols are removed rather than turned into spaces, and braces become parentheses. Unlike
    ''' TemizleKasa, it keeps asterisks, hyphens and dots.
    ''' </summary>
    Public Function PbtTemizleKasa(ByVal kod As String) As String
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
        Return kod
    End Function

    ''' <summary>
    ''' Replaces each unwanted symbol with one space, so single-character positions stay in place:
    ''' "Tost (Büyük)" becomes "Tost  Büyük ". A CRLF pair shrinks to one space, and Turkish letters
    ''' are kept.
    ''' </summary>
    Public Function AdTemizele(ByVal kod As String) As String

        'TextBox'a girilen ürün adındaki istenmeyen karakterlerin BOŞLUK ile değişimi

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
    ''' Upper-cases the text and deletes the listed symbols; dots are removed only when nokta is
    ''' True. "12.345,67" gives "1234567" with nokta and "12.34567" without it.
    ''' </summary>
    Public Function Temizle(ByVal kod As String, Optional ByVal nokta As Boolean = False) As String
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
        Return kod
    End Function

    ''' <summary>
    ''' Removes single quotes only; "KUZU'NUN" becomes "KUZUNUN", and every other character passes
    ''' through.
    ''' </summary>
    Public Function TemizleSql(ByVal kod As String) As String
        kod = Replace(kod, "'", "")
        Return kod
    End Function

    ''' <summary>
    ''' The broadest cleaner: it removes everything Temizle removes, plus pipes, NUL and vertical
    ''' tab, and turns braces into parentheses.
    ''' </summary>
    Public Function TemizleKasa(ByVal kod As String, Optional ByVal nokta As Boolean = False) As String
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
        Return kod
    End Function

    ''' <summary>
    ''' Builds a mask with the same shape as the text: each non-space character becomes "W" and each
    ''' space stays a space. After upper-casing, hyphens and pluses turn into spaces and double
    ''' spaces are collapsed in a single pass. So "COLA  1-L" gives "WWWW W W", while three spaces
    ''' in a row would still leave two.
    ''' </summary>
    Public Function TemizleGetsize(ByVal kod As String) As String
        kod = kod.ToUpper
        kod = Replace(kod, vbCrLf, " ")
        kod = Replace(kod, "-", " ")
        kod = Replace(kod, "+", " ")
        kod = Replace(kod, "  ", " ")
        Dim geri As String = String.Empty
        For i As Integer = 1 To kod.Length
            If Mid(kod, i, 1) <> " " Then
                geri &= "W"
            Else
                geri &= " "
            End If
        Next
        Return geri
    End Function


    ''' <summary>
    ''' Blank or whitespace-only text returns an empty string; otherwise it behaves like Temizle,
    ''' removing dots only when nokta is True. Nothing input throws on Trim.
    ''' </summary>
    Public Function ClearText(ByVal kod As String, Optional ByVal nokta As Boolean = False) As String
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
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns False when no network is available, when the text fails IsIp, or when Ping throws,
    ''' so callers cannot tell an unreachable host from bad input.
    ''' </summary>
    Public Function PingSet(ByVal ipGelen As String) As Boolean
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
    ''' Requires exactly four dot-separated parts before parsing, so IPv6 addresses and short forms
    ''' such as "10.1" are rejected even though IPAddress.TryParse accepts some of them.
    ''' </summary>
    Public Function IsIp(ByVal gelen As String) As Boolean
        If gelen.Split("."c).Length = 4 Then
            Dim ipAdres As Net.IPAddress
            If Net.IPAddress.TryParse(gelen, ipAdres) Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Checks an EAN-13 code. The data digits are weighted alternately 3 and 1, starting from the
    ''' right, and the check digit is (10 - sum mod 10) mod 10. For "4006381333931" the weighted sum
    ''' of the first twelve digits is 89, so the expected digit is 1 and the result is True. Text
    ''' shorter than 13 characters throws inside Substring and ends as False.
    ''' </summary>
    Public Function BarkodChecksumEan13(ByVal eanBarcode As String) As Boolean
        Try
            ' The check digit is taken before the data is cut to twelve characters, so only the
            ' first 13 characters are ever inspected and any beyond them are ignored.
            Dim checksumDigit As String = eanBarcode.Substring(12, 1)
            eanBarcode = eanBarcode.Substring(0, 12)


            If eanBarcode.Length <> 12 Then Return False

            Dim even As Long = 1
            Dim odd As Long = 3
            Dim weightSwitch As Boolean = False
            Dim sum As Long

            Dim mod10 As New Long

            'digits must be int for further calculation - check is done automatically
            'Int64.TryParse check is implicit in case of error continue (all content is no number)
            If Int64.TryParse(eanBarcode, mod10) Then
                'calculate the sum
                For Each i As String In eanBarcode.Reverse()


                    ' weightSwitch starts as False, so the rightmost data digit gets weight 3
                    ' (odd) and the weights then alternate.
                    If weightSwitch Then

                        sum = sum + (Long.Parse(i) * even)
                    Else
                        sum = sum + (Long.Parse(i) * odd)

                    End If
                    'flip the weight switch
                    weightSwitch = Not weightSwitch
                Next

                'get the modulus 10
                mod10 = sum Mod 10

            Else
                Return False
            End If




            'if mod10 is not zero the checksum is 10 - mod10
            'else the checksum is zero
            Dim result As String

            If mod10 <> 0 Then
                Dim calcChkSumDigit As New Long
                calcChkSumDigit = 10 - mod10
                result = calcChkSumDigit.ToString()
            Else
                result = "0"
            End If

            ' Compares the given digit with the computed one as text, so a non-digit check
            ' character simply fails the match.
            If checksumDigit.ToString().Trim() = result.ToString().Trim() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' EAN-8 variant with seven data digits, again weighted 3 from the rightmost digit and then
    ''' alternating. For "96385074" the weighted sum is 86, the expected digit is 4 and the result
    ''' is True; shorter input or non-digits return False.
    ''' </summary>
    Public Function BarkodChecksumEan8(ByVal eanBarcode As String) As Boolean
        Try
            Dim checksumDigit As String = eanBarcode.Substring(7, 1)
            eanBarcode = eanBarcode.Substring(0, 7)


            If eanBarcode.Length <> 7 Then Return False

            Dim even As Long = 3
            Dim odd As Long = 1
            ' Starting at True with even = 3 gives the rightmost of the seven digits a weight of
            ' 3, matching the 13-digit rule, where that digit is also weighted 3.
            Dim weightSwitch As Boolean = True
            Dim sum As Long

            Dim mod10 As New Long

            'digits must be int for further calculation - check is done automatically
            'Int64.TryParse check is implicit in case of error continue (all content is no number)
            If Int64.TryParse(eanBarcode, mod10) Then
                'calculate the sum
                For Each i As String In eanBarcode.Reverse()


                    If weightSwitch Then

                        sum = sum + (Long.Parse(i) * even)
                    Else
                        sum = sum + (Long.Parse(i) * odd)

                    End If
                    'flip the weight switch
                    weightSwitch = Not weightSwitch
                Next

                'get the modulus 10
                mod10 = sum Mod 10

            Else
                Return False
            End If




            'if mod10 is not zero the checksum is 10 - mod10
            'else the checksum is zero
            Dim result As String

            If mod10 <> 0 Then

                Dim calcChkSumDigit As New Long
                calcChkSumDigit = 10 - mod10
                result = calcChkSumDigit.ToString()
            Else
                result = "0"
            End If

            If checksumDigit.ToString().Trim() = result.ToString().Trim() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Appends the computed check digit using the same weighting as the two checkers: "9638507"
    ''' gives "96385074", and "400638133393" with eanType 13 gives "4006381333931". A wrong length,
    ''' a type other than 8 or 13, or non-numeric text throws a plain Exception.
    ''' </summary>
    Public Function SetCheckDigitBarkod(ByVal eanBarcode As String, Optional ByVal eanType As Long = 8) As String

        Dim even As Long, odd As Long, weightSwitch As Boolean
        If eanType = 8 Then
            If Not eanBarcode.Length = 7 Then Throw New Exception
            even = 3
            odd = 1
            weightSwitch = True
        ElseIf eanType = 13 Then
            If Not eanBarcode.Length = 12 Then Throw New Exception
            even = 1
            odd = 3
            weightSwitch = False
        Else
            Throw New Exception
        End If

        Dim checksumDigit As New Long
        Dim sum As Long, mod10 As Long
        If Long.TryParse(eanBarcode, checksumDigit) Then
            For Each i As String In eanBarcode.Reverse()


                If weightSwitch Then

                    sum = sum + (Long.Parse(i) * even)
                Else
                    sum = sum + (Long.Parse(i) * odd)

                End If
                'flip the weight switch
                weightSwitch = Not weightSwitch
            Next

            'get the modulus 10
            mod10 = sum Mod 10

        Else
            Throw New Exception
        End If

        ' When the sum is a multiple of 10 the appended digit is 0; otherwise it is 10 minus the
        ' remainder.
        Return If(mod10 = 0, eanBarcode & "0", eanBarcode & (10 - mod10))
    End Function

#Region "Soru MESAJI"
    ''' <summary>
    ''' Shows SorMesajciFrm modally and returns True only when it closes with DialogResult.OK; any
    ''' other way of closing counts as no. Each button's Name and Text are both set to its caption,
    ''' and height is applied only when it is greater than zero.
    ''' </summary>
    Public Function SorSoru(ByVal soru As String, ByVal baslik As String, Optional ByVal sFromat As String = "", Optional ByVal yenidenDene As Boolean = False, Optional ByVal evetDooubleClick As Boolean = False, Optional hayirButonuVarmi As Boolean = True,
                            Optional ByVal evetButonuMetni As String = "EVET", Optional ByVal hayirButonuMetni As String = "HAYIR", Optional height As Integer = 0, Optional ses As Boolean = False) As Boolean
        Using ffrm As New SorMesajciFrm
            ffrm.MesajMetni = soru
            ffrm.MesajBasligi = baslik
            ffrm.SFormat = sFromat
            ffrm.YenidenDene = yenidenDene
            ffrm.EvetDoubleClick = evetDooubleClick
            ffrm.HayirButonuVarmi = hayirButonuVarmi
            ffrm.EVET.Name = evetButonuMetni
            ffrm.EVET.Text = evetButonuMetni
            ffrm.HAYIR.Name = hayirButonuMetni
            ffrm.HAYIR.Text = hayirButonuMetni
            ffrm.Ses = ses
            If height > 0 Then ffrm.Height = height
            If ffrm.ShowDialog() = DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function
#End Region

    ''' <summary>
    ''' Converts a count of minutes to H:MM without wrapping at 24 hours: 135 gives "2:15", and 1500
    ''' gives "25:00".
    ''' </summary>
    Public Function SaatToDakika(ByVal gelen As Long) As String
        If IsNumeric(gelen) Then
            Dim saat As Long = CInt_(gelen \ 60)
            Dim dakka As Long = gelen - (60 * saat)
            Return saat & ":" & dakka.ToString().PadLeft(2, "0"c)
        Else
            Return gelen.ToString
        End If
    End Function

    ''' <summary>
    ''' Returns newDate minus oldDate in the chosen unit, negative when newDate is earlier. CInt_
    ''' rounds half to even, so 1.5 minutes gives 2 and 2.5 minutes also gives 2. TICK and
    ''' MILISANIYE go through Clng_ and are not limited to the Integer range. Unknown units return 0.
    ''' </summary>
    Public Function TarihCikar(ByVal newDate As DateTimeOffset, ByVal oldDate As DateTimeOffset, ByVal farkTipi As Utility.Enumlar.ZamanAd) As Long
        Dim result As TimeSpan = newDate - oldDate
        Select Case farkTipi
            Case Is = Utility.Enumlar.ZamanAd.TICK
                Return Clng_(result.Ticks)
            Case Is = Utility.Enumlar.ZamanAd.MILISANIYE
                Return Clng_(result.TotalMilliseconds)
            Case Is = Utility.Enumlar.ZamanAd.SANIYE
                Return CInt_(result.TotalSeconds)
            Case Is = Utility.Enumlar.ZamanAd.DAKIKA
                Return CInt_(result.TotalMinutes)
            Case Is = Utility.Enumlar.ZamanAd.SAAT
                Return CInt_(result.TotalHours)
            Case Is = Utility.Enumlar.ZamanAd.GUN
                Return CInt_(result.TotalDays)
            Case Else
                Return 0
        End Select
    End Function


    ''' <summary>
    ''' Queries WMI for sound devices and returns True as soon as any device exposes a property; no
    ''' devices, or any WMI error, gives False.
    ''' </summary>
    Public Function Play_device_found() As Boolean
        Try
            Using mo As New Management.ManagementObjectSearcher("SELECT * FROM Win32_SoundDevice")
                Using re As Management.ManagementObjectCollection = mo.Get
                    For Each ma As Management.ManagementObject In re
                        For Each mp As Management.PropertyData In ma.Properties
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
    ''' Takes key/value pairs in order ("KEY1", "V1", "KEY2", "V2") and adds only the keys that are
    ''' not already present, leaving existing values untouched. A trailing key without a value is
    ''' skipped because of the loop bound.
    ''' </summary>
    Public Sub APPSETTING_EKSIKLERI_EKLE(ParamArray anahtarDegerler As String())
        Dim conf As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim confMets As KeyValueConfigurationCollection = conf.AppSettings.Settings
        Dim add As Boolean = False


        For param As Integer = 0 To anahtarDegerler.Length - 2 Step 2

            If confMets(anahtarDegerler(param)) Is Nothing Then
                confMets.Add(anahtarDegerler(param), anahtarDegerler(param + 1)) : add = True
            End If
        Next

        ' In a single-line If, every colon-separated statement belongs to Then, so the file is
        ' saved and appSettings reloaded only when something was added. The refresh lets
        ' ConfigurationManager.AppSettings see the new keys.
        If add Then conf.Save() : ConfigurationManager.RefreshSection("appSettings")
    End Sub

    ''' <summary>
    ''' Adds the key when it is missing. For an existing key, the value is overwritten only when
    ''' update is True; otherwise nothing changes and nothing is saved.
    ''' </summary>
    Public Sub APPSETTING_GUNCELLE(ByVal key As String, ByVal value As String, Optional ByVal update As Boolean = False)

        Dim conf As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Dim confMets As KeyValueConfigurationCollection = conf.AppSettings.Settings

        If confMets(key) Is Nothing Then
            confMets.Add(key, value) : conf.Save() : ConfigurationManager.RefreshSection("appSettings") : Exit Sub
        End If

        If update Then confMets(key).Value = value : conf.Save() : ConfigurationManager.RefreshSection("appSettings") : Exit Sub
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match of the trimmed name against TanimliYazicilar. The Integer
    ''' overload checks the number's text, so 3 matches "3".
    ''' </summary>
    Public Function HasYazici(ByVal yazici As String) As Boolean
        Return TanimliYazicilar.Contains(yazici.Trim)
    End Function

    Public Function HasYazici(ByVal yazici As Integer) As Boolean
        Return TanimliYazicilar.Contains(yazici.ToString.Trim)
    End Function

    ''' <summary>
    ''' Validates an 11-digit number. Digit 10 is (10 - (3 × the sum of digits 1, 3, 5, 7, 9 + the
    ''' sum of digits 2, 4, 6, 8) mod 10) mod 10. Digit 11 uses the same form, with the even digits
    ''' plus digit 10 tripled and the odd digits added. For the first nine digits 123456789 this
    ''' gives 95, so digit 10 is 5, and then 100, so digit 11 is 0; therefore "12345678950" passes.
    ''' </summary>
    Public Function Tcn(ByVal tc As String) As Boolean
        If ((Not tc.ExEmpty) AndAlso IsNumeric(tc)) Then
            If tc.Length <> 11 Then
                Return False
            End If

            Dim allNumber, firstNine As Long
            allNumber = Long.Parse(tc)
            firstNine = Long.Parse(Left(tc, 9))

            Dim digit1, digit2, digit3, digit4, digit5, digit6, digit7, digit8, digit9 As Long
            digit1 = Long.Parse(Mid(tc, 1, 1))
            digit2 = Long.Parse(Mid(tc, 2, 1))
            digit3 = Long.Parse(Mid(tc, 3, 1))
            digit4 = Long.Parse(Mid(tc, 4, 1))
            digit5 = Long.Parse(Mid(tc, 5, 1))
            digit6 = Long.Parse(Mid(tc, 6, 1))
            digit7 = Long.Parse(Mid(tc, 7, 1))
            digit8 = Long.Parse(Mid(tc, 8, 1))
            digit9 = Long.Parse(Mid(tc, 9, 1))

            Dim digit10, digit11 As Long
            digit10 = (10 - ((((digit1 + digit3 + digit5 + digit7 + digit9) * 3) + (digit2 + digit4 + digit6 + digit8)) Mod 10)) Mod 10
            digit11 = (10 - ((((digit2 + digit4 + digit6 + digit8 + digit10) * 3) + (digit1 + digit3 + digit5 + digit7 + digit9)) Mod 10)) Mod 10

            'Kontrol işlemleri
            If ((firstNine * 100) + (digit10 * 10) + digit11) = allNumber Then
                'tcno doğru
                Return True
            Else
                'tcno yanlış
                Return False
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Validates a 10-digit number. Each of the first nine digits is shifted by 9 down to 1 (mod
    ''' 10) and multiplied by a descending power of two (mod 9). The check digit is 10 minus the
    ''' total mod 10, or 0 when the total is a multiple of 10. For "1234567890" every shifted digit
    ''' is 0 and the total is 0, so a last digit of 0 passes.
    ''' </summary>
    Public Function Vkn(ByVal vn As String) As Boolean
        If ((Not vn.ExEmpty) AndAlso IsNumeric(vn)) Then
            If vn.Length <> 10 Then Return False

            If vn.Length = 10 Then
                Dim v1, v2, v3, v4, v5, v6, v7, v8, v9 As Integer

                v1 = (CInt_(Mid(vn, 1, 1)) + 9) Mod 10
                v2 = (CInt_(Mid(vn, 2, 1)) + 8) Mod 10
                v3 = (CInt_(Mid(vn, 3, 1)) + 7) Mod 10
                v4 = (CInt_(Mid(vn, 4, 1)) + 6) Mod 10
                v5 = (CInt_(Mid(vn, 5, 1)) + 5) Mod 10
                v6 = (CInt_(Mid(vn, 6, 1)) + 4) Mod 10
                v7 = (CInt_(Mid(vn, 7, 1)) + 3) Mod 10
                v8 = (CInt_(Mid(vn, 8, 1)) + 2) Mod 10
                v9 = (CInt_(Mid(vn, 9, 1)) + 1) Mod 10

                Dim v10 As Integer = CInt_(Mid(vn, 10, 1))
                Dim tv1, tv2, tv3, tv4, tv5, tv6, tv7, tv8, tv9 As Integer
                tv1 = (v1 * 512) Mod 9
                tv2 = (v2 * 256) Mod 9
                tv3 = (v3 * 128) Mod 9
                tv4 = (v4 * 64) Mod 9
                tv5 = (v5 * 32) Mod 9
                tv6 = (v6 * 16) Mod 9
                tv7 = (v7 * 8) Mod 9
                tv8 = (v8 * 4) Mod 9
                tv9 = (v9 * 2) Mod 9

                ' A nonzero shifted digit whose product is a multiple of 9, such as 9 × 512 =
                ' 4608, counts as 9 rather than 0.
                If v1 <> 0 AndAlso tv1 = 0 Then tv1 = 9
                If v2 <> 0 AndAlso tv2 = 0 Then tv2 = 9
                If v3 <> 0 AndAlso tv3 = 0 Then tv3 = 9
                If v4 <> 0 AndAlso tv4 = 0 Then tv4 = 9
                If v5 <> 0 AndAlso tv5 = 0 Then tv5 = 9
                If v6 <> 0 AndAlso tv6 = 0 Then tv6 = 9
                If v7 <> 0 AndAlso tv7 = 0 Then tv7 = 9
                If v8 <> 0 AndAlso tv8 = 0 Then tv8 = 9
                If v9 <> 0 AndAlso tv9 = 0 Then tv9 = 9

                Dim sonuc As Integer = tv1 + tv2 + tv3 + tv4 + tv5 + tv6 + tv7 + tv8 + tv9
                If sonuc Mod 10 = 0 Then
                    sonuc = 0 'Mod sonucu sıfırsa (m - (m mod 10)) = 10 olur.
                Else
                    sonuc = 10 - (sonuc Mod 10)
                End If

                If sonuc = v10 Then  'vno doğru
                    Return True
                Else
                    Return False
                End If
            End If
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' Starts an existing file through the shell with the "runas" verb, which asks Windows for
    ''' elevation, and passes "PCKOD:" plus PcKodGrup as its arguments. A missing file shows the
    ''' PROGRAM_BULUNAMADI message. Start failures, including a declined elevation prompt, are
    ''' swallowed.
    ''' </summary>
    Public Sub ProgramCalistir(ByVal program As String, Optional ByVal wstyl As ProcessWindowStyle = ProcessWindowStyle.Normal)
        Try
            If IO.File.Exists(program) Then
                Dim pInfo As New ProcessStartInfo
                With pInfo
                    .UseShellExecute = True
                    .FileName = program ' çalıştırılması istenen dosya 
                    .WindowStyle = wstyl
                    .Arguments = "PCKOD:" & PcKodGrup
                    .Verb = "runas"
                End With
                Process.Start(pInfo)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "PROGRAM_BULUNAMADI", program, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Replaces each character of chTr with the character at the same index in chStr; for example,
    ''' every ğ becomes ð. Characters that are not in chTr are left untouched.
    ''' </summary>
    Public Function Trd(ByVal str As String) As String

        Dim chStr As Char() = {"ð"c, "þ"c, "ý"c, "Þ"c, "Ý"c, "Ð"c}
        Dim chTr As Char() = {"ğ"c, "ş"c, "ı"c, "Ş"c, "İ"c, "Ğ"c}
        For i As Integer = 0 To chTr.Length - 1
            str = str.Replace(chTr(i), chStr(i))
        Next

        Return str
    End Function


    ''' <summary>
    ''' Matches open forms by Name, using an exact, case-sensitive comparison.
    ''' </summary>
    Public Function IsOpenedForm(ByVal formU As String) As Boolean
        Dim pfrm = Application.OpenForms.Cast(Of Windows.Forms.Form).FirstOrDefault(Function(x) x.Name = formU)
        Return Not IsNothing(pfrm)
    End Function

#Region "Cevirme_Metodlari"
    ''' <summary>
    ''' Non-numeric input, including Nothing, returns defaultDeger; numeric text is read with the
    ''' current culture.
    ''' </summary>
    Public Function CDec_(ByVal gelen As Object, Optional ByVal defaultDeger As Decimal = 0) As Decimal
        If IsNumeric(gelen) Then
            Return CDec(gelen)
        Else
            Return defaultDeger
        End If
    End Function
    Public Function CDbl_(ByVal gelen As Object, Optional ByVal defaultDeger As Double = 0) As Double
        If IsNumeric(gelen) Then
            Return CDbl(gelen)
        Else
            Return defaultDeger
        End If
    End Function
    ''' <summary>
    ''' VB's IsNumeric accepts Boolean values, and CInt(True) would give -1, so Booleans are checked
    ''' by their text first: True gives 1 and False gives 0. Other numbers go through CInt, which
    ''' rounds half to even (2.5 gives 2) and throws when the value is outside the Integer range.
    ''' </summary>
    Public Function CInt_(ByVal gelen As Object, Optional ByVal defaultDeger As Integer = 0) As Integer
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString()) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return 1
            Else
                Return CInt(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Same Boolean handling as CInt_; negative or too-large numbers throw OverflowException during
    ''' the conversion.
    ''' </summary>
    Public Function CUshort_(ByVal gelen As Object, Optional ByVal defaultDeger As UShort = 0) As UShort
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString()) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return 1
            Else
                Return CType(gelen, UShort)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Same Boolean handling; other values go through Convert.ToUInt64, which rounds half to even
    ''' and throws for negative numbers.
    ''' </summary>
    Public Function CUInt64_(ByVal gelen As Object, Optional ByVal defaultDeger As ULong = 0) As ULong
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString()) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return 1
            Else
                Return Convert.ToUInt64(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Has no Boolean special case, so Clng_(True) returns -1, whereas CInt_(True) returns 1.
    ''' </summary>
    Public Function Clng_(ByVal gelen As Object, Optional ByVal defaultDeger As Long = 0) As Long
        If IsNumeric(gelen) Then
            Return CLng(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' The numbers 0 and 1 convert directly. True is numeric, but CInt(True) is -1, so it reaches
    ''' the text check and returns True. Other numbers, such as 2, and unrecognised text return
    ''' defaultDeger; "true" is accepted in any case through UCase.
    ''' </summary>
    Public Function CBool_(ByVal gelen As Object, Optional ByVal defaultDeger As Boolean = False) As Boolean
        If (Not IsNothing(gelen)) Then
            If (IsNumeric(gelen) AndAlso (CInt(gelen) = 0 Or CInt(gelen) = 1)) Then
                Return CBool(gelen)
            ElseIf UCase(gelen.ToString()) = UCase("False") Then
                Return False
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return True
            Else
                Return defaultDeger
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>
    ''' Returns IlkTarih for anything IsDate rejects, including Nothing, so callers can compare
    ''' against IlkTarih instead of catching exceptions.
    ''' </summary>
    Public Function CDate_(ByVal gelen As Object) As Date
        If IsDate(gelen) Then
            Return CDate(gelen)
        Else
            Return IlkTarih
        End If
    End Function

#End Region

#Region "Stringlere_Sayı_Format_Uzunluk_Sınırlaması"

    ''' <summary>
    ''' Changing handler for DevExpress editors: it cancels the edit when the whole part is longer
    ''' than 18 characters or the part after the dot is longer than YuvarlamasayisiAlt. With 2
    ''' places, "12.34" is accepted and "12.345" is cancelled. Only "." is used as the split point,
    ''' so text with a comma separator is checked only for a total length of 18, and text with two
    ''' dots is not checked at all.
    ''' </summary>
    Public Sub UzunOlamazAltYuvarlamadan(ByVal sender As Object, ByVal e As ChangingEventArgs)

        If Not e.NewValue Is Nothing Then
            Dim c As String() = Split(e.NewValue.ToString, ".")
            If c.Length = 1 Then
                If (e.NewValue.ToString).Length > 18 Then e.Cancel = True
            ElseIf c.Length = 2 Then
                If c(0).Length > 18 Or c(1).Length > YuvarlamasayisiAlt Then e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check, with Yuvarlamasayisi as the decimal limit.
    ''' </summary>
    Public Sub UzunOlamazSatirYuvarlamadan(ByVal sender As Object, ByVal e As ChangingEventArgs)

        If Not e.NewValue Is Nothing Then
            Dim c As String() = Split(e.NewValue.ToString, ".")
            If c.Length = 1 Then
                If (e.NewValue.ToString).Length > 18 Then e.Cancel = True
            ElseIf c.Length = 2 Then
                If c(0).Length > 18 Or c(1).Length > Yuvarlamasayisi Then e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without a dot, at most three characters are allowed ("999" passes, "1000" is cancelled).
    ''' With a dot, up to 18 whole digits and 2 decimals are allowed, so "1000.5" passes.
    ''' </summary>
    Public Sub UzunOlamaz3Ten(ByVal sender As Object, ByVal e As ChangingEventArgs)
        If Not e.NewValue Is Nothing Then
            Dim c As String() = Split(e.NewValue.ToString, ".")
            If c.Length = 1 Then
                If (e.NewValue.ToString).Length > 3 Then e.Cancel = True
            ElseIf c.Length = 2 Then
                If c(0).Length > 18 Or c(1).Length > 2 Then e.Cancel = True
            End If
        End If
    End Sub
#End Region

#Region "DateTimePickerDateString"

    ''' <summary>
    ''' Builds yyMMdd: Mid takes the last two digits of a four-digit year, and the month and day are
    ''' zero-padded, so month 3, day 7 gives the two-digit year followed by "0307".
    ''' </summary>
    Public Function DateTimePickerDateString(ByVal dtp As DateTime) As String
        Return Mid(dtp.Year.ToString, 3, 2) & Mid(dtp.Month.ToString, 1, 2).PadLeft(2, "0"c) & Mid(dtp.Day.ToString, 1, 2).PadLeft(2, "0"c)
    End Function

#End Region

    ''' <summary>
    ''' Stops the background send. It disables the timer first so that no new run starts, then
    ''' repeatedly asks the worker to cancel while pumping messages so that its completion can be
    ''' processed. It gives up after about 100 rounds and returns whether the worker is idle. The
    ''' worker must support cancellation or CancelAsync throws; MerkezeGonderimiAc re-enables the
    ''' timer afterwards.
    ''' </summary>
    Public Function MerkezeGonderimiKapat() As Boolean
        AnaFrm.TimmerGonger.Enabled = False
        Application.DoEvents()
        AnaFrm.WorkerGonder.CancelAsync()
        Dim _n1 As Integer
        Do While AnaFrm.WorkerGonder.IsBusy
            Application.DoEvents()
            AnaFrm.WorkerGonder.CancelAsync()
            Application.DoEvents()
            _n1 += 1
            If _n1 > 100 Then Exit Do
        Loop
        Return Not AnaFrm.WorkerGonder.IsBusy
    End Function

    Public Sub MerkezeGonderimiAc()
        AnaFrm.TimmerGonger.Enabled = True
    End Sub

    ''' <summary>
    ''' Picks a near-square grid for gelen items and returns it as "a-b". 16 gives "4-4"; 12 gives
    ''' "3-4", or "4-3" when masalar is True; 0 is treated as 1 and gives "1-1". The rounded square
    ''' root is used, and the two parts always multiply to at least gelen; for example, 13 rounds to
    ''' 4 and gives "4-4".
    ''' </summary>
    Public Function EnBuyukOrtakBolen(ByVal gelen As Integer, Optional ByVal masalar As Boolean = False) As String
        If gelen = 0 Then gelen = 1
        Dim faktor1 As Double = Math.Sqrt(gelen)
        If gelen Mod faktor1 = 0 Then
            Dim faktor2 As Double = faktor1
            Return faktor1 & "-" & faktor2
        Else
            Dim f1 As Integer = CInt_(faktor1)
            Dim f2 As Integer
            ' When the rounded root falls below the true root, one side grows by one so that the
            ' grid still holds gelen items; 11 gives 3 × 4 = 12.
            If (f1 * f1) < gelen Then
                f2 = f1 + 1
            Else
                f2 = f1
            End If
            If Not masalar Then
                Return f1.ToString & "-" & f2.ToString
            Else
                Return f2.ToString & "-" & f1.ToString
            End If
        End If
    End Function

    ''' <summary>
    ''' Always uses the invariant culture, so 1234.5 with two places gives "1,234.50" whatever the
    ''' user's culture.
    ''' </summary>
    Public Function StringFormat(ByVal gelen As Decimal) As String
        Return gelen.ToString("N" & YuvarlamasayisiAlt, System.Globalization.CultureInfo.InvariantCulture)
    End Function


    ''' <summary>
    ''' Case-insensitive pattern check on the trimmed text. Only ArgumentException is caught, so
    ''' Nothing input throws NullReferenceException from Trim.
    ''' </summary>
    Public Function IsEmai(ByVal emailAddress As String) As Boolean
        Try

            Return Regex.IsMatch(emailAddress.Trim,
                   "\A(?:[a-z0-9!#$%&'*+/=?^_`{|}~-]+(?:\.[a-z0-9!#$%&'*+/=?^_`{|}~-]+)*@(?:[a-z0-9](?:[a-z0-9-]*[a-z0-9])?\.)+[a-z0-9](?:[a-z0-9-]*[a-z0-9])?)\Z",
                   RegexOptions.IgnoreCase)
        Catch ex As ArgumentException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Re-encodes the bytes as JPEG at quality oran and writes StartupPath\URUN_RESIM\&lt;row
    ''' ID&gt;.jpg. Nothing is written when no JPEG codec is found, and every error, such as a
    ''' missing folder or unreadable bytes, is swallowed.
    ''' </summary>
    Public Sub ResmiKaydet(ByRef row As DataRow, ByRef data() As Byte, ByVal oran As Integer)
        Try
            Using bMap As New Bitmap(New IO.MemoryStream(data))
                If Not IsNothing(JpegEncoder) Then
                    Using encParamtr As New EncoderParameters(1)
                        encParamtr.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(oran))
                        bMap.Save(Application.StartupPath & "\URUN_RESIM\" & row("ID").ToString() & ".jpg", Sabitler.JpegEncoder, encParamtr)
                    End Using
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The codec is looked up on first use and reused for the life of the process; in Lazy's
    ''' default mode the lookup runs once even if two threads ask at the same time.
    ''' </summary>
    Private ReadOnly _jpegEncoder As New Lazy(Of ImageCodecInfo)(Function() GetEncoder(ImageFormat.Jpeg))

    Private ReadOnly Property JpegEncoder As ImageCodecInfo
        Get
            Return _jpegEncoder.Value
        End Get
    End Property

    ''' <summary>
    ''' Scans the installed codecs for one whose FormatID equals the format's Guid, and returns
    ''' Nothing when none matches or the enumeration fails.
    ''' </summary>
    Private Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        Try
            Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageDecoders()
            Dim codec As ImageCodecInfo
            For Each codec In codecs
                If codec.FormatID = format.Guid Then
                    Return codec
                End If
            Next codec
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts HTML to text in a fixed order: entities are decoded first, whitespace between tags
    ''' is removed, br tags become new lines, and the remaining tags are stripped. So
    ''' "&lt;p&gt;Merhaba&lt;/p&gt;\n&lt;br/&gt;&lt;b&gt;Dünya&lt;/b&gt;" gives "Merhaba", a line
    ''' break and "Dünya"; with enterTemizle the line break becomes a space. Because decoding comes
    ''' first, an encoded "&amp;lt;b&amp;gt;" is also removed as a tag.
    ''' </summary>
    Public Function HtmlToPlainText(ByVal html As String, ByVal enterTemizle As Boolean) As String
        ' \W also matches punctuation, so a comma that sits only between two tags is dropped
        ' together with the whitespace.
        Const tagWhiteSpace As String = "(>|$)(\W|\n|\r)+<" 'matches one or more (white space or line breaks) between '>' and '<'
        Const stripFormatting As String = "<[^>]*(>|$)" 'match any character between '<' and '>', even when end tag is missing
        Const lineBreak As String = "<(br|BR)\s{0,1}\/{0,1}>" 'matches: <br>,<br/>,<br />,<BR>,<BR/>,<BR />
        Dim lineBreakRegex = New Regex(lineBreak, RegexOptions.Multiline)
        Dim stripFormattingRegex = New Regex(stripFormatting, RegexOptions.Multiline)
        Dim tagWhiteSpaceRegex = New Regex(tagWhiteSpace, RegexOptions.Multiline)

        Dim text As String = html
        'Decode html specific characters
        text = System.Net.WebUtility.HtmlDecode(text)
        'Remove tag whitespace/line breaks
        text = tagWhiteSpaceRegex.Replace(text, "><")
        'Replace <br /> with line breaks
        text = lineBreakRegex.Replace(text, Environment.NewLine)
        'Strip formatting
        text = stripFormattingRegex.Replace(text, String.Empty)

        If enterTemizle Then text = text.Replace(vbCrLf, " ")

        Return text
    End Function

    ''' <summary>
    ''' For rows up to 804 wide, the form goes to AcilanFormLeft with a width of SatirWidth + 45.
    ''' Wider rows centre an 804-wide form instead; with ScreenW at 1920, x is 558.
    ''' </summary>
    Public Sub SetLocationProductListTop(ByVal form As Form)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, AcilanFormTop)
            form.Width = SatirWidth + 45
        Else
            form.Location = New Point((ScreenW - 804) \ 2, AcilanFormTop)
            form.Width = 804
        End If

    End Sub

    ''' <summary>
    ''' Same sizing rule as SetLocationProductListTop, but with a top position chosen by the caller.
    ''' </summary>
    Public Sub SetLocationTop(ByVal form As Form, ByVal top As Integer)
        If SatirWidth <= 804 Then
            form.Location = New Point(AcilanFormLeft, top)
            form.Width = SatirWidth + 45
        Else
            form.Location = New Point((ScreenW - 804) \ 2, top)
            form.Width = 804
        End If

    End Sub

    ''' <summary>
    ''' Centres the form on the primary screen size read at startup; an 800 × 600 form on a 1920 ×
    ''' 1080 screen lands at (560, 240).
    ''' </summary>
    Public Sub SetLocationCenter(ByVal form As Form)
        Dim merkezWidth As Integer = (ScreenW - form.Width) \ 2
        Dim merkezHeight As Integer = (ScreenH - form.Height) \ 2
        form.Location = New Point(merkezWidth, merkezHeight)
    End Sub

    ''' <summary>
    ''' Returns True when the table must not be taken: another PC (with a PC_ID different from PcId)
    ''' has it open and is either collecting payment or has no POS_GECICI row for it with KAPANDI=0.
    ''' In both cases a dialog shows who holds the table. If no other PC holds it, if the id is not
    ''' positive, or if the table has such rows, the result is False.
    ''' </summary>
    Public Function KontrolMasaAcikVeBos(ByVal gelenMasaId As Long, ByVal gelenMasaAdi As String) As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim masaHangiPCdeAcik As String = String.Empty
            Dim kimMasayiKullaniyor As String = String.Empty
            Dim tahsilatdaMi As Boolean = False
            ' DblLocal.Has is given the three variables that the warning dialogs show, in the
            ' order in which the SELECT lists its columns.
            If DblLocal.Has("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI,POS_ACIK.TAHSILAT FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, masaHangiPCdeAcik, kimMasayiKullaniyor, tahsilatdaMi) Then
                If CBool_(tahsilatdaMi) Then
                    MasaTahsilataBasladiUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor, "")
                    Return True
                Else
                    If Not DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0").Value Then
                        MasaAcikUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor, "")
                        Return True
                    End If
                    Return False
                End If
            Else
                Return False
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Counterpart of KontrolMasaAcikVeBos: it returns True, after showing a warning, when another
    ''' PC holds the table and the table has POS_GECICI rows with KAPANDI=0. ekMesaj is translated
    ''' and shown as extra text.
    ''' </summary>
    Public Function KontrolMasaAcikVeDolu(ByVal gelenMasaId As Long, ByVal gelenMasaAdi As String, Optional ByVal ekMesaj As String = "") As Boolean
        If Not IsNothing(gelenMasaId) AndAlso gelenMasaId > 0 Then
            Dim masaHangiPCdeAcik As String = String.Empty
            Dim kimMasayiKullaniyor As String = String.Empty

            If DblLocal.Has("SELECT PC_AD.AD,POS_ACIK.KULLANICI_ADI FROM POS_ACIK INNER JOIN PC_AD ON POS_ACIK.PC_ID=PC_AD.ID WHERE  POS_ACIK.POS_MASA=" & gelenMasaId.ToString & " AND POS_ACIK.PC_ID <>" & PcId, masaHangiPCdeAcik, kimMasayiKullaniyor) Then
                If DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE MASA=" & gelenMasaId.ToString & " AND KAPANDI=0").Value Then
                    MasaAcikUyariMesajiVer(gelenMasaAdi, masaHangiPCdeAcik, kimMasayiKullaniyor, ekMesaj)
                    Return True
                End If
                Return False
            Else
                Return False
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' The translated text must use {0} for the PC name, {1} for the table name and {2} for the
    ''' user, matching the String.Format arguments.
    ''' </summary>
    Private Sub MasaAcikUyariMesajiVer(ByVal gelenMasaAdi As String, ByVal masaHangiPCdeAcik As String, ByVal kimMasayiKullaniyor As String, Optional ByVal ekMesaj As String = "")
        Using g As New BilgilendirFrm
            If Not String.IsNullOrWhiteSpace(ekMesaj) Then g.EkAcikalama = Sabitler.Dil.Cevir(ekMesaj, False)
            g.metinLabel.Text = String.Format(Dil.Cevir("MASA_BASKA_BIR_KULANICI_EKRANINDA_ACIK", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            g.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Payment-in-progress warning, with the same placeholder order as MasaAcikUyariMesajiVer.
    ''' </summary>
    Private Sub MasaTahsilataBasladiUyariMesajiVer(ByVal gelenMasaAdi As String, ByVal masaHangiPCdeAcik As String, ByVal kimMasayiKullaniyor As String, Optional ByVal ekMesaj As String = "")
        Using g As New BilgilendirFrm
            If Not String.IsNullOrWhiteSpace(ekMesaj) Then g.EkAcikalama = Sabitler.Dil.Cevir(ekMesaj, False)
            g.metinLabel.Text =
                String.Format(Dil.Cevir("MASADA_TAHSILAT_BAŞLADI", False), masaHangiPCdeAcik, gelenMasaAdi, kimMasayiKullaniyor)
            g.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces every comma and trims the result, so "1,5 " gives "1.5", but "1.234,5" gives
    ''' "1.234.5".
    ''' </summary>
    Public Function VirgulToNokta(ByVal gelen As String) As String
        Return gelen.Replace(",", ".").Trim
    End Function

    ''' <summary>
    ''' Records an authorization event as one row for POS_YETKILI_ISLEMLERI with ID 0. SATIR is 1 or
    ''' 0 through CInt_, and ekbilgi, when given, is appended to the translated question in braces,
    ''' as in "{Masa 4}". The row is saved through a new LocalDataLayer under "SIFRE_SOR".
    ''' </summary>
    Public Sub KaydetPosYetkiIslemleri(ByVal id As Long, ByVal masaId As Long, ByVal satirMi As Boolean, ByVal sorunalYetki As String,
                                       ByVal yetkiyiKullanan As Long, Optional ByVal ekbilgi As String = "", Optional ByVal joker As String = "")
        Dim SifreRequest As Hashtable = New Hashtable From {{"ID", 0},
                                                        {"POS_GECICI", id},
                                                        {"SATIR", CInt_(satirMi)},
                                                        {"POS_YETKI_SORUSU", Dil.Cevir(sorunalYetki, False) & If(String.IsNullOrWhiteSpace(ekbilgi), "", "{" & ekbilgi & "}")},
                                                        {"KULLANICI", Kullanici},
                                                        {"YETKILI_KULLANICI", yetkiyiKullanan},
                                                        {"MASA", masaId},
                                                        {"JOKER", joker},
                                                        {"IS", "S"},
                                                        {"TABLO", "POS_YETKILI_ISLEMLERI"}
                                                       }

        Using katman As New LocalDataLayer
            katman.Save(New ArrayList From {SifreRequest}, "SIFRE_SOR", Nothing)
        End Using

    End Sub

    ''' <summary>
    ''' Writes every key and value as a quoted, escaped JSON string, so numbers become "1". An
    ''' empty table gives "{}", and a Nothing value is written as "". Key order follows Hashtable enumeration,
    ''' which is not insertion order.
    ''' </summary>
    Public Function HashTableToJson(ByVal ek As Hashtable) As String
        Dim JSONstr = "{"
        Dim enu = ek.GetEnumerator

        While enu.MoveNext
            Dim item As DictionaryEntry = enu.Current
            JSONstr += Newtonsoft.Json.JsonConvert.ToString(item.Key.ToString) + ":" + Newtonsoft.Json.JsonConvert.ToString(If(item.Value, String.Empty).ToString) + ","
        End While

        JSONstr = JSONstr.TrimEnd(","c) + "}"

        Return JSONstr
    End Function

    ''' <summary>
    ''' Passes this PC, the current time, the active location and the user name to DblLocal.GetInt
    ''' under the name POS_Z_RAPORU_AL, and returns its integer result.
    ''' </summary>
    Public Function KasadanZRaporuAlindiPostanRaporAl() As Integer
        Dim parametreler As Hashtable = New Hashtable From {{"PC_ID", PcId},
                                                 {"OTOMATIK_Z_GUNU", Date.Now},
                                                 {"LOKASYON", Lokasyon},
                                                 {"KULLANICI", KullaniciAd}
                                                }
        Return DblLocal.GetInt("POS_Z_RAPORU_AL", parametreler)
    End Function

    ''' <summary>
    ''' Returns the digits 0 to 9 in random order by repeatedly drawing one of the remaining digits;
    ''' the last digit is added without a draw. A new Random is seeded from the clock on each call,
    ''' so two calls within the same clock tick can return the same order.
    ''' </summary>
    Public Function SifreRakamSirasiVer() As ArrayList
        Dim ayrac As New ArrayList()
        ayrac.Add(0)
        ayrac.Add(1)
        ayrac.Add(2)
        ayrac.Add(3)
        ayrac.Add(4)
        ayrac.Add(5)
        ayrac.Add(6)
        ayrac.Add(7)
        ayrac.Add(8)
        ayrac.Add(9)
        Dim ayraclar As New ArrayList()

        Dim rnd As New Random
        While ayraclar.Count < 10
            If ayrac.Count > 1 Then
                Dim rd As Integer = rnd.Next(0, ayrac.Count)
                If Not ayraclar.Contains(ayrac(rd)) Then
                    ayraclar.Add(ayrac(rd))
                    ayrac.Remove(ayrac(rd))
                End If
            Else
                ayraclar.Add(ayrac(0))
                ayrac.Remove(0)
            End If
        End While
        Return ayraclar
    End Function

    ''' <summary>
    ''' Joins the items with commas and no spaces, so {1, 2, 3} gives "1,2,3". An empty list gives
    ''' an empty string, which StringToList reads back as Nothing.
    ''' </summary>
    Public Function ListToString(Of T)(ByVal list As List(Of T)) As String
        Return String.Join(Of T)(",", list)
    End Function

    ''' <summary>
    ''' Splits on commas and converts each piece to T with Convert.ChangeType under the current
    ''' culture. Empty input returns Nothing rather than an empty list, so callers must check for
    ''' it; an empty piece, as in "1,,2", throws when T is numeric.
    ''' </summary>
    Public Function StringToList(Of T)(ByVal temp As String) As List(Of T)
        Dim str As List(Of T) = Nothing
        If temp.ExNotEmpty Then
            For Each item As String In temp.Split({","c})
                If IsNothing(str) Then
                    str = New List(Of T)
                End If
                str.Add(CType(Convert.ChangeType(item, GetType(T)), T))
            Next
        End If
        Return str
    End Function

    ''' <summary>
    ''' Ignores spaces and letter case, so "Tek Kart" and "tekkart" both match.
    ''' </summary>
    Public Function TextIsTekkart(ByVal value As String) As Boolean
        If value.Trim.Replace(" ", "").ToUpper = "TEKKART" Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Accepts "r,g,b" (the first part must be numeric, and a fourth part is ignored) or anything
    ''' ColorTranslator.FromHtml can read, such as "#9370db" or "Red". Components outside 0–255,
    ''' unknown names and Nothing all end in Black through the catch.
    ''' </summary>
    Public Function ColorTranslatorFromHtml(ByVal gelen As String) As Color
        Try
            Dim parts = gelen.Split(","c)
            If parts.Length >= 3 AndAlso IsNumeric(parts(0)) Then
                Return Color.FromArgb(CInt_(parts(0)), CInt_(parts(1)), CInt_(parts(2)))
            Else
                Return ColorTranslator.FromHtml(gelen)
            End If
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    ''' <summary>
    ''' Kills every process named ERP12, then every process named P_POS. If the running program is
    ''' itself named P_POS, it ends here and nothing after this call runs.
    ''' </summary>
    Public Sub ProgramlariKapat()
        ProgramKapat("ERP12")
        ProgramKapat("P_POS")
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets the loop continue when a process cannot be killed or has already
    ''' exited.
    ''' </summary>
    Private Sub ProgramKapat(ByVal sTitle As String)
        On Error Resume Next
        Dim proc = Process.GetProcessesByName(sTitle)
        For Each pc In proc
            pc.Kill()
        Next
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Lists the full file paths in StartupPath\rapor\&lt;dosyaTipi&gt;. The first call for a type
    ''' creates the folder and returns Nothing, and an empty folder also returns Nothing, so callers
    ''' must handle Nothing rather than an empty list.
    ''' </summary>
    Public Function KlasordekiDosyalar(ByVal dosyaTipi As String) As List(Of String)
        Dim dosyayolu As String = Application.StartupPath & "\rapor\" & dosyaTipi
        If Not My.Computer.FileSystem.DirectoryExists(dosyayolu) Then
            My.Computer.FileSystem.CreateDirectory(dosyayolu)
            Return Nothing
        Else
            Dim files = System.IO.Directory.GetFiles(dosyayolu)
            If Not IsNothing(files) AndAlso files.Length > 0 Then Return New List(Of String)(files)
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\rapor\a.frx" gives "a.frx"; forward
    ''' slashes are not treated as separators.
    ''' </summary>
    Public Function GetFileNameToPath(ByVal path As String) As String
        Dim dosya = path.Split("\"c)
        If dosya.Length > 0 Then Return dosya(dosya.Length - 1)
        Return dosya(0)
    End Function

    ''' <summary>
    ''' Runs POS_CARI_RISK_BAKIYESI locally when synchronisation is off. When it is on, the server
    ''' is used if it is reachable and the local database otherwise, so the result can come from
    ''' either side.
    ''' </summary>
    Public Function CariRiskBakiyesi(ByVal cariId As Long) As DataTable
        If Not HasEszamanlama Then
            Return DblLocal.GetDataTable("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
        Else
            If DblServer.HasConnectDatabase Then
                Return DblServer.GetDataTableServer("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
            Else
                Return DblLocal.GetDataTable("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & cariId).Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Seeds S_TATILMI once, only when it has no rows, with 7300 consecutive days starting today
    ''' and Saturday and Sunday flagged 1. Any error stops the loop silently, and because the rows
    ''' already written make the table non-empty, a later call does not resume.
    ''' </summary>
    Public Sub TatilGunleriniIsle()

        Try
            If Not DblLocal.HasResult("SELECT TOP 1 GUNAY FROM S_TATILMI").Value Then

                Dim currentDt As Date = Date.Now.Date
                For i As Integer = 1 To 365 * 20

                    ' With Monday as the first day of the week, Weekday returns 6 for Saturday and
                    ' 7 for Sunday.
                    Dim dayOfWeek As Long = Weekday(currentDt, FirstDayOfWeek.Monday)
                    Dim isTatilmi As Integer
                    If dayOfWeek = 6 Or dayOfWeek = 7 Then
                        isTatilmi = 1
                    Else
                        isTatilmi = 0
                    End If
                    Dim gunAy As String = TarihCevirStatilmi(currentDt)
                    ' GUNAY is written as the unquoted number yyyyMMdd, and TARIH as the same text
                    ' in quotes.
                    DblLocal.SaveRow("INSERT into S_TATILMI(GUNAY, TATILMI, TARIH) " & "VALUES (" & gunAy & "," & isTatilmi & ",'" & gunAy & "')", True)
                    currentDt = DateAdd(DateInterval.Day, 1, currentDt)
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Function TarihCevirStatilmi(ByVal trh As Date) As String
        Return Format(trh, "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Works like StringToList but splits on CR only, so CRLF text leaves a leading LF on every
    ''' item after the first. "1\r\n2" read as Long gives 1 and 2, because parsing skips leading
    ''' whitespace, but read as String it gives "1" and "\n2". Empty input returns Nothing.
    ''' </summary>
    Public Function StringToListf(Of T)(ByVal temp As String) As List(Of T)
        Dim str As List(Of T) = Nothing
        If temp.ExNotEmpty Then
            For Each item As String In temp.Split(vbCr)
                If IsNothing(str) Then
                    str = New List(Of T)
                End If
                str.Add(CType(Convert.ChangeType(item, GetType(T)), T))
            Next
        End If
        Return str
    End Function

    'Yemek Sepeti Sipariş Listesi OPTIONS TUMU CARPAN
    Private Function GetYemekSepetiOptionsCarpan(Of T, TV)(ByVal dictionry As Dictionary(Of T, TV), ByVal anahtar As T) As TV
        ' Returns the stored value, or 0 converted to TV when the key is absent; TV must be
        ' convertible from Integer or ChangeType throws.
        If dictionry.ContainsKey(anahtar) Then
            Return dictionry(anahtar)
        End If
        Return CType(Convert.ChangeType(0, GetType(TV)), TV)
    End Function

    ''' <summary>
    ''' Keeps only the numeric pieces of the comma list, normalised through Clng_, so "3, 5,x"
    ''' becomes "IN (3,5)". Exceptions from the query are swallowed, leaving FisTipleriData as it
    ''' was.
    ''' </summary>
    Public Sub FillEfaturaTipleriData(ByVal value As String)
        Dim idler As New List(Of String)
        If Not String.IsNullOrEmpty(value) Then
            For Each parca As String In value.Split(","c)
                If IsNumeric(parca) Then idler.Add(Clng_(parca).ToString())
            Next
        End If
        If idler.Count = 0 Then idler.Add("NULL")
        Dim sqlCmd = "SELECT ID ,AD FROM FIS_BASIM_TIPI WHERE ID IN (" & String.Join(",", idler) & ")"
        Try
            Dim dt = DblLocal.GetDataTable(sqlCmd)
            If dt.NotNothing Then
                FisTipleriData = dt.Value
                ' Making ID the primary key lets callers find a type with Rows.Find(id).
                If Not IsNothing(FisTipleriData) Then FisTipleriData.PrimaryKey = {FisTipleriData.Columns("ID")}
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' KeyPress filter for decimal input: backspace passes, comma and dot both become ".", "c" or
    ''' "C" clears the editor, and every other non-digit, including minus, is blocked. More than one
    ''' dot is not prevented.
    ''' </summary>
    Public Sub NumericTextKeyPress(ByVal sender As DevExpress.XtraEditors.TextEdit, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 44 Then
            e.KeyChar = "."c
        ElseIf Asc(e.KeyChar) = 46 Then
            e.KeyChar = "."c
        ElseIf e.KeyChar = "c" Or e.KeyChar = "C" Then
            e.Handled = True
            sender.Text = String.Empty
            sender.Focus()
        ElseIf Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Digits-only variant, with the same backspace and clear handling and no decimal point.
    ''' </summary>
    Public Sub NumberTextKeyPress(ByVal sender As DevExpress.XtraEditors.TextEdit, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = 8 Then
        ElseIf e.KeyChar = "c" Or e.KeyChar = "C" Then
            e.Handled = True
            sender.Text = String.Empty
            sender.Focus()
        ElseIf Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            e.Handled = True
        End If
    End Sub

    Public Function GetGuid() As String
        Return System.Guid.NewGuid.ToString()
    End Function

    ''' <summary>
    ''' Subtracts a fixed offset from the id and prefixes this PC, so PcId 5 and id
    ''' 8000000000000000123 give "PRI:5-123"; ids below the offset produce a negative part.
    ''' </summary>
    Public Function GetBelgeNo(ByVal id As Long) As String
        Return "PRI:" & PcId & "-" & (id - 8000000000000000000L).ToString()
    End Function

    '******************************************************
    Private _ikinciEkranIslemi As Boolean? = Nothing

    ''' <summary>
    ''' Computed on the first call and cached for the process, so opening or closing IkinciEkranFrm
    ''' later does not change the answer.
    ''' </summary>
    Public Function IkinciEkranIslemiYapilirmi() As Boolean
        If IsNothing(_ikinciEkranIslemi) Then _ikinciEkranIslemi = IkinciEkrandaUrunlerPaneli AndAlso IsOpenedForm("IkinciEkranFrm")
        Return _ikinciEkranIslemi.Value
    End Function

    ''' <summary>
    ''' Empties a grid. A read-only view simply loses its DataSource, while an editable view, which
    ''' is cast to GridView, has all its rows selected and deleted. Errors are swallowed.
    ''' </summary>
    Public Sub GridBosalt(ByVal grd As DevExpress.XtraGrid.GridControl)
        SyncLock New Object
            Try
                If (Not IsNothing(grd) AndAlso Not IsNothing(grd.DefaultView)) Then
                    If Not grd.DefaultView.Editable Then
                        If Not IsNothing(grd.DataSource) Then
                            grd.DataSource = Nothing : Application.DoEvents()
                        End If
                    Else
                        With CType(grd.DefaultView, DevExpress.XtraGrid.Views.Grid.GridView)

                            ' The cell-merge and multi-select settings are saved and switched for
                            ' the bulk delete, then restored to the caller's values.
                            Dim _AllowCellMerge As Boolean = .OptionsView.AllowCellMerge
                            .OptionsView.AllowCellMerge = False
                            Dim isMultiSelect As Boolean = .IsMultiSelect
                            .OptionsSelection.MultiSelect = True
                            .BeginSelection()
                            .SelectAll()
                            .EndSelection()
                            .DeleteSelectedRows()

                            ' A second select-and-delete pass removes any rows left after the
                            ' first pass.
                            If .RowCount <> 0 Then
                                .SelectAll()
                                .DeleteSelectedRows()
                            End If

                            .OptionsSelection.MultiSelect = isMultiSelect
                            .OptionsView.AllowCellMerge = _AllowCellMerge

                            Dim _rowcount As Integer = .RowCount
                            If _rowcount > 0 Then
                                ' Deletes the remaining rows from the last index down, so removing
                                ' a row does not shift the rows still to be visited.
                                For _rc As Integer = _rowcount - 1 To 0 Step -1
                                    .DeleteRow(_rc)
                                Next
                            End If

                        End With
                    End If
                End If
            Catch ex As Exception
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes the server part of DataSource, so "KASA1\SQLEXPRESS" gives "KASA1"; the appended
    ''' backslash makes this work when there is no instance name. Returns True when that part is "."
    ''' or equals this computer's name (compared case-sensitively), so "(local)" or "localhost"
    ''' gives False.
    ''' </summary>
    Public Function IsServer() As Boolean
        Dim local As String = Split(DblLocal.LocalConnectionStringBuilder.DataSource & "\", "\")(0).Trim
        Return SystemInformation.ComputerName.ToString.Trim = local OrElse local = "."
    End Function

    ''' <summary>
    ''' Fills PersonelinGorecegiBolum from genel.ini (section BOLUM, key KULLANILACAKLAR) as a comma
    ''' list such as "3,7,12", but only while the list is still empty. A blank setting leaves the
    ''' list as it was, because StringToList then returns Nothing.
    ''' </summary>
    Public Sub PersonelinGorecegiBolumleriDoldur()
        If Not PersonelinGorecegiBolum.ExNotEmptyList Then
            Using ini As New IniFile.Ini(Application.StartupPath, "genel.ini")
                Dim master = StringToList(Of Long)(ini.GetString("BOLUM", "KULLANILACAKLAR", "").Trim)
                If Not IsNothing(master) AndAlso master.Count > 0 Then Sabitler.PersonelinGorecegiBolum = master
            End Using
        End If
    End Sub

    ' joined from Sabitler.4.vb (left-out copy): members the built program calls
    Public Hata As New HataClass
    ''' <summary>
    ''' Only the exact text EVET, after trimming, turns this on; letter case counts.
    ''' </summary>
    Public ReadOnly Property EszamanlamaVarmi As Boolean ' the same setting as HasEszamanlama
        Get
            Return HasEszamanlama
        End Get
    End Property
    Public RestorantMi As Boolean = True
    Public HuginPort As New IO.Ports.SerialPort
    Public Client As Net.Sockets.Socket = Nothing
    Public HPrinter As Global.Hugin.POS.CompactPrinter.FP300.CompactPrinter = Nothing
    Public YemekSepetiDukkans As New List(Of YsDukkan)
    Public EFaturaFirmaKodu As String
    Public PosGarsoniyeFiyati As Decimal = 0

    Public PosGarsoniyeKisiSayisindan As Boolean = False
    ''' <summary>
    ''' Rounding step for YuvarlaSatir. 0.1 with Yuvarlamasayisi 2 rounds to tenths shown with two
    ''' decimals.
    ''' </summary>
    Public YuvarlamBoleni As Decimal = CDec(0.1)
    Public YuvarlamaBoleniAlt As Decimal = CDec(0.1)

    Public FisLimiti As Decimal = 800

    Public EFatura As Boolean
    Public EArsiv As Boolean
    ''Kasa Marka
    Public ReadOnly Property YazarkasaMarkasi As Integer ' the register brand that SabitleriDatadanOku keeps in YazarKasaUtil.Marka
        Get
            Return YazarKasaUtil.Marka
        End Get
    End Property
    Public Property YazarkasaSerino As String ' the register's own value, kept in YazarKasaUtil.Serino
        Get
            Return YazarKasaUtil.Serino
        End Get
        Set(value As String)
            YazarKasaUtil.Serino = value
        End Set
    End Property
    Public Property CihazModel As String ' the register's own value, kept in YazarKasaUtil.CihazModel
        Get
            Return YazarKasaUtil.CihazModel
        End Get
        Set(value As String)
            YazarKasaUtil.CihazModel = value
        End Set
    End Property
    Public Property IsyeriNo As Integer ' the register's own value, kept in YazarKasaUtil.IsyeriNo
        Get
            Return YazarKasaUtil.IsyeriNo
        End Get
        Set(value As Integer)
            YazarKasaUtil.IsyeriNo = value
        End Set
    End Property
    Public BankaVarmi As Boolean
    Public DevamliDepartmanSat As Boolean = False
    Public Property YazarkasaPort As Integer ' the register's own value, kept in YazarKasaUtil.Port
        Get
            Return YazarKasaUtil.Port
        End Get
        Set(value As Integer)
            YazarKasaUtil.Port = value
        End Set
    End Property
    Public Property YazarkasaIp As String ' the register's own value, kept in YazarKasaUtil.Ip
        Get
            Return YazarKasaUtil.Ip
        End Get
        Set(value As String)
            YazarKasaUtil.Ip = value
        End Set
    End Property

    Public ReadOnly Property BankaAqDanId As Hashtable ' the bank list that SabitleriDatadanOku loads into YazarKasaUtil.BankaAqdenBankaBilgisiListesi, keyed by Aq
        Get
            Dim h As New Hashtable
            For Each i As AdId In YazarKasaUtil.BankaAqdenBankaBilgisiListesi
                If Not h.Contains(i.Aq) Then h.Add(i.Aq, i)
            Next
            Return h
        End Get
    End Property

    Public KasadanBarkodYazdir As Boolean = False
    Public KisayolUrunleriFontList As New Dictionary(Of String, Font)

    ''' <summary>
    ''' Kept after the first non-Nothing result. ID 2 holds the first currency name; ID 3, read by
    ''' GetDoviz2Ad, holds the second.
    ''' </summary>
    Private _doviz1Ad As String = Nothing
    Private _doviz2Ad As String = Nothing
    Public Function GetDoviz1Ad() As String
        If IsNothing(_doviz1Ad) Then _doviz1Ad = DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=2")
        Return _doviz1Ad
    End Function

    Public Function GetDoviz2Ad() As String
        If IsNothing(_doviz2Ad) Then _doviz2Ad = DblLocal.GetString("SELECT AD FROM DOVIZ_AD WHERE ID=3")
        Return _doviz2Ad
    End Function

    ''' <summary>
    ''' Turns a chained discount text such as "10+5" into one equivalent percentage. Each rate
    ''' applies to what is left after the previous ones, so 100 becomes 90 and then 85.5, and the
    ''' result is 14.5 rather than 15. Blank or "0" input returns 0.
    ''' </summary>
    Public Function IndirimYuzdesi(gelen As String) As Decimal
        Dim sonuc As Decimal
        Dim kalan As Decimal
        If gelen.Trim <> "" AndAlso gelen.Trim <> "0" Then
            Try
                kalan = 100
                Dim iskontolar As String() = Split(gelen, "+")
                For i As Integer = 0 To UBound(iskontolar)
                    ' A part that is not numeric counts as rate 0. Comma decimals work because
                    ' commas are turned into points first.
                    Dim oran As Decimal = CDec_(VirgulToNokta(iskontolar(i)), 0)
                    If iskontolar(i).Trim <> "" Then
                        ' Once a rate above 100 has pushed the remainder below zero, later rates
                        ' are subtracted as plain points instead of as a share. At exactly zero,
                        ' further rates change nothing.
                        If kalan > 0 Then
                            kalan = kalan - ((kalan / 100) * oran)
                        ElseIf kalan < 0 Then
                            kalan = kalan - oran
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Any failure resets the remainder, so the whole text yields 0 rather than a
                ' partial discount.
                kalan = 100
            Finally
                sonuc = 100 - kalan
            End Try
        End If
        Return sonuc
    End Function

    ''' <summary>
    ''' Same rounding as YuvarlaSatir but driven by YuvarlamaBoleniAlt and YuvarlamasayisiAlt, so
    ''' the two can use different steps and digit counts.
    ''' </summary>
    Public Function YuvarlaAlt(gelen As Decimal) As Decimal
        Return Math.Round((Math.Floor((gelen / YuvarlamaBoleniAlt) + 0.5000001) * YuvarlamaBoleniAlt), YuvarlamasayisiAlt).ToString("N" & YuvarlamasayisiAlt)
    End Function

    ''' <summary>
    ''' Reads the year, month and day from fixed positions and rebuilds them as day.month.year for
    ''' CDate, so the current culture must read dates in that order.
    ''' </summary>
    Public Function TariheCevir(gelenTarih As String) As Date
        Return CDate(Mid$(gelenTarih, 7, 2) & "." & Mid$(gelenTarih, 5, 2) & "." & Mid$(gelenTarih, 1, 4))
    End Function

    ''' <summary>
    ''' YazarkasaMarkasi 2 always uses the device buzzer. Otherwise, sound off gives a plain beep,
    ''' and no file name plays Not.wav (nothing if that file is missing). A missing named file falls
    ''' back to ding.wav and then to a beep. SoundPlayer.Play returns without waiting for the sound
    ''' to end.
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
    ''' Host names are refused; only dotted IPv4 addresses are pinged. Any exception counts as
    ''' unreachable.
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
    ''' An exact match after trimming only the argument; letter case counts.
    ''' </summary>
    Public Function FindYazici(yazici As String) As Boolean
        Return TanimliYazicilar.Contains(yazici.Trim)
    End Function

    ''' <summary>
    ''' Matches the form's Name, not its caption.
    ''' </summary>
    Public Function FormAcikmi(formU As String) As Boolean
        Return Not IsNothing(Application.OpenForms().Cast(Of Form).FirstOrDefault(Function(x) x.Name = formU))
    End Function

    ''' <summary>
    ''' Up to 804, forms are 45 wider than SatirWidth. Wider layouts are capped at 804 and centred
    ''' on the primary screen.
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
    ' joined from Sabitler.2.vb (left-out copy): members the built program calls
    Public BurdanbiEntegrasyonuVarmi As Boolean = True
    Public Gl As Boolean = False
    Public BurdanbiPosetStokBarkod As String
    Public GetirOtomatikPark As Boolean
    Public Property PelnovanAuth As PelnovanCloud.PelnovanAuth ' the same value as PelnovanCloudInfo, which SabitleriDatadanOku sets
        Get
            Return PelnovanCloudInfo
        End Get
        Set(value As PelnovanCloud.PelnovanAuth)
            PelnovanCloudInfo = value
        End Set
    End Property
    Public MobilMf As Boolean
End Module
