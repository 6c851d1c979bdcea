Option Strict On
Option Explicit On


Namespace UyumsoftService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRefreshRequest)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenRequest)),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TokenRequestBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' TokenRequestBase carries the expiry and refresh settings shared by both token request
        ''' shapes. The XmlInclude attributes on the class let the serializer accept a
        ''' TokenRefreshRequest or TokenRequest wherever this base type is declared, and it writes
        ''' an xsi:type to tell them apart. A Nothing here means no expiry value was given.
        ''' </summary>
        Private expiresAtUtcField As System.Nullable(Of Date)
        
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        Private allowRefreshField As Boolean
        
        ''' <summary>
        ''' IsNullable makes a Nothing value go out as an empty element marked xsi:nil="true"
        ''' instead of being dropped, so the element is always present. Every element member in this
        ''' class has an Order, and the serializer rejects a type where only some members have one,
        ''' so any new element property needs an Order too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property ExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                ' The field is stored before the notification is raised, so a handler that reads
                ' ExpiresAtUtc inside its callback sees the new value.
                Me.expiresAtUtcField = value
                ' The notification fires on every set, even when the new value equals the old one.
                ' It also fires when the serializer fills the object while reading a response,
                ' since it assigns through these public setters.
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        ''' <summary>
        ''' This uses the same nil handling as ExpiresAtUtc: a Nothing refresh expiry still writes
        ''' the element, as nil, in second position.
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
        ''' As a plain Boolean, AllowRefresh cannot be missing. A new request writes False unless it
        ''' is set, and an absent element on read leaves the default False.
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
        ''' Visual Basic keeps the subscribers of this event in the hidden field
        ''' PropertyChangedEvent, which RaisePropertyChanged reads directly.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is Protected so derived request types raise notifications through this one event
        ''' rather than declaring their own. The property name is passed as a string, which must
        ''' match the property's name exactly for bound listeners to refresh it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate into a local first means a subscriber removed on another thread
            ' between the test and the call cannot leave a null delegate to invoke.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                ' Handlers run synchronously inside the setter, so an exception from a handler
                ' propagates out of the property assignment after the field has already changed.
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class TokenRefreshRequest
        Inherits TokenRequestBase
        
        ''' <summary>
        ''' TokenRefreshRequest adds only the refresh token. Its Order numbering restarts at 0
        ''' because base-class elements are written first, so RefreshToken follows AllowRefresh in
        ''' the XML.
        ''' </summary>
        Private refreshTokenField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property RefreshToken() As String
            Get
                Return Me.refreshTokenField
            End Get
            Set
                Me.refreshTokenField = value
                ' This calls the inherited RaisePropertyChanged, so listeners subscribed through
                ' the base class's PropertyChanged event see this change too.
                Me.RaisePropertyChanged("RefreshToken")
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class TokenRequest
        Inherits TokenRequestBase
        
        ''' <summary>
        ''' TokenRequest carries ClaimText in place of a refresh token. Because each subclass
        ''' declares only its own field, a request object holds either a claim text or a refresh
        ''' token, never both.
        ''' </summary>
        Private claimTextField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ClaimText() As String
            Get
                Return Me.claimTextField
            End Get
            Set
                ' A Nothing claim text omits the element entirely, since this element is not
                ' marked nullable.
                Me.claimTextField = value
                Me.RaisePropertyChanged("ClaimText")
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class DocumentAccessInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' DocumentAccessInfo names one document and the file types tied to it. Its enum fields
        ''' start at their zero value and, being value types, are always written.
        ''' </summary>
        Private documentTypeField As SystemDocumentType
        
        Private documentIdField As String
        
        ''' <summary>
        ''' AllowedFileTypes and FileType share one enum type, so the same values describe both
        ''' fields. Nothing in this class checks that FileType is among AllowedFileTypes.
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
        ''' DocumentId is a plain string. A Nothing value drops the element, which otherwise sits
        ''' between DocumentType and AllowedFileTypes as Order 1.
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
        ''' This uses the same handler-copy pattern as TokenRequestBase. Each data class keeps its
        ''' own copy of the method because these classes do not share a base.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class InvoiceBatchOperationResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' InvoiceBatchOperationResult holds a position, an identity, a status and an optional
        ''' error text. Index is an Integer that defaults to 0 when its element is absent, so a 0
        ''' cannot by itself be told apart from a missing value.
        ''' </summary>
        Private indexField As Integer
        
        Private identityField As InvoiceIdentity
        
        Private statusCodeField As InvoiceBatchOperationStatusCode
        
        Private errorMessageField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Index() As Integer
            Get
                Return Me.indexField
            End Get
            Set
                Me.indexField = value
                Me.RaisePropertyChanged("Index")
            End Set
        End Property
        
        ''' <summary>
        ''' Identity is a reference to an InvoiceIdentity. When the element is absent it stays
        ''' Nothing, so readers must test it before reading Id or Number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Identity() As InvoiceIdentity
            Get
                Return Me.identityField
            End Get
            Set
                ' Replacing the Identity object raises Identity here. Later changes to that
                ' object's own attributes raise only on the InvoiceIdentity instance.
                Me.identityField = value
                Me.RaisePropertyChanged("Identity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property StatusCode() As InvoiceBatchOperationStatusCode
            Get
                Return Me.statusCodeField
            End Get
            Set
                ' StatusCode here is an InvoiceBatchOperationStatusCode enum, unlike the Integer
                ' StatusCode in EnvelopeData. Under Option Strict the two cannot be assigned to
                ' each other without an explicit conversion.
                Me.statusCodeField = value
                Me.RaisePropertyChanged("StatusCode")
            End Set
        End Property
        
        ''' <summary>
        ''' ErrorMessage is Nothing unless its element was present, and a Nothing message writes no
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
                Me.RaisePropertyChanged("ErrorMessage")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class InvoiceIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' InvoiceIdentity's members are XML attributes, not child elements. They therefore carry
        ''' no Order and appear on the start tag of whichever element holds the identity, such as
        ''' Identity in InvoiceBatchOperationResult.
        ''' </summary>
        Private idField As String
        
        Private numberField As String
        
        Private invoiceScenarioField As InvoiceScenarioType
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        ''' <summary>
        ''' Number is held as text, so leading zeros and letters survive the round trip unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Number() As String
            Get
                Return Me.numberField
            End Get
            Set
                Me.numberField = value
                Me.RaisePropertyChanged("Number")
            End Set
        End Property
        
        ''' <summary>
        ''' InvoiceScenarioType is an enum value type, so the InvoiceScenario attribute is always
        ''' written under its XML name, even when it was never set. The Id and Number attributes are
        ''' left out when they are Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property InvoiceScenario() As InvoiceScenarioType
            Get
                Return Me.invoiceScenarioField
            End Get
            Set
                Me.invoiceScenarioField = value
                Me.RaisePropertyChanged("InvoiceScenario")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class MonthlyReportItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' MonthlyReportItem holds one Period with its inbox and outbox counts. All three are
        ''' Integers, so an item read without a count element reports 0 rather than an unknown
        ''' value.
        ''' </summary>
        Private periodField As Integer
        
        Private inboxCountField As Integer
        
        Private outboxCountField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Period() As Integer
            Get
                Return Me.periodField
            End Get
            Set
                ' No range check is made on Period; any Integer read from the XML is stored as it
                ' stands.
                Me.periodField = value
                Me.RaisePropertyChanged("Period")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InboxCount() As Integer
            Get
                Return Me.inboxCountField
            End Get
            Set
                Me.inboxCountField = value
                Me.RaisePropertyChanged("InboxCount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property OutboxCount() As Integer
            Get
                Return Me.outboxCountField
            End Get
            Set
                Me.outboxCountField = value
                Me.RaisePropertyChanged("OutboxCount")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class Last10DaysReport
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Last10DaysReport holds three counters. As in MonthlyReportItem, every field defaults to
        ''' 0 and is written even when it is 0.
        ''' </summary>
        Private inboxWaitingForApprovalCountField As Integer
        
        Private outboxWaitingForApprovalCountField As Integer
        
        Private outboxErrorCountField As Integer
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property InboxWaitingForApprovalCount() As Integer
            Get
                Return Me.inboxWaitingForApprovalCountField
            End Get
            Set
                Me.inboxWaitingForApprovalCountField = value
                Me.RaisePropertyChanged("InboxWaitingForApprovalCount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property OutboxWaitingForApprovalCount() As Integer
            Get
                Return Me.outboxWaitingForApprovalCountField
            End Get
            Set
                Me.outboxWaitingForApprovalCountField = value
                Me.RaisePropertyChanged("OutboxWaitingForApprovalCount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property OutboxErrorCount() As Integer
            Get
                Return Me.outboxErrorCountField
            End Get
            Set
                Me.outboxErrorCountField = value
                Me.RaisePropertyChanged("OutboxErrorCount")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class CustomerSummaryUsageReport
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' CustomerSummaryUsageReport nests one Last10DaysReport and an array of MonthlyReportItem.
        ''' Both start as Nothing until they are set or read.
        ''' </summary>
        Private last10DaysField As Last10DaysReport
        
        Private monthlyReportsField() As MonthlyReportItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Last10Days() As Last10DaysReport
            Get
                Return Me.last10DaysField
            End Get
            Set
                ' The notification fires only when the Last10DaysReport reference is swapped.
                ' Counter changes inside it are raised on that object instead, so a listener that
                ' wants both must subscribe to each.
                Me.last10DaysField = value
                Me.RaisePropertyChanged("Last10Days")
            End Set
        End Property
        
        ''' <summary>
        ''' Naming the element on the array makes the items unwrapped: each item is a repeated
        ''' MonthlyReports element directly inside the report, with no enclosing list element. Three
        ''' items give three sibling MonthlyReports elements, and a Nothing array writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("MonthlyReports", Order:=1)>  _
        Public Property MonthlyReports() As MonthlyReportItem()
            Get
                ' The getter hands out the stored array itself. Assigning to one of its slots
                ' changes the report without raising MonthlyReports; only assigning a whole new
                ' array through the setter does.
                Return Me.monthlyReportsField
            End Get
            Set
                Me.monthlyReportsField = value
                Me.RaisePropertyChanged("MonthlyReports")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Partial Public Class EnvelopeData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' EnvelopeData pairs raw envelope bytes with a status enum, a separate numeric StatusCode
        ''' and an identifier attribute.
        ''' </summary>
        Private envelopeField() As Byte
        
        Private statusField As EnvelopeStatus
        
        Private statusCodeField As Integer
        
        Private envelopeIdentifierField As String
        
        ''' <summary>
        ''' base64Binary sends the bytes as Base64 text, with four characters for each three bytes
        ''' plus padding. For example, 3 bytes become 4 characters and 4 bytes become 8. A Nothing
        ''' array writes no element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Envelope() As Byte()
            Get
                ' As with MonthlyReports, the getter returns the stored array, so editing its
                ' bytes in place raises nothing.
                Return Me.envelopeField
            End Get
            Set
                Me.envelopeField = value
                Me.RaisePropertyChanged("Envelope")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Status() As EnvelopeStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property
        
        ''' <summary>
        ''' StatusCode is an Integer held apart from Status, and the class does not derive either
        ''' from the other. Both must be set for them to agree.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.statusCodeField
            End Get
            Set
                Me.statusCodeField = value
                Me.RaisePropertyChanged("StatusCode")
            End Set
        End Property
        
        ''' <summary>
        ''' Although it is declared last, EnvelopeIdentifier is an attribute, so it goes on the
        ''' element's start tag ahead of the Envelope, Status and StatusCode child elements.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EnvelopeIdentifier() As String
            Get
                Return Me.envelopeIdentifierField
            End Get
            Set
                Me.envelopeIdentifierField = value
                Me.RaisePropertyChanged("EnvelopeIdentifier")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' This is the same local-copy guard as in the other classes; with no subscribers the
            ' setter just stores the value.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
