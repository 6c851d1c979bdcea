Imports Extensions

''' <summary>
''' Product add-on with name, price and quantity, shown as DevExpress HTML markup through Text.
''' </summary>
Public Class UrunEki
    Public Property Id As Long = 0
    Public Property Ind As Long
    Public Property Ad As String
    Public Property Fiyat As Decimal
    Public Property IkramOncesiFiyat As Decimal = 0
    Public Property Miktar As Decimal

    Public Function Kopya() As UrunEki
        ' Shallow member-wise copy.
        Return DirectCast(MemberwiseClone(), UrunEki)
    End Function

    Public ReadOnly Property Text As String
        Get
            Dim fstr = YuvarlaSatir(Fiyat).ToString

            ' A Crimson quantity prefix appears only when Miktar > 1, and the small Crimson price
            ' only when Fiyat > 0. Example: Miktar 2, Ad "Cheese", Fiyat 5 gives "(2)" in Crimson,
            ' then "Cheese", then the rounded price in size 7.
            If Fiyat > 0 Then
                Return If(Miktar > 1, $"<color=Crimson>({EkranRakam(Miktar)})</color>", "") & GetAd.Trim & " <size=7><color=Crimson>(" & fstr.ToString & ")</color></size>"
            Else
                Return If(Miktar > 1, $"<color=Crimson>({EkranRakam(Miktar)})</color>", "") & GetAd.Trim
            End If
        End Get
    End Property

    Private Function EkranRakam(gelen As Decimal) As String
        ' Whole quantities take the integer branch, fractional ones with a remainder up to 0.99
        ' take the double branch, and anything else uses the Decimal's own string.
        Dim tam = Remainder(gelen, 1)
        If tam = 0 Then Return CInt_(gelen, 0).ToString
        If tam <= 0.99 Then
            Return CDbl_(gelen, 0).ToString
        End If
        Return gelen.ToString
    End Function

    Private Function GetAd() As String
        ' In horizontal row mode the name is returned unchanged.
        If SatirYatay Then Return Ad

        ' Names longer than 50 characters are rewritten in place: line breaks become spaces, empty
        ' words are dropped, and a "<br>" with indent follows every 8th word. A 20-word name
        ' breaks after words 8 and 16. Ad must not be Nothing here.
        If Ad.Length > 50 Then
            Ad = Ad.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")

            Dim sb As New System.Text.StringBuilder
            Dim lst = Split(Ad, " ")
            Dim i As Integer = 1
            For Each a In lst
                If a.ExNotEmpty Then
                    sb.Add(a)
                    sb.Add(" "c)

                    If i Mod 8 = 0 Then sb.Add("<br>      ")
                    i += 1
                End If
            Next
            Return sb.ToString
        End If
        Return Ad
    End Function
End Class
