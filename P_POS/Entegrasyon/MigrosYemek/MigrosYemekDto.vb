Namespace Global.MigrosYemek

    ''' <summary>
    ''' The order states MigrosExecute sends to /Order/UpdateOrderStatus; the name is the text sent.
    ''' </summary>
    Public Enum StatusEnum
        Approved
        Preparing
        OnDelivery
        Delivered
        Rejected
    End Enum

    Public Class ErrorMessage
        Public Property errorCode As String
        Public Property errorDetail As String
    End Class

    ''' <summary>The envelope of every Migros Yemek answer.</summary>
    Public Class Response
        Public Property success As Boolean
        Public Property message As String
        Public Property errorMessage As ErrorMessage
    End Class

    ''' <summary>Body of /Order/UpdateOrderStatus.</summary>
    Public Class Status
        Public Property orderStatus As String
        ''' <summary>
        ''' Together with userId, this is read back from the POS key built by OrderId, so the key
        ''' "1234|56" gives orderId 1234.
        ''' </summary>
        Public Property orderId As Long
        Public Property storeId As Long
        Public Property cancelReason As String
    End Class

    ''' <summary>Body of /Order/CancelOrder.</summary>
    Public Class StatusCancel
        Public Property orderId As Long
        ''' <summary>
        ''' Comes from the second part of the OrderId key, so "1234|56" gives userId 56.
        ''' </summary>
        Public Property userId As Long
        Public Property notifyUser As Boolean
        Public Property cancelReason As String
    End Class

    ''' <summary>Body of the store status calls; storeOffDateOption only when closing.</summary>
    Public Class StroreStatus
        ''' <summary>
        ''' EntFirmaInfo keeps StoreId and StoreGroupId as strings, so they must be converted to
        ''' Long to fill this body.
        ''' </summary>
        Public Property storeId As Long
        Public Property storeGroupId As Long
        Public Property storeOffDateOption As String
    End Class

    ''' <summary>Body of /Menu/GetStoreMenusByStoreIds.</summary>
    Public Class ListClass
        Public Property storeIds As List(Of Long)
        ''' <summary>
        ''' Wraps the single store id in a one-element list, so New ListClass(42) carries storeIds
        ''' {42}.
        ''' </summary>
        Sub New(storeId As Long)
            storeIds = New List(Of Long) From {storeId}
        End Sub
    End Class

    ''' <summary>Body of /Menu/GetMenuItems.</summary>
    Public Class ResponseMenu
        Public Property menuId As Long
        ''' <summary>
        ''' The menuId to pass is the one a StoreMenu of ResponseStoreMenu pairs with the store.
        ''' </summary>
        Sub New(menuId As Long)
            Me.menuId = menuId
        End Sub
    End Class

    ''' <summary>
    ''' Kept as the platform's raw text; nothing here maps it onto EntegrasyonStatus.
    ''' </summary>
    Public Class StoreViewStatus
        ''' <summary>OPEN, TEMPORARY_CLOSE, STORE_PASSIVE, STORE_DRAFT ...</summary>
        Public Property status As String
    End Class

    ''' <summary>
    ''' Like the other Response subclasses, it adds only data; success, message and errorMessage are
    ''' inherited.
    ''' </summary>
    Public Class StatusRestoran
        Inherits Response
        Public Property data As StoreViewStatus
    End Class

    Public Class StoreMenu
        Public Property storeId As Long
        Public Property menuId As Long
    End Class

    Public Class ResponseStoreMenu
        Inherits Response
        Public Property data As List(Of StoreMenu)
    End Class

    Public Class MenuProduct
        Public Property productId As Long
        Public Property productName As String
        ''' <summary>In kuruş.</summary>
        Public Property defaultPrimaryPrice As Long
    End Class

    Public Class ResponseMenuProuct
        Inherits Response
        Public Property data As List(Of MenuProduct)
    End Class

    Public Class CancelReason
        Public Property name As String
        Public Property description As String
    End Class

    Public Class ResponseCancelDatum
        Inherits Response
        Public Property data As List(Of CancelReason)
    End Class

    Public Class DeliveryLocation
        Public Property latitude As String
        Public Property longitude As String
    End Class

    ''' <summary>A chosen option of an order line; amounts in kuruş.</summary>
    Public Class [Option]
        ''' <summary>PRODUCT, INGREDIENT, ...</summary>
        Public Property optionType As String
        Public Property productId As Long
        Public Property headerName As String
        Public Property itemNames As String
        Public Property quantity As Decimal
        Public Property excluded As Boolean
        Public Property primaryPrice As Long
        ''' <summary>
        ''' Options nest to any depth through this list, which may be Nothing when the platform
        ''' sends none.
        ''' </summary>
        Public Property subOptions As List(Of [Option])

        Public ReadOnly Property Fiyat As Decimal
            Get
                ' Long divided by a Decimal gives a Decimal, so 2550 kuruş becomes exactly 25.50
                ' with no Double rounding.
                Return primaryPrice / 100D
            End Get
        End Property
    End Class

    ''' <summary>An order line; amounts in kuruş.</summary>
    Public Class Product
        Public Property productId As Long
        Public Property name As String
        Public Property note As String
        Public Property amount As Decimal
        Public Property primaryPrice As Long
        Public Property options As List(Of [Option])

        Public ReadOnly Property Miktar As Decimal
            Get
                ' Unlike Fiyat, the amount is passed through unscaled.
                Return amount
            End Get
        End Property

        Public ReadOnly Property Fiyat As Decimal
            Get
                ' A primaryPrice of 1299 kuruş gives 12.99.
                Return primaryPrice / 100D
            End Get
        End Property
    End Class

    ''' <summary>A waiting order; amounts in kuruş.</summary>
    Public Class PendingOrderDetailsDTO
        Public Property id As Long
        Public Property userId As Long
        Public Property customerFullName As String
        Public Property phoneNumber As String
        Public Property address As String
        Public Property addressDirection As String
        Public Property deliveryLocation As DeliveryLocation
        ''' <summary>RESTAURANT or MİGROS.</summary>
        Public Property deliveryProvider As String
        Public Property paymentType As String
        Public Property paymentTypeDescription As String
        Public Property orderNote As String
        Public Property totalPrice As Long
        Public Property discountedPrice As Long
        Public Property products As List(Of Product)

        ''' <summary>
        ''' The order's key on the POS: the order id and the user id joined by "|", the two parts
        ''' the status and cancel calls read back.
        ''' </summary>
        Public ReadOnly Property OrderId As String
            Get
                ' Id 1234 and userId 56 give "1234|56"; the two parts stay apart because neither
                ' number can contain "|".
                Return id & "|" & userId
            End Get
        End Property

        Public ReadOnly Property Tutar As Decimal
            Get
                ' A totalPrice of 4590 kuruş gives 45.90.
                Return totalPrice / 100D
            End Get
        End Property

        Public ReadOnly Property IndirimSonrasiTutar As Decimal
            Get
                ' Scaled the same way as Tutar, so a discountedPrice of 3990 gives 39.90.
                Return discountedPrice / 100D
            End Get
        End Property
    End Class

    Public Class PendingOrdersWithStore
        Public Property storeId As Long
        ''' <summary>
        ''' Orders are grouped under the store they belong to, so one answer can carry several
        ''' stores' waiting orders.
        ''' </summary>
        Public Property pendingOrderDetailsDTOS As List(Of PendingOrderDetailsDTO)
    End Class

    ''' <summary>Answer of /Order/PendingOrdersWithStores.</summary>
    Public Class MigrosRoot
        Inherits Response
        ''' <summary>
        ''' One entry per store, each with its own list of waiting orders.
        ''' </summary>
        Public Property data As List(Of PendingOrdersWithStore)
    End Class

End Namespace
