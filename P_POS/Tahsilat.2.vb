''' <summary>
''' Holds one payment line of a sale: amounts in credit and debit currencies with their rates,
''' discount, instalments, change and gift-voucher data.
''' </summary>
Public Class Tahsilat

	Public Property ParaUstu As Decimal
	Public Property HediyeCekiId As Long
	Public Property HediyeCekiTutar As Decimal

	Public Property Id() As Long
	Public Property KartId As Long
	Public Property DovizAdAlacak As Long
	Public Property KurAlacak As Decimal
	Public Property DovizAdBorc As Long
	Public Property KurBorc As Decimal
	Public Property Ad As String
	Public Property Borc As Decimal
	Public Property YerelBorc As Decimal
	Public Property Alacak As Decimal
	Public Property Indirim As Decimal
	Public Property TaksitSayisi As Integer = 1
	Public Property Kupon As Long
	Public Property GeriOdenecekTutar As Decimal = 0
	Public Property Muafiyet As Boolean = False

	Public Property MobilKasa As Boolean = False

	Public ReadOnly Property Key As String
		Get
			' A card id of -1 gets the name appended, so such lines with different names get
			' distinct keys; -1 with name "A" gives "-1A", while card 5 gives "5".
			Return If(KartId = -1, KartId & Ad, KartId.ToString)
		End Get
	End Property

	Public Function YerelTahsilatTutari() As Decimal
		' Local value is credit times its rate minus debit times its rate, e.g. 10 at 30 less 2 at
		' 30 gives 240.
		Return KurAlacak * Alacak - Borc * KurBorc
	End Function

	Public Function Clone() As Tahsilat
		' Every field is a value type or an immutable string, so changing the copy leaves the
		' original unchanged.
		Return DirectCast(MemberwiseClone(), Tahsilat)
	End Function
End Class
