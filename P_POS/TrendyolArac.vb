' Holds one shared, fixed list of Trendyol cancellation reasons. Each reason pairs a numeric code
' with a Turkish description and a flag that marks it as caused by the restaurant. The list is
' built once, on the first read of GetInstance, and every caller then gets the same List object,
' so a change made through it is seen by all callers.
Imports System.Data.SqlClient
Imports Extensions
Imports Utility



Public Class TrendYolIptalSebepleri
	Public IptalSebepleri As List(Of TrendYolIptalSebebi)
	''' <summary>
	''' A Lazy created with only a factory uses thread-safe publication, so even concurrent first
	''' reads run the private constructor once.
	''' </summary>
	Private Shared ReadOnly Lazy As Lazy(Of TrendYolIptalSebepleri) = New Lazy(Of TrendYolIptalSebepleri)(Function() New TrendYolIptalSebepleri())
	Public Shared ReadOnly Property GetInstance() As TrendYolIptalSebepleri
		Get
			Return Lazy.Value
		End Get
	End Property
	''' <summary>
	''' The constructor is private, so GetInstance is the only way to obtain the list.
	''' </summary>
	Private Sub New()
		Me.IptalSebepleri = New List(Of TrendYolIptalSebebi)
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(69, "System Fraud", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(601, "Adres yanlış", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(602, "Adreste değil", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(603, "Fraud", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(604, "Müşteri iptal talep etti", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(605, "Sipariş gecikti - Müşteri istemiyor", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(681, "Fraud telefon numarası", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(682, "Fraud teslimat adresi", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(641, "Kaza", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(642, "Yüksek Yoğunluk Sebepli / Kurye yok", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(643, "Alan dışı", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(661, "Admin down", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(662, "Kurye App down", False))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(663, "Seller panel down", False))
		' Only codes 621–624, whose descriptions start with "R-", pass True for RestoranKaynakli.
		' Earlier entries pass False explicitly, which matches the parameter's default.
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(621, "R-Tedarik problemi", True))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(622, "R-Mağaza kapalı", True))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(623, "R-Mağaza siparişi hazırlayamıyor", True))
		Me.IptalSebepleri.Add(New TrendYolIptalSebebi(624, "R-Yüksek yoğunluk / Kurye yok", True))
	End Sub
End Class

Public Class TrendYolIptalSebebi
	Public Id As Integer
	Public Aciklama As String
	Public RestoranKaynakli As Boolean
	Public Sub New(id As Integer, aciklama As String, Optional restoranKaynali As Boolean = False)
		Me.Id = id
		Me.Aciklama = aciklama
		Me.RestoranKaynakli = restoranKaynali
	End Sub
End Class
