Option Strict On
Option Explicit On


Namespace UyumsoftAdisyon
    
    ''' <summary>
    ''' Common base for every service reply: the XmlInclude list names each derived reply type so
    ''' that XmlSerializer can write and read them by xsi:type wherever a member is declared as
    ''' Response. A derived type missing from this list cannot be handled through a Response-typed
    ''' member, so new reply types must be added here. The XmlType namespace must equal the
    ''' service's namespace, or the serializer will not match the incoming elements to this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfClonedGuestCheckInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfGuestCheckStatusWithLogInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfPagedResponseOfGuestCheck)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfGuestCheckStatusInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheckDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheckInfoResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfHtmlViewResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheckIdentityResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfCustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfTurmobResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserVerificationInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FlagResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StringResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateResponse))>  _
    Public Class Response
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the success flag; as a Boolean value type it reads False until a reply sets it, so
        ''' an attribute absent from the XML means failure to callers.
        ''' </summary>
        Private isSuccededField As Boolean
        
        Private messageField As String
        
        ''' <summary>
        ''' Written as an XML attribute, not a child element, so it is always sent; the property
        ''' name spelling must stay as it is because it is the attribute name on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IsSucceded() As Boolean
            Get
                Return Me.isSuccededField
            End Get
            Set
                Me.isSuccededField = value
                Me.RaisePropertyChanged("IsSucceded")
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing message leaves the attribute out of the XML, and reading a reply without it
        ''' leaves Message as Nothing, so callers must not assume a non-empty string.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                Me.RaisePropertyChanged("Message")
            End Set
        End Property
        
        ''' <summary>
        ''' Shared by every derived reply type; binding code can listen here to see changes made by
        ''' deserialization or by the client.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that derived types such as DateResponse raise their own property names
        ''' through this one event instead of declaring another. Every setter calls it without
        ''' comparing old and new values, so assigning the same value again still raises the event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field behind the event; copying it to a
            ' local first means a handler removed on another thread between the test and the call
            ' cannot turn the call into a null invocation.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and nothing is raised, which is the
            ' usual case while XmlSerializer fills a new object.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply that carries a single date along with the inherited success flag and message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DateResponse
        Inherits Response
        
        ''' <summary>
        ''' A non-nullable Date, so when the reply omits the attribute it keeps the default value of
        ''' 1 January of year 1 rather than Nothing; check IsSucceded before trusting it.
        ''' </summary>
        Private valueField As Date
        
        ''' <summary>
        ''' Raising "Value" goes through the base class method because the event itself is declared
        ''' only on Response.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Date
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Paging base for queries; the XmlInclude entries let a parameter declared as this type carry
    ''' the sortable context or the bill filter, which XmlSerializer marks with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedGuestCheckFilterContext)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SortablePagedQueryContext))>  _
    Public Class PagedQueryContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Page number sent to the service; the code applies no range check, so a negative value
        ''' reaches the service unchanged.
        ''' </summary>
        Private pageIndexField As Integer
        
        Private pageSizeField As Integer
        
        ''' <summary>
        ''' Both paging values are XML attributes, and being Integers they are always written, as 0
        ''' when never set.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageIndex() As Integer
            Get
                Return Me.pageIndexField
            End Get
            Set
                Me.pageIndexField = value
                Me.RaisePropertyChanged("PageIndex")
            End Set
        End Property
        
        ''' <summary>
        ''' Requested number of rows per page; an unset context sends 0, and how the service treats
        ''' 0 is decided on the service side.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                Me.pageSizeField = value
                Me.RaisePropertyChanged("PageSize")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds sorting to paging; it repeats the include for the bill filter so that a member typed as
    ''' this class can also carry that filter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedGuestCheckFilterContext))>  _
    Public Class SortablePagedQueryContext
        Inherits PagedQueryContext
        
        ''' <summary>
        ''' A Nothing column name drops the SortColumn attribute from the request, so no sort column
        ''' is sent.
        ''' </summary>
        Private sortColumnField As String
        
        Private sortAscendingField As Boolean
        
        ''' <summary>
        ''' Serialized as an attribute on the same element as PageIndex and PageSize, since
        ''' attributes of base and derived classes share the element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SortColumn() As String
            Get
                Return Me.sortColumnField
            End Get
            Set
                Me.sortColumnField = value
                Me.RaisePropertyChanged("SortColumn")
            End Set
        End Property
        
        ''' <summary>
        ''' Defaults to False, so a context built without setting it always asks for descending
        ''' order whenever a column is named.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SortAscending() As Boolean
            Get
                Return Me.sortAscendingField
            End Get
            Set
                Me.sortAscendingField = value
                Me.RaisePropertyChanged("SortAscending")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Full filter for bill searches: it inherits paging and sorting as attributes and adds its own
    ''' criteria as child elements in a fixed sequence. Each element carries an Order, and
    ''' XmlSerializer requires that once one element member of a class has an Order, all of its
    ''' element members do; a new property added here therefore needs the next Order number, 12, or
    ''' serialization of the class fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedGuestCheckFilterContext
        Inherits SortablePagedQueryContext
        
        ''' <summary>
        ''' String criteria left as Nothing produce no element at all, which lets the service tell
        ''' an unused criterion from an empty one.
        ''' </summary>
        Private documentIdField As String
        
        Private guestCheckNumberField As String
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        ''' <summary>
        ''' The name CreationSartDate is also the element name on the wire, so renaming the property
        ''' changes the request the service receives.
        ''' </summary>
        Private creationSartDateField As System.Nullable(Of Date)
        
        Private creationEndDateField As System.Nullable(Of Date)
        
        Private documentStartDateField As System.Nullable(Of Date)
        
        Private documentEndDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Status codes are plain integers; the shown code gives them no meaning or range.
        ''' </summary>
        Private statusesField() As Integer
        
        Private statusesNotField() As Integer
        
        Private idListField() As String
        
        Private isArchivedField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' Order fixes this element as the first in the filter's sequence; the numbers, not the
        ''' order of declaration in the source, set the element order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property GuestCheckNumber() As String
            Get
                Return Me.guestCheckNumberField
            End Get
            Set
                Me.guestCheckNumberField = value
                Me.RaisePropertyChanged("GuestCheckNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TargetTitle() As String
            Get
                Return Me.targetTitleField
            End Get
            Set
                Me.targetTitleField = value
                Me.RaisePropertyChanged("TargetTitle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TargetVknTckn() As String
            Get
                Return Me.targetVknTcknField
            End Get
            Set
                Me.targetVknTcknField = value
                Me.RaisePropertyChanged("TargetVknTckn")
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable makes XmlSerializer write an unset date as an empty element marked
        ''' xsi:nil="true" instead of leaving it out, so the element is always present; the same
        ''' holds for the other nullable dates and IsArchived.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property CreationSartDate() As System.Nullable(Of Date)
            Get
                Return Me.creationSartDateField
            End Get
            Set
                Me.creationSartDateField = value
                Me.RaisePropertyChanged("CreationSartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=5)>  _
        Public Property CreationEndDate() As System.Nullable(Of Date)
            Get
                Return Me.creationEndDateField
            End Get
            Set
                Me.creationEndDateField = value
                Me.RaisePropertyChanged("CreationEndDate")
            End Set
        End Property
        
        ''' <summary>
        ''' The document date range is a separate pair from the creation range, and the two pairs
        ''' can be set independently or together.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=6)>  _
        Public Property DocumentStartDate() As System.Nullable(Of Date)
            Get
                Return Me.documentStartDateField
            End Get
            Set
                Me.documentStartDateField = value
                Me.RaisePropertyChanged("DocumentStartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=7)>  _
        Public Property DocumentEndDate() As System.Nullable(Of Date)
            Get
                Return Me.documentEndDateField
            End Get
            Set
                Me.documentEndDateField = value
                Me.RaisePropertyChanged("DocumentEndDate")
            End Set
        End Property
        
        ''' <summary>
        ''' Arrays with XmlElement are written flat, with no wrapper: Statuses = {1, 3} becomes two
        ''' Statuses elements holding 1 and 3. A Nothing or empty array writes no element, and on
        ''' reading, a reply with no such elements leaves the property as Nothing rather than an
        ''' empty array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Statuses", Order:=8)>  _
        Public Property Statuses() As Integer()
            Get
                Return Me.statusesField
            End Get
            Set
                Me.statusesField = value
                Me.RaisePropertyChanged("Statuses")
            End Set
        End Property
        
        ''' <summary>
        ''' Kept apart from Statuses so that a request can list codes to include and codes to leave
        ''' out at the same time; both lists are serialized the same flat way.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("StatusesNot", Order:=9)>  _
        Public Property StatusesNot() As Integer()
            Get
                Return Me.statusesNotField
            End Get
            Set
                Me.statusesNotField = value
                Me.RaisePropertyChanged("StatusesNot")
            End Set
        End Property
        
        ''' <summary>
        ''' Each id becomes its own IdList element; a two-id list gives two sibling IdList elements
        ''' after the StatusesNot elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("IdList", Order:=10)>  _
        Public Property IdList() As String()
            Get
                Return Me.idListField
            End Get
            Set
                Me.idListField = value
                Me.RaisePropertyChanged("IdList")
            End Set
        End Property
        
        ''' <summary>
        ''' Three states are possible: True, False, or Nothing, which is sent as a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=11)>  _
        Public Property IsArchived() As System.Nullable(Of Boolean)
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request naming the bill to cancel and the cancellation date; both values travel as
    ''' attributes of one element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheckCancellationContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private documentIdField As String
        
        ''' <summary>
        ''' A non-nullable Date, so an unset cancellation still sends year 1 as its date; callers
        ''' must assign it.
        ''' </summary>
        Private cancelDateField As Date
        
        ''' <summary>
        ''' A Nothing document id drops the attribute, leaving only CancelDate in the request.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property CancelDate() As Date
            Get
                Return Me.cancelDateField
            End Get
            Set
                Me.cancelDateField = value
                Me.RaisePropertyChanged("CancelDate")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Usage report sent by the client: an operating system string and three free strings, written
    ''' in the Order shown.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationUsageModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' None of the four strings is nullable in XML terms, so each one left as Nothing is simply
        ''' missing from the report.
        ''' </summary>
        Private operatingSystemField As String
        
        Private additionalData1Field As String
        
        Private additionalData2Field As String
        
        Private additionalData3Field As String
        
        ''' <summary>
        ''' Order numbers 0 to 3 fix the element sequence; a fifth field would need Order 4 to keep
        ''' serialization working.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property OperatingSystem() As String
            Get
                Return Me.operatingSystemField
            End Get
            Set
                Me.operatingSystemField = value
                Me.RaisePropertyChanged("OperatingSystem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property AdditionalData1() As String
            Get
                Return Me.additionalData1Field
            End Get
            Set
                Me.additionalData1Field = value
                Me.RaisePropertyChanged("AdditionalData1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AdditionalData2() As String
            Get
                Return Me.additionalData2Field
            End Get
            Set
                Me.additionalData2Field = value
                Me.RaisePropertyChanged("AdditionalData2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property AdditionalData3() As String
            Get
                Return Me.additionalData3Field
            End Get
            Set
                Me.additionalData3Field = value
                Me.RaisePropertyChanged("AdditionalData3")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Shared base for the two token request kinds; the XmlInclude entries let a member declared as
    ''' this base carry either a refresh request or a new-token request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRefreshRequest)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRequest))>  _
    Public Class TokenRequestBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Both expiry times are nullable, so a request can leave them for the service to decide;
        ''' when unset they are sent as nil elements, not omitted.
        ''' </summary>
        Private expiresAtUtcField As System.Nullable(Of Date)
        
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        Private allowRefreshField As Boolean
        
        ''' <summary>
        ''' The UtcName states the intended time basis, but the property stores any Date as given,
        ''' so converting to UTC is up to the caller.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property ExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                Me.expiresAtUtcField = value
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
        Public Property RefreshExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.refreshExpiresAtUtcField
            End Get
            Set
                Me.refreshExpiresAtUtcField = value
                Me.RaisePropertyChanged("RefreshExpiresAtUtc")
            End Set
        End Property
        
        ''' <summary>
        ''' A plain Boolean, always written, as False when not set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AllowRefresh() As Boolean
            Get
                Return Me.allowRefreshField
            End Get
            Set
                Me.allowRefreshField = value
                Me.RaisePropertyChanged("AllowRefresh")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Token request that sends an existing refresh token together with the inherited expiry and
    ''' refresh settings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRefreshRequest
        Inherits TokenRequestBase
        
        Private refreshTokenField As String
        
        ''' <summary>
        ''' Order numbers restart in each class; XmlSerializer writes the base class elements first,
        ''' so RefreshToken follows AllowRefresh even though its Order is 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property RefreshToken() As String
            Get
                Return Me.refreshTokenField
            End Get
            Set
                Me.refreshTokenField = value
                Me.RaisePropertyChanged("RefreshToken")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Token request that asks for a new token from a claim text, alongside the inherited expiry
    ''' and refresh settings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRequest
        Inherits TokenRequestBase
        
        Private claimTextField As String
        
        ''' <summary>
        ''' As with RefreshToken, this element comes after the three inherited ones; a Nothing value
        ''' leaves it out entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ClaimText() As String
            Get
                Return Me.claimTextField
            End Get
            Set
                Me.claimTextField = value
                Me.RaisePropertyChanged("ClaimText")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes one document to reach: its type, its id and two file-type settings, all written as
    ''' elements in the Order given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentAccessInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The enum fields are value types, so all three are always written, by member name as
        ''' XmlSerializer does for enums, even when never assigned.
        ''' </summary>
        Private documentTypeField As SystemDocumentType
        
        Private documentIdField As String
        
        Private allowedFileTypesField As DocumentAccessFileType
        
        Private fileTypeField As DocumentAccessFileType
        
        ''' <summary>
        ''' The document id alone does not pick the document; it is sent together with this type in
        ''' the same element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentType() As SystemDocumentType
            Get
                Return Me.documentTypeField
            End Get
            Set
                Me.documentTypeField = value
                Me.RaisePropertyChanged("DocumentType")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        ''' <summary>
        ''' Holds a set of permitted file types in the same enum used for FileType; this class keeps
        ''' the two values separate and does not check one against the other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AllowedFileTypes() As DocumentAccessFileType
            Get
                Return Me.allowedFileTypesField
            End Get
            Set
                Me.allowedFileTypesField = value
                Me.RaisePropertyChanged("AllowedFileTypes")
            End Set
        End Property
        
        ''' <summary>
        ''' The single file type chosen for this access; nothing in the setter checks it against
        ''' AllowedFileTypes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property FileType() As DocumentAccessFileType
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
                Me.RaisePropertyChanged("FileType")
            End Set
        End Property
        
        ''' <summary>
        ''' Every class that does not inherit from another in this namespace declares its own event
        ''' and raise method, so a handler attached to one object never sees changes on another.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
