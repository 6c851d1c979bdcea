Namespace Trendyol
''' <summary>
''' Newtonsoft.Json matches these properties to JSON keys by name; an absent mealCard key leaves it
''' Nothing.
''' </summary>
Public Class Payment
    Public Property paymentType As String
    Public Property mealCard As MealCard
End Class

Public Class MealCard
    Public Property cardSourceType As String
End Class

End Namespace
