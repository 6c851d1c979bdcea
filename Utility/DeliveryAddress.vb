''' <summary>
''' Delivery address held as plain strings: address line, apartment, floor, door number,
''' description.
''' </summary>
Public Class DeliveryAddress
    Public Property id As String
    Public Property address As String
    Public Property aptNo As String
    Public Property floor As String
    Public Property doorNo As String
    Public Property description As String
End Class
