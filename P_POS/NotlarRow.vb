''' <summary>
''' Wraps one order-note DataRow so callers read and write its columns as typed values. Reads
''' convert through the shared helpers, writes go straight into the row, and IsNull reports a
''' wrapper built from Nothing.
''' </summary>
Public Class NotlarRow
    Private ReadOnly _row As DataRow
    Sub New(row As DataRow)
        _row = row
    End Sub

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

    Public Property EkFiyat As Decimal
        Get
            Return CDec_(_row("EKFIYAT"))
        End Get
        Set(value As Decimal)
            _row("EKFIYAT") = value
        End Set
    End Property

    ''' <summary>
    ''' MIKTAR is Integer here, unlike the Decimal MIKTAR in BirliteSatilanlarRow.
    ''' </summary>
    Public Property Miktar As Integer
        Get
            Return CInt_(_row("MIKTAR"))
        End Get
        Set(value As Integer)
            _row("MIKTAR") = value
        End Set
    End Property

End Class
