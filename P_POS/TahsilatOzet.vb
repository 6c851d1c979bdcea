''' <summary>
''' Holds a payment summary as totals per payment type; cards and external payments also keep
''' per-entry details in TahsilatBilgi lists.
''' </summary>
Public Class TahsilatOzet
    Public Nakit As Decimal
    Public NakitIslemSayisi As Integer
    Public Veresiye As Decimal
    Public Kredi As Decimal
    Public KrediKartlari As New List(Of TahsilatBilgi)
    Public YemekCeki As New TahsilatBilgi
    Public Muafiyet As Decimal = 0
    Public Puan As Decimal
    Public Kupon As Decimal
    Public ParaUstu As Decimal
    Public HariciOdemeler As New List(Of TahsilatBilgi)
    Public HariciOdeme As Decimal

    ''' <summary>
    ''' Cash plus change given; for example, Nakit 80 and ParaUstu 20 give 100.
    ''' </summary>
    Public ReadOnly Property Para As Decimal
        Get
            Return ParaUstu + Nakit
        End Get
    End Property

End Class
