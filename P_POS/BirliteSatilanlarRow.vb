''' <summary>
''' Gives typed read and write access to one DataRow of items sold together, mapping each property
''' to a fixed column name. Getters convert the stored value through the CLng_, CDec_, CInt_ and
''' CBool_ helpers or through ToString. Setters write the value straight back into the same row, so
''' changes land in the row's table and are seen by anything else holding that row. The wrapper
''' keeps no copy of its own, and a row that lacks one of the columns fails when that property is
''' first used, not when the wrapper is built.
''' </summary>
Public Class BirliteSatilanlarRow
    Private ReadOnly _row As DataRow
    Sub New(row As DataRow)
        _row = row
    End Sub

    ''' <summary>
    ''' True when the wrapper was built with Nothing; check it before any other property, since each
    ''' of them indexes _row.
    ''' </summary>
    Public ReadOnly Property IsNull As Boolean
        Get
            Return IsNothing(_row)
        End Get
    End Property

    Public Property Id As Long
        Get
            Return Clng_(_row("ID"))
        End Get
        Set(value As Long)
            _row("ID") = value
        End Set
    End Property
    Public Property Ad As String
        Get
            Return _row("AD").ToString
        End Get
        Set(value As String)
            _row("AD") = value
        End Set
    End Property
    Public Property Grup As String
        Get
            Return _row("GRUP").ToString
        End Get
        Set(value As String)
            _row("GRUP") = value
        End Set
    End Property
    Public Property Barkod As String
        Get
            Return _row("BARKOD").ToString
        End Get
        Set(value As String)
            _row("BARKOD") = value
        End Set
    End Property

    ''' <summary>
    ''' MIKTAR is typed Decimal here, while NotlarRow treats its MIKTAR column as Integer.
    ''' </summary>
    Public Property Miktar As Decimal
        Get
            Return CDec_(_row("MIKTAR"))
        End Get
        Set(value As Decimal)
            _row("MIKTAR") = value
        End Set
    End Property

    Public Property EkFiyat As Decimal
        Get
            Return CDec_(_row("EKFIYAT"))
        End Get
        Set(value As Decimal)
            _row("EKFIYAT") = value
        End Set
    End Property

    Public Property Secili As Boolean
        Get
            Return CBool_(_row("SECILI"))
        End Get
        Set(value As Boolean)
            _row("SECILI") = value
        End Set
    End Property

    ''' <summary>
    ''' The column name is spelled BUNLARDAN_BIRI_SECILIER, and the table's column must match that
    ''' exact text.
    ''' </summary>
    Public Property BunlardanBiriSeciler As Boolean
        Get
            Return CBool_(_row("BUNLARDAN_BIRI_SECILIER"))
        End Get
        Set(value As Boolean)
            _row("BUNLARDAN_BIRI_SECILIER") = value
        End Set
    End Property

    Public Property SecimGrubu As Long
        Get
            Return Clng_(_row("SECIM_GRUBU"))
        End Get
        Set(value As Long)
            _row("SECIM_GRUBU") = value
        End Set
    End Property

    Public Property EnfazlaSecimAdeti As Integer
        Get
            Return CInt_(_row("EN_FAZLA_SECIM_ADETI"))
        End Get
        Set(value As Integer)
            _row("EN_FAZLA_SECIM_ADETI") = value
        End Set
    End Property
    ''' <summary>
    ''' The column is MIKTAR_CARPANINI_KULLANMAZ, which differs from the property name, so search by
    ''' the column text when tracing its use.
    ''' </summary>
    Public Property MiktarCarpaniKullanilmaz As Boolean
        Get
            Return CBool_(_row("MIKTAR_CARPANINI_KULLANMAZ"))
        End Get
        Set(value As Boolean)
            _row("MIKTAR_CARPANINI_KULLANMAZ") = value
        End Set
    End Property
    Public Property FiyatDatadanAlir As Boolean
        Get
            Return CBool_(_row("FIYATI_DATADAN_ALIR"))
        End Get
        Set(value As Boolean)
            _row("FIYATI_DATADAN_ALIR") = value
        End Set
    End Property
    Public Property OncedenSecili As Boolean
        Get
            Return CBool_(_row("ONCEDEN_SECILI"))
        End Get
        Set(value As Boolean)
            _row("ONCEDEN_SECILI") = value
        End Set
    End Property
End Class
