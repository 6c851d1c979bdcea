' Declares the data contracts exchanged with the remote service in this namespace. There are three
' result types that extend ReturnType: one carries a list of despatch invoices, one carries PDF
' and HTML byte content, and one carries an Okc report id. The KontorList and DespatchInvoice
' records stand on their own. Every data member property wraps a private field, and its setter
' stores the new value and raises PropertyChanged only when the value differs, so bound views
' refresh once per real change. The serializer maps each property to an element through its
' DataMember settings, and unknown incoming elements are kept in ExtensionData so that a
' read-then-write round trip does not drop them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization

Namespace TurkKepService
    
    ''' <summary>
    ''' Result type holding a list of despatch invoices. Because it extends ReturnType, the base
    ''' class's data members are serialized before DespatchInvoice. RaisePropertyChanged is not
    ''' declared here, so the setter relies on the inherited one. DebuggerStepThrough makes the
    ''' debugger step over these accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute,  _
     System.Diagnostics.DebuggerStepThroughAttribute,  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchInvoiceListReturnType", [Namespace]:="http://tempuri.org/")>  _
    Public Class DespatchInvoiceListReturnType
        Inherits P_POS.TurkKepService.ReturnType
        
        ''' <summary>
        ''' OptionalField lets a binary-formatted stream that lacks this field still deserialize,
        ''' leaving the array Nothing instead of throwing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DespatchInvoiceField() As DespatchInvoice
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Nothing array produces no element at all, while an empty
        ''' array is still written. A reader therefore gets Nothing when the element is absent and
        ''' must check for it before iterating.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property DespatchInvoice() As DespatchInvoice()
            Get
                Return Me.DespatchInvoiceField
            End Get
            Set
                ' The comparison is by reference. Assigning the same array instance does nothing,
                ' while a new array with identical contents still raises the event. Replacing
                ' elements inside the current array raises nothing, because the setter never runs.
                If (Object.ReferenceEquals(Me.DespatchInvoiceField, value) <> true) Then
                    Me.DespatchInvoiceField = value
                    Me.RaisePropertyChanged("DespatchInvoice")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result type carrying two byte payloads. The wire name comes from the Name in DataContract,
    ''' so renaming this class does not change the element name the service expects, but changing
    ''' that Name does.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute,  _
     System.Diagnostics.DebuggerStepThroughAttribute,  _
     System.Runtime.Serialization.DataContractAttribute(Name:="pdfHtmlReturnType", [Namespace]:="http://tempuri.org/")>  _
    Public Class pdfHtmlReturnType
        Inherits P_POS.TurkKepService.ReturnType
        
        ''' <summary>
        ''' Raw document bytes. The data contract serializer writes byte arrays as base64 text
        ''' inside the element.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PdfByteField() As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private HtmlByteField() As Byte
        
        ''' <summary>
        ''' This member has no Order, so it is written before HtmlByte. Members without an Order
        ''' always precede those that have one, and within a level they are sorted alphabetically.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property PdfByte() As Byte()
            Get
                Return Me.PdfByteField
            End Get
            Set
                ' Same reference test as the other array setters: a freshly read byte array raises
                ' the event even if its bytes match the current one.
                If (Object.ReferenceEquals(Me.PdfByteField, value) <> true) Then
                    Me.PdfByteField = value
                    Me.RaisePropertyChanged("PdfByte")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places this element after PdfByte. Changing the Order changes the element
        ''' sequence, which a strict schema on the other side may reject.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property HtmlByte() As Byte()
            Get
                Return Me.HtmlByteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.HtmlByteField, value) <> true) Then
                    Me.HtmlByteField = value
                    Me.RaisePropertyChanged("HtmlByte")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Result type returning a single Okc report id on top of the ReturnType members, which are
    ''' serialized first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute,  _
     System.Diagnostics.DebuggerStepThroughAttribute,  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OkcRaporReturnType", [Namespace]:="http://tempuri.org/")>  _
    Public Class OkcRaporReturnType
        Inherits P_POS.TurkKepService.ReturnType
        
        ''' <summary>
        ''' Plain Long with no OptionalField, so a binary-formatted stream must contain it. Its
        ''' default value is 0.
        ''' </summary>
        Private OkcRaporIdField As Long
        
        ''' <summary>
        ''' IsRequired makes deserialization throw when the element is missing. Since
        ''' EmitDefaultValue is left at its default, a value of 0 is still written out rather than
        ''' omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property OkcRaporId() As Long
            Get
                Return Me.OkcRaporIdField
            End Get
            Set
                ' Value comparison: setting 42 when the field already holds 42 raises nothing,
                ' while moving from 42 to 43 raises the event once.
                If (Me.OkcRaporIdField.Equals(value) <> true) Then
                    Me.OkcRaporIdField = value
                    Me.RaisePropertyChanged("OkcRaporId")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Standalone record that does not extend ReturnType. It therefore implements
    ''' IExtensibleDataObject and INotifyPropertyChanged itself and declares its own event and
    ''' raiser.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="KontorList", [Namespace]:="http://tempuri.org/")>  _
    Public Class KontorList
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps extension data out of binary formatting. Only a data contract round
        ''' trip preserves the unknown elements stored here.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomerNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VknTcknField As String
        
        ''' <summary>
        ''' The three credit values are independent fields, and nothing here derives one from the
        ''' others. With Total 100 and Used 30, Remaining holds whatever was received or assigned,
        ''' not a computed 70.
        ''' </summary>
        Private TotalCreditField As Long
        
        Private UsedCreditField As Long
        
        Private RemainingCreditField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private deliveryTypeField As String
        
        ''' <summary>
        ''' Hidden from property grids by Browsable false. The setter stores the value without any
        ''' comparison and raises no event.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' CustomerName and VknTckn carry no Order, so both are written first in alphabetical
        ''' order: CustomerName, then VknTckn, then TotalCredit at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property CustomerName() As String
            Get
                Return Me.CustomerNameField
            End Get
            Set
                ' Strings are compared by reference, not by content. Assigning an equal string
                ' that is a different instance, such as one built at run time, still raises the
                ' event.
                If (Object.ReferenceEquals(Me.CustomerNameField, value) <> true) Then
                    Me.CustomerNameField = value
                    Me.RaisePropertyChanged("CustomerName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property VknTckn() As String
            Get
                Return Me.VknTcknField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VknTcknField, value) <> true) Then
                    Me.VknTcknField = value
                    Me.RaisePropertyChanged("VknTckn")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order values only need to be relative to each other. Starting at 2 with no member at 1
        ''' is allowed and simply sorts this member after the unordered ones.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property TotalCredit() As Long
            Get
                Return Me.TotalCreditField
            End Get
            Set
                ' Long values are compared with Equals, so reassigning the current credit total
                ' does not notify.
                If (Me.TotalCreditField.Equals(value) <> true) Then
                    Me.TotalCreditField = value
                    Me.RaisePropertyChanged("TotalCredit")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property UsedCredit() As Long
            Get
                Return Me.UsedCreditField
            End Get
            Set
                If (Me.UsedCreditField.Equals(value) <> true) Then
                    Me.UsedCreditField = value
                    Me.RaisePropertyChanged("UsedCredit")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other two credits, this is required on read and always written, even when it is
        ''' 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property RemainingCredit() As Long
            Get
                Return Me.RemainingCreditField
            End Get
            Set
                If (Me.RemainingCreditField.Equals(value) <> true) Then
                    Me.RemainingCreditField = value
                    Me.RaisePropertyChanged("RemainingCredit")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The lowercase property name is the element name on the wire, and XML names are
        ''' case-sensitive. Renaming this property alters the contract unless a Name is added to
        ''' DataMember.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property deliveryType() As String
            Get
                Return Me.deliveryTypeField
            End Get
            Set
                ' Reference check as for the other strings: Nothing to Nothing raises nothing,
                ' while Nothing to an empty string raises once.
                If (Object.ReferenceEquals(Me.deliveryTypeField, value) <> true) Then
                    Me.deliveryTypeField = value
                    Me.RaisePropertyChanged("deliveryType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners such as data bindings subscribe here to learn which property changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when there are no subscribers, so setters may call this before
        ''' anything is attached. It is Protected so that derived classes can notify through the
        ''' same path.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Sender is this instance, and the arguments carry only the property name. That string
            ' must match the property name exactly, or bindings will not refresh.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Despatch document record and the element type of the list in DespatchInvoiceListReturnType.
    ''' It follows the same self-contained notify and extension pattern as KontorList.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchInvoice", [Namespace]:="http://tempuri.org/")>  _
    Public Class DespatchInvoice
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Fields of value types have no OptionalField, so binary-formatted streams must include
        ''' them. Reference-typed fields are marked optional and fall back to Nothing.
        ''' </summary>
        Private DespatchInvoiceIdField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DispatchReferenceField As String
        
        Private ProfileField As Profile
        
        ''' <summary>
        ''' IssueDate and IssueTime are separate Date values, and setting one never touches the
        ''' other. The time part of IssueDate and the date part of IssueTime are carried exactly as
        ''' received.
        ''' </summary>
        Private IssueDateField As Date
        
        Private IssueTimeField As Date
        
        Private DespatchTypeField As InvoiceType
        
        Private DocumentCurrencyField As CurrencyType
        
        ''' <summary>
        ''' Nullable, so "no rate" is distinguishable from 0. It is still listed as required on the
        ''' wire.
        ''' </summary>
        Private PricingExchangeField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CarrierTradeRegNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CarrierTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LicensePlateField As String
        
        Private TotalAmountField As System.Nullable(Of Decimal)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderIDField As String
        
        Private OrderDateField As System.Nullable(Of Date)
        
        ''' <summary>
        ''' SendDate and SendTime are split like the issue pair and, being required, are always
        ''' written, defaulting to the minimum Date when unset.
        ''' </summary>
        Private SendDateField As Date
        
        Private SendTimeField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomerPartyField As Party
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SupplierPartyField As Party
        
        ''' <summary>
        ''' Status is an untyped Integer. The meaning of each code is not defined in this class.
        ''' </summary>
        Private StatusField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EnvelopeReferenceField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseStatusCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResponseDescriptionField As String
        
        Private CopyIndicatorField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ERPDispatchField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderAliasField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PostboxAliasField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private XSLTNameField As String
        
        ''' <summary>
        ''' The line and driver arrays are replaced whole through their setters. Editing individual
        ''' elements does not raise PropertyChanged on this invoice.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LinesField() As DespatchLine
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DespatchDriversField() As DespatchDriver
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoteListField As ArrayOfString
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrailerPlatesField As ArrayOfString
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DespatchInvoiceId and UUID have no Order, so they are serialized first, alphabetically.
        ''' DespatchInvoiceId precedes UUID, and DispatchReference follows at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property DespatchInvoiceId() As Long
            Get
                Return Me.DespatchInvoiceIdField
            End Get
            Set
                If (Me.DespatchInvoiceIdField.Equals(value) <> true) Then
                    Me.DespatchInvoiceIdField = value
                    Me.RaisePropertyChanged("DespatchInvoiceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Reference comparison: the same UUID text arriving as a new string instance still
                ' raises the event.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property DispatchReference() As String
            Get
                Return Me.DispatchReferenceField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DispatchReferenceField, value) <> true) Then
                    Me.DispatchReferenceField = value
                    Me.RaisePropertyChanged("DispatchReference")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Profile is compared with Equals rather than by reference, so reassigning an equal value
        ''' stays silent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property Profile() As Profile
            Get
                Return Me.ProfileField
            End Get
            Set
                If (Me.ProfileField.Equals(value) <> true) Then
                    Me.ProfileField = value
                    Me.RaisePropertyChanged("Profile")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property IssueDate() As Date
            Get
                Return Me.IssueDateField
            End Get
            Set
                ' Date.Equals compares ticks only. Two values for the same instant but with
                ' different Kind count as equal and raise no event.
                If (Me.IssueDateField.Equals(value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property IssueTime() As Date
            Get
                Return Me.IssueTimeField
            End Get
            Set
                If (Me.IssueTimeField.Equals(value) <> true) Then
                    Me.IssueTimeField = value
                    Me.RaisePropertyChanged("IssueTime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The property is named DespatchType but typed InvoiceType. The element name on the wire
        ''' follows the property name, not the type.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property DespatchType() As InvoiceType
            Get
                Return Me.DespatchTypeField
            End Get
            Set
                If (Me.DespatchTypeField.Equals(value) <> true) Then
                    Me.DespatchTypeField = value
                    Me.RaisePropertyChanged("DespatchType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required: a response without a DocumentCurrency element fails deserialization.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property DocumentCurrency() As CurrencyType
            Get
                Return Me.DocumentCurrencyField
            End Get
            Set
                If (Me.DocumentCurrencyField.Equals(value) <> true) Then
                    Me.DocumentCurrencyField = value
                    Me.RaisePropertyChanged("DocumentCurrency")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired on a nullable member means the element must be present, but its content may
        ''' be nil. Because EmitDefaultValue is not false, a Nothing value is written as a nil
        ''' element instead of being left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property PricingExchange() As System.Nullable(Of Decimal)
            Get
                Return Me.PricingExchangeField
            End Get
            Set
                ' Nullable Equals treats no-value and 0 as different. Nothing to Nothing raises
                ' nothing, while Nothing to 0 raises once.
                If (Me.PricingExchangeField.Equals(value) <> true) Then
                    Me.PricingExchangeField = value
                    Me.RaisePropertyChanged("PricingExchange")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property CarrierTradeRegNo() As String
            Get
                Return Me.CarrierTradeRegNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CarrierTradeRegNoField, value) <> true) Then
                    Me.CarrierTradeRegNoField = value
                    Me.RaisePropertyChanged("CarrierTradeRegNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public Property CarrierTitle() As String
            Get
                Return Me.CarrierTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CarrierTitleField, value) <> true) Then
                    Me.CarrierTitleField = value
                    Me.RaisePropertyChanged("CarrierTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property LicensePlate() As String
            Get
                Return Me.LicensePlateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LicensePlateField, value) <> true) Then
                    Me.LicensePlateField = value
                    Me.RaisePropertyChanged("LicensePlate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same rule as PricingExchange: the element is always emitted, and it is nil when no total
        ''' is set.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=12)>  _
        Public Property TotalAmount() As System.Nullable(Of Decimal)
            Get
                Return Me.TotalAmountField
            End Get
            Set
                If (Me.TotalAmountField.Equals(value) <> true) Then
                    Me.TotalAmountField = value
                    Me.RaisePropertyChanged("TotalAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=13)>  _
        Public Property OrderID() As String
            Get
                Return Me.OrderIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderIDField, value) <> true) Then
                    Me.OrderIDField = value
                    Me.RaisePropertyChanged("OrderID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable, so a missing order date travels as a nil element rather than as the minimum
        ''' Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=14)>  _
        Public Property OrderDate() As System.Nullable(Of Date)
            Get
                Return Me.OrderDateField
            End Get
            Set
                If (Me.OrderDateField.Equals(value) <> true) Then
                    Me.OrderDateField = value
                    Me.RaisePropertyChanged("OrderDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=15)>  _
        Public Property SendDate() As Date
            Get
                Return Me.SendDateField
            End Get
            Set
                If (Me.SendDateField.Equals(value) <> true) Then
                    Me.SendDateField = value
                    Me.RaisePropertyChanged("SendDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=16)>  _
        Public Property SendTime() As Date
            Get
                Return Me.SendTimeField
            End Get
            Set
                If (Me.SendTimeField.Equals(value) <> true) Then
                    Me.SendTimeField = value
                    Me.RaisePropertyChanged("SendTime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The Party objects are compared by reference. Changing a property of the current Party
        ''' raises nothing on this invoice, because only replacing the whole object passes through
        ''' this setter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=17)>  _
        Public Property CustomerParty() As Party
            Get
                Return Me.CustomerPartyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CustomerPartyField, value) <> true) Then
                    Me.CustomerPartyField = value
                    Me.RaisePropertyChanged("CustomerParty")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=18)>  _
        Public Property SupplierParty() As Party
            Get
                Return Me.SupplierPartyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SupplierPartyField, value) <> true) Then
                    Me.SupplierPartyField = value
                    Me.RaisePropertyChanged("SupplierParty")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required and always written, so an unset status goes out as 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=19)>  _
        Public Property Status() As Integer
            Get
                Return Me.StatusField
            End Get
            Set
                If (Me.StatusField.Equals(value) <> true) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=20)>  _
        Public Property EnvelopeReference() As String
            Get
                Return Me.EnvelopeReferenceField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EnvelopeReferenceField, value) <> true) Then
                    Me.EnvelopeReferenceField = value
                    Me.RaisePropertyChanged("EnvelopeReference")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ResponseStatusCode and ResponseDescription are optional strings. When they are Nothing
        ''' they are omitted, not sent empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=21)>  _
        Public Property ResponseStatusCode() As String
            Get
                Return Me.ResponseStatusCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResponseStatusCodeField, value) <> true) Then
                    Me.ResponseStatusCodeField = value
                    Me.RaisePropertyChanged("ResponseStatusCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=22)>  _
        Public Property ResponseDescription() As String
            Get
                Return Me.ResponseDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ResponseDescriptionField, value) <> true) Then
                    Me.ResponseDescriptionField = value
                    Me.RaisePropertyChanged("ResponseDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A Boolean with IsRequired: false is still written explicitly, and a missing element
        ''' fails on read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=23)>  _
        Public Property CopyIndicator() As Boolean
            Get
                Return Me.CopyIndicatorField
            End Get
            Set
                If (Me.CopyIndicatorField.Equals(value) <> true) Then
                    Me.CopyIndicatorField = value
                    Me.RaisePropertyChanged("CopyIndicator")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=24)>  _
        Public Property ERPDispatch() As String
            Get
                Return Me.ERPDispatchField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ERPDispatchField, value) <> true) Then
                    Me.ERPDispatchField = value
                    Me.RaisePropertyChanged("ERPDispatch")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=25)>  _
        Public Property SenderAlias() As String
            Get
                Return Me.SenderAliasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SenderAliasField, value) <> true) Then
                    Me.SenderAliasField = value
                    Me.RaisePropertyChanged("SenderAlias")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=26)>  _
        Public Property PostboxAlias() As String
            Get
                Return Me.PostboxAliasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostboxAliasField, value) <> true) Then
                    Me.PostboxAliasField = value
                    Me.RaisePropertyChanged("PostboxAlias")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=27)>  _
        Public Property XSLTName() As String
            Get
                Return Me.XSLTNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.XSLTNameField, value) <> true) Then
                    Me.XSLTNameField = value
                    Me.RaisePropertyChanged("XSLTName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 28 onward places the collection members after all the scalar fields in the
        ''' serialized invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=28)>  _
        Public Property Lines() As DespatchLine()
            Get
                Return Me.LinesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LinesField, value) <> true) Then
                    Me.LinesField = value
                    Me.RaisePropertyChanged("Lines")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=29)>  _
        Public Property DespatchDrivers() As DespatchDriver()
            Get
                Return Me.DespatchDriversField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DespatchDriversField, value) <> true) Then
                    Me.DespatchDriversField = value
                    Me.RaisePropertyChanged("DespatchDrivers")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ArrayOfString wraps the note strings as one object. The setter raises the event only
        ''' when a different wrapper instance is assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=30)>  _
        Public Property NoteList() As ArrayOfString
            Get
                Return Me.NoteListField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NoteListField, value) <> true) Then
                    Me.NoteListField = value
                    Me.RaisePropertyChanged("NoteList")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' TrailerPlates has the highest Order and is written last. Any new member added after it
        ''' needs an Order of 32 or higher to keep that position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=31)>  _
        Public Property TrailerPlates() As ArrayOfString
            Get
                Return Me.TrailerPlatesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TrailerPlatesField, value) <> true) Then
                    Me.TrailerPlatesField = value
                    Me.RaisePropertyChanged("TrailerPlates")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Event raised by RaisePropertyChanged below for each changed data member. ExtensionData
        ''' never raises it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same raiser as in KontorList: it does nothing without subscribers, and derived types can
        ''' call it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
