Public Class Enumlar

    Public Enum ZamanAd
        TICK = 0
        MILISANIYE = 1
        SANIYE = 2
        DAKIKA = 3
        SAAT = 4
        GUN = 5
    End Enum

    Public Enum PosYazdiktanSonra
        ISLEMSIZ = 0
        PARKET = 1
        SATIS_EKRANINDAN_CIK = 2
    End Enum

    Public Enum BelgeGonderimSekli
        TICARIFATURA = 0
        TEMELFATURA = 1
        IHRACAT = 2
        YOLCU_BERABER = 3
        SGK = 4
        HATA = 5
        KAMU = 6
        TANIMSIZ = 7
    End Enum

    ''' <summary>
    ''' Which document Belge loads for a FIS id. The other names are the callers' names of the same
    ''' kinds: an invoice, e-archive or adisyon is built from the receipt (E_FATURA_FIS), a despatch
    ''' advice from E_IRSALIYE_FIS.
    ''' </summary>
    Public Enum BelgeOlusturmaTipi
        FATURA = 0
        IRSALIYE = 1
        MUSTAHSIL = 2
        FisToStok = FATURA
        Gonderilen = FATURA
        PosQueue = FATURA
        Siparis = IRSALIYE
    End Enum

    Public Enum BelgeBasımTipi
        E_FATURA = 0
        E_ARSIV = 1
        E_IHRACAT = 2
        E_YOLCU_BERABERINDE = 3
        E_IRSALIYE = 4
        E_MUSTAHSIL = 5
        E_ARSIV_ELEKTRONIK = 6
        E_INTERNET = 7
        E_ARSIV_IRSALIYE = 8
        HATA = 9
    End Enum

    Public Enum EbelgeTuru As Integer
        FATURA = 0
        ARSIV = 1
        IRSALIYE = 2
        MUSTAHSIL = 3
        Adisyon = 4
        EGiderPusulasi = 5
        EFatura = FATURA
        EArsiv = ARSIV
        EIrsaliye = IRSALIYE
        EAdisyon = Adisyon
    End Enum

    ''' <summary>
    ''' Numbering starts at 2, so casting 0 or 1 to this type gives an unnamed value.
    ''' </summary>
    Public Enum BurdanbiStatus As Integer
        ONAYLANDI = 2
        HAZIRLANIYOR = 3
        YOLDA = 4
        TESLIM_EDILDI = 5
        REDDEDILDI = 6
        IPTAL_ISTEGI_GONDERILDI = 7
        IPTAL_EDILDI = 8
        VAZGECILDI = 9
        Onaylandı = ONAYLANDI
        Hazırlanıyor = HAZIRLANIYOR
        İptal = IPTAL_EDILDI
        Yoğun = REDDEDILDI
    End Enum

    ''' <summary>
    ''' EConst casts a stored integer to this type, so these numbers must match the stored values.
    ''' There is no 0 member.
    ''' </summary>
    Public Enum Firmalar As Integer
        UYUMSOFT = 1
        DIGITAL_PLANET = 2
        DigitalPlanet = DIGITAL_PLANET
        EDM = 3
        TURKKEP = 4
        KOLAYSOFT = 5
        BIEN = 6
        SUPER = 7
    End Enum

    ''' <summary>
    ''' The e-document integrator of the sender (EBELGE.ENTEGRATOR / FIS_ENTEGRATOR): 1 to 7 are the
    ''' stored numbers of Firmalar. EdmMutlu and PARAMOUNT_FOOD_SERVICES are other names that
    ''' P_POS's copies use for 6 and 1.
    ''' </summary>
    Public Enum Entegratorler As Integer
        UYUMSOFT = 1
        DIGITAL_PLANET = 2
        EDM = 3
        TURKKEP = 4
        KOLAYSOFT = 5
        BIEN = 6
        SUPER = 7
        KOLAYBI = 8
        IZIBIZ = 9
        ETUGRA = 10
        TURKIYE_ELEKTRONIK_FATURA = 11
        EdmMutlu = BIEN
        PARAMOUNT_FOOD_SERVICES = UYUMSOFT
    End Enum

    ''' <summary>
    ''' Values 0 to 5 equal the same-named members of BelgeBasımTipi, so an integer cast between the
    ''' two keeps the name.
    ''' </summary>
    Public Enum BelgeTipi As Integer
        E_FATURA = 0
        E_ARSIV = 1
        E_IHRACAT = 2
        E_YOLCU_BERABERINDE = 3
        E_IRSALIYE = 4
        E_MUSTAHSIL = 5
        EArsiv = E_ARSIV
    End Enum

    ''' <summary>
    ''' Sending state of an e-document row (POS_GECICI_EGONDER.STATUS): 1 accepted, 2 not accepted.
    ''' </summary>
    Public Enum EbelgeStatus As Integer
        Kabul = 1
        KabulEdilmedi = 2
    End Enum

    ''' <summary>
    ''' Receipt types of POS sales; INVOICEW (4) is the e-receipt default.
    ''' </summary>
    Public Enum FisTuru As Integer
        INVOICEW = 4
    End Enum

End Class
