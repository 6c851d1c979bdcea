Namespace UyumsoftService
    
    ''' <summary>
    ''' Holds one InvoiceData reply; like every class here it inherits Response and adds only a
    ''' Value. The XmlType namespace must match the one the service writes, or the serializer will
    ''' not map the reply element onto this class, and DebuggerStepThrough makes the debugger step
    ''' over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceDataResponse
        Inherits Response
        
        ''' <summary>
        ''' Stays Nothing until the setter runs, either from caller code or from the XML serializer
        ''' when a reply contains a Value element.
        ''' </summary>
        Private valueField As InvoiceData
        
        ''' <summary>
        ''' Order:=0 puts Value first among this class's own elements. Once one element member of a
        ''' type carries an Order, XmlSerializer requires it on every element member, so any element
        ''' added here needs an explicit Order too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As InvoiceData
            Get
                Return Me.valueField
            End Get
            Set
                ' The field is stored before the notice is raised, so a handler that reads Value
                ' already sees the new object.
                Me.valueField = value
                ' The old value is never compared, so assigning the same reference again still
                ' raises a notice.
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Same shape as InvoiceDataResponse, but Value is a paged wrapper of InvoiceData rather than
    ''' one item.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoicesDataResponse
        Inherits Response
        
        ''' <summary>
        ''' Holds the whole page object, so any paging details travel inside it rather than on this
        ''' response.
        ''' </summary>
        Private valueField As PagedResponseOfInvoiceData
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInvoiceData
            Get
                Return Me.valueField
            End Get
            Set
                ' Replacing the page raises a notice, but changes made inside the existing page
                ' object do not.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Wraps a single InvoiceInfo, kept apart from InvoiceData so each reply deserializes into its
    ''' own type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceResponse
        Inherits Response
        
        Private valueField As InvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As InvoiceInfo
            Get
                Return Me.valueField
            End Get
            Set
                ' Store first, then notify, as in every setter here.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Carries one page of inbox list items.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InboxInvoiceListResponse
        Inherits Response
        
        ''' <summary>
        ''' Nothing when the reply has no Value element, so callers must check before reading items.
        ''' </summary>
        Private valueField As PagedResponseOfInboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInboxInvoiceListItem
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Carries a page of InvoiceInfo items, the paged counterpart of InvoiceResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoicesResponse
        Inherits Response
        
        Private valueField As PagedResponseOfInvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInvoiceInfo
            Get
                Return Me.valueField
            End Get
            Set
                ' The serializer calls this setter too, so a notice is also raised while a reply
                ' is being read.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Text reply carried as a child element, unlike StringResponse, which carries its text as an
    ''' attribute; the two are not interchangeable on the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StringElementResponse
        Inherits Response
        
        ''' <summary>
        ''' Nothing when the element is absent from the reply.
        ''' </summary>
        Private valueField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Despite the plural name, Value holds one SystemUserWithAlias object, not an array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAliassesResponse
        Inherits Response
        
        ''' <summary>
        ''' Single object; any list of aliases would live inside SystemUserWithAlias.
        ''' </summary>
        Private valueField As SystemUserWithAlias
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As SystemUserWithAlias
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Carries one page of SystemUser items.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SystemUsersResponse
        Inherits Response
        
        Private valueField As PagedResponseOfSystemUser
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfSystemUser
            Get
                Return Me.valueField
            End Get
            Set
                ' Store first, then notify.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' The only reply here whose Value is an array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfCustomerCreditInfo
        Inherits Response
        
        ''' <summary>
        ''' Nothing or an array; the getter hands out this same array.
        ''' </summary>
        Private valueField() As CustomerCreditInfo
        
        ''' <summary>
        ''' Giving the element name "Value" on an array property flattens it: each
        ''' CustomerCreditInfo is written as its own sibling Value element with no wrapping element,
        ''' so three credits produce three Value elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As CustomerCreditInfo()
            Get
                ' Because the array itself is returned, editing its items raises no notice; only
                ' assigning a new array does.
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Wraps a single TurmobResponse object as Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfTurmobResponse
        Inherits Response
        
        ''' <summary>
        ''' Nothing until set or read from the reply.
        ''' </summary>
        Private valueField As TurmobResponse
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As TurmobResponse
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' XmlInclude lets the serializer accept UserVerificationInfoResult wherever this type is
    ''' expected, marking it with xsi:type. Without it, serializing a derived instance through this
    ''' type throws.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult))>  _
    Public Class ResponseOfUserVerificationInfo
        Inherits Response
        
        ''' <summary>
        ''' Typed as the base UserVerificationInfo, so a derived instance needs its own XmlInclude
        ''' on that type to serialize.
        ''' </summary>
        Private valueField As UserVerificationInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserVerificationInfo
            Get
                Return Me.valueField
            End Get
            Set
                ' Store first, then notify.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Adds no members, so it serializes the same Value as its base under its own type name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfoResult
        Inherits ResponseOfUserVerificationInfo
        
    End Class
    
    ''' <summary>
    ''' Same XmlInclude arrangement as ResponseOfUserVerificationInfo, here so that TokenResponse
    ''' can stand in for this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse))>  _
    Public Class ResponseOfUserAccessToken
        Inherits Response
        
        ''' <summary>
        ''' Nothing until set or read from the reply.
        ''' </summary>
        Private valueField As UserAccessToken
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserAccessToken
            Get
                Return Me.valueField
            End Get
            Set
                ' Store first, then notify.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Empty subclass whose only effect is a distinct XML type name for the same Value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenResponse
        Inherits ResponseOfUserAccessToken
        
    End Class
    
    ''' <summary>
    ''' Yes-or-no reply whose Value travels as an XML attribute on the response element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FlagResponse
        Inherits Response
        
        ''' <summary>
        ''' Boolean defaults to False, so a reply without the attribute reads as False, the same as
        ''' an explicit false.
        ''' </summary>
        Private valueField As Boolean
        
        ''' <summary>
        ''' Attributes take no Order, so the element-ordering rule does not apply to this member.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Boolean
            Get
                Return Me.valueField
            End Get
            Set
                ' A notice is raised even when the flag keeps its value.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
    ''' <summary>
    ''' Text reply carried as an attribute rather than a child element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StringResponse
        Inherits Response
        
        ''' <summary>
        ''' Left as Nothing when the attribute is missing from the reply.
        ''' </summary>
        Private valueField As String
        
        ''' <summary>
        ''' As an attribute, the text cannot carry child markup, and it is written on the response
        ''' element itself.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Store first, then notify.
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class
    
End Namespace
