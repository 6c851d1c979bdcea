''' <summary>
''' Dapper fills public fields as well as properties by matching column names, so query aliases must
''' match these field names. Here DovizAd is a Long, while FiyatGor keeps DovizAd as a String and
''' DovizId as a Long.
''' </summary>
Public Class BagliUrunDto
    Public S As Integer

    Public Id As Long

    Public Barkod As String

    Public Ad As String

    Public Fiyat As Decimal

    Public ResimPostaGozukurmu As Boolean

    Public Renk As String
    Public Sira As Long
    Public DovizAd As Long
End Class

Public Class BankaPosInfo
    ' Bankalar tablosundan gelen bilgiler, alan isimler verıtabanındaki isimlerden olustu öyle kulan gecici ama tutar ve bkm ekliyi
    Public ID As Long
    Public AD As String
    Public RENK As String

    Public MOBIL As Boolean

    Public DOVIZ_AD As Long
    Public GUNLUK_KUPON_TUTARI As Decimal
    Public HEDIYE_CEKI_SORAR As Boolean
    'ek alanlar
    Public TUTAR As Decimal

    Public BKM As Integer
End Class

''' <summary>
''' Aranacak stays False unless the query returns a column with that name.
''' </summary>
Public Class BarkodAd
    Public Barkod As String
    Public Ad As String
    Public Aranacak As Boolean = False
End Class

Public Class BelgeDurum
    Public Kapandi As Boolean
    Public IptalEdildi As Boolean
    Public AdisyonYazildi As Boolean
End Class

Public Class FisIdCariId
    Public FisId As Long
    Public CariId As Long
End Class

''' <summary>
''' Iskonto is text while IskontoTutar is a separate Decimal amount. A query must supply each with
''' the matching type, or Dapper's conversion fails.
''' </summary>
Public Class FiyatGor
    Public Fiyat As Decimal
    Public Ad As String
    Public DovizAd As String
    Public DovizId As Long
    Public KdvDahilmi As Boolean
    Public KdvParekende As Decimal

    Public Iskonto As String
    Public IskontoTutar As Decimal
    Public KdvToptan As Decimal
    Public PosSatistaKdvToptan As Boolean
End Class

Public Class GetPosPc
    Public ID As Long
    Public AD As String
    Public USTID As Long
    '------Eklenen alanlar-------
    Public POS_E_FATURA_SERI As String
    Public POS_E_ARSIV_SERI As String
    Public POS_E_IRSALIYE_SERI As String
    Public POS_E_MUSTAHSIL_SERI As String
    Public POS_ADISYON_SERI As String
End Class

Public Class IdAdDto
    Public Id As Long
    Public Ad As String
End Class
Public Class IdFisTipi
    Public Id As Long
    Public FisTipi As Long
End Class
''' <summary>
''' Inherits Id and Ad, so a single query row fills all three fields.
''' </summary>
Public Class IdUstidAdDto
    Inherits IdAdDto
    Public UstId As Long
End Class
Public Class IdYaziciDto
    Public ID As Long
    Public YAZICI As String
End Class

Public Class IptalBilgi
    Public ENT_TYPE As Long
    Public ENT_ID As String
    Public ING_MOBIL_FIS_NO As Integer
    Public PELNOVAN_ID As String
    Public BEKO_ID As String
    Public INPOS_ID As String
End Class

''' <summary>
''' Uses auto-properties rather than fields. Dapper maps both, so the columns BARKOD and MIKTAR fill
''' it the same way.
''' </summary>
Public Class KoliIciBarkod
    Public Property BARKOD As String
    Public Property MIKTAR As Integer
End Class

''' <summary>
''' Name is read-only and computed from Id, so Dapper cannot set it. Example: Id 15 gives "M-15",
''' and an unset Id gives "M-0".
''' </summary>
Public Class MasaInfo
    Public Id As Long = 0
    Public ReadOnly Property Name As String
        Get
            Return "M-" & CStr(Id)
        End Get
    End Property
    Public UstId As Long
    Public Ad As String
    Public UstAd As String
    Public Lokasyon As Long
    Public KisiSayisi As Integer
    Public MasaKartNo As String
    Public Location As MasaLoaction

End Class

Public Class MutfakYazici
    Public ID As Long
    Public AD As String

    Public ACIKLAMA As String

End Class



Public Class OmniIade
    Public Ad As String
    Public Kalan As Decimal
End Class

Public Class PaketLokasyonInfo
    Public ID As Long
    Public AD As String
    Public ADRES As String
    Public ILLICE As String

End Class

Public Class PosCarininSiparisleri
    Public ID As Long
    Public KAPANDI As Boolean
    Public CARI_ADRES As Long
End Class

Public Class PosCariOncekiSiparis
    Public MIKTAR As Decimal

    Public AD As String
    Public TARIH As DateTime

    Public BARKOD As String

    ''' <summary>
    ''' Rounds MIKTAR through Sabitler.YuvarlaSatir, right-aligns its text in 10 characters, adds a
    ''' space, then appends at most the first 40 characters of AD, trimmed. Example: if the rounded
    ''' quantity prints as "2" and AD is "Ayran", the result is nine spaces, "2", a space, and
    ''' "Ayran".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Sabitler.YuvarlaSatir(MIKTAR).ToString.PadLeft(10) & " " & Mid(AD, 1, 40).Trim
    End Function

