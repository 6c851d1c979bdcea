''' <summary>
''' Option group with Decimal minCount and maxCount limits beside its list of OptionX entries.
''' </summary>
Public Class OptionCategory
    Public Property id As String
    Public Property name As Name
    Public Property minCount As Decimal
    Public Property maxCount As Decimal
    Public Property weight As Decimal
    Public Property status As Integer
    Public Property options As List(Of OptionX)
End Class
