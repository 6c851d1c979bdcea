''' <summary>
''' Plain property bag of Id, Tutar, Notu and Personel, with no logic.
''' </summary>
Public Class BekleyenDto
    Public Property Id As Int64
    Public Property Tutar As Decimal
    Public Property Notu As String
    Public Property Personel As String
End Class
