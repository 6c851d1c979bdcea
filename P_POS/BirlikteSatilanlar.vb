''' <summary>
''' Holds an item's name, price and quantity, and builds its display line in Text: two spaces, then
''' the name cut to its first 40 characters and trimmed. Only when Fiyat is above zero does it add
''' the price, rounded by Sabitler.YuvarlaSatir, inside small crimson markup tags.
''' </summary>
Public Class BirlikteSatilanlar

    Public Property Id As Int64 = 0
    Public Property SecimGrubu As Int64 = 0
    Public Property Ind As Int64
    Public Property Ad As String
    Public Property Fiyat As Decimal
    Public Property IkramOncesiFiyat As Decimal = Decimal.Zero
    ReadOnly Property Text As String
        Get
            Dim fiy As String = ""

            If Fiyat > Decimal.Zero Then
                fiy = Sabitler.YuvarlaSatir(Fiyat).ToString
            End If

            If Fiyat > Decimal.Zero Then
                Text = "  " + Mid(Ad, 1, 40).Trim + " <size=7><color=Crimson>(" + fiy + ")</color></size>"
            Else
                Text = "  " + Mid(Ad, 1, 40).Trim
            End If

        End Get
    End Property
    Public Property Barkod As String

    Public Property Miktar As Decimal

End Class