End Class

''' <summary>
''' RefNumber is an unsigned 64-bit field, so the source column must hold a value Dapper can convert
''' to ULong. A separate text copy lives in RefNumberText.
''' </summary>
Public Class PosMasabul
    Public Notu As String
    Public Id As Long
    Public Masa As Long
    Public Cari As Long
    Public Tarih As DateTime
    Public KisiSayisi As Integer
    Public PosSiparisTipi As Long
    Public Personel As Long
    Public AdisyonYazildi As Boolean
    Public GeciciIskonto As Decimal

    'bu iki alan eklendi yemeksepeti icin
    Public GeciciGarsoniye As Decimal
    Public FisTipi As Integer

    Public PosPaketDurumu As Integer
    Public RedSebebi As String
    Public MerkezId As Long
    Public CariAdres As Long
    Public RefNumber As ULong
    Public RefNumberText As String
    Public OzelKod1 As Long
    Public GeciciGiderPusulasimi As Boolean

    Public PuanKart As String

    Public AidatCari As String

    Public EntId As String
    Public EntFirmaId As Long

End Class

''' <summary>
''' Resim holds raw bytes as read from the query. Adet and Tutar are plain numbers filled only when
''' the query returns those columns.
''' </summary>
Public Class PosPersonelSecim
    Public Id As Long
    Public Ad As String
    Public Sifre As String
    Public Resim As Byte()
    Public Adet As Integer
    Public Tutar As Decimal
End Class

''' <summary>
''' One line of an order with three independent printer slots (Yazici, Yazici2, Yazici3). Fields the
''' query does not return keep their defaults: 0, False or Nothing.
''' </summary>
Public Class PosSatir
    Public PosGecici As Long
    Public Id As Long
    Public Stok As Long
    Public Barkod As String
    Public Iskonto As String
    Public IskontoHesap As Decimal
    Public Puan As Decimal
    Public Yazici As Integer
    Public Yazici2 As Integer
    Public Yazici3 As Integer
    Public SerinoZorunlu As Boolean
    Public PartiNoZorunlu As Boolean
    Public KdvParekende As Decimal
    Public DovizAd As Long
    Public Fiyat As Decimal
    Public KdvDahilmi As Boolean
    Public SonAlisFiyat As Decimal
    Public Departman As Long
    Public StokBirim As Long
    Public Miktar As Decimal
    Public Yazildi As Boolean
    Public IkramOncesiFiyat As Decimal
    Public IslemDurumu As Integer
    Public Saat As DateTime
    Public Carpan As Decimal
    Public StokBirimAd As String
    Public Ad As String
    Public Garson As Long
    Public GarsonAd As String
    Public FiyatCarpani As Decimal
    Public Tutar As Decimal
    Public TahsilEdildi As Boolean
    Public Sandalye As Integer
    Public UrunEkleriVarMi As Boolean
    Public BirlikteSatilanlarMi As Boolean
    Public ListeFiyati As Decimal
    Public Sira As Integer
    Public Paket As Boolean
    Public Mars As Integer
    Public PostaTutarSuredenHesaplanir As Boolean
    Public SureDurdur As Boolean
    Public Promasyon As Decimal
    Public PuanVeremez As Boolean
    Public Arttirim As Decimal
    Public Kab As Integer
    Public Masa As Long
    Public SeriNo As String
    Public PartiNo As String
    Public Garsoniye As Boolean
    Public GeciciGarsoniye As Decimal
    Public FiyatId As Long
    Public HaypHours As String
    Public SandalyeAd As String
    Public PuanVermez As Boolean
    Public TerminalIptalSebep As String
    Public TerminalIptalGarson As String
    Public PromasyonUrune As Boolean
    Public Dara As Decimal
End Class

Public Class PosSatirUrunEkleri
    Public PosGeciciDetay As Long
    Public Id As Long
    Public Ind As Long ' Bunun degerini Select da yapıyorum
    Public Fiyat As Decimal
    Public Ad As String ' Zero table da yapıliyor
    Public IkramOncesiFiyat As Decimal
    Public Miktar As Decimal
    Public FiyatiDatadanAlir As Boolean

End Class

''' <summary>
''' Inherits every field of PosSatirUrunEkleri and adds Barkod and SecimGrubu, so one query row
''' fills the base and derived fields together.
''' </summary>
Public Class PosSatirBirlikteSatilanlar
    Inherits PosSatirUrunEkleri
    Public Barkod As String
    Public SecimGrubu As Long

