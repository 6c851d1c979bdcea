''' <summary>
''' Carries the data of one POS sale document: its type, print flags, customer and tax details, cash
''' amounts and cancellation or complimentary status. One private identifier, written through Rpi,
''' feeds Rpi, Kontrol and GunNo, so it must be set before any of them is read.
''' </summary>
Public Class BelgeTipi

    ''' <summary>
    ''' Starts as a plain receipt; other values come from the Tip enum below.
    ''' </summary>
    Public Tipi As Tip = Tip.PAREKEDE_FIS
    Public Not1 As String
    Public Not2 As String
    Public Iptal As Boolean = False
    Public IptalSebebi As String
    Public Ikram As Boolean = False
    Public Para As Decimal
    Public ParaUstu As Decimal
    Public SeriNo As String
    Public FisNumarasi As String
    Public VergiNumarasi As String
    Public FaturaYazilacakMi As Boolean
    Public MusteriAd As String
    Public Cari As Long = 0
    Public Email As String = String.Empty
    Public VergiDairesi As String = String.Empty
    Public Adres As String = String.Empty
    Public Ulke As Long
    Public UlkeAd As String
    Public PasaportNo As String


    Public PasaportTarihi As Date
    Public Telefon As String
    ''' <summary>
    ''' Unlike FaturaYazilacakMi, this flag starts as True.
    ''' </summary>
    Public GiderPusulasiYazilacacMi As Boolean = True
    Public YazarKasa As Boolean = False

    ''' <summary>
    ''' The setter stores the raw string. The getter subtracts 8000000000000000000 from its numeric
    ''' value, so "8000000000000000123" reads as "PRI:123".
    ''' </summary>
    Public Property Rpi() As String
        Get
            Return "PRI:" & (Sabitler.CLng_(_id, 0) - 8000000000000000000).ToString
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' Queries POS_GECICI on every read.
    ''' </summary>
    Public ReadOnly Property GunNo() As String
        Get
            Return Sabitler.DblLocal.GetInt("SELECT  GUN_NO  FROM POS_GECICI WHERE ID=" & _id).ToString
        End Get
    End Property
    ''' <summary>
    ''' Same offset as Rpi, but without the "PRI:" prefix.
    ''' </summary>
    Public ReadOnly Property Kontrol() As String
        Get
            Return (Sabitler.CLng_(_id, 0) - 8000000000000000000).ToString
        End Get
    End Property

    ''' <summary>
    ''' Only the Rpi setter writes this; it stays text and is converted to a number only when read.
    ''' </summary>
    Private _id As String

    ''' <summary>
    ''' Numbers 6 and 9 are skipped, so the values are not contiguous.
    ''' </summary>
    Public Enum Tip
        PAREKEDE_FIS = 0
        FATURA = 1
        GIDER_PUSULASI = 2
        E_FATURA = 3
        E_ARSIV_KAGIT = 4
        E_ARSIV_ELEKTRONIK = 5
        IRSALIYE = 7
        E_YOLCU_BERABERINDE = 8
        E_IRSALIYE = 10
        E_IRSALIYE_ARSIV = 11
    End Enum
End Class
