' Describes a product add-on and renders it as HTML-tagged row text. The quantity appears in
' crimson brackets when above 1, then the name, then a small crimson price when positive.
Imports Extensions

Public Class UrunEki
	Public Sub New()
		Id = 0

	End Sub

	Public Property Id As Long
	Public Property Ind As Long

	Public Property Ad As String

	Public Property Fiyat As Decimal
	Public Property IkramOncesiFiyat As Decimal = 0
	Public Property Miktar As Decimal

	Public ReadOnly Property Text As String
		Get
			Dim fiyatText = Sabitler.YuvarlaSatir(Fiyat).ToString

			Dim urunEkiMiktarText = If(Miktar > 1, "<color=Crimson>(" & EkranRakam(Miktar) & ")</color>", "")

			Dim urunEkiFiyatText = If(Fiyat > 0, " <size=7><color=Crimson>(" & fiyatText & ")</color></size>", "")
			Return urunEkiMiktarText & GetAd().Trim & urunEkiFiyatText
		End Get
	End Property

	Private Function EkranRakam(gelen As Decimal) As String
		' Mod 1 keeps the fractional part, so a whole quantity such as 3.00 takes the integer
		' branch and prints without decimals.
		Dim kalan = gelen Mod 1
		If kalan = 0 Then
			Return Sabitler.CInt_(gelen, 0).ToString()
		ElseIf kalan <= 0.99 Then
			Return Sabitler.CDbl_(gelen, 0D).ToString()
		Else
			Return gelen.ToString()
		End If
	End Function

	Private Function GetAd() As String
		If Sabitler.SatirYatay Then
			Return Ad
		End If
		' In the non-horizontal layout, a name over 50 characters has its line breaks turned into
		' spaces. Ad itself is overwritten, and a break is inserted after every eighth word.
		If Ad.Length > 50 Then
			Ad = Ad.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
			Dim s As New System.Text.StringBuilder()
			Dim lst() As String = Split(Ad, " ")
			Dim i = 1
			For Each k In lst
				If k.ExNotEmpty() Then
					s.Add(k)
					s.Add(" "c)
					' i advances only for non-empty words, so repeated spaces do not shift where
					' the breaks fall.
					If i Mod 8 = 0 Then s.Add("<br>      ")

					i += 1
				End If
			Next
			Return s.ToString()
		End If
		Return Ad
	End Function
	' joined from UrunEki.vb (left-out copy): the copy Pos_Ekrani_Method.UrunEkiKopyalari makes
	Public Function Kopya() As UrunEki
		Return DirectCast(MemberwiseClone(), UrunEki)
	End Function

End Class
