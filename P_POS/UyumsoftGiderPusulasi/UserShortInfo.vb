Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserShortInfo
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The elements are written in the sequence Username, Name, Surname, Email, PasswordStatus,
    ''' following Order 0 through 4. Changing any Order value changes the element sequence sent and
    ''' expected on the wire.
    ''' </summary>
    Private usernameField As String
    
    Private nameField As String
    
    Private surnameField As String
    
    ''' <summary>
    ''' All four strings are stored exactly as given. Nothing, empty or whitespace values are
    ''' accepted, and Email is not checked for format.
    ''' </summary>
    Private emailField As String
    
    ''' <summary>
    ''' PasswordStatus has the type UserPasswordStatus. It is stored and announced like the string
    ''' fields, with no checks on the value.
    ''' </summary>
    Private passwordStatusField As UserPasswordStatus
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Username() As String
        Get
            Return Me.usernameField
        End Get
        Set
            Me.usernameField = value
            Me.RaisePropertyChanged("Username")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
            Me.RaisePropertyChanged("Name")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Surname() As String
        Get
            Return Me.surnameField
        End Get
        Set
            Me.surnameField = value
            Me.RaisePropertyChanged("Surname")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
            Me.RaisePropertyChanged("Email")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property PasswordStatus() As UserPasswordStatus
        Get
            Return Me.passwordStatusField
        End Get
        Set
            Me.passwordStatusField = value
            Me.RaisePropertyChanged("PasswordStatus")
        End Set
    End Property
    
    ''' <summary>
    ''' This is a separate event declaration, because this class derives from Object and not from
    ''' any of the other result classes.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Setters call this after storing the value, so handlers always observe the updated field.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
