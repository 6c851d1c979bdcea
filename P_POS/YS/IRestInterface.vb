' Message contracts and a credential header for calls to a restaurant web service. AuthHeader
' carries a user name and password and is attached as a SOAP header to every request class, so
' each call authenticates on its own. Each request class wraps its body members in a named
' element, with the catalog name and category name always first. Some requests then add a date
' range or a restaurant state. The Order values fix the element sequence, so reordering them
' changes the wire format the service expects.
Option Strict Off
Option Explicit On


Namespace YS
''' <summary>
''' XML-serializable credentials that notify listeners on every property set, so data-bound controls
''' see changes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.79.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class AuthHeader
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private userNameField As String
    
    Private passwordField As String
    
    ''' <summary>
    ''' Keeps any XML attributes on the header element that no property maps to.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute
    
    ''' <summary>
    ''' Orders 0 and 1 put UserName before Password inside the serialized header element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property UserName() As String
        Get
            Return Me.userNameField
        End Get
        Set
            Me.userNameField = value
            ' The event fires even when the new value equals the old one, since no comparison is
            ' made.
            Me.RaisePropertyChanged("UserName")
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Password() As String
        Get
            Return Me.passwordField
        End Get
        Set
            Me.passwordField = value
            Me.RaisePropertyChanged("Password")
        End Set
    End Property
    
    ''' <summary>
    ''' Lets extra attributes on the header survive a deserialize and serialize round trip instead
    ''' of being dropped.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set
            Me.anyAttrField = value
            Me.RaisePropertyChanged("AnyAttr")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Copies the event delegate to a local first, so a handler detaching between the null
        ' check and the call cannot cause a null invocation.
        Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If (Not (propertyChanged) Is Nothing) Then
            propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' IsWrapped makes the body members appear inside an element named ISRestaurantOpen, so the wrapper
''' name differs from the class name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="ISRestaurantOpen", WrapperNamespace:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
Public Class IsRestaurantOpenRequest
    
    ''' <summary>
    ''' Sent in the message header rather than the body, so the credentials travel beside the body
    ''' members.
    ''' </summary>
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
    Public AuthHeader As AuthHeader
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public catalogName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public categoryName As String
    
    ''' <summary>
    ''' The parameterless constructor leaves every member at its default, for code that fills fields
    ''' afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets the header and both body members in one call.
    ''' </summary>
    Public Sub New(ByVal AuthHeader As AuthHeader, ByVal catalogName As String, ByVal categoryName As String)
        MyBase.New
        Me.AuthHeader = AuthHeader
        Me.catalogName = catalogName
        Me.categoryName = categoryName
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="GetRestaurantPointsAndComments", WrapperNamespace:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
Public Class GetRestaurantPointsAndCommentsRequest
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
    Public AuthHeader As AuthHeader
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public catalogName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public categoryName As String
    
    ''' <summary>
    ''' The date range follows the names as body elements 2 and 3, and neither date is checked
    ''' against the other.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
    Public startDate As Date
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=3)>  _
    Public endDate As Date
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AuthHeader As AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal startDate As Date, ByVal endDate As Date)
        MyBase.New
        Me.AuthHeader = AuthHeader
        Me.catalogName = catalogName
        Me.categoryName = categoryName
        Me.startDate = startDate
        Me.endDate = endDate
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="UpdateRestaurantState", WrapperNamespace:="http://tempuri.org/"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
Public Class UpdateRestaurantStateRequest
    
    <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
    Public AuthHeader As AuthHeader
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
    Public catalogName As String
    
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
    Public categoryName As String
    
    ''' <summary>
    ''' Serialized as the third body element, after the catalog and category names.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
    Public restaurantState As RestaurantStates
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AuthHeader As AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal restaurantState As RestaurantStates)
        MyBase.New
        Me.AuthHeader = AuthHeader
        Me.catalogName = catalogName
        Me.categoryName = categoryName
        Me.restaurantState = restaurantState
    End Sub
End Class
End Namespace
