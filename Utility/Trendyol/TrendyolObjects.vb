Namespace Trendyol
''' <summary>
''' Newtonsoft.Json matches these properties to JSON keys by name; an absent mealCard key leaves it
''' Nothing.
''' </summary>
Public Class Payment
    Public Property paymentType As String
    Public Property mealCard As MealCard
    Public Property onDelivery As OnDelivery
End Class

Public Class OnDelivery
    Public Property paymentType As String
End Class

''' <summary>A coupon or promotion on an item; amount.seller is the seller's share.</summary>
Public Class Indirim
    Public Property amount As IndirimTutari
End Class

Public Class IndirimTutari
    Public Property seller As Decimal
End Class

Public Class MealCard
    Public Property cardSourceType As String
End Class

End Namespace
