Imports Extensions

Namespace Global.DeliveryHero

    ''' <summary>Body of the bridge's login call: e-mail and password.</summary>
    Public Class LoginDto
        Public Property e As String
        Public Property p As String
    End Class

    ''' <summary>Answer of availability/{restaurant}: OPEN, CLOSED, CLOSED_UNTIL ...</summary>
    Public Class GetStatus
        Public Property Status As String
    End Class

    ''' <summary>Answer of search/{restaurant}: the waiting orders.</summary>
    Public Class Orders
        Public Property data As List(Of Datum)
    End Class

    ''' <summary>One waiting order: its id on the bridge and the platform's order.</summary>
    Public Class Datum
        Public Property id As String
        Public Property Order As Order
    End Class

    Public Class Order
        Public Property code As String
        ''' <summary>delivery or pickup.</summary>
        Public Property expeditionType As String
        Public Property customer As Customer
        Public Property delivery As Delivery
        Public Property price As Price
        Public Property payment As Payment
        Public Property comments As Comments
        Public Property products As List(Of Product)
        Public Property discounts As List(Of Discount)
    End Class

    Public Class Customer
        Public Property firstName As String
        Public Property lastName As String
        Public Property mobilePhone As String
        Public Property email As String
    End Class

    Public Class Delivery
        Public Property address As Address
        ''' <summary>
        ''' Both times are plain strings, so no date parsing happens when an order is read.
        ''' </summary>
        Public Property riderPickupTime As String
        Public Property expectedDeliveryTime As String
    End Class

    Public Class Address
        Public Property street As String
        Public Property number As String
        Public Property building As String
        Public Property floor As String
        Public Property flatNumber As String
        Public Property entrance As String
        Public Property district As String
        Public Property city As String
        Public Property postcode As String
        Public Property deliveryInstructions As String
        ''' <summary>
        ''' Coordinates are strings too, and GetAddres leaves them out of the one-line address.
        ''' </summary>
        Public Property latitude As String
        Public Property longitude As String

        ''' <summary>The address in one line, the parts that are set, in reading order.</summary>
        Public Function GetAddres() As String
            ' Each part is added only when it passes ExNotEmpty, and the parts are joined with
            ' single spaces. A number without a street is dropped, since it is only appended to
            ' the street. For example, street "Ana Cd", number "12", floor "3" and city "Izmir"
            ' give "Ana Cd No:12 Kat: 3 Izmir". When no part passes, the list stays empty and
            ' String.Join returns an empty string.
            Dim parcalar As New List(Of String)
            ' The " No:" suffix goes on the street's own entry, so street and number never get a
            ' space-separated label of their own.
            If street.ExNotEmpty Then parcalar.Add(street & If(number.ExNotEmpty, " No:" & number, ""))
            If building.ExNotEmpty Then parcalar.Add(building)
            If entrance.ExNotEmpty Then parcalar.Add("Giriş: " & entrance)
            If floor.ExNotEmpty Then parcalar.Add("Kat: " & floor)
            If flatNumber.ExNotEmpty Then parcalar.Add("Daire: " & flatNumber)
            If district.ExNotEmpty Then parcalar.Add(district)
            If city.ExNotEmpty Then parcalar.Add(city)
            If postcode.ExNotEmpty Then parcalar.Add(postcode)
            ' Delivery instructions come last, so free text from the customer ends up at the end
            ' of the printed address.
            If deliveryInstructions.ExNotEmpty Then parcalar.Add(deliveryInstructions)
            Return String.Join(" ", parcalar)
        End Function
    End Class

    Public Class Price
        ''' <summary>
        ''' Amounts are kept as text exactly as received. Any sum or comparison needs an explicit
        ''' numeric conversion by the caller.
        ''' </summary>
        Public Property grandTotal As String
        ''' <summary>What the rider collects at the door; above grandTotal by the delivery fee.</summary>
        Public Property collectFromCustomer As String
    End Class

    Public Class Payment
        Public Property type As String
        Public Property status As String
    End Class

    Public Class Comments
        Public Property customerComment As String
        Public Property vendorComment As String
    End Class

    Public Class Discount
        Public Property name As String
        Public Property amount As String
    End Class

    Public Class Variation
        Public Property name As String
    End Class

    ''' <summary>A sub-choice of a topping, nested to any depth.</summary>
    Public Class Child
        ''' <summary>
        ''' The same Child type holds its own children, so an order line can nest toppings to any
        ''' depth. Code that totals prices or prints choices has to walk this list recursively, and
        ''' a Nothing list ends that branch.
        ''' </summary>
        Public Property id As String
        Public Property name As String
        Public Property price As String
        Public Property quantity As String
        Public Property children As List(Of Child)
    End Class

    ''' <summary>A chosen topping of an order line; type PRODUCT, EXTRA ...</summary>
    Public Class Topping
        Public Property id As String
        Public Property name As String
        Public Property price As String
        Public Property quantity As String
        Public Property type As String
        ''' <summary>
        ''' The first level of choices lives here. Deeper levels are Child objects, which have no
        ''' type field.
        ''' </summary>
        Public Property children As List(Of Child)
    End Class

    Public Class Product
        Public Property id As String
        Public Property name As String
        Public Property comment As String
        ''' <summary>
        ''' Quantity and both prices are strings, like Price, and are converted only by whoever uses
        ''' them.
        ''' </summary>
        Public Property quantity As String
        Public Property unitPrice As String
        Public Property paidPrice As String
        ''' <summary>
        ''' A product has a single variation, unlike toppings, which come as a list.
        ''' </summary>
        Public Property variation As Variation
        Public Property selectedToppings As List(Of Topping)
    End Class

End Namespace
