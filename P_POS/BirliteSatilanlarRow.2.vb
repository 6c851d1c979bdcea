''' <summary>
''' Wraps one DataRow of a sold-together item list and exposes its columns as typed properties. Each
''' getter reads its column by name and converts it through Clng_, CDec_, CBool_ or CInt_, passing 0
''' or False as the fallback, or uses ToString for text. Each setter writes the value straight back
''' into the same row, so the wrapper keeps no state beyond the row reference. IsNull only reports
''' whether that reference is Nothing. Every other property indexes the row directly, so callers
''' must check IsNull first, because indexing a Nothing row throws. The column-name strings, such as
''' BUNLARDAN_BIRI_SECILIER and MIKTAR_CARPANINI_KULLANMAZ, differ from the property names and are
''' what must match the table schema.
''' </summary>
Public Class BirliteSatilanlarRow
    Private ReadOnly _row As DataRow

    Public Sub New(ByVal row As DataRow)
        _row = row
    End Sub

    Public ReadOnly Property IsNull() As Boolean
        Get
            Return IsNothing(_row)
        End Get
    End Property

    Public Property Id() As Long
        Get
            Return Clng_(_row("ID"), 0L)
        End Get
        Set(ByVal Value As Long)
            _row("ID") = Value
        End Set
    End Property

    Public Property Ad() As String
        Get
            Return _row("AD").ToString()
        End Get
        Set(ByVal Value As String)
            _row("AD") = Value
        End Set
    End Property

    Public Property Grup() As String
        Get
            Return _row("GRUP").ToString()
        End Get
        Set(ByVal Value As String)
            _row("GRUP") = Value
        End Set
    End Property
    Public Property Barkod() As String
        Get
            Return _row("BARKOD").ToString()
        End Get
        Set(ByVal Value As String)
            _row("BARKOD") = Value
        End Set
    End Property
    Public Property Miktar() As Decimal
        Get
            Return CDec_(_row("MIKTAR"), 0D)
        End Get
        Set(ByVal Value As Decimal)
            _row("MIKTAR") = Value
        End Set
    End Property
    Public Property EkFiyat() As Decimal
        Get
            Return CDec_(_row("EKFIYAT"), 0D)
        End Get
        Set(ByVal Value As Decimal)
            _row("EKFIYAT") = Value
        End Set
    End Property

    Public Property Secili() As Boolean
        Get
            Return CBool_(_row("SECILI"), False)
        End Get
        Set(ByVal Value As Boolean)
            _row("SECILI") = Value
        End Set
    End Property

    Public Property BunlardanBiriSeciler() As Boolean
        Get
            Return CBool_(_row("BUNLARDAN_BIRI_SECILIER"), False)
        End Get
        Set(ByVal Value As Boolean)
            _row("BUNLARDAN_BIRI_SECILIER") = Value
        End Set
    End Property

    Public Property SecimGrubu() As Long
        Get
            Return Clng_(_row("SECIM_GRUBU"), 0L)
        End Get
        Set(ByVal Value As Long)
            _row("SECIM_GRUBU") = Value
        End Set
    End Property

    Public Property EnfazlaSecimAdeti() As Integer
        Get
            Return CInt_(_row("EN_FAZLA_SECIM_ADETI"), 0)
        End Get
        Set(ByVal Value As Integer)
            _row("EN_FAZLA_SECIM_ADETI") = Value
        End Set
    End Property

    Public Property MiktarCarpaniKullanilmaz() As Boolean
        Get
            Return CBool_(_row("MIKTAR_CARPANINI_KULLANMAZ"), False)
        End Get
        Set(ByVal Value As Boolean)
            _row("MIKTAR_CARPANINI_KULLANMAZ") = Value
        End Set
    End Property
    Public Property OncedenSecili() As Boolean
        Get
            Return CBool_(_row("ONCEDEN_SECILI"), False)
        End Get
        Set(ByVal Value As Boolean)
            _row("ONCEDEN_SECILI") = Value
        End Set
    End Property
End Class
