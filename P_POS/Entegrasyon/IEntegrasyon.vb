Namespace Global.Entegrasyon

    ''' <summary>
    ''' One delivery platform (Yemek Sepeti, Trendyol, Getir, Migros Yemek, NorsatiaPaket ...) as
    ''' ManageEntegrasyon drives it: started with Basla, asked for its store status, and told each
    ''' step of an order's life. Every order action answers True when the platform accepted it.
    ''' </summary>
    Public Interface IEntegrasyon
        Property EntInfo As EntFirmaInfo
        Sub Basla(Optional timer As Object = Nothing)
        Sub Durdur()
        Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean)
        Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean)
        Function Hazirlaniyor(siparisId As String) As Task(Of Boolean)
        Function Hazirlandi(siparisId As String) As Task(Of Boolean)
        Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean)
        Function TeslimEdildi(siparisId As String) As Task(Of Boolean)
        Function KuryeCagir(siparisId As String) As Task(Of Boolean)
        Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean)
        Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto))
        Function Ac() As Task(Of Boolean)
        Function Kapat() As Task(Of Boolean)
        Function Yogun() As Task(Of Boolean)
        Function GetStatus() As Task(Of ResultEntegrasyonStatus)
        Function SaveProducts() As Task(Of Boolean)
    End Interface

    ''' <summary>
    ''' The platform of an integration row (Pos_Ent_Firma.FK_Ent_Firma) and of an order. Several
    ''' names the screens use for one platform share its value.
    ''' </summary>
    Public Enum EntFirma
        Erp = 0
        NorsatiaPaket = 0
        Norsatia_Paket = 0
        YemekSepeti = 1
        Ys = 1
        EntYemekSepeti = 1
        YsManuel = 2
        Trendyol = 3
        Getir = 4
        MigrosYemek = 5
        Burdanbi = 6
        DeliveryHero = 7
    End Enum

    ''' <summary>
    ''' A store's state on a platform, stored in Pos_Ent_Firma.Status as 0 closed, 1 open, 2 busy.
    ''' The platforms' own words for these states are names of the same values.
    ''' </summary>
    Public Enum EntegrasyonStatus
        Kapali = 0
        Closed = 0
        Close = 0
        Kapalı = 0
        DeAcitved = 0
        Acik = 1
        Open = 1
        Açık = 1
        Confirmed = 1
        Actived = 1
        Yogun = 2
        Busy = 2
        ''' <summary>Opening was asked for and the platform has not confirmed it yet.</summary>
        AcmaBekliyor = 3
    End Enum

    ''' <summary>
    ''' The steps of a platform order in their order of succession; the names, lower-cased with "_"
    ''' as "-", are the path segments the platform is sent.
    ''' </summary>
    Public Enum EntStatus
        Onaylandi = 1
        Hazirlaniyor = 2
        Hazirlandi = 3
        Yoldaki = 4
        Teslim_edildi = 5
        Iptal_edildi = 6
    End Enum

    ''' <summary>A reason for refusing or cancelling an order, as offered by the platform.</summary>
    Public Class CancelDto
        Public Property Id As String
        Public Property Ad As String
        ''' <summary>True when the reason lies with the restaurant rather than the customer.</summary>
        Public Property RestoranKaynakli As Boolean

        Public Overrides Function ToString() As String
            Return Ad
        End Function
    End Class

    ''' <summary>
    ''' The answer of a status query: HasCheck tells that the platform answered, Status what it said.
    ''' </summary>
    Public Class ResultEntegrasyonStatus
        Public Property HasCheck As Boolean
        Public Property Status As EntegrasyonStatus

        Public Shared Function Success(status As EntegrasyonStatus) As ResultEntegrasyonStatus
            Return New ResultEntegrasyonStatus With {.HasCheck = True, .Status = status}
        End Function

        Public Shared Function Fail() As ResultEntegrasyonStatus
            Return New ResultEntegrasyonStatus With {.HasCheck = False}
        End Function
    End Class

    ''' <summary>
    ''' One integration row of POS_GET_ENTAGRASYONLAR: the platform, the store's account on it and
    ''' its current state. Every change of Status is told through StatusDegisti.
    ''' </summary>
    Public Class EntFirmaInfo
        Public Property Id As Long
        Public Property Firma As EntFirma
        Public Property Name As String
        Public Property Path As String
        Public Property RestoranId As String
        Public Property UserName As String
        Public Property UserPassword As String
        Public Property ApiKey As String
        Public Property ApiSecret As String
        Public Property StoreId As String
        Public Property StoreGroupId As String
        Public Property CatalogName As String
        Public Property CategoryName As String
        ''' <summary>Look an extra's unit barcode up by the product's barcode and the extra's name.</summary>
        Public Property Barkod_Adindan_Urun_Bul As Boolean

        Public Event StatusDegisti(newStatus As EntegrasyonStatus, oldStatus As EntegrasyonStatus, firma As EntFirma)

        Private _status As EntegrasyonStatus
        Public Property Status As EntegrasyonStatus
            Get
                Return _status
            End Get
            Set(value As EntegrasyonStatus)
                Dim oldStatus = _status
                _status = value
                RaiseEvent StatusDegisti(value, oldStatus, Firma)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return String.Format("Id:{0} Firma:{1} Name:{2} Path:{3} RestoranId:{4} Status:{5}", Id, Firma, Name, Path, RestoranId, Status)
        End Function
    End Class

End Namespace
