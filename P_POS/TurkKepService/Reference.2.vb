' Defines the data shapes exchanged with a remote service: an invoice line with its tax entries, a
' despatch note reference, a named byte payload, and a reference to an additional document. Each
' class is a data contract that the DataContractSerializer reads and writes. Every wire element is
' backed by a private field and exposed through a property. Each setter stores a new value and
' raises PropertyChanged only when the value differs from the stored one, so bound listeners see
' each real change once. InvoiceLine holds TaxSubtotal objects both as an array and as a single
' value, and the other classes stand alone. Every class keeps unrecognised incoming elements in
' ExtensionData so they survive a read-modify-write round trip.
Namespace TurkKepService
    
    ''' <summary>
    ''' Describes one invoice line on the wire. Members without an Order are written first and
    ''' sorted by name, and the rest follow by Order. The XML sequence is therefore LineOrderNo,
    ''' Note and QuantityType, then InvoicedQuantity through OriginCountry at Orders 3 to 21. No
    ''' DataMember here sets an explicit Name, so each property name is also its element name.
    ''' Renaming a property or changing an Order value renames or moves that element, and the
    ''' service would no longer match it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceLine", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InvoiceLine
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements that the serializer read but could not map to any member, so they are
        ''' written back out when this object is sent again. NonSerialized keeps this field out of
        ''' Serializable-style binary copies, so a copy made that way loses those elements.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private LineOrderNoField As Long
        
        ''' <summary>
        ''' OptionalField is set only on the reference-typed fields. It lets a binary stream that
        ''' lacks them still deserialize, leaving them Nothing. The value-type fields carry no such
        ''' mark.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NoteField As String
        
        Private QuantityTypeField As QuantityType
        
        Private InvoicedQuantityField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllowanceChargeIndicatorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AllowanceChargeReasonField As String
        
        ''' <summary>
        ''' The field and property name is also the XML element name, so it must stay exactly as
        ''' written for the service to recognise the element.
        ''' </summary>
        Private AllowanceChagreMultiplierFactorField As Decimal
        
        Private AllowanceChargeAmountField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemBrandNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ItemModelNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuyersItemIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SellersItemIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ManufacturersItemIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CommodityClassificationField As String
        
        Private ItemPriceField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxSubtotalsField() As TaxSubtotal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WitholdingTaxSubtotalField As TaxSubtotal
        
        Private ItemCurrencyField As CurrencyType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExportLineField As ExportLine
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OriginCountryField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes deserialization throw when LineOrderNo is absent from incoming XML.
        ''' EmitDefaultValue keeps its default, so a zero value is still written out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property LineOrderNo() As Long
            Get
                Return Me.LineOrderNoField
            End Get
            Set
                ' Equals on the Long compares values, so assigning the number already stored
                ' changes nothing and raises no event. Only a different number updates the field
                ' and notifies listeners.
                If (Me.LineOrderNoField.Equals(value) <> true) Then
                    Me.LineOrderNoField = value
                    Me.RaisePropertyChanged("LineOrderNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false means a Nothing value is left out of the XML entirely rather than
        ''' written as a nil element. The same holds for every optional string member below.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Note() As String
            Get
                Return Me.NoteField
            End Get
            Set
                ' Strings are compared by reference, not by content. Assigning a different String
                ' instance with the same text still stores it and raises PropertyChanged, while
                ' assigning Nothing over Nothing does nothing.
                If (Object.ReferenceEquals(Me.NoteField, value) <> true) Then
                    Me.NoteField = value
                    Me.RaisePropertyChanged("Note")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property QuantityType() As QuantityType
            Get
                Return Me.QuantityTypeField
            End Get
            Set
                If (Me.QuantityTypeField.Equals(value) <> true) Then
                    Me.QuantityTypeField = value
                    Me.RaisePropertyChanged("QuantityType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3 places this member after the three unordered members. This class has no Order 1
        ''' or 2, and the gap has no effect because only relative order counts.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property InvoicedQuantity() As Decimal
            Get
                Return Me.InvoicedQuantityField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. With 1.0 stored,
                ' assigning 1.00 counts as equal, so the field keeps 1.0 and no event fires.
                If (Me.InvoicedQuantityField.Equals(value) <> true) Then
                    Me.InvoicedQuantityField = value
                    Me.RaisePropertyChanged("InvoicedQuantity")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property AllowanceChargeIndicator() As String
            Get
                Return Me.AllowanceChargeIndicatorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AllowanceChargeIndicatorField, value) <> true) Then
                    Me.AllowanceChargeIndicatorField = value
                    Me.RaisePropertyChanged("AllowanceChargeIndicator")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property AllowanceChargeReason() As String
            Get
                Return Me.AllowanceChargeReasonField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AllowanceChargeReasonField, value) <> true) Then
                    Me.AllowanceChargeReasonField = value
                    Me.RaisePropertyChanged("AllowanceChargeReason")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, like the amount that follows, so both are written even when they hold zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property AllowanceChagreMultiplierFactor() As Decimal
            Get
                Return Me.AllowanceChagreMultiplierFactorField
            End Get
            Set
                If (Me.AllowanceChagreMultiplierFactorField.Equals(value) <> true) Then
                    Me.AllowanceChagreMultiplierFactorField = value
                    Me.RaisePropertyChanged("AllowanceChagreMultiplierFactor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property AllowanceChargeAmount() As Decimal
            Get
                Return Me.AllowanceChargeAmountField
            End Get
            Set
                If (Me.AllowanceChargeAmountField.Equals(value) <> true) Then
                    Me.AllowanceChargeAmountField = value
                    Me.RaisePropertyChanged("AllowanceChargeAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property ItemName() As String
            Get
                Return Me.ItemNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemNameField, value) <> true) Then
                    Me.ItemNameField = value
                    Me.RaisePropertyChanged("ItemName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property ItemDescription() As String
            Get
                Return Me.ItemDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemDescriptionField, value) <> true) Then
                    Me.ItemDescriptionField = value
                    Me.RaisePropertyChanged("ItemDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public Property ItemBrandName() As String
            Get
                Return Me.ItemBrandNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemBrandNameField, value) <> true) Then
                    Me.ItemBrandNameField = value
                    Me.RaisePropertyChanged("ItemBrandName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property ItemModelName() As String
            Get
                Return Me.ItemModelNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ItemModelNameField, value) <> true) Then
                    Me.ItemModelNameField = value
                    Me.RaisePropertyChanged("ItemModelName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=12)>  _
        Public Property BuyersItemId() As String
            Get
                Return Me.BuyersItemIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BuyersItemIdField, value) <> true) Then
                    Me.BuyersItemIdField = value
                    Me.RaisePropertyChanged("BuyersItemId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=13)>  _
        Public Property SellersItemId() As String
            Get
                Return Me.SellersItemIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SellersItemIdField, value) <> true) Then
                    Me.SellersItemIdField = value
                    Me.RaisePropertyChanged("SellersItemId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=14)>  _
        Public Property ManufacturersItemId() As String
            Get
                Return Me.ManufacturersItemIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ManufacturersItemIdField, value) <> true) Then
                    Me.ManufacturersItemIdField = value
                    Me.RaisePropertyChanged("ManufacturersItemId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=15)>  _
        Public Property CommodityClassification() As String
            Get
                Return Me.CommodityClassificationField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CommodityClassificationField, value) <> true) Then
                    Me.CommodityClassificationField = value
                    Me.RaisePropertyChanged("CommodityClassification")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, like ItemCurrency at Order 19. The item text members from Order 8 to 15, by
        ''' contrast, can all be omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=16)>  _
        Public Property ItemPrice() As Decimal
            Get
                Return Me.ItemPriceField
            End Get
            Set
                If (Me.ItemPriceField.Equals(value) <> true) Then
                    Me.ItemPriceField = value
                    Me.RaisePropertyChanged("ItemPrice")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The setter compares array references. Replacing or editing items inside the current
        ''' array raises no PropertyChanged, so assign a new array to notify listeners. Nothing is
        ''' left out of the XML, while an empty array is still written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=17)>  _
        Public Property TaxSubtotals() As TaxSubtotal()
            Get
                Return Me.TaxSubtotalsField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TaxSubtotalsField, value) <> true) Then
                    Me.TaxSubtotalsField = value
                    Me.RaisePropertyChanged("TaxSubtotals")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A single TaxSubtotal kept apart from the TaxSubtotals array; the same class shapes both.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=18)>  _
        Public Property WitholdingTaxSubtotal() As TaxSubtotal
            Get
                Return Me.WitholdingTaxSubtotalField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WitholdingTaxSubtotalField, value) <> true) Then
                    Me.WitholdingTaxSubtotalField = value
                    Me.RaisePropertyChanged("WitholdingTaxSubtotal")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Whether a same-valued assignment notifies depends on how CurrencyType implements Equals,
        ''' since that is the comparison used here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=19)>  _
        Public Property ItemCurrency() As CurrencyType
            Get
                Return Me.ItemCurrencyField
            End Get
            Set
                If (Me.ItemCurrencyField.Equals(value) <> true) Then
                    Me.ItemCurrencyField = value
                    Me.RaisePropertyChanged("ItemCurrency")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The property shares its name with its type. It is optional and dropped from the XML when
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=20)>  _
        Public Property ExportLine() As ExportLine
            Get
                Return Me.ExportLineField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ExportLineField, value) <> true) Then
                    Me.ExportLineField = value
                    Me.RaisePropertyChanged("ExportLine")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The last member in the sequence at Order 21, so it is written after ExportLine.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=21)>  _
        Public Property OriginCountry() As String
            Get
                Return Me.OriginCountryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OriginCountryField, value) <> true) Then
                    Me.OriginCountryField = value
                    Me.RaisePropertyChanged("OriginCountry")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Every setter in this class calls this with its property name as a string literal. The
        ''' literal must match the property name exactly, or bound listeners refresh the wrong value
        ''' or none. RaiseEvent does nothing when no handler is attached, so no null check is
        ''' needed. The method is Protected so a derived class can raise the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One tax entry: its type, taxable base, amount, sequence number, percent, and optional unit
    ''' measures and exemption reason. TaxType and TaxableAmount have no Order and are written
    ''' first, sorted by name, followed by TaxAmount through TaxExemptionReason at Orders 2 to 7.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="TaxSubtotal", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class TaxSubtotal
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in InvoiceLine: unrecognised elements of one tax entry round-trip through
        ''' this field.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private TaxTypeField As TaxType
        
        Private TaxableAmountField As Decimal
        
        Private TaxAmountField As Decimal
        
        ''' <summary>
        ''' Stored exactly as given. Nothing in this class checks it or sorts entries by it.
        ''' </summary>
        Private CalculationSequenceNoField As Long
        
        Private TaxPercentField As Decimal
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BaseUnitMeasureField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PerUnitMeasureField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxExemptionReasonField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property TaxType() As TaxType
            Get
                Return Me.TaxTypeField
            End Get
            Set
                ' TaxType's own Equals decides whether a repeated assignment counts as a change.
                If (Me.TaxTypeField.Equals(value) <> true) Then
                    Me.TaxTypeField = value
                    Me.RaisePropertyChanged("TaxType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' All five value members of this class are required, so an entry written with unset values
        ''' still carries zero for each of them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property TaxableAmount() As Decimal
            Get
                Return Me.TaxableAmountField
            End Get
            Set
                If (Me.TaxableAmountField.Equals(value) <> true) Then
                    Me.TaxableAmountField = value
                    Me.RaisePropertyChanged("TaxableAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property TaxAmount() As Decimal
            Get
                Return Me.TaxAmountField
            End Get
            Set
                If (Me.TaxAmountField.Equals(value) <> true) Then
                    Me.TaxAmountField = value
                    Me.RaisePropertyChanged("TaxAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property CalculationSequenceNo() As Long
            Get
                Return Me.CalculationSequenceNoField
            End Get
            Set
                If (Me.CalculationSequenceNoField.Equals(value) <> true) Then
                    Me.CalculationSequenceNoField = value
                    Me.RaisePropertyChanged("CalculationSequenceNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Stored independently of TaxableAmount and TaxAmount. No setter here derives one value
        ''' from another, so callers must keep them consistent themselves.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property TaxPercent() As Decimal
            Get
                Return Me.TaxPercentField
            End Get
            Set
                If (Me.TaxPercentField.Equals(value) <> true) Then
                    Me.TaxPercentField = value
                    Me.RaisePropertyChanged("TaxPercent")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This and the next two members are optional strings and are omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property BaseUnitMeasure() As String
            Get
                Return Me.BaseUnitMeasureField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BaseUnitMeasureField, value) <> true) Then
                    Me.BaseUnitMeasureField = value
                    Me.RaisePropertyChanged("BaseUnitMeasure")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property PerUnitMeasure() As String
            Get
                Return Me.PerUnitMeasureField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PerUnitMeasureField, value) <> true) Then
                    Me.PerUnitMeasureField = value
                    Me.RaisePropertyChanged("PerUnitMeasure")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property TaxExemptionReason() As String
            Get
                Return Me.TaxExemptionReasonField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TaxExemptionReasonField, value) <> true) Then
                    Me.TaxExemptionReasonField = value
                    Me.RaisePropertyChanged("TaxExemptionReason")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same notification path as in InvoiceLine; only the names passed in differ.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs an optional despatch number with a required date. DespatchNumber has no Order and
    ''' DespatchDate has Order 1, so the number element, when present, comes before the date.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchNote", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class DespatchNote
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DespatchNumberField As String
        
        ''' <summary>
        ''' A Date field starts at Date.MinValue. Because the date is required and defaults are
        ''' emitted, an unset date is still sent as that minimum value.
        ''' </summary>
        Private DespatchDateField As Date
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property DespatchNumber() As String
            Get
                Return Me.DespatchNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DespatchNumberField, value) <> true) Then
                    Me.DespatchNumberField = value
                    Me.RaisePropertyChanged("DespatchNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property DespatchDate() As Date
            Get
                Return Me.DespatchDateField
            End Get
            Set
                ' DateTime.Equals compares ticks only. Assigning the same moment with a different
                ' Kind is treated as unchanged, so the old Kind stays and no event fires.
                If (Me.DespatchDateField.Equals(value) <> true) Then
                    Me.DespatchDateField = value
                    Me.RaisePropertyChanged("DespatchDate")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a byte payload with a name and an extension string. Data and Name have no Order and
    ''' come first, sorted by name, followed by Extention at Order 2. The property name Extention is
    ''' also the element name and must stay as written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Document", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class Document
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The DataContractSerializer writes byte arrays as base64 text, so the XML grows by about
        ''' a third over the raw size; for example, 3 bytes become 4 characters.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DataField() As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExtentionField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Left out of the XML when Nothing, while an empty array is still written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Data() As Byte()
            Get
                Return Me.DataField
            End Get
            Set
                ' Reference comparison applies here. Writing into the existing array changes its
                ' content without raising an event, and assigning a separate array with identical
                ' bytes still raises one.
                If (Object.ReferenceEquals(Me.DataField, value) <> true) Then
                    Me.DataField = value
                    Me.RaisePropertyChanged("Data")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Extention() As String
            Get
                Return Me.ExtentionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ExtentionField, value) <> true) Then
                    Me.ExtentionField = value
                    Me.RaisePropertyChanged("Extention")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' References another document by ID, issue date, and a type text and type code. ID and
    ''' IssueDate have no Order and come first, sorted by name, followed by DocumentType at Order 2
    ''' and DocumentTypeCode at Order 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdditionalInfo", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class AdditionalInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        ''' <summary>
        ''' Like DespatchDate, this starts at Date.MinValue and is sent with that value if never
        ''' set.
        ''' </summary>
        Private IssueDateField As Date
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocumentTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocumentTypeCodeField As String
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ID() As String
            Get
                Return Me.IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IDField, value) <> true) Then
                    Me.IDField = value
                    Me.RaisePropertyChanged("ID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Deserialization throws when incoming XML lacks IssueDate, because it is the only
        ''' required member of this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property IssueDate() As Date
            Get
                Return Me.IssueDateField
            End Get
            Set
                ' Compared by ticks alone, so a change only of DateTime.Kind is ignored.
                If (Me.IssueDateField.Equals(value) <> true) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property DocumentType() As String
            Get
                Return Me.DocumentTypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DocumentTypeField, value) <> true) Then
                    Me.DocumentTypeField = value
                    Me.RaisePropertyChanged("DocumentType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property DocumentTypeCode() As String
            Get
                Return Me.DocumentTypeCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DocumentTypeCodeField, value) <> true) Then
                    Me.DocumentTypeCodeField = value
                    Me.RaisePropertyChanged("DocumentTypeCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same notification path as the other classes, called with the names of this class's four
        ''' properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
