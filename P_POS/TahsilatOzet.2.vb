''' <summary>
''' Groups decimal totals, one Int32 count, a list of TahsilatBilgi and one TahsilatBilgi created up
''' front.
''' </summary>
Public Class TahsilatOzet

    Public Nakit As Decimal
    Public NakitIslemSayisi As Int32
    Public Veresiye As Decimal
    Public Kredi As Decimal
    Public KrediKartlari As New List(Of TahsilatBilgi)
    Public YemekCeki As New TahsilatBilgi
    Public Muafiyet As Decimal = 0
    Public Puan As Decimal
End Class
