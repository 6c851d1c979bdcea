Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace GarteviaAdisyon
    
    ''' <summary>
    ''' Pairs a source bill with its copy by carrying both identifiers as XML attributes. Unlike the
    ''' entity classes below, it inherits Object directly and declares its own change event, so a
    ''' change to how EntityBase raises notifications does not reach it. Serializable allows binary
    ''' serialization, DebuggerStepThrough makes the debugger step over these one-line accessors,
    ''' and DesignerCategory("code") keeps Visual Studio from opening the class in a component
    ''' designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ClonedGuestCheckInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept as a plain string that the class never parses or checks, so a null or empty
        ''' identifier passes through unchanged.
        ''' </summary>
        Private sourceGuestCheckIdField As String
        
        Private clonedGuestCheckIdField As String
        
        ''' <summary>
        ''' XmlAttribute writes the value as an attribute of this object's element, not as a child
        ''' element, so a Nothing value is left out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SourceGuestCheckId() As String
            Get
                Return Me.sourceGuestCheckIdField
            End Get
            Set
                ' The field is assigned before the event is raised so that a handler reading the
                ' property sees the new value.
                Me.sourceGuestCheckIdField = value
                ' There is no equality check, so assigning the same identifier again still raises
                ' PropertyChanged.
                Me.RaisePropertyChanged("SourceGuestCheckId")
            End Set
        End Property
        
        ''' <summary>
        ''' Set independently of SourceGuestCheckId; nothing here ties the two together or checks
        ''' that they differ.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ClonedGuestCheckId() As String
            Get
                Return Me.clonedGuestCheckIdField
            End Get
            Set
                Me.clonedGuestCheckIdField = value
                Me.RaisePropertyChanged("ClonedGuestCheckId")
            End Set
        End Property
        
        ''' <summary>
        ''' Each instance carries its own handler list, filled by subscribers such as Windows Forms
        ''' bindings and fired by every setter above.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters also work on objects
        ''' nobody listens to, such as one being filled in by the deserializer. The name passed must
        ''' match the property name exactly, or handlers that filter by name miss the change, so
        ''' renaming a property means renaming its string as well.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One page of bills sent by the service with its paging figures. Items is the only child
    ''' element; the four counters are attributes on the same element. The class stores these values
    ''' and derives none of them from the others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfGuestCheck
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The Items setter replaces the whole array reference, so changing an element inside the
        ''' array raises no notification.
        ''' </summary>
        Private itemsField() As GuestCheck
        
        Private pageIndexField As Integer
        
        Private pageSizeField As Integer
        
        Private totalCountField As Integer
        
        Private totalPagesField As Integer
        
        ''' <summary>
        ''' XmlElement on an array writes each bill as its own Items element with no wrapper around
        ''' them; three bills, for example, give three sibling Items elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Items", Order:=0)>  _
        Public Property Items() As GuestCheck()
            Get
                Return Me.itemsField
            End Get
            Set
                ' A binding that must see a new list needs a new array assigned here, because
                ' edits to the existing array pass unnoticed.
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an integer attribute. If the service omits it, the field keeps its default of
        ''' 0, so a missing value cannot be told apart from an explicit 0.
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
        ''' Taken as sent. Nothing here compares it with the length of Items, which may be shorter,
        ''' for example on a last page.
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
        
        ''' <summary>
        ''' No arithmetic happens in this class. TotalCount 45 with PageSize 20 implies 3 pages, but
        ''' TotalPages only reads 3 if the service sent 3.
        ''' </summary>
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
        ''' Stored independently of the other counters. A loop over pages should treat it as the
        ''' service's figure and not recompute it here.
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
        
        ''' <summary>
        ''' Same per-instance event pattern as in ClonedGuestCheckInfo. It is separate from
        ''' EntityBase because this class is not an entity.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Behaves like the other raisers in this namespace; the string must equal the property
        ''' name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A single bill as the service reports it: identifiers, number, status, counterpart, server
    ''' and table strings, currency and amounts, archive and import flags, a hash and table times.
    ''' It has no event of its own; every setter calls the RaisePropertyChanged that EntityBase
    ''' supplies through EntityUpdatedHistory, EntityCreateHistory and EntityBaseInt. Those
    ''' intermediate classes add no members, so the bill's XML content is only the twenty elements
    ''' below, written in their Order sequence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheck
        Inherits EntityUpdatedHistory
        
        ''' <summary>
        ''' A plain Date, not nullable. If the element is absent, the field stays at Date.MinValue,
        ''' which sorts before any real date. The UTC in the name is not enforced; DateTime.Kind is
        ''' whatever the deserializer or caller supplies.
        ''' </summary>
        Private createDateUtcField As Date
        
        Private documentIdField As String
        
        Private guestCheckNumberField As String
        
        ''' <summary>
        ''' Nullable and mapped with IsNullable:=True. A Nothing value is written as an empty
        ''' element marked xsi:nil instead of being left out, and such an element reads back as
        ''' Nothing.
        ''' </summary>
        Private issueDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' The integer Status and StatusEnum are separate fields. Each setter changes only its own
        ''' field, so the two can disagree unless both are set.
        ''' </summary>
        Private statusField As Integer
        
        Private statusEnumField As GuestCheckStatus
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        Private serverField As String
        
        Private tableField As String
        
        Private documentCurrencyCodeField As String
        
        ''' <summary>
        ''' Decimal keeps amounts exact. TaxAmount is not derived from PayableAmount, and neither is
        ''' checked against the other or against DocumentCurrencyCode.
        ''' </summary>
        Private payableAmountField As Decimal
        
        Private taxAmountField As Decimal
        
        ''' <summary>
        ''' Held apart from DocumentId; setting either one leaves the other unchanged.
        ''' </summary>
        Private localDocumentIdField As String
        
        Private isArchivedField As Boolean
        
        Private signedDateField As System.Nullable(Of Date)
        
        Private hashField As String
        
        Private isImportedField As Boolean
        
        Private tableOpenDateField As System.Nullable(Of Date)
        
        Private tableCloseDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' XmlSerializer requires an Order on every element-mapped member once any member has one,
        ''' so a property added to this class needs its own Order value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CreateDateUtc() As Date
            Get
                Return Me.createDateUtcField
            End Get
            Set
                Me.createDateUtcField = value
                Me.RaisePropertyChanged("CreateDateUtc")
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property GuestCheckNumber() As String
            Get
                Return Me.guestCheckNumberField
            End Get
            Set
                Me.guestCheckNumberField = value
                Me.RaisePropertyChanged("GuestCheckNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property IssueDate() As System.Nullable(Of Date)
            Get
                Return Me.issueDateField
            End Get
            Set
                Me.issueDateField = value
                Me.RaisePropertyChanged("IssueDate")
            End Set
        End Property
        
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
        ''' Written by XmlSerializer as the name of the enum member. Element text that matches no
        ''' member of GuestCheckStatus makes deserialization throw.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property StatusEnum() As GuestCheckStatus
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
        ''' Free text with no length or character check in this class.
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
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
                Me.RaisePropertyChanged("Server")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Table() As String
            Get
                Return Me.tableField
            End Get
            Set
                Me.tableField = value
                Me.RaisePropertyChanged("Table")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property DocumentCurrencyCode() As String
            Get
                Return Me.documentCurrencyCodeField
            End Get
            Set
                Me.documentCurrencyCodeField = value
                Me.RaisePropertyChanged("DocumentCurrencyCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property PayableAmount() As Decimal
            Get
                Return Me.payableAmountField
            End Get
            Set
                Me.payableAmountField = value
                Me.RaisePropertyChanged("PayableAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property TaxAmount() As Decimal
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
                Me.RaisePropertyChanged("TaxAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean elements that are absent leave the field at False; the same holds for
        ''' IsImported.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property IsArchived() As Boolean
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=15)>  _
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
        ''' The hash is only stored and passed on. Nothing here computes or compares it, so changing
        ''' other fields leaves it as it was.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property Hash() As String
            Get
                Return Me.hashField
            End Get
            Set
                Me.hashField = value
                Me.RaisePropertyChanged("Hash")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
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
        ''' TableOpenDate and TableCloseDate are independent nullable values. Nothing checks that
        ''' the close time comes after the open time.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=18)>  _
        Public Property TableOpenDate() As System.Nullable(Of Date)
            Get
                Return Me.tableOpenDateField
            End Get
            Set
                Me.tableOpenDateField = value
                Me.RaisePropertyChanged("TableOpenDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=19)>  _
        Public Property TableCloseDate() As System.Nullable(Of Date)
            Get
                Return Me.tableCloseDateField
            End Get
            Set
                Me.tableCloseDateField = value
                Me.RaisePropertyChanged("TableCloseDate")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An abstract layer with no members of its own. The XmlInclude list names its derived types so
    ''' that XmlSerializer writes and accepts an xsi:type for them when a member declared as this
    ''' type holds, for example, a GuestCheck. A new subclass missing from the list cannot be
    ''' serialized through this base type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheck)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation))>  _
    Public MustInherit Class EntityUpdatedHistory
        Inherits EntityCreateHistory
        
    End Class
    
    ''' <summary>
    ''' Also names UserAccessToken and ProductInformationRequest, which derive from it directly. It
    ''' repeats the deeper types because XmlSerializer reads the includes from the declared type it
    ''' starts from.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheck)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public MustInherit Class EntityCreateHistory
        Inherits EntityBaseInt
        
    End Class
    
    ''' <summary>
    ''' Not MustInherit, so it can be created and serialized on its own. CustomerCreditInfo derives
    ''' from it directly, and the list again repeats every descendant.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheck)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBaseInt
        Inherits EntityBase
        
    End Class
    
    ''' <summary>
    ''' Root of the entity hierarchy. It is the only place in the hierarchy that holds the change
    ''' event and its raiser, so every entity setter in this namespace notifies through the code
    ''' here. The include list covers every descendant so that any of them can be read or written
    ''' where EntityBase is the declared type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityBaseInt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(GuestCheck)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' One handler list per instance, shared by all properties of whatever derived class the
        ''' object is.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that only derived classes call it. Its behaviour matches the separate
        ''' copies in ClonedGuestCheckInfo and PagedResponseOfGuestCheck.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A customer's credit record for one product: contract dates, credit counts, usage and
    ''' purchase flags, and a quantity unit. The class only stores values as received. Credits,
    ''' CalculatedCredits, TunedUsage and IsNeedToBuy are not computed from one another here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerCreditInfo
        Inherits EntityBaseInt
        
        ''' <summary>
        ''' Stored as given, with no format check.
        ''' </summary>
        Private vknTcknField As String
        
        Private productField As String
        
        ''' <summary>
        ''' A bare integer whose values this class does not interpret.
        ''' </summary>
        Private typeIdField As Integer
        
        ''' <summary>
        ''' Nullable contract start; Nothing is written as a nil element. No check here keeps the
        ''' start before ContractEndDate.
        ''' </summary>
        Private contractStartDateField As System.Nullable(Of Date)
        
        Private contractEndDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' A plain Integer; nothing here stops it from being negative or from differing from
        ''' CalculatedCredits.
        ''' </summary>
        Private creditsField As Integer
        
        ''' <summary>
        ''' Nullable; Nothing is written as a nil element and read back as Nothing.
        ''' </summary>
        Private maxFreeDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' Holds the quantity exactly as the service sends it, without checking it against Credits.
        ''' </summary>
        Private lastBuyedQuantityField As Integer
        
        ''' <summary>
        ''' Set only from outside; reading True here reflects the sender's view, not a calculation
        ''' in this class. Like IsPrepaid, it is False when the element is absent.
        ''' </summary>
        Private isNeedToBuyField As Boolean
        
        Private isPrepaidField As Boolean
        
        Private tunedUsageField As Integer
        
        ''' <summary>
        ''' Setting Credits leaves this value as it was; each of the two must be assigned on its
        ''' own.
        ''' </summary>
        Private calculatedCreditsField As Integer
        
        ''' <summary>
        ''' Written as the QuantityUnitType member name; a name that is not in the enum makes
        ''' reading fail.
        ''' </summary>
        Private quantityUnitEnumField As QuantityUnitType
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property VknTckn() As String
            Get
                Return Me.vknTcknField
            End Get
            Set
                Me.vknTcknField = value
                Me.RaisePropertyChanged("VknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Product() As String
            Get
                Return Me.productField
            End Get
            Set
                Me.productField = value
                Me.RaisePropertyChanged("Product")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TypeId() As Integer
            Get
                Return Me.typeIdField
            End Get
            Set
                Me.typeIdField = value
                Me.RaisePropertyChanged("TypeId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property ContractStartDate() As System.Nullable(Of Date)
            Get
                Return Me.contractStartDateField
            End Get
            Set
                Me.contractStartDateField = value
                Me.RaisePropertyChanged("ContractStartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property ContractEndDate() As System.Nullable(Of Date)
            Get
                Return Me.contractEndDateField
            End Get
            Set
                Me.contractEndDateField = value
                Me.RaisePropertyChanged("ContractEndDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Credits() As Integer
            Get
                Return Me.creditsField
            End Get
            Set
                Me.creditsField = value
                Me.RaisePropertyChanged("Credits")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=6)>  _
        Public Property MaxFreeDate() As System.Nullable(Of Date)
            Get
                Return Me.maxFreeDateField
            End Get
            Set
                Me.maxFreeDateField = value
                Me.RaisePropertyChanged("MaxFreeDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LastBuyedQuantity() As Integer
            Get
                Return Me.lastBuyedQuantityField
            End Get
            Set
                Me.lastBuyedQuantityField = value
                Me.RaisePropertyChanged("LastBuyedQuantity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property IsNeedToBuy() As Boolean
            Get
                Return Me.isNeedToBuyField
            End Get
            Set
                Me.isNeedToBuyField = value
                Me.RaisePropertyChanged("IsNeedToBuy")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property IsPrepaid() As Boolean
            Get
                Return Me.isPrepaidField
            End Get
            Set
                Me.isPrepaidField = value
                Me.RaisePropertyChanged("IsPrepaid")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TunedUsage() As Integer
            Get
                Return Me.tunedUsageField
            End Get
            Set
                Me.tunedUsageField = value
                Me.RaisePropertyChanged("TunedUsage")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CalculatedCredits() As Integer
            Get
                Return Me.calculatedCreditsField
            End Get
            Set
                Me.calculatedCreditsField = value
                Me.RaisePropertyChanged("CalculatedCredits")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property QuantityUnitEnum() As QuantityUnitType
            Get
                Return Me.quantityUnitEnumField
            End Get
            Set
                Me.quantityUnitEnumField = value
                Me.RaisePropertyChanged("QuantityUnitEnum")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An access token issued by the service, with its expiry, a claim string and an optional
    ''' refresh token. The class never checks expiry or validity; callers must compare the times
    ''' themselves.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAccessToken
        Inherits EntityCreateHistory
        
        ''' <summary>
        ''' A plain string. Because the class is Serializable, the token is included wherever an
        ''' instance is serialized.
        ''' </summary>
        Private tokenField As String
        
        ''' <summary>
        ''' Not nullable. A missing element leaves Date.MinValue, earlier than any real time, so a
        ''' comparison with the current time finds such a token already past its expiry.
        ''' </summary>
        Private expiresAtUtcField As Date
        
        ''' <summary>
        ''' Carried as opaque text; nothing here parses the claims.
        ''' </summary>
        Private claimTextField As String
        
        ''' <summary>
        ''' Null strings are left out of the XML output, so an absent refresh token simply produces
        ''' no element.
        ''' </summary>
        Private refreshTokenField As String
        
        ''' <summary>
        ''' Nothing means no refresh expiry was sent. It is written as a nil element, unlike a null
        ''' RefreshToken, which is omitted.
        ''' </summary>
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
                Me.RaisePropertyChanged("Token")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ExpiresAtUtc() As Date
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                Me.expiresAtUtcField = value
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ClaimText() As String
            Get
                Return Me.claimTextField
            End Get
            Set
                Me.claimTextField = value
                Me.RaisePropertyChanged("ClaimText")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property RefreshToken() As String
            Get
                Return Me.refreshTokenField
            End Get
            Set
                Me.refreshTokenField = value
                Me.RaisePropertyChanged("RefreshToken")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property RefreshExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.refreshExpiresAtUtcField
            End Get
            Set
                Me.refreshExpiresAtUtcField = value
                Me.RaisePropertyChanged("RefreshExpiresAtUtc")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A request for information about a product: a product type, an optional date, and a contact
    ''' name, phone number and email. It derives from EntityCreateHistory, and its setters notify
    ''' through EntityBase.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ProductInformationRequest
        Inherits EntityCreateHistory
        
        ''' <summary>
        ''' Written as the ProductType member name; text that matches no member makes
        ''' deserialization throw.
        ''' </summary>
        Private productTypeEnumField As ProductType
        
        Private dateField As System.Nullable(Of Date)
        
        Private nameField As String
        
        Private phoneNumberField As String
        
        Private emailAddressField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProductTypeEnum() As ProductType
            Get
                Return Me.productTypeEnumField
            End Get
            Set
                Me.productTypeEnumField = value
                Me.RaisePropertyChanged("ProductTypeEnum")
            End Set
        End Property
        
        ''' <summary>
        ''' Brackets are needed because Date is a Visual Basic keyword. The XML element name is
        ''' still plain Date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
        Public Property [Date]() As System.Nullable(Of Date)
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
                ' The notification name is written without brackets, matching the property name
                ' that bindings see.
                Me.RaisePropertyChanged("Date")
            End Set
        End Property
        
        ''' <summary>
        ''' Name, PhoneNumber and EmailAddress are not validated here. Empty or malformed text
        ''' passes through, and a Nothing value is left out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
                Me.RaisePropertyChanged("Name")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
                Me.RaisePropertyChanged("PhoneNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EmailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
                Me.RaisePropertyChanged("EmailAddress")
            End Set
        End Property
    End Class
    
End Namespace
