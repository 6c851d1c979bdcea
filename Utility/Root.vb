''' <summary>
''' Top of the menu JSON reply that GetMenu deserializes into product categories.
''' </summary>
Public Class Root
    Public Property productCategories As List(Of ProductCategory)
End Class
