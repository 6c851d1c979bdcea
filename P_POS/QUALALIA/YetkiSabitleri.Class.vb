' Holds one shared set of permission and behaviour switches as public fields, reached through
' GetInstance. The code here only declares them: each Boolean starts False and each number starts
' 0 unless its initializer says otherwise. Whatever fills them writes straight into the fields, so
' every reader sees the same values.
Imports P_POS
Namespace Global.QUALALIA
Public Class YetkiSabitleri
    Public FisIptal As Boolean
    Public SatirIptal As Boolean
    Public Ikram As Boolean
    Public FiyatSecim As Boolean
    Public FiyatDegistirme As Boolean
    Public Indirim As Boolean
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
    ''' PosFisBitimindeAdisyon is a Long rather than a Boolean like its neighbours, and it starts at
    ''' 0.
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
    Public PosBekletteYazdirmaSorusu As Boolean
    Public MasadaTutarGozuksun As Boolean
    Public AlisFiyatlariniGorur As Boolean
    Public BekleyenVarkenEkranKapanir As Boolean
    Public MasaKilidiAcabilir As Boolean
    Public MasaCikisindeSifreEkraniniAc As Boolean
    Public TahsilattaMasayiKapat As Boolean
    Public CariSecmekZorunlu As Boolean
    Public FiyatGor As Boolean
    Public CariTahsilat As Boolean
    Public OdemeYapabilir As Boolean
    Public MasrafYapabilir As Boolean
    Public RezervasyonYapabilir As Boolean
    Public UrunArama As Boolean
    Public MaliRaporlar As Boolean
    ''' <summary>
    ''' The fields from here on that have an explicit True initializer (MasaUstu, Duzelt,
    ''' AdisyonYazilmadanTahsilat, MasayaBirdenFazlaGarsonSiparisi, Masalar and PosEkranindaFiyat)
    ''' are enabled until something sets them otherwise. An explicit False initializer is the same
    ''' as the default.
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
    Public PosEkranindaFiyat As Boolean = True
    Public PaketciSecimindeSadecePaketciler As Boolean
    Public CariIstihbaratlariGorur As Boolean
    Public EskiZdekiBelgeyiEkranaAlma As Boolean
    Public MaliAdisyon As Boolean
    Public MasadaSaatGozuksun As Boolean
    Public MasadaCariGozuksun As Boolean
    Public MasadaKisiGozuksun As Boolean


    'Yemek Sepeti Tanımlı
    Public YemekSepetiSiparisiAlir As Boolean

    'Telefon Siparişi Tanımlı
    Public TelefonSiparisiAlir As Boolean

    'Paket Servis Sipariş Alır
    Public NorsatiaPaketSiparisiAlir As Boolean

    'Adisyonu Kaç Kere Yazdıktan sonra yazdırmayı kapa
    Public AdisyonYazdiktanSonra As Integer
    ''' <summary>
    ''' Read-only view of AdisyonYazdiktanSonra. The field itself stays public and writable, so this
    ''' property returns whatever was last assigned to it, or 0 if nothing was.
    ''' </summary>
    Public ReadOnly Property AdisyonYazdiktanSonraProperty() As Integer
        Get
            Return AdisyonYazdiktanSonra
        End Get
    End Property
    Public NakitPosEkraninda As Boolean

    'Restorana Gidicek Fiş İptali Yap
    Public FisIptalRestoranYazdirilmamis As Boolean

    'Parçalı Tahsilatı iptal Et
    Public ParcaliTahsilatIptal As Boolean
    'Custom olan cari secememek.
    Public CariSecemez As Boolean

    'Mutfak yazıcı seçimi yapılsın istendi..
    Public SecimliMutfakYazicisiSor As Boolean
    Public MutfakNot As Boolean

    Public Kupon As Boolean

    Public MutfagaYazilmisMiktariDuzeltme As Boolean

    'TartimEkranindaEtiketBasdigindaEkraniKapatmaz
    Public TartimEkranindaEtiketBasdigindaEkraniKapatmaz As Boolean

    ''' <summary>
    ''' Unlike most members this is an Integer, and it reads 0 until something assigns it.
    ''' </summary>
    Public TartimTerazisiMaxAgirlik As Integer

    'Personel Bakiyelerini Gormesin
    Public PersonelBakiyesiniGormez As Boolean
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Built once when the class's shared fields are initialized. The private constructor does
    ''' nothing, so every switch starts from its declared default.
    ''' </summary>
    Private Shared ReadOnly instance As New YetkiSabitleri
    Public Shared Function GetInstance() As YetkiSabitleri
        Return instance
    End Function
End Class
End Namespace
