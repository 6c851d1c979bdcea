Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' Defines the XML data contracts for the expense-receipt service: a Response base with a
    ''' success flag and message, DateResponse for a date result, and request objects for paging,
    ''' filtering, cancelling receipts and reporting application usage. Every class raises
    ''' PropertyChanged from each setter, so the objects can be bound to UI. XmlSerializer maps
    ''' simple scalars to XML attributes and the filter criteria to ordered child elements. The
    ''' XmlInclude lists on the base classes let derived types be written and read through a
    ''' base-typed reference. PagedExpenseReceiptFilterContext stacks on FilterablePagedQueryContext
    ''' and PagedQueryContext, so one filter object carries page settings, a text filter and receipt
    ''' criteria together.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DateResponse
        Inherits Response
        
        ''' <summary>
        ''' Holds Date.MinValue until set, and keeps it if the reply has no Value attribute. A
        ''' MinValue here therefore cannot be told apart from a missing attribute.
        ''' </summary>
        Private valueField As Date
        
        ''' <summary>
        ''' Written as an attribute in xs:dateTime form, and XmlSerializer keeps the Date's Kind: a
        ''' UTC value ends in Z, a local value carries its offset, and an unspecified value has
        ''' neither.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Date
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                ' Raised on every assignment, including when XmlSerializer fills the object while
                ' reading a reply.
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Base of every reply type. The XmlInclude list names each derived class so XmlSerializer can
    ''' write and accept xsi:type for them when the declared type is Response. A new derived reply
    ''' type missing from this list fails to serialize through a Response reference.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfSmsProviderInfoAttribute)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceiptStatusWithLogInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfPagedResponseOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceiptStatusInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptInfoResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfHtmlViewResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptIdentityResponse)),  _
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
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' False by default, so a reply without an IsSucceded attribute reads as a failure.
        ''' </summary>
        Private isSuccededField As Boolean
        
        ''' <summary>
        ''' Nothing when the reply carries no Message attribute.
        ''' </summary>
        Private messageField As String
        
        ''' <summary>
        ''' The property name, spelling included, is the attribute name on the wire. Correcting the
        ''' spelling would leave IsSucceded False on every reply, since the attribute would no
        ''' longer be found.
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
        ''' Each root class declares its own event. In VB only the declaring class can raise an
        ''' event, so derived classes raise it through RaisePropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so unbound objects pay little for
        ''' it. The name passed in is not checked against real property names.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Root of the paging contexts. Its XmlInclude entries let a FilterablePagedQueryContext or
    ''' PagedExpenseReceiptFilterContext be sent where a PagedQueryContext is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FilterablePagedQueryContext)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class PagedQueryContext
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Zero until set. No range check is made, so negative or too-large page numbers reach the
        ''' service unchanged.
        ''' </summary>
        Private pageIndexField As Integer
        
        ''' <summary>
        ''' Zero until set, so an unset PageSize is sent as 0; how 0 is treated is decided by the
        ''' service, not here.
        ''' </summary>
        Private pageSizeField As Integer
        
        ''' <summary>
        ''' PageIndex and PageSize are non-nullable attributes. They are therefore always written,
        ''' default or not, and their position relative to the derived classes' elements does not
        ''' matter.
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
        
        ''' <summary>
        ''' Protected so the setters of FilterablePagedQueryContext and
        ''' PagedExpenseReceiptFilterContext can raise the one PropertyChanged event declared here.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds one free-text Filter to the paging attributes. Its XmlInclude entry lets the subclass
    ''' travel through this type as well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class FilterablePagedQueryContext
        Inherits PagedQueryContext
        
        ''' <summary>
        ''' Nothing by default. A Nothing filter is left out of the XML entirely rather than sent as
        ''' an empty element.
        ''' </summary>
        Private filterField As String
        
        ''' <summary>
        ''' Order 0 counts within this class only. XmlSerializer writes base-class elements first,
        ''' so Filter always precedes the receipt criteria of the subclass, whose own numbering
        ''' starts again at 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Filter() As String
            Get
                Return Me.filterField
            End Get
            Set
                Me.filterField = value
                Me.RaisePropertyChanged("Filter")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Full search request for expense receipts. After Filter, its fifteen elements are written in
    ''' their Order numbers, DocumentId first and Ascending last. Every criterion can be left unset
    ''' except Ascending, which always has a value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedExpenseReceiptFilterContext
        Inherits FilterablePagedQueryContext
        
        ''' <summary>
        ''' DocumentId, ExpenseReceiptNumber, TargetTitle and TargetVknTckn are plain strings
        ''' without IsNullable. A Nothing value is simply left out of the XML, unlike the nullable
        ''' fields, which send a nil element.
        ''' </summary>
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        
        ''' <summary>
        ''' Nullable, so a filter can carry no type. Because the property is marked IsNullable,
        ''' Nothing is sent as an element with xsi:nil rather than omitted.
        ''' </summary>
        Private typeField? As ExpenseReceiptType
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        ''' <summary>
        ''' The field and property spelling is kept because it fixes the element name on the wire.
        ''' Each of the four date bounds can be set or left Nothing on its own.
        ''' </summary>
        Private creationSartDateField? As Date
        
        Private creationEndDateField? As Date
        
        Private documentStartDateField? As Date
        
        Private documentEndDateField? As Date
        
        ''' <summary>
        ''' Statuses and StatusesNot hold raw integer codes, not an enum, so this class checks them
        ''' against no list of known statuses.
        ''' </summary>
        Private statusesField() As Integer
        
        Private statusesNotField() As Integer
        
        Private idListField() As String
        
        ''' <summary>
        ''' Three-state, unlike the plain Boolean Ascending: Nothing is sent as a nil element, while
        ''' True and False are sent as values.
        ''' </summary>
        Private isArchivedField? As Boolean
        
        ''' <summary>
        ''' Free text; this class does not check that it names a real column.
        ''' </summary>
        Private sortedColumnField As String
        
        ''' <summary>
        ''' A plain Boolean, so it is always written and defaults to False. A caller that sets only
        ''' SortedColumn still sends Ascending as False.
        ''' </summary>
        Private ascendingField As Boolean
        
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
        Public Property ExpenseReceiptNumber() As String
            Get
                Return Me.expenseReceiptNumberField
            End Get
            Set
                Me.expenseReceiptNumberField = value
                Me.RaisePropertyChanged("ExpenseReceiptNumber")
            End Set
        End Property
        
        ''' <summary>
        ''' Type is bracketed because it is a VB keyword; the brackets do not appear in the XML
        ''' element name.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=2)>  _
        Public Property [Type]() As Nullable(Of ExpenseReceiptType)
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TargetTitle() As String
            Get
                Return Me.targetTitleField
            End Get
            Set
                Me.targetTitleField = value
                Me.RaisePropertyChanged("TargetTitle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property TargetVknTckn() As String
            Get
                Return Me.targetVknTcknField
            End Get
            Set
                Me.targetVknTcknField = value
                Me.RaisePropertyChanged("TargetVknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=5)>  _
        Public Property CreationSartDate() As Nullable(Of Date)
            Get
                Return Me.creationSartDateField
            End Get
            Set
                Me.creationSartDateField = value
                Me.RaisePropertyChanged("CreationSartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=6)>  _
        Public Property CreationEndDate() As Nullable(Of Date)
            Get
                Return Me.creationEndDateField
            End Get
            Set
                Me.creationEndDateField = value
                Me.RaisePropertyChanged("CreationEndDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=7)>  _
        Public Property DocumentStartDate() As Nullable(Of Date)
            Get
                Return Me.documentStartDateField
            End Get
            Set
                Me.documentStartDateField = value
                Me.RaisePropertyChanged("DocumentStartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=8)>  _
        Public Property DocumentEndDate() As Nullable(Of Date)
            Get
                Return Me.documentEndDateField
            End Get
            Set
                Me.documentEndDateField = value
                Me.RaisePropertyChanged("DocumentEndDate")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as flat repeated elements with no wrapper: Statuses = {1, 3} becomes two
        ''' Statuses elements holding 1 and 3. A Nothing array and an empty array both produce no
        ''' elements, so the service receives the same thing in both cases.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Statuses", Order:=9)>  _
        Public Property Statuses() As Integer()
            Get
                Return Me.statusesField
            End Get
            Set
                Me.statusesField = value
                Me.RaisePropertyChanged("Statuses")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("StatusesNot", Order:=10)>  _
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
        ''' Flattens the same way, one IdList element per id string, so a Nothing list and an empty
        ''' list also look alike on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("IdList", Order:=11)>  _
        Public Property IdList() As String()
            Get
                Return Me.idListField
            End Get
            Set
                Me.idListField = value
                Me.RaisePropertyChanged("IdList")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=12)>  _
        Public Property IsArchived() As Nullable(Of Boolean)
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property SortedColumn() As String
            Get
                Return Me.sortedColumnField
            End Get
            Set
                Me.sortedColumnField = value
                Me.RaisePropertyChanged("SortedColumn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Ascending() As Boolean
            Get
                Return Me.ascendingField
            End Get
            Set
                Me.ascendingField = value
                Me.RaisePropertyChanged("Ascending")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Both values are attributes of one element. DocumentId is left out when Nothing, but
    ''' CancelDate is a plain Date and is always written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptCancellationContext
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private documentIdField As String
        
        ''' <summary>
        ''' Date.MinValue until set, and sent as that value if the caller never sets it.
        ''' </summary>
        Private cancelDateField As Date
        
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
        
        ''' <summary>
        ''' Uses the same Kind-dependent dateTime form as DateResponse.Value, so set an explicit
        ''' Kind to control whether an offset is sent.
        ''' </summary>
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Four optional string elements written in Order 0 to 3. Any left as Nothing is omitted, so an
    ''' empty model serializes to an element with no children.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationUsageModel
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private operatingSystemField As String
        
        ''' <summary>
        ''' The three AdditionalData slots carry no fixed meaning in this class, and each string is
        ''' sent exactly as given.
        ''' </summary>
        Private additionalData1Field As String
        
        Private additionalData2Field As String
        
        Private additionalData3Field As String
        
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
        
        ''' <summary>
        ''' Response, PagedQueryContext, ExpenseReceiptCancellationContext and this class share no
        ''' base class, so each declares its own event and raiser with the same body.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
