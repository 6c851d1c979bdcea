''' <summary>
''' Staff permission flags shared by the whole process through one instance, so a change made by any
''' caller is seen everywhere.
''' </summary>
Public Class YetkiSabitleri
    ''' <summary>
    ''' Flags without an initializer start as False.
    ''' </summary>
    Public FisIptal As Boolean
    ''' <summary>
    ''' Each flag is a plain public field with no locking or change notification, so this class does
    ''' nothing to coordinate reads and writes from different threads; a value set through one
    ''' reference to the instance is read back through any other reference. For example, after one
    ''' caller sets GetInstance.Indirim = True, another caller reading GetInstance.Indirim gets
    ''' True.
    ''' </summary>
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
    ''' <summary>
    ''' This is the last flag before the only Long field, which is why the numeric-settings note
    ''' follows.
    ''' </summary>
    Public AcikBelgeVarkenZRaporuAlinirMi As Boolean
    ''' <summary>
    ''' Numeric settings sit alongside the flags and start at 0.
    ''' </summary>
    Public PosFisBitimindeAdisyon As Long
    ''' <summary>
    ''' Booleans resume after the single Long, so the numeric setting sits among the flags rather
    ''' than in its own group.
    ''' </summary>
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
    ''' Flags initialized to True are allowed by default until changed.
    ''' </summary>
    Public MasaUstu As Boolean = True
    Public Duzelt As Boolean = True
    ''' <summary>
    ''' An explicit False initializer gives the same starting value as no initializer, so only the
    ''' lines with True change a flag's startup state.
    ''' </summary>
    Public SatisDisi As Boolean = False
    Public GarsoniyeDegistirme As Boolean = False
    Public TartimDegeriDegistirme As Boolean = False
    Public AdisyonYazilmadanTahsilat As Boolean = True
    Public BirlikteSatilanMiktar As Boolean = False
    Public MasayaBirdenFazlaGarsonSiparisi As Boolean = True
    ''' <summary>
    ''' This flag has no initializer even though its neighbours have one, so it starts False.
    ''' </summary>
    Public MasaGarsonunuDegisriteBilir As Boolean
    Public Masalar As Boolean = True
    Public SesAyarlari As Boolean = False
    Public IniAyarlari As Boolean = False
    Public Erp12Ac As Boolean = False
    Public PaketAlindigindaFisBas As Boolean = False
    ''' <summary>
    ''' From here, flags without an initializer start False until a caller sets them.
    ''' </summary>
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
    Public GetirSiparisiAlir As Boolean
    Public TrendYolSiparisiAlir As Boolean
    Public TelefonSiparisiAlir As Boolean
    Public NorsatiaSiparisiAlir As Boolean
    Public TSantral As Boolean
    ''' <summary>
    ''' This is an Integer among the Booleans, so with no initializer it starts at 0, not False.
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
    ''' This is another Integer; it starts at 0 and nothing in this class limits its range.
    ''' </summary>
    Public TartimTerazisiMaxAgirlik As Integer
    Public PersonelBakiyesiniGormez As Boolean
    Public Birlestir As Boolean
    Public Parcala As Boolean
    Public DoubleClickEngelle As Boolean
    ''' <summary>
    ''' This run mixes explicit False and True initializers; of these, only MutfagaYazilmamisIptal,
    ''' Cekmece, TeraziBaglantisiniKesebilir, YeniCariAdAdresZorunlu, AcikMasalariGorur and
    ''' RezervasyonSilme start True.
    ''' </summary>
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
    ''' <summary>
    ''' The flags from here to the end of the field list start False.
    ''' </summary>
    Public LokasyonSecimi As Boolean
    Public LokasyonMiktarlariniGorur As Boolean
    Public BakiyeIleTahsilat As Boolean
    Public FiyatiKaliciDegistirme As Boolean
    Public RiskLimitiniDegistiremez As Boolean
    Public AdisyonYazicisiSor As Boolean
    Public PosEkranindaTutarVeFiyatGorunmez As Boolean
    Public OzelGunMesajlariniGosterme As Boolean

    ''' <summary>
    ''' This is the backing store for the property below; it starts False like the uninitialized
    ''' flags.
    ''' </summary>
    Private _NakitteOnayAlinsinmi As Boolean
    ''' <summary>
    ''' The getter and setter only pass the backing field through, so reading and writing it behave
    ''' like a public field.
    ''' </summary>
    Public Property NakitteOnayAlinsinmi As Boolean
        Get
            Return _NakitteOnayAlinsinmi
        End Get
        Set(value As Boolean)
            _NakitteOnayAlinsinmi = value
        End Set
    End Property

    ''' <summary>
    ''' The private constructor forces all access through GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Lazy creates the instance once on first use, even when several threads ask at the same time.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of YetkiSabitleri)(Function() New YetkiSabitleri)
    ''' <summary>
    ''' Every call returns the same object; the first call runs the factory, which runs all field
    ''' initializers in declaration order before the empty constructor body, so the True defaults
    ''' are in place before any caller sees the instance.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As YetkiSabitleri
        Get
            ' Lazy(Of T) built with only a factory uses its thread-safe default mode, so
            ' concurrent first reads get one shared instance.
            Return Lazy.Value
        End Get
    End Property

#Region "Varsayilan"

    ''' <summary>
    ''' The properties in this region follow the same pattern as NakitteOnayAlinsinmi: a private
    ''' Boolean that starts False, exposed without checks.
    ''' </summary>
    Private _CariTahsilatiSilebilir As Boolean
    Public Property CariTahsilatiSilebilir As Boolean
        Get
            Return _CariTahsilatiSilebilir
        End Get
        Set(value As Boolean)
            ' The new value is stored directly with no other effect, so it applies to every holder
            ' of the instance at once.
            _CariTahsilatiSilebilir = value
        End Set
    End Property

    ''' <summary>
    ''' This has the same backing-field pattern; it starts False until it is set through the
    ''' property.
    ''' </summary>
    Private _CariOdemeSilebilir As Boolean
    Public Property CariOdemeSilebilir As Boolean
        Get
            Return _CariOdemeSilebilir
        End Get
        Set(value As Boolean)
            ' As with the other setters, the value is stored as given and no other state is
            ' touched.
            _CariOdemeSilebilir = value
        End Set
    End Property

#End Region

End Class
