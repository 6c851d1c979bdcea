''' <summary>
''' Holds one shared, lazily built list of a delivery platform's cancellation reasons, each with a
''' numeric code, a text and a flag for whether the restaurant caused it. The private constructor
''' fills the list once, and callers reach it only through GetInstance, whose Lazy wrapper builds
''' the instance on first access. The list is a public mutable field, so a change made by one caller
''' is seen by every other caller.
''' </summary>
Public Class TrendYolIptalSebepleri
    Public IptalSebepleri As List(Of TrendYolIptalSebebi)

    ''' <summary>
    ''' The single-argument Lazy constructor uses ExecutionAndPublication mode, so concurrent first
    ''' calls still run the constructor once.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of TrendYolIptalSebepleri) = New Lazy(Of TrendYolIptalSebepleri)(Function() New TrendYolIptalSebepleri())
    Public Shared ReadOnly Property GetInstance As TrendYolIptalSebepleri
        Get

            Return Lazy.Value
        End Get
    End Property

    Private Sub New()

        ' Entries keep insertion order, not code order (641 to 643 come after 682), so a lookup by
        ' Id must scan the whole list.
        IptalSebepleri = New List(Of TrendYolIptalSebebi)
        IptalSebepleri.Add(New TrendYolIptalSebebi(69, "System Fraud"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(601, "Adres yanlış"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(602, "Adreste değil"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(603, "Fraud"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(604, "Müşteri iptal talep etti"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(605, "Sipariş gecikti - Müşteri istemiyor"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(681, "Fraud telefon numarası"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(682, "Fraud teslimat adresi"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(641, "Kaza"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(642, "Yüksek Yoğunluk Sebepli / Kurye yok"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(643, "Alan dışı"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(661, "Admin down"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(662, "Kurye App down"))
        IptalSebepleri.Add(New TrendYolIptalSebebi(663, "Seller panel down"))
        ' Only these last four entries pass True; every other entry takes the optional parameter's
        ' default of False.
        IptalSebepleri.Add(New TrendYolIptalSebebi(621, "R-Tedarik problemi", True))
        IptalSebepleri.Add(New TrendYolIptalSebebi(622, "R-Mağaza kapalı", True))
        IptalSebepleri.Add(New TrendYolIptalSebebi(623, "R-Mağaza siparişi hazırlayamıyor", True))
        IptalSebepleri.Add(New TrendYolIptalSebebi(624, "R-Yüksek yoğunluk / Kurye yok", True))


    End Sub

End Class

Public Class TrendYolIptalSebebi
    Public Id As Integer
    Public Aciklama As String
    Public RestoranKaynakli As Boolean

    Sub New(id As Integer, aciklama As String, Optional restoranKaynali As Boolean = False)
        Me.Id = id
        Me.Aciklama = aciklama
        Me.RestoranKaynakli = restoranKaynali
    End Sub
End Class
