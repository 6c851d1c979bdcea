' Describes one order record read from or written to the service as XML, with tracking number,
' delivery time, message-sent flag, restaurant name and a time span kept as text. The five
' properties follow the same pattern: the setter stores the value and raises PropertyChanged with
' the property's name. WaitingApprovalOrderReport holds arrays of these.
Option Strict Off
Option Explicit On

Namespace YS
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class Order
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private trackingNumberField As String
    
    ''' <summary>
    ''' DeliveryTime is a value-type Date, so an element missing from the XML leaves the default
    ''' Date value rather than Nothing.
    ''' </summary>
    Private deliveryTimeField As Date
    
    Private isMessageSuccessfulSendField As Boolean
    
    Private restaurantNameField As String
    
    ''' <summary>
    ''' Holds the time span as plain text; no parsing or validation is done here.
    ''' </summary>
    Private timeSpanField As String
    
    ''' <summary>
    ''' The Order values 0 to 4 fix the XML element sequence to match the declaration order of these
    ''' properties.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property TrackingNumber() As String
        Get
            Return Me.trackingNumberField
        End Get
        Set
            Me.trackingNumberField = value
            Me.RaisePropertyChanged("TrackingNumber")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property DeliveryTime() As Date
        Get
            Return Me.deliveryTimeField
        End Get
        Set
            Me.deliveryTimeField = value
            Me.RaisePropertyChanged("DeliveryTime")
        End Set
    End Property
    
    ''' <summary>
    ''' IsMessageSuccessfulSend defaults to False when the element is absent.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property IsMessageSuccessfulSend() As Boolean
        Get
            Return Me.isMessageSuccessfulSendField
        End Get
        Set
            Me.isMessageSuccessfulSendField = value
            Me.RaisePropertyChanged("IsMessageSuccessfulSend")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property RestaurantName() As String
        Get
            Return Me.restaurantNameField
        End Get
        Set
            Me.restaurantNameField = value
            Me.RaisePropertyChanged("RestaurantName")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property TimeSpan() As String
        Get
            Return Me.timeSpanField
        End Get
        Set
            Me.timeSpanField = value
            Me.RaisePropertyChanged("TimeSpan")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raised on every assignment, including one that repeats the current value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
