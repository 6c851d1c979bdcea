' Defines the data-contract classes that carry values between this program and a remote service
' through the DataContractSerializer, all under one contract namespace. Each class keeps its data
' in private fields behind properties. A setter stores a changed value and then raises
' PropertyChanged, so bound views or observers see the update. ReturnType holds a status code, a
' status message and a ServiceResult that its subclasses share, and each subclass adds its own
' payload and announces changes through the inherited protected RaisePropertyChanged. String,
' array and object members are optional and omitted when Nothing, while numeric, date and the
' TransportMode, DeliveryTerms, ExtraIdentityType and ServiceResult members are required and
' always written.
Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace TurkKepService
    
    ''' <summary>
    ''' Describes one export line: packaging, transport mode, GTipNo, delivery terms, an address
    ''' block and four amounts. DataContract fixes the element name and namespace, and Serializable
    ''' also lets formatter-based serializers persist the fields, which is why fields carry
    ''' NonSerialized and OptionalField markers. DebuggerStepThrough makes the debugger step over
    ''' these accessors instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ExportLine", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class ExportLine
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds any incoming elements that no declared member matched, so they are written back
        ''' out if this instance is serialized again. NonSerialized keeps it out of formatter-based
        ''' serialization, so only the data-contract path carries those unknown elements.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a formatter read an older stream that lacks this field, leaving it
        ''' Nothing instead of rejecting the stream.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackagingTypeCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PackagingNumberField As String
        
        ''' <summary>
        ''' Required and never omitted, so a quantity that was never set is sent as 0 rather than
        ''' being left out.
        ''' </summary>
        Private PackagingQuantityField As Decimal
        
        ''' <summary>
        ''' Holds its type's default value until assigned, and that default is still written because
        ''' the matching data member is required.
        ''' </summary>
        Private TransportModeField As TransportMode
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GTipNoField As String
        
        Private DeliveryTermsField As DeliveryTerms
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private GlobalCityNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CitySubDivisionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StreetField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuildingNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuildingNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZipCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountryField As String
        
        ''' <summary>
        ''' The four amounts are required Decimals written last, at Order 13 to 16, in the sequence
        ''' insurance, gross weight, net weight, carriage.
        ''' </summary>
        Private InsuranceAmountField As Decimal
        
        Private GrossWeightAmountField As Decimal
        
        Private NetWeightAmountField As Decimal
        
        Private CarriageAmountField As Decimal
        
        ''' <summary>
        ''' Browsable false hides this from property grids and designers. Unlike the data
        ''' properties, the setter has no change check and raises no PropertyChanged.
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
        ''' Has no Order, so the serializer writes it before every ordered member, making it the
        ''' first element of an ExportLine. EmitDefaultValue false drops the element when the value
        ''' is Nothing, while an empty string is still written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property PackagingTypeCode() As String
            Get
                Return Me.PackagingTypeCodeField
            End Get
            Set
                ' Strings are compared by reference, not by content. Assigning the same instance,
                ' or Nothing over Nothing, does nothing. Assigning New String("x"c, 3) over a
                ' stored literal "xxx" still stores the new instance and raises the event.
                If (Object.ReferenceEquals(Me.PackagingTypeCodeField, value) <> true) Then
                    Me.PackagingTypeCodeField = value
                    ' Raised only after the field holds the new value, so a handler that reads
                    ' PackagingTypeCode sees the updated text.
                    Me.RaisePropertyChanged("PackagingTypeCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places it directly after PackagingTypeCode, which has no Order and sorts ahead
        ''' of all ordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property PackagingNumber() As String
            Get
                Return Me.PackagingNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PackagingNumberField, value) <> true) Then
                    Me.PackagingNumberField = value
                    Me.RaisePropertyChanged("PackagingNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required: deserialization throws if the incoming element is missing, and serialization
        ''' always writes it, including an unset value of 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property PackagingQuantity() As Decimal
            Get
                Return Me.PackagingQuantityField
            End Get
            Set
                ' Decimal.Equals compares numeric value and ignores scale. Setting 5.00 while 5 is
                ' stored counts as no change, so the stored 5 keeps its scale and no event fires.
                If (Me.PackagingQuantityField.Equals(value) <> true) Then
                    Me.PackagingQuantityField = value
                    Me.RaisePropertyChanged("PackagingQuantity")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Compared with Equals, so reassigning the value already held is a no-op and notifies
        ''' nobody. Written at Order 3, after the packaging members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property TransportMode() As TransportMode
            Get
                Return Me.TransportModeField
            End Get
            Set
                If (Me.TransportModeField.Equals(value) <> true) Then
                    Me.TransportModeField = value
                    Me.RaisePropertyChanged("TransportMode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional text written at Order 4, between TransportMode and DeliveryTerms. A value of
        ''' Nothing omits the element entirely.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property GTipNo() As String
            Get
                Return Me.GTipNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GTipNoField, value) <> true) Then
                    Me.GTipNoField = value
                    Me.RaisePropertyChanged("GTipNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like TransportMode, so an object built without setting it still sends the
        ''' field's default value at Order 5.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property DeliveryTerms() As DeliveryTerms
            Get
                Return Me.DeliveryTermsField
            End Get
            Set
                If (Me.DeliveryTermsField.Equals(value) <> true) Then
                    Me.DeliveryTermsField = value
                    Me.RaisePropertyChanged("DeliveryTerms")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' GlobalCityName through Country form the address block. Each is an optional string
        ''' written at Order 6 to 12, right after DeliveryTerms, and any that is Nothing is simply
        ''' absent from the output.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property GlobalCityName() As String
            Get
                Return Me.GlobalCityNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.GlobalCityNameField, value) <> true) Then
                    Me.GlobalCityNameField = value
                    Me.RaisePropertyChanged("GlobalCityName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same reference-compare setter as the other strings: a distinct but equal string counts
        ''' as a change and raises PropertyChanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property CitySubDivision() As String
            Get
                Return Me.CitySubDivisionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CitySubDivisionField, value) <> true) Then
                    Me.CitySubDivisionField = value
                    Me.RaisePropertyChanged("CitySubDivision")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property Street() As String
            Get
                Return Me.StreetField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StreetField, value) <> true) Then
                    Me.StreetField = value
                    Me.RaisePropertyChanged("Street")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property BuildingName() As String
            Get
                Return Me.BuildingNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BuildingNameField, value) <> true) Then
                    Me.BuildingNameField = value
                    Me.RaisePropertyChanged("BuildingName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public Property BuildingNo() As String
            Get
                Return Me.BuildingNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BuildingNoField, value) <> true) Then
                    Me.BuildingNoField = value
                    Me.RaisePropertyChanged("BuildingNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Kept as a String, so leading zeros and letters in a postal code pass through unchanged
        ''' with no numeric conversion.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property ZipCode() As String
            Get
                Return Me.ZipCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ZipCodeField, value) <> true) Then
                    Me.ZipCodeField = value
                    Me.RaisePropertyChanged("ZipCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The last optional member. Everything after it is a required amount.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=12)>  _
        Public Property Country() As String
            Get
                Return Me.CountryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CountryField, value) <> true) Then
                    Me.CountryField = value
                    Me.RaisePropertyChanged("Country")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Setting the amount to its current numeric value, even with a different number of decimal
        ''' places, raises no event because the check is Decimal.Equals.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=13)>  _
        Public Property InsuranceAmount() As Decimal
            Get
                Return Me.InsuranceAmountField
            End Get
            Set
                If (Me.InsuranceAmountField.Equals(value) <> true) Then
                    Me.InsuranceAmountField = value
                    Me.RaisePropertyChanged("InsuranceAmount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' No relation between gross and net weight is enforced here. Each setter compares only
        ''' against its own previous value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=14)>  _
        Public Property GrossWeightAmount() As Decimal
            Get
                Return Me.GrossWeightAmountField
            End Get
            Set
                If (Me.GrossWeightAmountField.Equals(value) <> true) Then
                    Me.GrossWeightAmountField = value
                    Me.RaisePropertyChanged("GrossWeightAmount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=15)>  _
        Public Property NetWeightAmount() As Decimal
            Get
                Return Me.NetWeightAmountField
            End Get
            Set
                If (Me.NetWeightAmountField.Equals(value) <> true) Then
                    Me.NetWeightAmountField = value
                    Me.RaisePropertyChanged("NetWeightAmount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Written last among ExportLine's members at Order 16, so the elements end with carriage.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=16)>  _
        Public Property CarriageAmount() As Decimal
            Get
                Return Me.CarriageAmountField
            End Get
            Set
                If (Me.CarriageAmountField.Equals(value) <> true) Then
                    Me.CarriageAmountField = value
                    Me.RaisePropertyChanged("CarriageAmount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive the sender and the property name as a string. The names passed in the
        ''' setters match the property names, so a renamed property needs its string updated as
        ''' well, or name-filtered handlers will miss it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived contracts can announce their own properties. VB's RaiseEvent does
        ''' nothing when no handler is attached, so no null check is needed before raising.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs an identity Value string with its ExtraIdentityType. Value is optional and written
    ''' first because it has no Order, and Type is required and written second.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ExtraIdentity", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class ExtraIdentity
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ValueField As String
        
        Private TypeField As ExtraIdentityType
        
        ''' <summary>
        ''' Unknown elements that arrive with an identity stay attached to the instance and are
        ''' emitted again if it is sent back.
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
        Public Property Value() As String
            Get
                Return Me.ValueField
            End Get
            Set
                ' Inside the setter, value refers to the setter's parameter, which shadows the
                ' property of the same name, so the comparison is field against incoming value.
                If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                    Me.ValueField = value
                    Me.RaisePropertyChanged("Value")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, so an ExtraIdentity whose Type was never assigned still sends the type's
        ''' default value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property Type() As ExtraIdentityType
            Get
                Return Me.TypeField
            End Get
            Set
                If (Me.TypeField.Equals(value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries a report keyed by OkcSicilNo, with two Decimal totals, BolumNo and four Date bounds,
    ''' two per pair. Only OkcSicilNo may be omitted, and every other member is required.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OkcRapor", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class OkcRapor
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OkcSicilNoField As String
        
        ''' <summary>
        ''' ToplamTutar and ToplamKdv are stored independently, and nothing in this class derives
        ''' one from the other.
        ''' </summary>
        Private ToplamTutarField As Decimal
        
        Private ToplamKdvField As Decimal
        
        Private BolumNoField As Integer
        
        ''' <summary>
        ''' A Date field starts as Date.MinValue. Because these members are required, an unset date
        ''' is serialized as that minimum rather than left out.
        ''' </summary>
        Private DonemBaslangicDateField As Date
        
        Private DonemBitisDateField As Date
        
        Private BolumBaslangicDateField As Date
        
        Private BolumBitisDateField As Date
        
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
        ''' Optional: a report without OkcSicilNo omits the element, and it reads back as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property OkcSicilNo() As String
            Get
                Return Me.OkcSicilNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OkcSicilNoField, value) <> true) Then
                    Me.OkcSicilNoField = value
                    Me.RaisePropertyChanged("OkcSicilNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' OkcSicilNo and ToplamTutar both lack Order, so they are written first and sorted
        ''' alphabetically between themselves. OkcSicilNo comes first, then ToplamTutar, and then
        ''' ToplamKdv at Order 2, since no member here uses Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ToplamTutar() As Decimal
            Get
                Return Me.ToplamTutarField
            End Get
            Set
                If (Me.ToplamTutarField.Equals(value) <> true) Then
                    Me.ToplamTutarField = value
                    Me.RaisePropertyChanged("ToplamTutar")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ToplamKdv() As Decimal
            Get
                Return Me.ToplamKdvField
            End Get
            Set
                If (Me.ToplamKdvField.Equals(value) <> true) Then
                    Me.ToplamKdvField = value
                    Me.RaisePropertyChanged("ToplamKdv")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public Property BolumNo() As Integer
            Get
                Return Me.BolumNoField
            End Get
            Set
                ' Integer.Equals compares by value, so reassigning the current BolumNo is silent,
                ' and an unset BolumNo is written as 0.
                If (Me.BolumNoField.Equals(value) <> true) Then
                    Me.BolumNoField = value
                    Me.RaisePropertyChanged("BolumNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property DonemBaslangicDate() As Date
            Get
                Return Me.DonemBaslangicDateField
            End Get
            Set
                ' DateTime.Equals compares ticks only and ignores Kind. Assigning a Local date
                ' with the same ticks as a stored Utc date counts as no change, so the stored Kind
                ' is kept and no event fires.
                If (Me.DonemBaslangicDateField.Equals(value) <> true) Then
                    Me.DonemBaslangicDateField = value
                    Me.RaisePropertyChanged("DonemBaslangicDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property DonemBitisDate() As Date
            Get
                Return Me.DonemBitisDateField
            End Get
            Set
                ' Same tick-only comparison as DonemBaslangicDate. Nothing here checks that the
                ' end falls after the start.
                If (Me.DonemBitisDateField.Equals(value) <> true) Then
                    Me.DonemBitisDateField = value
                    Me.RaisePropertyChanged("DonemBitisDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property BolumBaslangicDate() As Date
            Get
                Return Me.BolumBaslangicDateField
            End Get
            Set
                ' BolumBaslangicDate and BolumBitisDate follow the period dates at Order 6 and 7,
                ' so the section range is written after the period range.
                If (Me.BolumBaslangicDateField.Equals(value) <> true) Then
                    Me.BolumBaslangicDateField = value
                    Me.RaisePropertyChanged("BolumBaslangicDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property BolumBitisDate() As Date
            Get
                Return Me.BolumBitisDateField
            End Get
            Set
                If (Me.BolumBitisDateField.Equals(value) <> true) Then
                    Me.BolumBitisDateField = value
                    Me.RaisePropertyChanged("BolumBitisDate")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Base result shape for the service's responses: StatusCode, StatusMessage and ServiceResult.
    ''' Each KnownType entry lets the serializer read or write that subclass wherever a ReturnType
    ''' is declared. A subclass left out of this list cannot travel through a slot typed as
    ''' ReturnType.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(CreditReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InvoiceReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(pdfReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InvoiceNumberReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(InvoiceListReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(SendDespatchInvoiceReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DespatchInvoiceReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(DespatchInvoiceListReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(pdfHtmlReturnType)),  _
     System.Runtime.Serialization.KnownTypeAttribute(GetType(OkcRaporReturnType))>  _
    Public Class ReturnType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Required Integer, so 0 is written when it was never set, and the wire form cannot show
        ''' an unset code apart from a real 0.
        ''' </summary>
        Private StatusCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusMessageField As String
        
        Private ServiceResultField As ServiceResult
        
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
        ''' StatusCode and StatusMessage lack Order and sort alphabetically ahead of ServiceResult
        ''' at Order 2. A subclass's own members are always written after these three, because the
        ''' serializer emits base-class members first.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.StatusCodeField
            End Get
            Set
                If (Me.StatusCodeField.Equals(value) <> true) Then
                    Me.StatusCodeField = value
                    Me.RaisePropertyChanged("StatusCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property StatusMessage() As String
            Get
                Return Me.StatusMessageField
            End Get
            Set
                ' A StatusMessage of Nothing is omitted from the output, while an empty string is
                ' written as an empty element.
                If (Object.ReferenceEquals(Me.StatusMessageField, value) <> true) Then
                    Me.StatusMessageField = value
                    Me.RaisePropertyChanged("StatusMessage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ServiceResult() As ServiceResult
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Compared with Equals, so reassigning the current result raises nothing. An unset
                ' ServiceResult is still sent because the member is required.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by every subclass below, which calls it from its own setters. The event's sender
        ''' is then the subclass instance.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds a KontorList array to the inherited status members. When the array is Nothing, the
    ''' element is left out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CreditReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class CreditReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private KontorListField() As KontorList
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property KontorList() As KontorList()
            Get
                Return Me.KontorListField
            End Get
            Set
                ' Arrays are compared by reference. Changing elements inside the stored array
                ' raises no event, while assigning a new array with identical contents does.
                If (Object.ReferenceEquals(Me.KontorListField, value) <> true) Then
                    Me.KontorListField = value
                    Me.RaisePropertyChanged("KontorList")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds a single Invoice to the base status. When it is Nothing the element is omitted and
    ''' reads back as Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InvoiceReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceField As Invoice
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Invoice() As Invoice
            Get
                Return Me.InvoiceField
            End Get
            Set
                ' Compared by reference: replacing the invoice with a different instance that
                ' holds equal data raises PropertyChanged, but edits made to the held Invoice
                ' itself do not.
                If (Object.ReferenceEquals(Me.InvoiceField, value) <> true) Then
                    Me.InvoiceField = value
                    Me.RaisePropertyChanged("Invoice")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries a PDF as a raw byte array. The DataContractSerializer writes a Byte() as one base64
    ''' text element rather than one element per byte.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="pdfReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class pdfReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PdfByteField() As Byte
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property PdfByte() As Byte()
            Get
                Return Me.PdfByteField
            End Get
            Set
                ' Only a new array reference counts as a change. Overwriting bytes in the current
                ' array leaves listeners uninformed.
                If (Object.ReferenceEquals(Me.PdfByteField, value) <> true) Then
                    Me.PdfByteField = value
                    Me.RaisePropertyChanged("PdfByte")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Returns an invoice number as text under the member name InvoceNumber. With no explicit Name
    ''' on the DataMember, the property name is the element name on the wire, so renaming the
    ''' property changes the contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceNumberReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InvoiceNumberReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoceNumberField As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property InvoceNumber() As String
            Get
                Return Me.InvoceNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoceNumberField, value) <> true) Then
                    Me.InvoceNumberField = value
                    Me.RaisePropertyChanged("InvoceNumber")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Uses the same member name, Invoice, as InvoiceReturnType but typed as an array. The two
    ''' contracts are told apart by their own contract names, not by this element name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceListReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InvoiceListReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceField() As Invoice
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Invoice() As Invoice()
            Get
                Return Me.InvoiceField
            End Get
            Set
                ' Replacing the whole array raises PropertyChanged, while adding to or editing
                ' items in the held array does not.
                If (Object.ReferenceEquals(Me.InvoiceField, value) <> true) Then
                    Me.InvoiceField = value
                    Me.RaisePropertyChanged("Invoice")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reports an InvoiceId as a required Long and an optional DespatchInvoiceReference string,
    ''' both after the inherited status members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="SendDespatchInvoiceReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class SendDespatchInvoiceReturnType
        Inherits ReturnType
        
        Private InvoiceIdField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DespatchInvoiceReferenceField As String
        
        ''' <summary>
        ''' Has no Order, so it is the first of this class's own members, ahead of
        ''' DespatchInvoiceReference at Order 1. An unset id is sent as 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property InvoiceId() As Long
            Get
                Return Me.InvoiceIdField
            End Get
            Set
                If (Me.InvoiceIdField.Equals(value) <> true) Then
                    Me.InvoiceIdField = value
                    Me.RaisePropertyChanged("InvoiceId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property DespatchInvoiceReference() As String
            Get
                Return Me.DespatchInvoiceReferenceField
            End Get
            Set
                ' A reference of Nothing omits the element. Any distinct string instance, even one
                ' equal in text, counts as a change.
                If (Object.ReferenceEquals(Me.DespatchInvoiceReferenceField, value) <> true) Then
                    Me.DespatchInvoiceReferenceField = value
                    Me.RaisePropertyChanged("DespatchInvoiceReference")
                End If
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single DespatchInvoice. Like InvoiceReturnType, it leaves the element out when the
    ''' value is Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DespatchInvoiceReturnType", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class DespatchInvoiceReturnType
        Inherits ReturnType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DespatchInvoiceField As DespatchInvoice
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property DespatchInvoice() As DespatchInvoice
            Get
                Return Me.DespatchInvoiceField
            End Get
            Set
                ' Reference comparison again: only a different DespatchInvoice instance raises the
                ' event, and changes inside the held object pass unannounced.
                If (Object.ReferenceEquals(Me.DespatchInvoiceField, value) <> true) Then
                    Me.DespatchInvoiceField = value
                    Me.RaisePropertyChanged("DespatchInvoice")
                End If
            End Set
        End Property
    End Class
End Namespace
