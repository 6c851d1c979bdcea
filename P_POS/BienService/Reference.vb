Option Strict On
Option Explicit On


Namespace BienService
    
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
        ''' Nothing means no expiry value is sent. Because the element is declared IsNullable:=true,
        ''' it is still written, as an empty element with xsi:nil="true", rather than left out.
        ''' </summary>
        Private expiresAtUtcField As System.Nullable(Of Date)
        
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' A plain Boolean cannot be absent, so the AllowRefresh element is always written, as
        ''' false when never set.
        ''' </summary>
        Private allowRefreshField As Boolean
        
        ''' <summary>
        ''' The setter does no UTC conversion. XmlSerializer writes the Date as xs:dateTime
        ''' according to its Kind: a Utc value ends in Z, a Local value carries the machine's
        ''' offset, and an Unspecified value carries neither.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
        Public Property ExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                Me.expiresAtUtcField = value
                ' The event fires after the field is stored and on every assignment, even when the
                ' new value equals the old one. XmlSerializer fills objects through these setters,
                ' so deserializing one raises one event per element it reads.
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        ''' <summary>
        ''' Same nil handling as ExpiresAtUtc: Nothing is sent as an explicit nil element, not as a
        ''' missing one.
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
        ''' The Order values 0, 1, 2 fix the element sequence within this class. XmlSerializer needs
        ''' an Order on every element member of a type once any member has one, so a new property
        ''' added without an Order makes serialization of the type throw.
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
        ''' Only the PropertyChanged event is offered: there is no Changing event and no way to stop
        ''' or undo an assignment.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so the derived token request classes raise the same event from their own
        ''' setters. The name passed in is a plain string that must match the property name for
        ''' bound listeners to refresh, and a renamed property keeps the old string unless it is
        ''' edited too.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when there are no subscribers, so no null check is needed.
            ' The sender is always Me.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Request to renew access with a refresh token. It carries the inherited expiry fields as
    ''' well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRefreshRequest
        Inherits P_POS.BienService.TokenRequestBase
        
        ''' <summary>
        ''' When this string is Nothing, the RefreshToken element is left out of the XML entirely,
        ''' because IsNullable is not set on it.
        ''' </summary>
        Private refreshTokenField As String
        
        ''' <summary>
        ''' Order numbers count per class. XmlSerializer writes the base members first
        ''' (ExpiresAtUtc, RefreshExpiresAtUtc, AllowRefresh) and then this one, so Order:=0 here
        ''' does not clash with the base's Order:=0.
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
    ''' Request for a new token built from a claim text, with the same inherited expiry fields as
    ''' the refresh request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenRequest
        Inherits P_POS.BienService.TokenRequestBase
        
        ''' <summary>
        ''' Like RefreshToken, a Nothing value leaves the ClaimText element out of the XML.
        ''' </summary>
        Private claimTextField As String
        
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
    ''' Describes which document is being accessed and in which file formats. All four members are
    ''' serialized as child elements in the order given by their Order values.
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
        ''' An enum field starts as the enum's zero value. XmlSerializer writes an enum by its
        ''' member name, so a value outside the defined members makes serialization throw instead of
        ''' sending a number.
        ''' </summary>
        Private documentTypeField As SystemDocumentType
        
        Private documentIdField As String
        
        ''' <summary>
        ''' AllowedFileTypes and FileType share one enum type but are stored and sent as two
        ''' separate elements. Nothing in this class checks one against the other.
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
        ''' DocumentId is free text. Nothing here checks its format, and Nothing leaves the element
        ''' out.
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One entry in the answer to a batch invoice call. It pairs a position, the invoice's
    ''' identity, a status code and an optional error text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceBatchOperationResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Integer with a default of 0. An entry whose Index was never set cannot be told apart
        ''' from one that really holds 0.
        ''' </summary>
        Private indexField As Integer
        
        ''' <summary>
        ''' A nested object. Its members are written as attributes on the Identity element, and
        ''' Nothing leaves the Identity element out altogether.
        ''' </summary>
        Private identityField As InvoiceIdentity
        
        Private statusCodeField As InvoiceBatchOperationStatusCode
        
        ''' <summary>
        ''' Like the other strings here, a Nothing ErrorMessage is left out of the XML rather than
        ''' sent as an empty element.
        ''' </summary>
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
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Identity() As InvoiceIdentity
            Get
                Return Me.identityField
            End Get
            Set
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
                Me.statusCodeField = value
                Me.RaisePropertyChanged("StatusCode")
            End Set
        End Property
        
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Identifies an invoice by id, number and scenario. Every member is an XML attribute, so this
    ''' type serializes to a single element with no child elements.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private idField As String
        
        Private numberField As String
        
        Private invoiceScenarioField As InvoiceScenarioType
        
        ''' <summary>
        ''' XmlAttribute makes Id an attribute of the enclosing element. A Nothing string leaves the
        ''' attribute out, and attributes carry no order, which is why none of these members has an
        ''' Order.
        ''' </summary>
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
        ''' Number is kept as a string, so its formatting, including leading zeros, is sent exactly
        ''' as it was set.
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
        ''' A value-type enum attribute is always written, using the enum member name, and an
        ''' undefined value makes serialization throw.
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One row of the monthly usage breakdown: a period value and two counts, one for inbox and one
    ''' for outbox.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MonthlyReportItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Period is a bare Integer. Nothing in this type checks its range or how it is encoded.
        ''' </summary>
        Private periodField As Integer
        
        Private inboxCountField As Integer
        
        Private outboxCountField As Integer
        
        ''' <summary>
        ''' Each of the three integers defaults to 0 and is always written, so a missing value
        ''' cannot be told apart from a real zero.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Period() As Integer
            Get
                Return Me.periodField
            End Get
            Set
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Summary counts for the ten-day usage window. It holds three non-nullable integers, each
    ''' always serialized.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Last10DaysReport
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Counts come back as Integer. No check here stops a negative value from being stored or
        ''' sent.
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Usage report that combines the ten-day summary with a list of monthly rows. Both are nested
    ''' serializable types defined above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerSummaryUsageReport
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' When this is Nothing, the Last10Days element is left out.
        ''' </summary>
        Private last10DaysField As Last10DaysReport
        
        ''' <summary>
        ''' The getter hands back this same array. Changing its items in place raises no
        ''' PropertyChanged, which fires only when the whole array is replaced through the setter.
        ''' </summary>
        Private monthlyReportsField() As MonthlyReportItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Last10Days() As Last10DaysReport
            Get
                Return Me.last10DaysField
            End Get
            Set
                Me.last10DaysField = value
                Me.RaisePropertyChanged("Last10Days")
            End Set
        End Property
        
        ''' <summary>
        ''' An XmlElement on an array gives flat XML: each MonthlyReportItem becomes its own
        ''' repeated MonthlyReports element directly under the report, with no wrapping list
        ''' element. For example, two items produce two sibling MonthlyReports elements.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("MonthlyReports", Order:=1)>  _
        Public Property MonthlyReports() As MonthlyReportItem()
            Get
                Return Me.monthlyReportsField
            End Get
            Set
                Me.monthlyReportsField = value
                Me.RaisePropertyChanged("MonthlyReports")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Envelope payload with its status. The raw bytes, the status enum and the numeric status code
    ''' are child elements, and the identifier is an attribute on the EnvelopeData element itself.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Raw envelope bytes. The field stores whatever array reference the setter received.
        ''' </summary>
        Private envelopeField() As Byte
        
        Private statusField As EnvelopeStatus
        
        ''' <summary>
        ''' StatusCode is sent next to the Status enum as its own number. Nothing here keeps the two
        ''' consistent with each other.
        ''' </summary>
        Private statusCodeField As Integer
        
        Private envelopeIdentifierField As String
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer write the bytes as Base64 text. For example,
        ''' the three bytes 1, 2, 3 are written as AQID.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Envelope() As Byte()
            Get
                ' The stored array itself is returned, so a caller that edits its bytes changes
                ' this object's content without any PropertyChanged event.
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
        ''' Order 2 places StatusCode after Status in the XML. Both are value types, so both are
        ''' always written.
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
        ''' An attribute, unlike the other three members. A Nothing identifier leaves the attribute
        ''' off the EnvelopeData element.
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
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
