' Declares the types that the DataContractSerializer and the WCF message formatter read and write
' for a SOAP service: five data contracts and one message contract that carries a request body.
' Each data class follows one pattern: a private backing field per member, a public property
' marked as a data member, an ExtensionData slot, and a PropertyChanged event that a setter raises
' only when the stored value really changes. The Order, IsRequired and EmitDefaultValue settings
' on the properties fix the sequence of XML elements and decide which ones must appear, so they
' have to stay in step with the service's schema. The classes share no state and have no required
' call order: a caller creates an instance, sets its properties in any order, and hands it to
' serialization.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace TurkKepService
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these accessors, and SerializableAttribute
    ''' also allows binary serialization of the private fields. Members with no Order are written
    ''' first, in ordinal name order: DispatchLineNo, ItemName, Quantity, QuantityType. PriceAmount
    ''' through ItemID follow by ascending Order, 4 to 9. Renaming a property or changing its Order
    ''' changes the XML the service receives.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchLine", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class DespatchLine
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds incoming elements that match no member of this class, so that they are written
        ''' back out when the same object is serialized again. NonSerialized removes it only from
        ''' field-based binary serialization; the data contract path still uses it through the
        ''' ExtensionData property.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Value-type field that defaults to 0. Because the member is required, that 0 is still
        ''' written when the caller never assigns a value.
        ''' </summary>
        Private DispatchLineNoField As Integer
        
        ''' <summary>
        ''' OptionalField lets binary deserialization succeed when a stream has no such field, which
        ''' leaves it Nothing. Every reference-type field in these classes carries the same marker.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemNameField As String
        
        ''' <summary>
        ''' Quantity, PriceAmount, ItemTotalAmount and OutstandingQuantity are plain Decimal values.
        ''' No code in this class relates them to each other.
        ''' </summary>
        Private QuantityField As Decimal
        
        Private QuantityTypeField As QuantityType
        
        Private PriceAmountField As Decimal
        
        Private ItemTotalAmountField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RemarkNoteField As String
        
        Private OutstandingQuantityField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OutstandingReasonField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemIDField As String
        
        ''' <summary>
        ''' Browsable(False) hides this property from property grids. The serializer fills it while
        ''' reading and reads it while writing, so replacing or clearing it drops any unknown
        ''' elements that would otherwise be echoed back.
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
        ''' IsRequired makes deserialization throw when the element is missing, instead of quietly
        ''' leaving the field at 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property DispatchLineNo() As Integer
            Get
                Return Me.DispatchLineNoField
            End Get
            Set
                ' Every data property uses the same order of compare, store, notify. Listeners get
                ' no event when a value is assigned again unchanged, and a handler that reads the
                ' property already sees the new value.
                If (Me.DispatchLineNoField.Equals(value) <> true) Then
                    Me.DispatchLineNoField = value
                    Me.RaisePropertyChanged("DispatchLineNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With EmitDefaultValue False, an ItemName of Nothing is left out of the XML entirely
        ''' instead of being written as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ItemName() As String
            Get
                Return Me.ItemNameField
            End Get
            Set
                ' ReferenceEquals compares string identity, not text. Assigning a different string
                ' instance that holds the same characters still stores it and raises ItemName,
                ' while assigning Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.ItemNameField, value) <> true) Then
                    Me.ItemNameField = value
                    Me.RaisePropertyChanged("ItemName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Quantity() As Decimal
            Get
                Return Me.QuantityField
            End Get
            Set
                ' Decimal.Equals ignores scale. If the field holds 2.5 and 2.50 is assigned, the
                ' values count as equal: the field keeps 2.5, and the serialized text keeps that
                ' scale, and no event fires.
                If (Me.QuantityField.Equals(value) <> true) Then
                    Me.QuantityField = value
                    Me.RaisePropertyChanged("Quantity")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property QuantityType() As QuantityType
            Get
                Return Me.QuantityTypeField
            End Get
            Set
                ' Equals on the enum compares underlying values, so assigning the member already
                ' held does nothing.
                If (Me.QuantityTypeField.Equals(value) <> true) Then
                    Me.QuantityTypeField = value
                    Me.RaisePropertyChanged("QuantityType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 puts PriceAmount after the four members that have no Order. Order values only
        ''' need to ascend; they do not have to start at zero or be consecutive.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property PriceAmount() As Decimal
            Get
                Return Me.PriceAmountField
            End Get
            Set
                If (Me.PriceAmountField.Equals(value) <> true) Then
                    Me.PriceAmountField = value
                    Me.RaisePropertyChanged("PriceAmount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given. Nothing here computes it from Quantity and PriceAmount or checks it
        ''' against them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property ItemTotalAmount() As Decimal
            Get
                Return Me.ItemTotalAmountField
            End Get
            Set
                If (Me.ItemTotalAmountField.Equals(value) <> true) Then
                    Me.ItemTotalAmountField = value
                    Me.RaisePropertyChanged("ItemTotalAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property RemarkNote() As String
            Get
                Return Me.RemarkNoteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RemarkNoteField, value) <> true) Then
                    Me.RemarkNoteField = value
                    Me.RaisePropertyChanged("RemarkNote")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, so it is always written, even when it is 0, and it must be present in incoming
        ''' XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property OutstandingQuantity() As Decimal
            Get
                Return Me.OutstandingQuantityField
            End Get
            Set
                If (Me.OutstandingQuantityField.Equals(value) <> true) Then
                    Me.OutstandingQuantityField = value
                    Me.RaisePropertyChanged("OutstandingQuantity")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional string. When it is Nothing it is omitted, and a missing element leaves it
        ''' Nothing on reading.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property OutstandingReason() As String
            Get
                Return Me.OutstandingReasonField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OutstandingReasonField, value) <> true) Then
                    Me.OutstandingReasonField = value
                    Me.RaisePropertyChanged("OutstandingReason")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Highest Order, so ItemID is the last element of a line.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property ItemID() As String
            Get
                Return Me.ItemIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemIDField, value) <> true) Then
                    Me.ItemIDField = value
                    Me.RaisePropertyChanged("ItemID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run on the thread that makes the assignment, and they finish before the setter
        ''' returns.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters work with no listeners.
        ''' The Sub is Protected so that a derived class can raise the same event for members of its
        ''' own.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' All three members are optional strings with no Order, so they are written in ordinal name
    ''' order: FirstName, LastName, NATIONALIDNO. Any member left Nothing is omitted, so an instance
    ''' with nothing set is written as an element with no children.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchDriver", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class DespatchDriver
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in DespatchLine: unknown incoming elements are kept here for the next
        ''' write.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FirstNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LastNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NATIONALIDNOField As String
        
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
        ''' Omitted from the output when Nothing. If the element is missing on reading, the field
        ''' stays Nothing, with no error.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The XML element name is the property name exactly as written, capitals included, and
        ''' element matching on reading is case-sensitive.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property NATIONALIDNO() As String
            Get
                Return Me.NATIONALIDNOField
            End Get
            Set
                ' Identity comparison as in the other string setters, so an equal but separate
                ' string instance still raises NATIONALIDNO.
                If (Object.ReferenceEquals(Me.NATIONALIDNOField, value) <> true) Then
                    Me.NATIONALIDNOField = value
                    Me.RaisePropertyChanged("NATIONALIDNO")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' KimlikNo has no Order and comes first; the other members follow by Order 1 to 6. The two
    ''' Date members are required and always written. The five string members are omitted when they
    ''' are Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EFaturaMukellef", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class EFaturaMukellef
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KimlikNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EtiketField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UnvanField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TipField As String
        
        ''' <summary>
        ''' A Date defaults to DateTime.MinValue. Since the member is required, that value is what
        ''' gets sent if the caller never assigns one.
        ''' </summary>
        Private IlkOlusturulmaZamaniField As Date
        
        Private EtiketOlusturulmaZamaniField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RolField As String
        
        ''' <summary>
        ''' Same extension-data slot as the other contracts. It is hidden from designers and kept
        ''' across a read and write of the same instance.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property KimlikNo() As String
            Get
                Return Me.KimlikNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KimlikNoField, value) <> true) Then
                    Me.KimlikNoField = value
                    Me.RaisePropertyChanged("KimlikNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property Etiket() As String
            Get
                Return Me.EtiketField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EtiketField, value) <> true) Then
                    Me.EtiketField = value
                    Me.RaisePropertyChanged("Etiket")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Unvan() As String
            Get
                Return Me.UnvanField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UnvanField, value) <> true) Then
                    Me.UnvanField = value
                    Me.RaisePropertyChanged("Unvan")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Tip() As String
            Get
                Return Me.TipField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TipField, value) <> true) Then
                    Me.TipField = value
                    Me.RaisePropertyChanged("Tip")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, so incoming XML without this element fails to deserialize instead of leaving
        ''' MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property IlkOlusturulmaZamani() As Date
            Get
                Return Me.IlkOlusturulmaZamaniField
            End Get
            Set
                ' DateTime.Equals compares ticks only. Assigning the same instant with a different
                ' Kind, such as Utc in place of Local, counts as no change: no event fires and the
                ' old Kind stays, and the Kind affects how the serializer writes the value.
                If (Me.IlkOlusturulmaZamaniField.Equals(value) <> true) Then
                    Me.IlkOlusturulmaZamaniField = value
                    Me.RaisePropertyChanged("IlkOlusturulmaZamani")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property EtiketOlusturulmaZamani() As Date
            Get
                Return Me.EtiketOlusturulmaZamaniField
            End Get
            Set
                ' Same ticks-only comparison as IlkOlusturulmaZamani, so a value that differs only
                ' in Kind does not replace the stored one.
                If (Me.EtiketOlusturulmaZamaniField.Equals(value) <> true) Then
                    Me.EtiketOlusturulmaZamaniField = value
                    Me.RaisePropertyChanged("EtiketOlusturulmaZamani")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Highest Order in this contract, so Rol is written last when it is present.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property Rol() As String
            Get
                Return Me.RolField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RolField, value) <> true) Then
                    Me.RolField = value
                    Me.RaisePropertyChanged("Rol")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Members with no Order are written first, in ordinal order: InvoiceRef, IssueDate,
    ''' MUSTERIADI, VKNTCKN. PARABIRIMI and the amount members follow by Order 4 to 14. All ten
    ''' Decimal members are required, so each one is sent even when it is 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceExportByPercent", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InvoiceExportByPercent
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceRefField As String
        
        ''' <summary>
        ''' Nullable, so the date can be absent. With IsRequired on the property, the element must
        ''' still appear in incoming XML, but it may carry a nil marker that reads as Nothing.
        ''' </summary>
        Private IssueDateField As System.Nullable(Of Date)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MUSTERIADIField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VKNTCKNField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PARABIRIMIField As String
        
        Private Yuzde1MatrahField As Decimal
        
        Private Yuzde1VergiTutariField As Decimal
        
        Private Yuzde8MatrahField As Decimal
        
        Private Yuzde8VergiTutariField As Decimal
        
        Private Yuzde18MatrahField As Decimal
        
        Private Yuzde18VergiTutariField As Decimal
        
        Private PayableAmtField As Decimal
        
        Private TotalLineExtensionAmtField As Decimal
        
        Private TotalAllowanceAmtField As Decimal
        
        Private TaxTotalAmtField As Decimal
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property InvoiceRef() As String
            Get
                Return Me.InvoiceRefField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoiceRefField, value) <> true) Then
                    Me.InvoiceRefField = value
                    Me.RaisePropertyChanged("InvoiceRef")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Because EmitDefaultValue keeps its default of True, an outgoing Nothing is written as a
        ''' nil element instead of being left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property IssueDate() As System.Nullable(Of Date)
            Get
                Return Me.IssueDateField
            End Get
            Set
                ' Nullable.Equals treats two empty values as equal and an empty value as unequal
                ' to any date, so switching between Nothing and a date always raises IssueDate.
                If (Me.IssueDateField.Equals(value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property MUSTERIADI() As String
            Get
                Return Me.MUSTERIADIField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MUSTERIADIField, value) <> true) Then
                    Me.MUSTERIADIField = value
                    Me.RaisePropertyChanged("MUSTERIADI")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted when Nothing, like the other string members. The setter does not check its
        ''' content or length.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property VKNTCKN() As String
            Get
                Return Me.VKNTCKNField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VKNTCKNField, value) <> true) Then
                    Me.VKNTCKNField = value
                    Me.RaisePropertyChanged("VKNTCKN")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 4 makes this the first ordered member, placed directly after the four members that
        ''' have no Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property PARABIRIMI() As String
            Get
                Return Me.PARABIRIMIField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PARABIRIMIField, value) <> true) Then
                    Me.PARABIRIMIField = value
                    Me.RaisePropertyChanged("PARABIRIMI")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The six Yuzde members are stored only as given: none is computed from another, and no
        ''' setter relates them to TaxTotalAmt or PayableAmt.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property Yuzde1Matrah() As Decimal
            Get
                Return Me.Yuzde1MatrahField
            End Get
            Set
                If (Me.Yuzde1MatrahField.Equals(value) <> true) Then
                    Me.Yuzde1MatrahField = value
                    Me.RaisePropertyChanged("Yuzde1Matrah")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Decimal. A value that was never assigned is sent as 0, not left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property Yuzde1VergiTutari() As Decimal
            Get
                Return Me.Yuzde1VergiTutariField
            End Get
            Set
                If (Me.Yuzde1VergiTutariField.Equals(value) <> true) Then
                    Me.Yuzde1VergiTutariField = value
                    Me.RaisePropertyChanged("Yuzde1VergiTutari")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property Yuzde8Matrah() As Decimal
            Get
                Return Me.Yuzde8MatrahField
            End Get
            Set
                If (Me.Yuzde8MatrahField.Equals(value) <> true) Then
                    Me.Yuzde8MatrahField = value
                    Me.RaisePropertyChanged("Yuzde8Matrah")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property Yuzde8VergiTutari() As Decimal
            Get
                Return Me.Yuzde8VergiTutariField
            End Get
            Set
                If (Me.Yuzde8VergiTutariField.Equals(value) <> true) Then
                    Me.Yuzde8VergiTutariField = value
                    Me.RaisePropertyChanged("Yuzde8VergiTutari")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same pattern as the Yuzde1 and Yuzde8 pairs: Order 9 and 10 keep each Matrah member
        ''' directly before its VergiTutari member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=9)>  _
        Public Property Yuzde18Matrah() As Decimal
            Get
                Return Me.Yuzde18MatrahField
            End Get
            Set
                If (Me.Yuzde18MatrahField.Equals(value) <> true) Then
                    Me.Yuzde18MatrahField = value
                    Me.RaisePropertyChanged("Yuzde18Matrah")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=10)>  _
        Public Property Yuzde18VergiTutari() As Decimal
            Get
                Return Me.Yuzde18VergiTutariField
            End Get
            Set
                If (Me.Yuzde18VergiTutariField.Equals(value) <> true) Then
                    Me.Yuzde18VergiTutariField = value
                    Me.RaisePropertyChanged("Yuzde18VergiTutari")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of the amounts above. A caller that wants the totals to agree has to set
        ''' every member consistently.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=11)>  _
        Public Property PayableAmt() As Decimal
            Get
                Return Me.PayableAmtField
            End Get
            Set
                If (Me.PayableAmtField.Equals(value) <> true) Then
                    Me.PayableAmtField = value
                    Me.RaisePropertyChanged("PayableAmt")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=12)>  _
        Public Property TotalLineExtensionAmt() As Decimal
            Get
                Return Me.TotalLineExtensionAmtField
            End Get
            Set
                If (Me.TotalLineExtensionAmtField.Equals(value) <> true) Then
                    Me.TotalLineExtensionAmtField = value
                    Me.RaisePropertyChanged("TotalLineExtensionAmt")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like the other totals, so missing incoming XML for it makes deserialization
        ''' throw.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=13)>  _
        Public Property TotalAllowanceAmt() As Decimal
            Get
                Return Me.TotalAllowanceAmtField
            End Get
            Set
                If (Me.TotalAllowanceAmtField.Equals(value) <> true) Then
                    Me.TotalAllowanceAmtField = value
                    Me.RaisePropertyChanged("TotalAllowanceAmt")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 14, the highest, so TaxTotalAmt is the last element of this contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=14)>  _
        Public Property TaxTotalAmt() As Decimal
            Get
                Return Me.TaxTotalAmtField
            End Get
            Set
                If (Me.TaxTotalAmtField.Equals(value) <> true) Then
                    Me.TaxTotalAmtField = value
                    Me.RaisePropertyChanged("TaxTotalAmt")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' InvoiceId is required, so incoming XML without it fails to deserialize. InvoiceReference is
    ''' optional and stays Nothing when absent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SendInvoiceReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class SendInvoiceReturnType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A Long that defaults to 0. A reader cannot tell a missing element from a 0, because a
        ''' missing element causes an error instead.
        ''' </summary>
        Private InvoiceIdField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceReferenceField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property InvoiceId() As Long
            Get
                Return Me.InvoiceIdField
            End Get
            Set
                ' Long.Equals compares values, so assigning the same number again raises nothing.
                If (Me.InvoiceIdField.Equals(value) <> true) Then
                    Me.InvoiceIdField = value
                    Me.RaisePropertyChanged("InvoiceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property InvoiceReference() As String
            Get
                Return Me.InvoiceReferenceField
            End Get
            Set
                ' Identity comparison, so replacing the value with an equal string read from new
                ' XML still raises InvoiceReference.
                If (Object.ReferenceEquals(Me.InvoiceReferenceField, value) <> true) Then
                    Me.InvoiceReferenceField = value
                    Me.RaisePropertyChanged("InvoiceReference")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers attached here are not serialized as data members; they live only on this
        ''' instance.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' A message contract, not a data contract. With IsWrapped False no wrapper element is added,
    ''' so the Body member becomes a direct child of the SOAP body, under the element name and
    ''' namespace set on it. EditorBrowsable Advanced hides the type from default IntelliSense
    ''' lists.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Public Class YeniGelenFaturaAlindiByUUIDRequest
        
        ''' <summary>
        ''' A public field, not a property, that is written as a body part. Order 0 puts it first,
        ''' which matters only if more body members are added.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Name:="YeniGelenFaturaAlindiByUUID", Order:=0)>  _
        Public Body As YeniGelenFaturaAlindiByUUIDRequestBody
        
        ''' <summary>
        ''' Leaves Body as Nothing. The formatter can use this constructor when it builds the
        ''' message on reading, and a caller who uses it sets Body afterward.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Sets Body in one step. A Nothing argument is accepted and stored as it is.
        ''' </summary>
        Public Sub New(ByVal Body As YeniGelenFaturaAlindiByUUIDRequestBody)
            MyBase.New
            Me.Body = Body
        End Sub
    End Class
    
End Namespace