End Class

''' <summary>
''' COLUM_SIZE is mapped only if the query column or alias is spelled exactly that way. Otherwise it
''' stays 0.
''' </summary>
Public Class SchemaType
    Public COLUMN_NAME As String
    Public COLUM_SIZE As Integer

    Public DATA_TYPE As String
End Class

Public Class ServerdanAlDto
    Public TABLO As String
    Public ISLEM As Integer
    Public ID As Long
    Public DEGISIKLIK_ID As Long
    Public TABLO_SIL As String
    Public ALAN_SIL As String
    Public QUERY As String
End Class

''' <summary>
''' The Depaertman and SonAlisFiyati spellings differ from PosSatir's Departman and SonAlisFiyat, so
''' column aliases must follow this class when reading into it.
''' </summary>
Public Class StokArama
    Public Id As Long
    Public Barkod As String
    Public Ad As String
    Public Iskonto As String
    Public IskontoTutar As Decimal
    Public Puan As Decimal
    Public Yazici As Integer
    Public Yazici2 As Integer
    Public Yazici3 As Integer
    Public SerinoZorunlu As Boolean
    Public KdvParekende As Decimal
    Public Depaertman As Integer
    Public DovizAd As Long
    Public Fiyat As Decimal
    Public KdvDahilmi As Boolean
    Public SonAlisFiyati As Decimal
    Public StokBirimAd As String
    Public StokBirimId As Long
    Public Carpan As Decimal
    Public StokGrup As Long
    Public Sira As Integer
    Public Mars As Boolean
    Public TutarSuredenHesaplanir As Boolean
    Public Garsoniye As Boolean
    Public FiyatAd As Long
    Public PuanVermez As Boolean
    Public KdvToptan As Decimal
    Public PosSatistaKdvToptan As Boolean
    Public PosIkram As Boolean
    Public PartiNoZorunlu As Boolean
End Class
'Çalıştırma SP adı, ve barkod örnek yazıyorum
'EXEC Proc_Stok_POS_Arama @FiyatId =1,@Barkod ='7200001811111',@Sureden =0
Public Class StokAramaParametter
    Public FiyatId As Long
    Public Sureden As Boolean = False
    Private ReadOnly _procedure As String
    Private ReadOnly _barkod As String

    ''' <summary>
    ''' The procedure and barcode are fixed here. FiyatId (default 0) and Sureden (default False)
    ''' are public fields, set after construction and before ToString.
    ''' </summary>
    Public Sub New(procedure As String, barkod As String)
        _procedure = procedure
        _barkod = barkod
    End Sub

    Public Overrides Function ToString() As String
        ' The procedure name is inserted as given. Only the barcode is quoted: a Nothing barcode
        ' becomes an empty literal, and each single quote is doubled so the literal stays closed,
        ' for example A'B becomes 'A''B'. Sureden is written as 1 or 0.
        Return "EXEC " & _procedure & " @FiyatId =" & CStr(FiyatId) & ",@Barkod ='" & If(_barkod, "").Replace("'", "''") & "',@Sureden =" & If(Sureden, "1", "0")
    End Function
End Class

Public Class StokSeviye
    Public Carpan As Decimal
    Public IcBarkod As String
End Class

''' <summary>
''' The setter stores the value as given while the getter returns it trimmed, so " 123 " reads back
''' as "123". The backing field starts as an empty string, so an unset value reads as "".
''' </summary>
Public Class ToplamPromasyonu
    Private _hediyeUrunBarkodu As String = String.Empty

    Public Property Adet As Decimal = 0
    Public Property HediyeUrunBarkodu As String
        Get
            Return If(_hediyeUrunBarkodu, String.Empty).Trim()
        End Get
        Set(value As String)
            _hediyeUrunBarkodu = value
        End Set
    End Property
    Public Property Fiyat As Decimal = 0

    Public Property KatlarinaVerilmez As Boolean = False
End Class

''' <summary>
''' Uses the same trimmed-read, raw-store pattern for HediyeUrunBarkodu. Unset BaslangicTarihi and
''' BitisTarihi stay at DateTime.MinValue.
''' </summary>
Public Class UrunPromosyonu
    Private _hediyeUrunBarkodu As String = String.Empty

    Public Property Adet As Decimal = 0

    Public Property Stok As Long = 0

    Public Property Fiyat As Decimal = 0

    Public Property IndirimMi As Boolean = False

    Public Property HediyeUrunBarkodu As String
        Get
            Return If(_hediyeUrunBarkodu, String.Empty).Trim()
        End Get
        Set(value As String)
            _hediyeUrunBarkodu = value
        End Set
    End Property

    Public Property BaslangicTarihi As DateTime

    Public Property BitisTarihi As DateTime
End Class
