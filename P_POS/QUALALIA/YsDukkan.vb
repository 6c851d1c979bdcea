' Plain data holders with public fields and no behaviour: a login pair with a client instance, a
' caller record, and an order with its product lines.
Imports P_POS
Imports System.Data.SqlClient
Namespace Global.QUALALIA
Public Class YsDukkan
    ''' <summary>
    ''' The login fields start empty rather than Nothing.
    ''' </summary>
    Public KullanciAdi As String = String.Empty
    Public Sifre As String = String.Empty
    Public Instance As Hugin.POS.YemekSepet.YemekSepet
End Class

Public Class YsArayanBilgisi
    Public Telefon As String
    Public KartId As Long
    Public MessageId As Integer = 0
End Class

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
    ''' <summary>
    ''' OrderTotal is kept as text, unlike the Decimal Price and Quantity of each product line.
    ''' </summary>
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
    ''' <summary>
    ''' The list is created with each order, so Product is never Nothing on a new YsSiparis and
    ''' lines can be added straight away.
    ''' </summary>
    Public Product As New List(Of YsUrun)
End Class
Public Class YsUrun
    Public ProductId As String
    Public Name As String
    Public Price As Decimal
    Public Quantity As Decimal
    Public Options As String
    Public OptionIds As String
End Class
End Namespace
