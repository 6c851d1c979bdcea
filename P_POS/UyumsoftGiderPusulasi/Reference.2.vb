Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' Shared base for the two token requests, holding the expiry times and the refresh flag that
    ''' both send. The XmlInclude attributes let the XmlSerializer accept a TokenRequest or
    ''' TokenRefreshRequest wherever TokenRequestBase is the declared type, writing the concrete
    ''' class as an xsi:type. Removing either include makes serializing that subclass through a
    ''' base-typed member fail. The type name is qualified by the namespace in XmlTypeAttribute, and
    ''' all the types here use the same one. Changing it on one type alone makes that type's XML
    ''' stop matching its siblings.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRefreshRequest)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRequest)),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRequestBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Starts as Nothing, meaning no expiry has been set. The separate RefreshExpiresAtUtc
        ''' field lets the two deadlines differ.
        ''' </summary>
        Private expiresAtUtcField As System.Nullable(Of Date)
        
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' A plain Boolean, so it can never be absent. A new instance sends False unless a caller
        ''' sets it.
        ''' </summary>
        Private allowRefreshField As Boolean
        
        ''' <summary>
        ''' IsNullable:=true makes a Nothing value travel as an empty element marked xsi:nil rather
        ''' than being left out. Every serialized member in this class carries an Order, because the
        ''' XmlSerializer rejects a type where only some of its elements are ordered. A new member
        ''' added here must get the next number, 3.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property ExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                Me.expiresAtUtcField = value
                ' The notification is raised after the field is written, so a handler that reads
                ' ExpiresAtUtc sees the new value. It fires on every assignment, even when the
                ' same value is assigned again.
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same nil rule as ExpiresAtUtc. Nothing in this class checks that this time
        ''' falls after ExpiresAtUtc, or that either time is in UTC.
        ''' </summary>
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
        ''' Unlike the two dates, this element has no IsNullable setting, since a Boolean always has
        ''' a value to write.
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
        
        ''' <summary>
        ''' Each class here that implements INotifyPropertyChanged declares its own event.
        ''' Subclasses such as TokenRequest therefore raise this event, through the protected
        ''' helper, rather than one of their own.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The name passed in is a literal string written in each setter. Renaming a property
        ''' without updating its string leaves listeners watching a name that never fires.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' In Visual Basic, RaiseEvent does nothing when no handler is attached, so setters are
            ' harmless on an unobserved instance. When handlers are attached, they run
            ' synchronously on the thread that called the setter, before that setter returns.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a refresh token together with the inherited expiry fields and AllowRefresh flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRefreshRequest
        Inherits TokenRequestBase
        
        Private refreshTokenField As String
        
        ''' <summary>
        ''' Order numbering restarts at 0 in a derived class. The XmlSerializer writes the base
        ''' class's ordered elements first, then this one. So RefreshToken follows AllowRefresh in
        ''' the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property RefreshToken() As String
            Get
                Return Me.refreshTokenField
            End Get
            Set
                ' A Nothing token is left out of the XML entirely, since the element is not marked
                ' nullable.
                Me.refreshTokenField = value
                Me.RaisePropertyChanged("RefreshToken")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The other concrete token request: it adds ClaimText to the same inherited expiry fields and
    ''' flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRequest
        Inherits TokenRequestBase
        
        Private claimTextField As String
        
        ''' <summary>
        ''' Like RefreshToken, this is numbered 0 within its own class and is written after the base
        ''' elements. It is left out of the XML when Nothing.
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
    ''' Describes which document is being accessed and in which file form. It stands alone, with its
    ''' own change event, rather than inheriting from the entity classes below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentAccessInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private documentTypeField As SystemDocumentType
        
        Private documentIdField As String
        
        ''' <summary>
        ''' Stored separately from fileTypeField, though both fields share one type. No code here
        ''' requires FileType to be one of the AllowedFileTypes, so callers must keep the two
        ''' consistent themselves.
        ''' </summary>
        Private allowedFileTypesField As DocumentAccessFileType
        
        Private fileTypeField As DocumentAccessFileType
        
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
        
        ''' <summary>
        ''' A string identifier. When it is Nothing, the element is left out of the XML rather than
        ''' sent as nil.
        ''' </summary>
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
        ''' Order 3 makes FileType the last element written for this class. Any new member would
        ''' need Order 4 or higher.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is the same notification helper as in TokenRequestBase. Protected access lets
        ''' subclasses call it, but this class has none.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Abstract base that owns the change event for its subclasses, SmsProviderInfoAttribute
    ''' included. Inside this namespace the name Attribute resolves to this class, which inherits
    ''' Object rather than System.Attribute. Its XmlInclude lets a SmsProviderInfoAttribute be sent
    ''' where Attribute is declared. Because the class is MustInherit, XML typed as Attribute must
    ''' name a concrete subclass through xsi:type to be read back.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SmsProviderInfoAttribute)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public MustInherit Class Attribute
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This event is declared once here and inherited by every subclass.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Groups an SMS provider's type, name and Vkn value. It reports its changes through the event
    ''' it inherits from Attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SmsProviderInfoAttribute
        Inherits Attribute
        
        Private providerTypeField As SmsProviderType
        
        Private nameField As String
        
        Private vknField As String
        
        ''' <summary>
        ''' The class adds no elements of its own before this one, so the XML order is ProviderType,
        ''' Name, Vkn.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProviderType() As SmsProviderType
            Get
                Return Me.providerTypeField
            End Get
            Set
                Me.providerTypeField = value
                Me.RaisePropertyChanged("ProviderType")
            End Set
        End Property
        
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
        
        ''' <summary>
        ''' Kept as a string, so any leading zeros in the value are preserved. When it is Nothing,
        ''' the element is left out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Vkn() As String
            Get
                Return Me.vknField
            End Get
            Set
                Me.vknField = value
                Me.RaisePropertyChanged("Vkn")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One page of expense receipts plus the paging counters that describe it. Items travel as
    ''' child elements, while the four counters travel as XML attributes on the same element. None
    ''' of the counters is computed or checked here: each holds exactly what was set or received.
    ''' For example, TotalCount 45 with PageSize 20 does not force TotalPages to 3. Whether
    ''' PageIndex starts at 0 or 1 is also not fixed by this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfExpenseReceipt
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Starts as Nothing, not as an empty array, so a caller must check for Nothing before
        ''' looping over the receipts.
        ''' </summary>
        Private itemsField() As ExpenseReceipt
        
        Private pageIndexField As Integer
        
        Private pageSizeField As Integer
        
        Private totalCountField As Integer
        
        Private totalPagesField As Integer
        
        ''' <summary>
        ''' A named XmlElementAttribute on an array writes each receipt as its own Items element
        ''' directly under this element, with no wrapping list element. The setter replaces the
        ''' whole array and raises one notification. Changing an element inside the array raises
        ''' none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Items", Order:=0)>  _
        Public Property Items() As ExpenseReceipt()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        
        ''' <summary>
        ''' Members written as XML attributes need no Order, because ordering applies only to child
        ''' elements. That is why these four counters carry none.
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
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property TotalCount() As Integer
            Get
                Return Me.totalCountField
            End Get
            Set
                Me.totalCountField = value
                Me.RaisePropertyChanged("TotalCount")
            End Set
        End Property
        
        ''' <summary>
        ''' Set independently of TotalCount and PageSize, so the three can disagree. Code that pages
        ''' through results should decide which of them it trusts.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property TotalPages() As Integer
            Get
                Return Me.totalPagesField
            End Get
            Set
                Me.totalPagesField = value
                Me.RaisePropertyChanged("TotalPages")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' A change to any of the four counters or to Items is reported by name through this
        ''' helper.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One expense receipt: its identifiers, number, dates, type and status, counterparty,
    ''' currency, amounts and flags. It reaches EntityBase through EntityUpdatedHistory,
    ''' EntityCreateHistory and EntityBaseInt. None of those classes declares members, so the
    ''' elements listed here, numbered 0 to 16, are the only ones written. Its setters call the
    ''' RaisePropertyChanged it inherits from EntityBase, so all its notifications come from that
    ''' one event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceipt
        Inherits EntityUpdatedHistory
        
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        
        Private issueDateField As System.Nullable(Of Date)
        
        Private typeEnumField As ExpenseReceiptType
        
        ''' <summary>
        ''' The numeric status and statusEnumField are separate stores. Setting either one leaves
        ''' the other untouched, so the two can differ after any update.
        ''' </summary>
        Private statusField As Integer
        
        Private statusEnumField As ExpenseReceiptStatus
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        Private documentCurrencyCodeField As String
        
        ''' <summary>
        ''' Decimal amounts default to 0. A receipt read without these elements therefore shows
        ''' zero, and that cannot be told apart from a real zero.
        ''' </summary>
        Private payableAmountField As Decimal
        
        Private taxAmountField As Decimal
        
        Private localDocumentIdField As String
        
        Private isArchivedField As Boolean
        
        Private signedDateField As System.Nullable(Of Date)
        
        Private hashField As String
        
        Private isImportedField As Boolean
        
        Private isVerifiedField As Boolean
        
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
        ''' Follows the same nil rule as the token expiry dates: a Nothing date is written as an
        ''' xsi:nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
        Public Property IssueDate() As System.Nullable(Of Date)
            Get
                Return Me.issueDateField
            End Get
            Set
                Me.issueDateField = value
                Me.RaisePropertyChanged("IssueDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TypeEnum() As ExpenseReceiptType
            Get
                Return Me.typeEnumField
            End Get
            Set
                Me.typeEnumField = value
                Me.RaisePropertyChanged("TypeEnum")
            End Set
        End Property
        
        ''' <summary>
        ''' The raw integer form of the status. It travels as its own element, just before
        ''' StatusEnum.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property
        
        ''' <summary>
        ''' A distinct element from Status. A maintainer switching between the two must decide which
        ''' one the rest of the program reads.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property StatusEnum() As ExpenseReceiptStatus
            Get
                Return Me.statusEnumField
            End Get
            Set
                Me.statusEnumField = value
                Me.RaisePropertyChanged("StatusEnum")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property TargetTitle() As String
            Get
                Return Me.targetTitleField
            End Get
            Set
                Me.targetTitleField = value
                Me.RaisePropertyChanged("TargetTitle")
            End Set
        End Property
        
        ''' <summary>
        ''' Holds the counterparty identifier as a string, next to TargetTitle. No length or format
        ''' check is applied here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property TargetVknTckn() As String
            Get
                Return Me.targetVknTcknField
            End Get
            Set
                Me.targetVknTcknField = value
                Me.RaisePropertyChanged("TargetVknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property DocumentCurrencyCode() As String
            Get
                Return Me.documentCurrencyCodeField
            End Get
            Set
                Me.documentCurrencyCodeField = value
                Me.RaisePropertyChanged("DocumentCurrencyCode")
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here requires TaxAmount to be part of or less than PayableAmount. Both values
        ''' are passed through as they are set or received.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property PayableAmount() As Decimal
            Get
                Return Me.payableAmountField
            End Get
            Set
                Me.payableAmountField = value
                Me.RaisePropertyChanged("PayableAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TaxAmount() As Decimal
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
                Me.RaisePropertyChanged("TaxAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property IsArchived() As Boolean
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike IssueDate, this may legitimately stay Nothing while the receipt is unsigned. In
        ''' that case it is sent as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
        Public Property SignedDate() As System.Nullable(Of Date)
            Get
                Return Me.signedDateField
            End Get
            Set
                Me.signedDateField = value
                Me.RaisePropertyChanged("SignedDate")
            End Set
        End Property
        
        ''' <summary>
        ''' A plain string held as given. It is neither computed nor compared to the receipt's
        ''' content anywhere here.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Hash() As String
            Get
                Return Me.hashField
            End Get
            Set
                Me.hashField = value
                Me.RaisePropertyChanged("Hash")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property IsImported() As Boolean
            Get
                Return Me.isImportedField
            End Get
            Set
                Me.isImportedField = value
                Me.RaisePropertyChanged("IsImported")
            End Set
        End Property
        
        ''' <summary>
        ''' The highest Order in this class. A new element added to ExpenseReceipt would take 17.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property IsVerified() As Boolean
            Get
                Return Me.isVerifiedField
            End Get
            Set
                Me.isVerifiedField = value
                Me.RaisePropertyChanged("IsVerified")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An abstract link in the entity chain with no members of its own. Its XmlInclude list names
    ''' the concrete types the serializer must recognize where EntityUpdatedHistory is the declared
    ''' type. Each class in the chain repeats the includes for its descendants, because the
    ''' serializer only knows about subclasses listed on the declared type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation))>  _
    Public MustInherit Class EntityUpdatedHistory
        Inherits EntityCreateHistory
    End Class
    
    ''' <summary>
    ''' Abstract and empty, like EntityUpdatedHistory, so any XML typed as this class must carry an
    ''' xsi:type naming a listed concrete subclass. Its list adds UserAccessToken and
    ''' ProductInformationRequest to the descendants of EntityUpdatedHistory.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public MustInherit Class EntityCreateHistory
        Inherits EntityBaseInt
    End Class
    
    ''' <summary>
    ''' Not MustInherit, so an instance of this class itself can be created and serialized, although
    ''' it adds no elements. Its include list adds CustomerCreditInfo to the types named on
    ''' EntityCreateHistory.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBaseInt
        Inherits EntityBase
    End Class
    
    ''' <summary>
    ''' Root of the entity chain. It owns the single change event and the notification helper that
    ''' every entity subclass calls. Its include list is the widest in the chain, covering every
    ''' descendant named below it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityBaseInt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Shared by the whole chain, so a listener on an ExpenseReceipt receives notifications
        ''' through this one event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every ExpenseReceipt setter ends up here, passing its own literal property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
