' Classes that XmlSerializer maps onto an XML layout of a user list. UserList holds repeated User
' elements, and each User has scalar child elements and one Documents element, which wraps a
' single Document. Attributes on each property fix the element and attribute names, so renaming a
' property leaves the XML unchanged as long as the attribute strings stay.
' InvoiceCustomerListResponse carries no attributes, so its properties map under their own names.
Imports System.Xml.Serialization

<System.Xml.Serialization.XmlRootAttribute(ElementName:="Document")>  _
Public Class Document
    
    Private _Alias As System.Collections.Generic.List(Of [Alias])
    
    Private _Type As String
    
    Private _Text As String
    
    ''' <summary>
    ''' XmlElement on a list writes each item as its own Alias element directly inside Document,
    ''' with no wrapper element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Alias")>  _
    Public Property [Alias]() As System.Collections.Generic.List(Of [Alias])
        Get
            Return Me._Alias
        End Get
        Set
            Me._Alias = value
        End Set
    End Property
    
    ''' <summary>
    ''' Written as the type attribute of the Document element rather than as a child element.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute("type")>  _
    Public Property Type() As String
        Get
            Return Me._Type
        End Get
        Set
            Me._Type = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlText maps the element's own text content, which sits alongside the Alias children.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set
            Me._Text = value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlRootAttribute(ElementName:="Documents")>  _
Public Class Documents
    
    ''' <summary>
    ''' Holds a single Document, not a list.
    ''' </summary>
    Private _Document As Document
    
    <System.Xml.Serialization.XmlElementAttribute("Document")>  _
    Public Property Document() As Document
        Get
            Return Me._Document
        End Get
        Set
            Me._Document = value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlRootAttribute(ElementName:="User")>  _
Public Class User
    
    Private _Identifier As Long

    <System.Xml.Serialization.XmlElementAttribute("Identifier")>  _
    Public Property Identifier() As Long
        Get
            Return _Identifier
        End Get
        Set
            _Identifier = value
        End Set
    End Property


    Private _Title As String

    <System.Xml.Serialization.XmlElementAttribute("Title")>  _
    Public Property Title() As String
        Get
            Return Me._Title
        End Get
        Set
            Me._Title = value
        End Set
    End Property
    
    Private _Type As String
    
    <System.Xml.Serialization.XmlElementAttribute("Type")>  _
    Public Property Type() As String
        Get
            Return Me._Type
        End Get
        Set
            Me._Type = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlSerializer writes and reads this value in the xs:dateTime format.
    ''' </summary>
    Private _FirstCreationTime As System.DateTime
    
    <System.Xml.Serialization.XmlElementAttribute("FirstCreationTime")>  _
    Public Property FirstCreationTime() As System.DateTime
        Get
            Return Me._FirstCreationTime
        End Get
        Set
            Me._FirstCreationTime = value
        End Set
    End Property
    
    Private _AccountType As String
    
    <System.Xml.Serialization.XmlElementAttribute("AccountType")>  _
    Public Property AccountType() As String
        Get
            Return Me._AccountType
        End Get
        Set
            Me._AccountType = value
        End Set
    End Property
    
    Private _Documents As Documents
    
    <System.Xml.Serialization.XmlElementAttribute("Documents")>  _
    Public Property Documents() As Documents
        Get
            Return Me._Documents
        End Get
        Set
            Me._Documents = value
        End Set
    End Property
End Class

<System.Xml.Serialization.XmlRootAttribute(ElementName:="UserList")>  _
Public Class UserList
    
    Private _User As System.Collections.Generic.List(Of User)
    
    ''' <summary>
    ''' Each User becomes its own User element directly under UserList, with no wrapper.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("User")>  _
    Public Property User() As System.Collections.Generic.List(Of User)
        Get
            Return Me._User
        End Get
        Set
            Me._User = value
        End Set
    End Property
End Class


''' <summary>
''' Without serialization attributes, XmlSerializer uses the property names userType and aliasType
''' as element names.
''' </summary>
Public Class InvoiceCustomerListResponse
    Private _userType as string

    public property userType As String
        get
            return _userType
        end get
        set(value As String)
            _userType = value
        End Set
    End Property

    
    Private _aliasType as string

    public property aliasType As String
        get
            return _aliasType
        end get
        set(value As String)
            _aliasType = value
        End Set
    End Property

End Class
