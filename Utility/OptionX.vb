''' <summary>
''' Menu option with price, status and its own optionCategories, so options and categories can nest
''' to any depth. Two extra public fields sit beside the properties.
''' </summary>
Public Class OptionX
    Public Property id As String
    Public Property name As Name
    Public Property type As Integer
    Public Property price As Decimal
    Public Property weight As Decimal
    Public Property status As Integer
    Public Property product As String
    Public Property optionCategories As List(Of OptionCategory)

    Public TanimsizUrunAd As String = String.Empty
    Public Barkod As String
End Class
