''' <summary>
''' Record that SendStock serializes, each property becoming a field of one JSON array element.
''' </summary>
Public Class BurdanbiStokMiktar
    Public Property Barkod As String
    Public Property EticaretSite As Integer
    Public Property Miktar As Double
    Public Property DisSistemRef As String
End Class
