''' <summary>
''' A button that shows a number: the sale screen's quantity (ADET) and price multiplier
''' (FIYAT_CARPANI). The number is the button's text; an empty or non-numeric text reads as the
''' value the caller passes to NumericValue.
''' </summary>
Public Class MyNumericButton
    Inherits System.Windows.Forms.Button

    Public Function NumericValue(Optional bosDeger As Decimal = 0D) As Decimal
        Dim deger As Decimal
        If Decimal.TryParse(Text.Trim.Replace(",", "."), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, deger) Then Return deger
        Return bosDeger
    End Function

    Public WriteOnly Property SetText As String
        Set(value As String)
            Text = If(value, String.Empty).Trim
        End Set
    End Property

    Public Sub SetOne()
        Text = "1"
    End Sub

    Public Sub SetEmpty()
        Text = String.Empty
    End Sub

    ''' <summary>Makes the shown quantity negative (a line cancel); 1 becomes -1.</summary>
    Public Sub SetNegative()
        Text = (-Math.Abs(NumericValue(1))).ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>Steps the quantity up by one; an empty text counts as 1, so it becomes 2.</summary>
    Public Sub Add()
        Text = (NumericValue(1) + 1).ToString(Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>A decimal comma typed as quantity is turned into the point the parser expects.</summary>
    Public Sub CheckDecimalPoint()
        If Text.Contains(",") Then Text = Text.Replace(",", ".")
    End Sub
End Class
