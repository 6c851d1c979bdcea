Imports System.Data.SqlClient
Imports Utility
''' <summary>
''' Public fields on a Serializable class, so instances can be binary-serialized. When the class is
''' filled through DataDapper.GetList, Dapper matches query column names to these field names.
''' </summary>
<Serializable()>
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
<Serializable()>
Public Class BankaPosInfo
    Public ID As Long
    Public AD As String
    Public RENK As String
    Public MOBIL As Boolean
    Public DOVIZ_AD As Long
    Public GUNLUK_KUPON_TUTARI As Decimal
    Public HEDIYE_CEKI_SORAR As Boolean
    Public TUTAR As Decimal
    Public BKM As Integer
End Class
<Serializable()>
Public Class IdAdDto
    Public Id As Long
    Public Ad As String

End Class
<Serializable()>
Public Class IdUstidAdDto
    Inherits IdAdDto
    Public UstId As Long
End Class
<Serializable()>
Public Class FisIdCariId
    Public FisId As Long
    Public CariId As Long
End Class
<Serializable()>
Public Class GetPosPc
    Public ID As Long
    Public AD As String
    Public USTID As Long
    Public POS_E_FATURA_SERI As String
    Public POS_E_ARSIV_SERI As String
    Public POS_E_IRSALIYE_SERI As String
    Public POS_E_MUSTAHSIL_SERI As String
    Public POS_ADISYON_SERI As String
End Class
<Serializable()>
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
<Serializable()>
Public Class StokSeviye
    Public Carpan As Decimal
    Public IcBarkod As String
End Class
<Serializable()>
Public Class IdYaziciDto
    Public ID As Long
    Public YAZICI As String
End Class
<Serializable()>
Public Class KoliIciBarkod
    Public Property BARKOD As String

    Public Property MIKTAR As Integer
End Class
<Serializable()>
Public Class OmniIade
    Public Ad As String
    Public Kalan As Decimal
End Class
<Serializable()>
Public Class PaketLokasyonInfo
    Public ID As Long
    Public AD As String
    Public ADRES As String
    Public ILLICE As String
End Class
<Serializable()>
Public Class BarkodAd
    Public Barkod As String
    Public Ad As String
    ''' <summary>
    ''' Starts as False, so a new instance is not marked for searching until a caller sets it.
    ''' </summary>
    Public Aranacak As Boolean = False
End Class
<Serializable()>
Public Class PosPersonelSecim
    Public Id As Long
    Public Ad As String
    Public Sifre As String
    ''' <summary>
    ''' Holds raw image bytes as given. Nothing here converts or checks them.
    ''' </summary>
    Public Resim As Byte()
    Public Adet As Integer
    Public Tutar As Decimal
End Class

<Serializable()>
Public Class SchemaType
    Public COLUMN_NAME As String
    Public COLUM_SIZE As Integer
    Public DATA_TYPE As String
End Class

<Serializable()>
Public Class PosCarininSiparisleri
    Public ID As Long
    Public KAPANDI As Boolean
    Public CARI_ADRES As Long
