''' <summary>
''' Plain field holder for one product line: string identifiers and text, Decimal Price and
''' Quantity, and TanimsizUrunAd preset to String.Empty.
''' </summary>
Public Class YsUrun
    Public ProductId As String
    Public Name As String
    Public Price As Decimal
    Public Quantity As Decimal
    Public Options As String
    Public OptionIds As String
    Public Barkod As String
    Public ParentIndex As String
    Public OrderIndex As String
    Public TanimsizUrunAd As String = String.Empty
End Class
