''' <summary>
''' Holds one shared set of permission and behaviour flags. The private constructor and the Lazy
''' field make GetInstance the only way to reach it, so every caller reads and writes the same
''' object.
''' </summary>
Public Class YetkiSabitleri
    ''' <summary>
    ''' Fields without an initializer start at False (Boolean) or 0 (numeric), as VB defaults.
    ''' Nothing in this class assigns them after creation.
    ''' </summary>
    Public FisIptal As Boolean
    Public SatirIptal As Boolean
    Public Ikram As Boolean
    Public FiyatSecim As Boolean
    Public FiyatDegistirme As Boolean
    Public Indirim As Boolean
    Public TahsilatIndirimi As Boolean
    Public Arttirim As Boolean
    Public TanimDisiIndirimYapabilir As Boolean
    Public IndirimArttirimYetkisizseGosterme As Boolean
    Public Rapor As Boolean
    Public MasaBolme As Boolean
    Public YeniCari As Boolean
    Public MasaBolumEkleme As Boolean
    Public MasaDozenleme As Boolean
    Public Park As Boolean
    Public Nakit As Boolean
    Public Veresiye As Boolean
    Public Cikis As Boolean
    Public MasaTasima As Boolean
    Public Adisyon As Boolean
    Public Mutfak As Boolean
    Public Tahsilat As Boolean
    Public MasaCikisindaMutfagaOtomatikYazdir As Boolean
    Public AcikBelgeVarkenZRaporuAlinirMi As Boolean
    ''' <summary>
    ''' This is a Long, unlike its Boolean neighbours, so it holds a number rather than an on/off
    ''' flag. It starts at 0.
    ''' </summary>
    Public PosFisBitimindeAdisyon As Long
    Public SaticiSec As Boolean
    Public SatirFiyatDegisimiTanimiFiyattan As Boolean
    Public PosFisBitimindeMutfagaOtomatikYazdir As Boolean
    Public EskiFisiEkranaAlma As Boolean
    Public CariBakiye As Boolean
    Public PaketServis As Boolean
    Public Arayanlar As Boolean
    Public Satis As Boolean
    Public GiderPusulasi As Boolean
    Public DepoSefk As Boolean
    Public PosBekletteYazdirmaSorusu As Boolean
    Public MasadaTutarGozuksun As Boolean
    Public AlisFiyatlariniGorur As Boolean
    Public BekleyenVarkenEkranKapanir As Boolean
    Public MasaKilidiAcabilir As Boolean
    Public MasaCikisindeSifreEkraniniAc As Boolean
    Public TahsilattaMasayiKapat As Boolean
    Public CariSecmekZorunlu As Boolean
    Public FiyatGor As Boolean
    Public CariTahsilatYapabilir As Boolean
    Public CariOdemeYapabilir As Boolean
    Public MasrafYapabilir As Boolean
    Public RezervasyonYapabilir As Boolean
    Public UrunArama As Boolean
    Public MaliRaporlar As Boolean
    ''' <summary>
    ''' From here, some fields have explicit initializers. The ones set to True are already on when
    ''' the instance is created, before any other code assigns them.
    ''' </summary>
    Public MasaUstu As Boolean = True
    Public Duzelt As Boolean = True
    Public SatisDisi As Boolean = False
    Public GarsoniyeDegistirme As Boolean = False
    Public TartimDegeriDegistirme As Boolean = False
    Public AdisyonYazilmadanTahsilat As Boolean = True
    Public BirlikteSatilanMiktar As Boolean = False
    Public MasayaBirdenFazlaGarsonSiparisi As Boolean = True
    Public MasaGarsonunuDegisriteBilir As Boolean
    Public Masalar As Boolean = True
    Public SesAyarlari As Boolean = False
    Public IniAyarlari As Boolean = False
    Public Erp12Ac As Boolean = False

    Public PaketAlindigindaFisBas As Boolean = False
    Public PaketServisSatis As Boolean
    Public Bekletme As Boolean
    Public Zrapor As Boolean
    Public Xrapor As Boolean
    Public ZraporuAlabilirEkrandaGoremez As Boolean = False
    Public ZraporuAlabilirYazdiramaz As Boolean = False
    Public PosEkranindaFiyat As Boolean = True
    Public PaketciSecimindeSadecePaketciler As Boolean
    Public CariIstihbaratlariGorur As Boolean
    Public EskiZdekiBelgeyiEkranaAlma As Boolean
    Public MaliAdisyon As Boolean
    Public MasadaSaatGozuksun As Boolean
    Public MasadaCariGozuksun As Boolean
    Public MasadaKisiGozuksun As Boolean
    Public YemekSepetiSiparisiAlir As Boolean
    Public TrendYolSiparisiAlir As Boolean
    Public TelefonSiparisiAlir As Boolean
    Public NorsatiaSiparisiAlir As Boolean
    Public TSantral As Boolean
    ''' <summary>
    ''' An Integer rather than a flag, starting at 0 like the other numeric fields.
    ''' </summary>
    Public AdisyonYazdiktanSonra As Integer
    Public NakitPosEkraninda As Boolean
    Public VeresiyePosEkraninda As Boolean
    Public FisIptalRestoranYazdirilmamis As Boolean
    Public ParcaliTahsilatIptal As Boolean
    Public CariSecemez As Boolean
    Public ZListesiniGoremez As Boolean
    Public SecimliMutfakYazicisiSor As Boolean
    Public MutfakNot As Boolean
    Public Kupon As Boolean
    Public MutfagaYazilmisMiktariDuzeltme As Boolean
    Public TartimEkranindaEtiketBasdigindaEkraniKapatmaz As Boolean

    ''' <summary>
    ''' An Integer limit starting at 0. Nothing in this class keeps it within any range.
    ''' </summary>
    Public TartimTerazisiMaxAgirlik As Integer
    Public PersonelBakiyesiniGormez As Boolean
    Public Birlestir As Boolean
    Public Parcala As Boolean
    Public DoubleClickEngelle As Boolean
    Public VeresiyeOnayMesajiYok As Boolean = False
    Public YemekCekiOnayMesajiYok As Boolean = False
    Public OncelikliCekmece As Boolean = False
    Public MutfagaYazilmamisIptal As Boolean = True
    Public Cekmece As Boolean = True
    Public TeraziBaglantisiniKesebilir As Boolean = True
    Public NorsatiaPaketiMerkezAlir As Boolean = False
    Public YeniCariAdAdresZorunlu As Boolean = True
    Public AcikMasalariGorur As Boolean = True
    Public SifreSorEkraniAcilmaz As Boolean = False
    Public GelenTelefonlariAgaYolla As Boolean = False
    Public RezervasyonSilme As Boolean = True
    Public MasaCikisindaAdisyonYaz As Boolean = False
    Public AdisyonYazildigindaKitleme As Boolean = False
    Public HediyeCekiKullanamaz As Boolean = False
    Public BekletteSoruSormadanFizYaz As Boolean = False
    Public YedekAlamaz As Boolean = False
    Public PaketciSecildigindePaketFisiYaz As Boolean = False
    Public LokasyonSecimi As Boolean
    Public LokasyonMiktarlariniGorur As Boolean
    Public BakiyeIleTahsilat As Boolean
    Public FiyatiKaliciDegistirme As Boolean
    Public RiskLimitiniDegistiremez As Boolean
    Public AdisyonYazicisiSor As Boolean
    Public PosEkranindaTutarVeFiyatGorunmez As Boolean

    ''' <summary>
    ''' These three are auto-implemented properties, unlike the public fields around them. Their
    ''' values still start at False.
    ''' </summary>
    Public Property NakitteOnayAlinsinmi As Boolean
    ''' <summary>
    ''' Ekrandaki cari tahsilat silebilir mi?
    ''' </summary>
    Public Property CariTahsilatiSilebilir As Boolean
    ''' <summary>
    ''' Ekrandaki cari odemeyi silebilir mi?
    ''' </summary>
    Public Property CariOdemeSilebilir As Boolean

    Public OzelGunMesajlariniGosterme As Boolean
    Public SonFisiYenidenYaz As Boolean
    ''' <summary>
    ''' Private, so no code outside the class can create another instance. The Lazy factory below is
    ''' its only caller.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' A Lazy(Of T) built with only a factory creates its value in a thread-safe way by default, so
    ''' concurrent first reads still produce a single instance. The object is built on the first
    ''' read of GetInstance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of YetkiSabitleri)(Function() New YetkiSabitleri())
    ''' <summary>
    ''' Returns the one shared instance every time. The flags are plain fields with no locking, so a
    ''' change made through one reference shows up through all the others.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As YetkiSabitleri
        Get
            Return Lazy.Value
        End Get
    End Property


End Class
