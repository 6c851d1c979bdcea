''' <summary>
''' Wraps one DataRow of the notes table with typed properties over the ID, AD, EKFIYAT and MIKTAR
''' columns. Getters convert with a zero fallback, and setters write back into the same row. As in
''' BirliteSatilanlarRow, IsNull should be checked before any other property is read. Here Miktar is
''' an Integer read through CInt_, so fractional quantities cannot be held.
''' </summary>
Public Class NotlarRow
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

    Public Property EkFiyat() As Decimal
        Get
            Return CDec_(_row("EKFIYAT"), 0D)
        End Get
        Set(ByVal Value As Decimal)
            _row("EKFIYAT") = Value
        End Set
    End Property
    Public Property Miktar() As Integer
        Get
            Return CInt_(_row("MIKTAR"), 0)
        End Get
        Set(ByVal Value As Integer)
            _row("MIKTAR") = Value
        End Set
    End Property
End Class
