''' <summary>
''' Holds the till's fixed on-screen texts. Each field starts as a lookup key, and the private
''' constructor replaces it with whatever Sabitler.Dil.Cevir returns for that key. The fields are
''' public and writable, and there is only one shared instance, so if one caller reassigns a field,
''' every other caller sees the new value.
''' </summary>
Public Class SabitTexList
    ''' <summary>
    ''' The four Gosterge fields are translated by passing their own initial value to Cevir, so
    ''' these literals are the keys actually looked up; editing one changes which text is fetched.
    ''' </summary>
    Public GostergeToplam As String = "TOPLAM"
    Public GostergeBeklemeMesaji As String = "HOSGELDINIZ"
    Public GostergeIndirim As String = "INDIRIM"
    Public GostergeKalan As String = "KALAN"
    Public BarkodBulunamadi As String = "BARKOD_BULUNAMADI"
    Public MasaBulunamadi As String = "MASA_BULUNAMADI"
    Public Garsoniye As String = "GARSONIYE"
    Public Garson As String = "GARSON"
    Public Sandalye As String = "SANDALYE"
    Public KisiSayisi As String = "KISI_SAYISI"
    Public Tutar As String = "TUTAR"
    Public Personel As String = "PERSONEL"
    Public Iskonto As String = "ISKONTO"
    Public Promasyon As String = "PROMASYON"
    Public IskontoToplami As String = "ISKONTO_TOPLAMI"
    Public IskontoOncesiToplam As String = "ISKONTO_ONCESI_TOPLAM"
    Public SatirSayisi As String = "SATIR_SAYISI"
    Public KabSayisi As String = "KAB_SAYISI"
    Public UrunSayisi As String = "URUN_SAYISI"
    Public Borcu As String = "BORCU"
    Public Alacagi As String = "ALACAGI"
    Public CarpanToplami As String = "CARPAN_TOPLAMI"
    Public FiyatGor As String = "FIYAT_GOR"
    Public GunNo As String = "GUN_NO"
    Public HizliMenu As String = "HIZLI_MENU"
    Public SureliDakika As String = "SURELI_DAKIKA"
    Public Fis As String = "FIS"
    Public Fatura As String = "FATURA"
    Public EFatura As String = "E_FATURA"
    Public EArsiv As String = "E_ARSIV"
    Public EFaturaMekelefidir As String = "E_FATURA_MEKELEFIDIR"
    Public GiderPusulasi As String = "GIDER_PUSULASI"
    Public Puan As String = "PUAN"
    Public Satilamaz As String = "SATILMAZ"
    Public Fiyat As String = "FIYAT"
    Public MerkezBaglantisiYok As String = "MERKEZ_BAGLANTISI_YOK"
    Public EsamanlamaConfigYanlis As String = "ESAMANLAMA_CONFIG_YANLIS"
    Public BilgiAlimiMerkezTarafindanDurdurulmus As String = "BILGI_ALIMI_MERKEZ_TARAFINDAN_DURDURULMUS"
    Public ServeraGonderilmemisFislerVar As String = "SERVERA_GONDERILMEMIS_FISLER_VAR"
    Public AlinanBilgideHataVar As String = "ALINAN_BILGIDE_HATA_VAR"
    Public BelgeHazirlaniyor As String = "BELGE_HAZIRLANIYOR"
    Public BelgeAnaDatayaIsleniyor As String = "BELGE_ANA_DATAYA_ISLENIYOR"
    ''' <summary>
    ''' The three EBelge fields use ARSIV_ keys that differ from their field names. The constructor
    ''' repeats these same literals, so renaming a key means editing both places.
    ''' </summary>
    Public EBelgeGonderiliyor As String = "ARSIV_BELGESI_GONDERILIYOR"
    Public EBelgeGonderidi As String = "ARSIV_BELGESI_GONDERIDI"
    Public EBelgeYenidenGonderiliyor As String = "ARSIV_YENIDEN_GONDERILIYOR"

    Public KayitliMusteri As String = "KAYITLI_MUSTERI"
    Public IslemYapilmisMusteri As String = "ISLEM_YAPILMIS_MUSTERI"

    ''' <summary>
    ''' OzelKod is the only field the constructor leaves alone, so it stays empty until some caller
    ''' assigns it.
    ''' </summary>
    Public OzelKod As String = String.Empty
    ''' <summary>
    ''' Ikram and Iade start with a dotted capital I, but the constructor looks up the keys IKRAM
    ''' and IADE and overwrites both fields. Callers therefore never read these initial values.
    ''' </summary>
    Public Ikram As String = "İKRAM"
    Public Paket As String = "PAKET"
    Public Iade As String = "İADE"
    Public Nakit As String = "NAKIT"
    Public Bakiye As String = "BAKIYE"
    Public Veresiye As String = "VERESIYE"
    Public SonsatirIptal As String = "SONSATIR_IPTAL"
    Public Zayi As String = "ZAYI"
    Public OzelGunIskontosu As String = "OZEL_GUN_ISKONTOSU"
    Public DogumGunu As String = "DOGUM_GUNU"
    Public TanismaGunu As String = "TANISMA_GUNU"
    Public EvlilikGunu As String = "EVLILIK_GUNU"

    Public Seciniz As String = "seciniz"
    Public BosGecilemez As String = "bosgecilemez"
    Public IskontoluFiyat As String = "ISKONTOLU_FIYAT"

    Public Ytl As String = "TRY"
    Public Enaz7Karekter As String = "ENAZ_7_KAREKTER"
    Public Enaz1011Karekter As String = "ONVEYA_11_KAREKTER"
    ''' <summary>
    ''' AlinanBilgideHata is looked up with the same key as AlinanBilgideHataVar, so both fields end
    ''' up holding the same text.
    ''' </summary>
    Public AlinanBilgideHata As String = "ALINAN_BILGIDE_HATA_VAR"
    Public EszamanlamavarServerVeLocalStringlerAyni As String = "ESZAMANLAMAVAR_SERVER_VE_LOCAL_STRINGLER_AYNI"
    Public ServerStringAlinamadiVeyaTanimsiz As String = "SERVER_STRING-ALINAMADI-VEYA-TANIMSIZ"


    Public Gram As String = "GRAM"
    Public Kupon As String = "KUPON"
    Public Bos As String = "BOS"
    Public OnTahsilat As String = "ON_TAHSILAT"
    Public BelgeYazdiriliyor As String = "BELGE_YADIRILIYOR"
    Public AdetIcin As String = "ADET_ICIN"
    Public TahsilatIndirimi As String = "TAHSILAT_INDIRIMI"
    Public Kilo As String = "KILO"
    Public Acilmaz As String = "ACILMAZ"

    ''' <summary>
    ''' Runs exactly once, when the shared Instance is created, so every text reflects the state of
    ''' Sabitler.Dil at that moment, and Sabitler.Dil must already be usable then. Some fields are
    ''' translated by passing the field's own initial value and others by a literal repeated here.
    ''' Changing a key therefore means checking both the field initializer and its assignment below.
    ''' </summary>
    ''' <summary>
    ''' Id of the till's other-payment type for credit (KRD/VAD/AÇKH.) sales: VeraMain registers it
    ''' and pays the credit part of a receipt with OtherPayment(1, ...).
    ''' </summary>
    Public ReadOnly KRD_VAD_ACKH As Integer = 1

    Private Sub New()
        BosGecilemez = Sabitler.Dil.Cevir("bosgecilemez", False)
        IskontoluFiyat = Sabitler.Dil.Cevir("ISKONTOLU_FIYAT", False)
        Ytl = Sabitler.Dil.Cevir("TRY", False)
        Enaz7Karekter = Sabitler.Dil.Cevir("ENAZ_7_KAREKTER", False)
        Enaz1011Karekter = Sabitler.Dil.Cevir("ONVEYA_11_KAREKTER", False)

        GostergeToplam = Sabitler.Dil.Cevir(GostergeToplam, False)
        GostergeBeklemeMesaji = Sabitler.Dil.Cevir(GostergeBeklemeMesaji, False)
        GostergeIndirim = Sabitler.Dil.Cevir(GostergeIndirim, False)
        GostergeKalan = Sabitler.Dil.Cevir(GostergeKalan, False)
        BarkodBulunamadi = Sabitler.Dil.Cevir(BarkodBulunamadi, False)
        MasaBulunamadi = Sabitler.Dil.Cevir(MasaBulunamadi, False)

        Garsoniye = Sabitler.Dil.Cevir("GARSONIYE", False)
        Garson = Sabitler.Dil.Cevir("GARSON", False)
        Sandalye = Sabitler.Dil.Cevir("SANDALYE", False)
        KisiSayisi = Sabitler.Dil.Cevir("KISI_SAYISI", False)
        Tutar = Sabitler.Dil.Cevir("TUTAR", False)
        Personel = Sabitler.Dil.Cevir("PERSONEL", False)

        Iskonto = Sabitler.Dil.Cevir("ISKONTO", False)
        Promasyon = Sabitler.Dil.Cevir("PROMASYON", False)
        IskontoToplami = Sabitler.Dil.Cevir("ISKONTO_TOPLAMI", False)
        IskontoOncesiToplam = Sabitler.Dil.Cevir("ISKONTO_ONCESI_TOPLAM", False)
        SatirSayisi = Sabitler.Dil.Cevir("SATIR_SAYISI", False)
        KabSayisi = Sabitler.Dil.Cevir("KAB_SAYISI", False)
        UrunSayisi = Sabitler.Dil.Cevir("URUN_SAYISI", False)

        Borcu = Sabitler.Dil.Cevir("BORCU", False)
        Alacagi = Sabitler.Dil.Cevir("ALACAGI", False)
        CarpanToplami = Sabitler.Dil.Cevir("CARPAN_TOPLAMI", False)
        SureliDakika = Sabitler.Dil.Cevir("SURELI_DAKIKA", False)

        ' A space is appended to FiyatGor's text, so text concatenated straight after it stays
        ' separated.
        FiyatGor = Sabitler.Dil.Cevir("FIYAT_GOR", False) & " "
        GunNo = Sabitler.Dil.Cevir("GUN_NO", False)
        HizliMenu = Sabitler.Dil.Cevir("HIZLI_MENU", False)
        Fis = Sabitler.Dil.Cevir("FIS", False)
        Fatura = Sabitler.Dil.Cevir("FATURA", False)
        EFatura = Sabitler.Dil.Cevir("E_FATURA", False)
        EArsiv = Sabitler.Dil.Cevir("E_ARSIV", False)
        GiderPusulasi = Sabitler.Dil.Cevir("GIDER_PUSULASI", False)
        Puan = Sabitler.Dil.Cevir("PUAN", False)
        Satilamaz = Sabitler.Dil.Cevir("SATILMAZ", False)
        Fiyat = Sabitler.Dil.Cevir("FIYAT", False)

        MerkezBaglantisiYok = Sabitler.Dil.Cevir("MERKEZ_BAGLANTISI_YOK", False)
        EsamanlamaConfigYanlis = Sabitler.Dil.Cevir("ESAMANLAMA_CONFIG_YANLIS", False)
        BilgiAlimiMerkezTarafindanDurdurulmus = Sabitler.Dil.Cevir("BILGI_ALIMI_MERKEZ_TARAFINDAN_DURDURULMUS", False)
        ServeraGonderilmemisFislerVar = Sabitler.Dil.Cevir("SERVERA_GONDERILMEMIS_FISLER_VAR", False)
        AlinanBilgideHataVar = Sabitler.Dil.Cevir("ALINAN_BILGIDE_HATA_VAR", False)

        EFaturaMekelefidir = Sabitler.Dil.Cevir("E_FATURA_MEKELEFIDIR", False)
        BelgeHazirlaniyor = Sabitler.Dil.Cevir("BELGE_HAZIRLANIYOR", False)
        BelgeAnaDatayaIsleniyor = Sabitler.Dil.Cevir("BELGE_ANA_DATAYA_ISLENIYOR", False)
        EBelgeGonderiliyor = Sabitler.Dil.Cevir("ARSIV_BELGESI_GONDERILIYOR", False)
        EBelgeGonderidi = Sabitler.Dil.Cevir("ARSIV_BELGESI_GONDERIDI", False)
        EBelgeYenidenGonderiliyor = Sabitler.Dil.Cevir("ARSIV_YENIDEN_GONDERILIYOR", False)


        KayitliMusteri = Sabitler.Dil.Cevir("KAYITLI_MUSTERI", False)
        IslemYapilmisMusteri = Sabitler.Dil.Cevir("ISLEM_YAPILMIS_MUSTERI", False)

        Ikram = Sabitler.Dil.Cevir("IKRAM", False)
        Iade = Sabitler.Dil.Cevir("IADE", False)

        Nakit = Sabitler.Dil.Cevir("NAKIT", False)
        Veresiye = Sabitler.Dil.Cevir("VERESIYE", False)
        Paket = Sabitler.Dil.Cevir("PAKET", False)

        SonsatirIptal = Sabitler.Dil.Cevir("SONSATIR_IPTAL", False)
        Zayi = Sabitler.Dil.Cevir("ZAYI", False)

        OzelGunIskontosu = Sabitler.Dil.Cevir("OZEL_GUN_ISKONTOSU", False)
        DogumGunu = Sabitler.Dil.Cevir(DogumGunu, False)
        TanismaGunu = Sabitler.Dil.Cevir(TanismaGunu, False)
        EvlilikGunu = Sabitler.Dil.Cevir(EvlilikGunu, False)

        AlinanBilgideHata = Sabitler.Dil.Cevir(AlinanBilgideHata, False)
        EszamanlamavarServerVeLocalStringlerAyni = Sabitler.Dil.Cevir(EszamanlamavarServerVeLocalStringlerAyni, False)
        ServerStringAlinamadiVeyaTanimsiz = Sabitler.Dil.Cevir(ServerStringAlinamadiVeyaTanimsiz, False)

        Seciniz = Sabitler.Dil.Cevir(Seciniz, False)
        Gram = Sabitler.Dil.Cevir(Gram, False)
        Kupon = Sabitler.Dil.Cevir(Kupon, False)
        Bos = Sabitler.Dil.Cevir(Bos, False)
        OnTahsilat = Sabitler.Dil.Cevir(OnTahsilat, False)
        BelgeYazdiriliyor = Sabitler.Dil.Cevir(BelgeYazdiriliyor, False)
        AdetIcin = Sabitler.Dil.Cevir("ADET_ICIN", False)
        Bakiye = Sabitler.Dil.Cevir("BAKIYE", False)

        TahsilatIndirimi = Sabitler.Dil.Cevir(TahsilatIndirimi, False)
        Kilo = Sabitler.Dil.Cevir(Kilo, False)
        Acilmaz = Sabitler.Dil.Cevir(Acilmaz, False)
    End Sub

    ''' <summary>
    ''' Created by the class's shared initializer the first time SabitTexList is touched, which is
    ''' when all the Cevir calls run. An exception from any of them surfaces as a
    ''' TypeInitializationException and leaves the class unusable for the rest of the process.
    ''' </summary>
    Private Shared Instance As New SabitTexList

    ''' <summary>
    ''' Always returns that one instance and performs no new lookup, so a later language change is
    ''' not reflected unless some code reassigns the fields.
    ''' </summary>
    Public Shared Function GetInstance() As SabitTexList
        Return Instance
    End Function


End Class
