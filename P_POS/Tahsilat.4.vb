''' <summary>
''' Holds one payment record as a plain set of properties, each reading and writing its own private
''' field with no validation, conversion or cross-checking. The constructor sets TaksitSayisi to 1
''' and GeriOdenecekTutar to 0; every other numeric property starts at zero and Ad starts as
''' Nothing. The two currency pairs, DovizAdAlacak with KurAlacak and DovizAdBorc with KurBorc, are
''' stored side by side but never combined here. Any conversion between amounts, or consistency
''' among them, is left to the code that fills and reads the record.
''' </summary>
Public Class Tahsilat
    Private _ParaUstu As Decimal
    Private _HediyeCekiId As Long
    Private _HediyeCekiTutar As Decimal
    Private _Id As Long
    Private _KartId As Long
    Private _DovizAdAlacak As Long
    Private _KurAlacak As Decimal
    Private _DovizAdBorc As Long
    Private _KurBorc As Decimal
    Private _Ad As String
    Private _Borc As Decimal
    Private _YerelBorc As Decimal
    Private _Alacak As Decimal
    Private _Indirim As Decimal
    Private _TaksitSayisi As Integer
    Private _Kupon As Long
    Private _GeriOdenecekTutar As Decimal

    Public Sub New()
        ' Integer fields default to 0, so without this a new record would report a TaksitSayisi of
        ' 0; the setter still accepts 0 or negative values afterwards.
        Me.TaksitSayisi = 1
        ' GeriOdenecekTutar would already be 0 by default, so this assignment only makes the
        ' starting value explicit.
        Me.GeriOdenecekTutar = 0
    End Sub

    ''' <summary>
    ''' ParaUstu is not derived from Alacak or Borc; it holds whatever value the caller last
    ''' assigned.
    ''' </summary>
    Public Property ParaUstu() As Decimal
        Get
            Return Me._ParaUstu
        End Get
        Set(ByVal value As Decimal)
            Me._ParaUstu = value
        End Set
    End Property


    ''' <summary>
    ''' HediyeCekiId and HediyeCekiTutar are set independently, and assigning one never clears or
    ''' updates the other.
    ''' </summary>
    Public Property HediyeCekiId() As Long
        Get
            Return Me._HediyeCekiId
        End Get
        Set(ByVal value As Long)
            Me._HediyeCekiId = value
        End Set
    End Property
    Public Property HediyeCekiTutar() As Decimal
        Get
            Return Me._HediyeCekiTutar
        End Get
        Set(ByVal value As Decimal)
            Me._HediyeCekiTutar = value
        End Set
    End Property
    Public Property Id() As Long
        Get
            Return Me._Id
        End Get
        Set(ByVal value As Long)
            Me._Id = value
        End Set
    End Property
    Public Property KartId() As Long
        Get
            Return Me._KartId
        End Get
        Set(ByVal value As Long)
            Me._KartId = value
        End Set
    End Property
    Public Property DovizAdAlacak() As Long
        Get
            Return Me._DovizAdAlacak
        End Get
        Set(ByVal value As Long)
            Me._DovizAdAlacak = value
        End Set
    End Property
    ''' <summary>
    ''' KurAlacak accepts any value, including zero, and the class itself never multiplies or
    ''' divides by it.
    ''' </summary>
    Public Property KurAlacak() As Decimal
        Get
            Return Me._KurAlacak
        End Get
        Set(ByVal value As Decimal)
            Me._KurAlacak = value
        End Set
    End Property
    Public Property DovizAdBorc() As Long
        Get
            Return Me._DovizAdBorc
        End Get
        Set(ByVal value As Long)
            Me._DovizAdBorc = value
        End Set
    End Property
    Public Property KurBorc() As Decimal
        Get
            Return Me._KurBorc
        End Get
        Set(ByVal value As Decimal)
            Me._KurBorc = value
        End Set
    End Property
    Public Property Ad() As String
        Get
            Return Me._Ad
        End Get
        Set(ByVal value As String)
            Me._Ad = value
        End Set
    End Property
    Public Property Borc() As Decimal
        Get
            Return Me._Borc
        End Get
        Set(ByVal value As Decimal)
            Me._Borc = value
        End Set
    End Property
    ''' <summary>
    ''' YerelBorc is stored separately from Borc and KurBorc and is not recalculated when either of
    ''' them changes.
    ''' </summary>
    Public Property YerelBorc() As Decimal
        Get
            Return Me._YerelBorc
        End Get
        Set(ByVal value As Decimal)
            Me._YerelBorc = value
        End Set
    End Property
    Public Property Alacak() As Decimal
        Get
            Return Me._Alacak
        End Get
        Set(ByVal value As Decimal)
            Me._Alacak = value
        End Set
    End Property
    Public Property Indirim() As Decimal
        Get
            Return Me._Indirim
        End Get
        Set(ByVal value As Decimal)
            Me._Indirim = value
        End Set
    End Property
    Public Property TaksitSayisi() As Integer
        Get
            Return Me._TaksitSayisi
        End Get
        Set(ByVal value As Integer)
            Me._TaksitSayisi = value
        End Set
    End Property
    Public Property Kupon() As Long
        Get
            Return Me._Kupon
        End Get
        Set(ByVal value As Long)
            Me._Kupon = value
        End Set
    End Property

    Public Property GeriOdenecekTutar() As Decimal
        Get
            Return Me._GeriOdenecekTutar
        End Get
        Set(ByVal value As Decimal)
            Me._GeriOdenecekTutar = value
        End Set
    End Property

End Class
