Public Class BelgeTipi
    ''' <summary>
    ''' Member values are set explicitly and skip 6 and 9, so casting an arbitrary integer to Tip
    ''' can give a value with no named member.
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
    Public GiderPusulasiYazilacacMi As Boolean = True
    Public YazarKasa As Boolean = False

    Private _id As String
    ''' <summary>
    ''' The setter stores the raw id. The getter returns "PRI:" plus the id minus a fixed offset, so
    ''' reading the property does not give back what was written. For example, _id
    ''' "8000000000000000042" reads back as "PRI:42".
    ''' </summary>
    Public Property Rpi As String
        Get
            Return "PRI:" & (Sabitler.Clng_(_id, 0) - 8000000000000000000).ToString
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the POS_GECICI row whose ID is the stored id and returns its GUN_NO. It returns "0"
    ''' without a query when the id is blank or converts to 0.
    ''' </summary>
    Public ReadOnly Property GunNo As String
        Get
            If String.IsNullOrWhiteSpace(_id) OrElse Sabitler.Clng_(_id, 0) = 0 Then Return "0"
            Return Sabitler.DblLocal.GetInt($"SELECT  GUN_NO  FROM POS_GECICI WHERE ID={Sabitler.Clng_(_id, 0)}").ToString
        End Get
    End Property
    ''' <summary>
    ''' Returns the same offset number as Rpi without the "PRI:" prefix. It returns "0" when the id
    ''' is blank or converts to 0.
    ''' </summary>
    Public ReadOnly Property Kontrol As String
        Get
            If String.IsNullOrWhiteSpace(_id) OrElse Sabitler.Clng_(_id, 0) = 0 Then Return "0"
            Return (Sabitler.Clng_(_id, 0) - 8000000000000000000).ToString
        End Get
    End Property
End Class
