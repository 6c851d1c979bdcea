' Plain data types describing a paged set of order packages. Package carries paging counts and an
' array of Content. Each Content holds a customer, an address, a payment and order lines, and each
' Line holds items, ingredient changes and nested modifier lines of the same Line type. Most
' members only store values. The few computed ones derive text or counts from stored fields: the
' prefixed customer id, the full name, the joined address text, the line quantity and the
' formatted creation date.
Namespace Trendyol
Public Class Package
    Public Property totalCount As Integer
    Public Property totalPages As Integer
    Public Property page As Integer
    Public Property size As Integer
    Public Property content() As Content()
End Class
Public Class Customer
    ''' <summary>
    ''' Holds the numeric part of the id; the id property adds the prefix on read.
    ''' </summary>
    Private _id As Integer
    Public Property firstName As String
    Public Property lastName As String
    ''' <summary>
    ''' The number is kept as an Integer and read back with a "T" prefix, so setting "123" returns
    ''' "T123"; the String given to the setter is converted implicitly, so it has to hold a whole
    ''' number.
    ''' </summary>
    Public Property id As String
        Get
            Return "T" & _id
        End Get
        Set(value As String)
            _id = value
        End Set
    End Property
    ''' <summary>
    ''' Joins the two name parts with one space; when only lastName has text the result starts with
    ''' that space, so a last name "B" alone gives " B".
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Dim AdSoyad As String = String.Empty
            If Me.firstName.NotEmpty Then AdSoyad = Me.firstName
            If Me.lastName.NotEmpty Then AdSoyad &= " " & Me.lastName
            Return AdSoyad
        End Get
    End Property
End Class
Public Class Address
    Public Property firstName As String
    Public Property lastName As String
    Public Property company As String
    Public Property address1 As String
    Public Property address2 As String
    Public Property city As String
    Public Property cityCode As Integer
    Public Property cityId As Integer
    Public Property district As String
    Public Property districtId As Integer
    Public Property neighborhoodId As Integer
    Public Property neighborhood As String
    Public Property apartmentNumber As String
    Public Property floor As String
    Public Property doorNumber As String
    Public Property addressDescription As String
    Public Property postalCode As String
    Public Property countryCode As String
    Public Property latitude As String
    Public Property longitude As String
    Public Property phone As String

    ''' <summary>
    ''' Returns an empty string only when address1 is Nothing; otherwise it starts from address1 and
    ''' appends, in fixed order, each remaining part that NotEmpty accepts, each after its own
    ''' label. For example address1 "A", floor "2", doorNumber "5" and the rest empty give "A Kat :2
    ''' Daire :5".
    ''' </summary>
    Public Function GetAddres() As String
        If IsNothing(address1) = True Then Return String.Empty
        Dim Adres As String = address1
        If address2.NotEmpty Then Adres &= " " & address2
        If apartmentNumber.NotEmpty Then Adres &= " No :" & apartmentNumber
        If floor.NotEmpty Then Adres &= " Kat :" & floor
        If doorNumber.NotEmpty Then Adres &= " Daire :" & doorNumber
        If addressDescription.NotEmpty Then Adres &= " Tarif :" & addressDescription
        Return Adres
    End Function
End Class
Public Class Item
    Public Property packageItemId As String
    Public Property lineItemId()
    Public Property isCancelled As Boolean
    Public Property coupon As Indirim
    Public Property promotions As List(Of Indirim)

End Class
Public Class ExtraIngredient
    Public Property id As Integer
    Public Property name As String
    Public Property price As Double
End Class
Public Class RemovedIngredient
    Public Property id As Integer
    Public Property name As String
End Class
Public Class Line
    Public Property price As Double
    Public Property unitSellingPrice As Double
    Public Property items() As Item()
    Public Property productId As Integer
    Public Property name As String
    ''' <summary>
    ''' Modifier products reuse Line, so each can carry its own items, ingredients and further
    ''' modifiers.
    ''' </summary>
    Public Property modifierProducts() As Line()
    Public Property extraIngredients() As ExtraIngredient()
    Public Property removedIngredients() As RemovedIngredient()
    ''' <summary>
    ''' Counts the items that are not cancelled, one unit per item, and never returns less than 1:
    ''' three items with one cancelled give 2, while all cancelled or an empty array give 1.
    ''' </summary>
    Public ReadOnly Property quantity As Double
        Get
            Dim adet As Integer = 0
            For Each item In Me.items
                If item.isCancelled = False Then
                    adet += 1
                End If
            Next
            If adet = 0 Then adet = 1
            Return adet
        End Get
    End Property
    Public Property Barkod As String
    Public Property TanimsizUrunAd As String
End Class
Public Class CancelInfo
    Public Property reasonCode As Integer
End Class
Public Class Content
    ''' <summary>
    ''' Holds the formatted text produced by the packageCreationDate setter; it stays Nothing until
    ''' that setter runs.
    ''' </summary>
    Private _packageCreationDate As Object
    Public Property id As String
    Public Property supplierId As Integer
    Public Property storeId As Integer
    Public Property orderCode As String
    Public Property deliveryType As String
    Public Property packageCreationDate
        Set(value)
            ' The value is read as milliseconds since 1970-01-01 UTC, converted to local time and
            ' stored as formatted text, so the getter returns a string. For example, 86400000 gives
            ' "1970-01-02 00:00:00" on a machine whose time zone is UTC.
            _packageCreationDate = New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(Sabitler.Conv.Clng_(value, 0L)).ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss")
        End Set
        Get
            Return _packageCreationDate
        End Get
    End Property
    Public Property packageModificationDate
    Public Property preparationTime As Integer
    Public Property orderId As String
    Public Property orderNumber As String
    Public Property totalPrice As Double
    Public Property callCenterPhone As String
    Public Property customer As Customer
    Public Property address As Address
    Public Property packageStatus As String
    Public Property lines() As Line()
    Public Property customerNote As String
    Public Property lastModifiedDate
    Public Property isCourierNearby As Boolean
    Public Property cancelInfo As CancelInfo
    Public Property eta As String
    Public Property payment As Payment
End Class
End Namespace
