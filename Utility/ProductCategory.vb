''' <summary>
''' Menu grouping. products lists the items shown under this category (id, name, price and
''' displayInfo, as an order's products carry them).
''' </summary>
Public Class ProductCategory
    Public Property id As String
    Public Property name As Name
    Public Property restaurant As String
    Public Property products As List(Of GetirOrderProduct)
    Public Property isApproved As Boolean
    Public Property weight As Integer
    Public Property status As Integer
    Public Property chainProductCategory As String
End Class