End Class
<Serializable>
Public Class PosCariOncekiSiparis
    Public MIKTAR As Decimal
    Public AD As String
    Public TARIH As Date
    Public BARKOD As String

    ''' <summary>
    ''' Builds a fixed-width list line: the rounded quantity is right-aligned in 10 characters, then
    ''' a space, then at most the first 40 characters of AD, trimmed. For example, a rounded
    ''' quantity "3" gives "         3 " followed by the name. PadLeft only pads and never cuts, so
    ''' a quantity longer than 10 characters shifts the name right.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return YuvarlaSatir(Me.MIKTAR).ToString.PadLeft(10) & " ".ToString & Mid(Me.AD, 1, 40).Trim()
    End Function
End Class
<Serializable>
Public Class SendInfoDto
    ''' <summary>
    ''' Fis and PosGecici start at 0 rather than being left unset. A zero therefore means no value
    ''' was assigned.
    ''' </summary>
    Public Fis As Long = 0
    Public Uid As String
    Public PosGecici As Long = 0

End Class
<Serializable>
Public Class ServerdanAlDto
    Public TABLO As String
    Public ISLEM As Integer
    Public ID As Long
    Public DEGISIKLIK_ID As Long
    Public TABLO_SIL As String
    Public ALAN_SIL As String
    Public QUERY As String
End Class
<Serializable>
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
End Class
<Serializable>
Public Class StokAramaParametter
    Public FiyatId As Long
    Public Sureden As Boolean = False
    ''' <summary>
    ''' ReadOnly fields are set only in the constructor, so the procedure and barcode cannot change
    ''' after creation.
    ''' </summary>
    Private ReadOnly _procedure As String
    Private ReadOnly _barkod As String

    Public Sub New(ByVal procedure As String, ByVal barkod As String)
        _procedure = procedure
        _barkod = barkod
    End Sub

    Public Overrides Function ToString() As String
        Return "EXEC " & _procedure & " @FiyatId =" & FiyatId & ",@Barkod ='" & If(_barkod, "").Replace("'", "''") & "',@Sureden =" & If(Sureden, "1", "0")
    End Function
End Class
<Serializable>
Public Class UrunPromosyonu
    ''' <summary>
    ''' Backing field for HediyeUrunBarkodu. It keeps whatever the setter received, including
    ''' surrounding spaces.
    ''' </summary>
    Private _hediyeUrunBarkodu As String = String.Empty
    Public Property Adet As Decimal = Decimal.Zero
    Public Property Stok As Long = 0
    Public Property Fiyat As Decimal = Decimal.Zero
    Public Property IndirimMi As Boolean = False


    Public Property HediyeUrunBarkodu As String
        Get
            ' The getter maps Nothing to an empty string and trims the result, so " 123 " reads
            ' back as "123". Callers never get Nothing, even though the setter accepts it.
            Return If(_hediyeUrunBarkodu, String.Empty).Trim
        End Get
        Set(Value As String)
            _hediyeUrunBarkodu = Value
        End Set
    End Property

    Public Property BaslangicTarihi As Date

    Public Property BitisTarihi As Date

End Class
<Serializable>
Public Class ToplamPromasyonu
    ''' <summary>
    ''' Same storage rule as UrunPromosyonu: the raw value is stored and read back trimmed, with
    ''' Nothing read as empty.
    ''' </summary>
    Private _hediyeUrunBarkodu As String = String.Empty
    Public Property Adet As Decimal = Decimal.Zero
    Public Property KatlarinaVerilmez As Boolean = False

    Public Property HediyeUrunBarkodu As String
        Get
            Return If(_hediyeUrunBarkodu, String.Empty).Trim
        End Get
        Set(Value As String)
            _hediyeUrunBarkodu = Value
        End Set
    End Property

    Public Property Fiyat As Decimal = Decimal.Zero
End Class
<Serializable()>
Public Class DataUtil
    ''' <summary>
    ''' Turns one column value given as a string into a typed SqlCommand parameter named "@" plus
    ''' the column name. The database type name decides the .NET type. Numeric parsing uses the
    ''' current culture. Any parse or add failure is caught and logged with the column name and
    ''' value, and in that case no parameter is added to cmd.
    ''' </summary>
    Public Shared Sub AddParameter(ByVal hstbl As Hashtable, ByVal cmd As SqlCommand, ByVal columName As String, ByVal columType As String, ByVal columValue As String)

        Try
            Select Case columType
                Case "date"
                    ' An empty or blank date falls back to the current local time. It is turned
                    ' into a string first so that it goes through the same Util.DateParse path as
                    ' given values.
                    If String.IsNullOrWhiteSpace(columValue) Then columValue = Now.ToString
                    cmd.Parameters.AddWithValue("@" & columName, Util.DateParse(columValue.Trim))
                Case "datetime"
                    If String.IsNullOrWhiteSpace(columValue) Then columValue = Now.ToString
                    cmd.Parameters.AddWithValue("@" & columName, Util.DateTimeParse(columValue.Trim))
                Case "decimal", "money"
                    cmd.Parameters.AddWithValue("@" & columName, Decimal.Parse(columValue.Trim))
                Case "float"
                    cmd.Parameters.AddWithValue("@" & columName, Double.Parse(columValue.Trim))
                Case "real"
                    cmd.Parameters.AddWithValue("@" & columName, Single.Parse(columValue.Trim))
                Case "bigint"
                    ' Commas are removed before integer parsing, so "1,234" becomes 1234. tinyint
                    ' below does not remove commas, so "1,2" fails there and is only logged.
                    cmd.Parameters.AddWithValue("@" & columName, Int64.Parse(columValue.Trim.Replace(",", "")))
                Case "int"
                    cmd.Parameters.AddWithValue("@" & columName, Int32.Parse(columValue.Trim.Replace(",", "")))
                Case "smallint"
                    cmd.Parameters.AddWithValue("@" & columName, Int16.Parse(columValue.Trim.Replace(",", "")))
                Case "tinyint"
                    cmd.Parameters.AddWithValue("@" & columName, Byte.Parse(columValue.Trim))
                Case "bit"
                    ' Values that CInt_ reads as greater than 1 are collapsed to "1", so "5" is
                    ' stored as 1. The bit is then passed as the trimmed string, not as a Boolean.
                    If CInt_(columValue, 0) > 1 Then columValue = "1"
                    cmd.Parameters.AddWithValue("@" & columName, columValue.Trim)
                Case "image"
                    ' Image data does not come from columValue. The bytes are looked up in hstbl
                    ' under the column name, and anything that is not a Byte array, or is missing,
                    ' becomes DBNull.
                    Dim prmData As New SqlParameter("@" & columName, SqlDbType.Binary)
                    Dim columValueOBJ() As Byte = TryCast(hstbl.Item(columName), Byte())
                    If Not IsNothing(columValueOBJ) Then
                        prmData.Value = columValueOBJ
                    Else
                        prmData.Value = DBNull.Value
                    End If
                    cmd.Parameters.Add(prmData)
                Case Else
                    ' Any other type name, including text types, is passed as the trimmed string.
                    cmd.Parameters.AddWithValue("@" & columName, columValue.Trim)
            End Select
        Catch ex As Exception
            GetLog("DataUtil").WriteError("AddParameter :" & columName & " " & columValue, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Compares only the first three characters. Strings shorter than three characters, such as
    ''' "VI", return the whole string from Mid and therefore give False.
    ''' </summary>
    Public Shared Function IsVioColumn(ByVal gelen As String) As Boolean
        If Mid(gelen, 1, 3) = "VIO" Then Return True
        Return False
    End Function
End Class
<Serializable()>
Public Class PosSatir
    Public PosGecici As Long
    Public Id As Long = 0
    Public Stok As Long
    Public Barkod As String
    Public Iskonto As String
    Public IskontoHesap As Decimal

    Public Puan As Decimal
    Public Yazici As Integer
    Public Yazici2 As Integer

    Public Yazici3 As Integer
    Public SerinoZorunlu As Boolean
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
    Public Saat As Date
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
<Serializable()>
Public Class PosSatirUrunEkleri
    Public Id As Long
    Public Ind As Long
    Public Fiyat As Decimal
    Public Ad As String

    Public IkramOncesiFiyat As Decimal
    Public Miktar As Decimal
End Class
<Serializable()>
Public Class PosSatirBirlikteSatilanlar
    Inherits PosSatirUrunEkleri

    Public Barkod As String
    Public SecimGrubu As Long
End Class
<Serializable()>
Public Class PosMasabul
    Public Notu As String
    ''' <summary>
    ''' Id defaults to 0, matching PosSatir, so an unset instance can be told apart by Id = 0.
    ''' </summary>
    Public Id As Long = 0
    Public Masa As Long
    Public Cari As Long
    Public Tarih As Date
    Public KisiSayisi As Integer
    Public PosSiparisTipi As Long
    Public Personel As Long
    Public AdisyonYazildi As Boolean
    Public GeciciIskonto As Decimal
    Public GeciciGarsoniye As Decimal
    Public FisTipi As Integer
    Public PosPaketDurumu As Integer
    Public RedSebebi As String
    Public MerkezId As Long
    Public CariAdres As Long
    ''' <summary>
    ''' Holds the reference both as an unsigned 64-bit number and as text. Nothing in this class
    ''' keeps the two in sync.
    ''' </summary>
    Public RefNumber As UInt64
    Public RefNumberText As String
    Public OzelKod1 As Long
    Public GeciciGiderPusulasimi As Boolean
    Public PuanKart As String
    Public AidatCari As String
    Public EntId As String
    Public EntFirmaId As Long
End Class
<Serializable()>
Public Class MasaInfo
    Public Id As Long = 0
    Public UstId As Long
    Public Ad As String
    Public UstAd As String
    Public Lokasyon As Long
    Public KisiSayisi As Integer
    Public MasaKartNo As String
    Public Location As MasaLoaction
    ''' <summary>
    ''' Computed from Id on each read, so Id 15 gives "M-15" and an unset Id gives "M-0".
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return "M-" & Id
        End Get
    End Property
End Class
<Serializable()>
Public Class MutfakYazici
    Public ID As Long
    Public AD As String
    Public ACIKLAMA As String

End Class
<Serializable()>
Public Class IptalBilgi
    Public ENT_TYPE As Long
    Public ENT_ID As String
    Public ING_MOBIL_FIS_NO As Integer
    Public PELNOVAN_ID As String

End Class
<Serializable()>
Public Class IdFisTipi
    Public Id As Long
    Public FisTipi As Long
End Class
