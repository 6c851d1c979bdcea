''' <summary>
''' Holds one order as public fields, mostly strings, including OrderTotal. OrderId starts at 0, and
''' the Product list of YsUrun is created with each instance, so it is never Nothing on a new
''' object.
''' </summary>
Public Class YsSiparis
    Public DunkanIndex As Integer
    Public OrderId As Integer = 0
    Public MessageId As Integer
    Public RestaurantName As String
    Public RestaurantCatalog As String
    Public RestaurantCategory As String
    Public CustomerName As String
    Public CustomerId As String
    Public PaymentNote As String
    Public OrderTotal As String
    Public CustomerPhone As String
    Public CustomerPhone2 As String
    Public City As String
    Public Region As String
    Public Address As String
    Public AddressId As String
    Public AddressDescription As String
    Public OrderNote As String
    Public DeliveryTime As String
    Public Product As New List(Of YsUrun)
End Class
