''' <summary>
''' Holds one product offered alongside another, and builds its list label from the name and the
''' price. Text puts two spaces before the name, cuts the name to its first 40 characters and trims
''' it. Only when Fiyat is above zero does it append the YuvarlaSatir-rounded price in small crimson
''' markup. Kopya returns a shallow memberwise copy.
''' </summary>
Public Class BirlikteSatilan
    Public Property Id As Long = 0
    Public Property SecimGrubu As Long = 0
    Public Property Ind As Long
    Public Property Ad As String
    Public Property Fiyat As Decimal
    Public Property IkramOncesiFiyat As Decimal = 0
    Public Property FiyatDatadanAlir As Boolean
    Public ReadOnly Property Text As String
        Get
            Dim fiyatstr = ""
            If Fiyat > 0 Then
                fiyatstr = YuvarlaSatir(Fiyat).ToString
            End If
            If Fiyat > 0 Then
                Return "  " & Mid(Ad, 1, 40).Trim & " <size=7><color=Crimson>(" & fiyatstr.ToString & ")</color></size>"
            Else
                Return "  " & Mid(Ad, 1, 40).Trim
            End If
        End Get
    End Property
    Public Property Barkod As String
    Public Property Miktar As Decimal
    Public Function Kopya() As BirlikteSatilan
        Return DirectCast(Me.MemberwiseClone(), BirlikteSatilan)
    End Function
End Class
