''' <summary>
''' Customer data: id, name, a Location, two client phone fields plus a contact number, and a nested
''' DeliveryAddress.
''' </summary>
Public Class Client
    Public Property id As String
    Public Property name As String
    Public Property location As Location
    Public Property clientPhoneNumber As String
    Public Property clientUnmaskedPhoneNumber As String
    Public Property contactPhoneNumber As String
    Public Property deliveryAddress As DeliveryAddress
End Class
