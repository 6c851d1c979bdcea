''' <summary>
''' A text in Turkish and English, as the Getir API sends names.
''' </summary>
Public Class Name
    Public Property tr As String
    Public Property en As String
End Class

''' <summary>
''' A product as LuceneEngine indexes it: every public property becomes a search field.
''' </summary>
Public Class Product
    Public Property Id As Long
    Public Property Name As String
End Class

''' <summary>
''' An order from Getir's periodic unapproved food-orders list.
''' </summary>
Public Class GetirOrderInfo
    Public Property id As String
    Public Property status As Integer
    Public Property confirmationId As String
    Public Property client As Client
    Public Property clientNote As String
    Public Property deliveryType As Integer
    Public Property doNotKnock As Boolean
    Public Property isEcoFriendly As Boolean
    Public Property isScheduled As Boolean
    Public Property scheduledDate As DateTime
    Public Property paymentMethodText As Name
    Public Property products As List(Of GetirOrderProduct)
    Public Property totalPrice As Decimal
    Public Property totalDiscountedPrice As Decimal

    ''' <summary>The delivery address in one line, with apartment, floor, door and directions.</summary>
    Public Function GetAddres() As String
        If IsNothing(client) OrElse IsNothing(client.deliveryAddress) Then Return String.Empty
        With client.deliveryAddress
            Dim parcalar As New List(Of String) From {.address}
            If .aptNo.NotEmpty Then parcalar.Add("Apt: " & .aptNo)
            If .floor.NotEmpty Then parcalar.Add("Kat: " & .floor)
            If .doorNo.NotEmpty Then parcalar.Add("Daire: " & .doorNo)
            If .description.NotEmpty Then parcalar.Add(.description)
            Return String.Join(" ", parcalar.Where(Function(p) p.NotEmpty))
        End With
    End Function
End Class

Public Class GetirOrderProduct
    Public Property id As String
    Public Property product As String
    Public Property name As Name
    Public Property displayInfo As GetirDisplayInfo
    Public Property count As Decimal
    Public Property price As Decimal
    Public Property optionPrice As Decimal
    Public Property note As String
    Public Property optionCategories As List(Of OptionCategory)

    Public TanimsizUrunAd As String = String.Empty
    Public Barkod As String
End Class

Public Class GetirDisplayInfo
    Public Property title As Name
End Class
