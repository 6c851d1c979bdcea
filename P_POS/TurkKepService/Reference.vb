' Holds three data-contract classes, Party, InternetDetail and OkcReceipt, which the
' DataContractSerializer turns into XML elements for the service and back into objects. Each class
' keeps its values in private fields and exposes them through properties whose setters store a
' value and raise PropertyChanged only when it differs from the current one, so bound views are
' not refreshed needlessly. XML elements that no member recognizes during deserialization are kept
' in ExtensionData and written out again on the next serialization, so data the classes do not
' model passes through unchanged. Party can nest another Party through AgentParty and holds an
' array of ExtraIdentity values; the classes share no state and need no particular call order.
' Option Strict Off lets code in this file use implicit narrowing conversions and late binding.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace TurkKepService
    
    ''' <summary>
    ''' The contract Name and Namespace fix the XML element names, so renaming the VB class does not
    ''' change what goes over the wire. DebuggerStepThrough makes the debugger step over these
    ''' members. Serializable also allows binary serialization, which uses the NonSerialized and
    ''' OptionalField markers on the fields below. Members are written with Name first, because it
    ''' has no Order, and then Order 1 through 29.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Party", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class Party
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this field out of binary serialization, so unknown XML elements
        ''' survive a data-contract round trip but not a binary one.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization of a stream that lacks this field leave it
        ''' Nothing instead of failing. Fields without the marker, such as IsPersonField and
        ''' PartyTypeField, must be present in such a stream.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Not marked OptionalField, matching the IsRequired data member below that must always be
        ''' present in XML as well.
        ''' </summary>
        Private IsPersonField As Boolean
        
        Private PartyTypeField As PartyType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxOrIdNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompanyNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TradeRegistrationNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MERSISNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonSurnameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonMiddleNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonTitleField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PersonNameSuffixField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxOfficeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EmailField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FaxNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MobileNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PhoneNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WebSiteField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CitySubDivisionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StreetField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuildingNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private BuildingNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RoomNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZipCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private RegionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CountryField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxRecordCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ExtraIdentitiesField() As ExtraIdentity
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AgentPartyField As Party
        
        ''' <summary>
        ''' The serializer assigns this property directly. The setter does no change check and
        ''' raises no event, because extension data is not a bindable value.
        ''' </summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order this member sorts ahead of every ordered member. EmitDefaultValue False
        ''' means a Nothing value produces no element at all rather than an empty one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Name() As String
            Get
                Return Me.NameField
            End Get
            Set
                ' ReferenceEquals compares identity, not text. Assigning a different string
                ' instance with the same characters still stores it and raises the event, while
                ' assigning Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.NameField, value) <> true) Then
                    Me.NameField = value
                    Me.RaisePropertyChanged("Name")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired True makes deserialization throw a SerializationException when the XML has no
        ''' IsPerson element. EmitDefaultValue keeps its default of True here, so False is still
        ''' written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property IsPerson() As Boolean
            Get
                Return Me.IsPersonField
            End Get
            Set
                ' Boolean Equals compares by value, so setting the same flag twice raises the
                ' event only once.
                If (Me.IsPersonField.Equals(value) <> true) Then
                    Me.IsPersonField = value
                    Me.RaisePropertyChanged("IsPerson")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like IsPerson. The setter relies on Equals on the field's current value to
        ''' decide whether anything changed.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property PartyType() As PartyType
            Get
                Return Me.PartyTypeField
            End Get
            Set
                If (Me.PartyTypeField.Equals(value) <> true) Then
                    Me.PartyTypeField = value
                    Me.RaisePropertyChanged("PartyType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 3 places this element after Name, IsPerson and PartyType. Order also matters when
        ''' reading: an element that arrives out of sequence is not matched to its member and falls
        ''' into ExtensionData.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property TaxOrIdNo() As String
            Get
                Return Me.TaxOrIdNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TaxOrIdNoField, value) <> true) Then
                    Me.TaxOrIdNoField = value
                    Me.RaisePropertyChanged("TaxOrIdNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing here is omitted from the XML, as with every EmitDefaultValue False string in
        ''' this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property CompanyName() As String
            Get
                Return Me.CompanyNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CompanyNameField, value) <> true) Then
                    Me.CompanyNameField = value
                    Me.RaisePropertyChanged("CompanyName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property TradeRegistrationNo() As String
            Get
                Return Me.TradeRegistrationNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TradeRegistrationNoField, value) <> true) Then
                    Me.TradeRegistrationNoField = value
                    Me.RaisePropertyChanged("TradeRegistrationNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property MERSISNo() As String
            Get
                Return Me.MERSISNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MERSISNoField, value) <> true) Then
                    Me.MERSISNoField = value
                    Me.RaisePropertyChanged("MERSISNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The person-name members, Order 7 to 11, are serialized independently of IsPerson. The
        ''' class does not clear the company fields or enforce any link between them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property PersonName() As String
            Get
                Return Me.PersonNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonNameField, value) <> true) Then
                    Me.PersonNameField = value
                    Me.RaisePropertyChanged("PersonName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property PersonSurname() As String
            Get
                Return Me.PersonSurnameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonSurnameField, value) <> true) Then
                    Me.PersonSurnameField = value
                    Me.RaisePropertyChanged("PersonSurname")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=9)>  _
        Public Property PersonMiddleName() As String
            Get
                Return Me.PersonMiddleNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonMiddleNameField, value) <> true) Then
                    Me.PersonMiddleNameField = value
                    Me.RaisePropertyChanged("PersonMiddleName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=10)>  _
        Public Property PersonTitle() As String
            Get
                Return Me.PersonTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonTitleField, value) <> true) Then
                    Me.PersonTitleField = value
                    Me.RaisePropertyChanged("PersonTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=11)>  _
        Public Property PersonNameSuffix() As String
            Get
                Return Me.PersonNameSuffixField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PersonNameSuffixField, value) <> true) Then
                    Me.PersonNameSuffixField = value
                    Me.RaisePropertyChanged("PersonNameSuffix")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The setter pattern below is the same reference check. Equal text held in a new instance
        ''' counts as a change.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=12)>  _
        Public Property TaxOffice() As String
            Get
                Return Me.TaxOfficeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TaxOfficeField, value) <> true) Then
                    Me.TaxOfficeField = value
                    Me.RaisePropertyChanged("TaxOffice")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=13)>  _
        Public Property Email() As String
            Get
                Return Me.EmailField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EmailField, value) <> true) Then
                    Me.EmailField = value
                    Me.RaisePropertyChanged("Email")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=14)>  _
        Public Property FaxNumber() As String
            Get
                Return Me.FaxNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FaxNumberField, value) <> true) Then
                    Me.FaxNumberField = value
                    Me.RaisePropertyChanged("FaxNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=15)>  _
        Public Property MobileNumber() As String
            Get
                Return Me.MobileNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MobileNumberField, value) <> true) Then
                    Me.MobileNumberField = value
                    Me.RaisePropertyChanged("MobileNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=16)>  _
        Public Property PhoneNumber() As String
            Get
                Return Me.PhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PhoneNumberField, value) <> true) Then
                    Me.PhoneNumberField = value
                    Me.RaisePropertyChanged("PhoneNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=17)>  _
        Public Property WebSite() As String
            Get
                Return Me.WebSiteField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WebSiteField, value) <> true) Then
                    Me.WebSiteField = value
                    Me.RaisePropertyChanged("WebSite")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The address members run in fixed Order 18 to 26. Inserting a new member means choosing
        ''' an Order value that keeps the service's expected sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=18)>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=19)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=20)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=21)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=22)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=23)>  _
        Public Property RoomNo() As String
            Get
                Return Me.RoomNoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RoomNoField, value) <> true) Then
                    Me.RoomNoField = value
                    Me.RaisePropertyChanged("RoomNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=24)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=25)>  _
        Public Property Region() As String
            Get
                Return Me.RegionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.RegionField, value) <> true) Then
                    Me.RegionField = value
                    Me.RaisePropertyChanged("Region")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=26)>  _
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
        ''' Order 27. A caller reading this after deserialization gets Nothing when the element was
        ''' absent, because the field is never initialized.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=27)>  _
        Public Property TaxRecordCode() As String
            Get
                Return Me.TaxRecordCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TaxRecordCodeField, value) <> true) Then
                    Me.TaxRecordCodeField = value
                    Me.RaisePropertyChanged("TaxRecordCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The array is stored and returned by reference, so the caller and this object share it.
        ''' Replacing an element in place raises no PropertyChanged; only assigning a different
        ''' array instance does. Nothing omits the element, while an assigned array with no items is
        ''' written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=28)>  _
        Public Property ExtraIdentities() As ExtraIdentity()
            Get
                Return Me.ExtraIdentitiesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ExtraIdentitiesField, value) <> true) Then
                    Me.ExtraIdentitiesField = value
                    Me.RaisePropertyChanged("ExtraIdentities")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nests a whole Party of the same type, and the serializer recurses into it while
        ''' AgentParty is not Nothing. Without reference tracking, a chain that leads back to an
        ''' earlier Party makes the DataContractSerializer throw because the object graph contains a
        ''' cycle.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=29)>  _
        Public Property AgentParty() As Party
            Get
                Return Me.AgentPartyField
            End Get
            Set
                ' Assigning a different Party instance raises the event even when its contents
                ' match. Changes made inside the nested Party raise only that Party's own event,
                ' not this one.
                If (Object.ReferenceEquals(Me.AgentPartyField, value) <> true) Then
                    Me.AgentPartyField = value
                    Me.RaisePropertyChanged("AgentParty")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden field named PropertyChangedEvent, which
        ''' RaisePropertyChanged reads.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Copies the delegate into a local first, so a handler removed on another thread between
        ''' the check and the call cannot leave a null invocation. It is Protected, so a derived
        ''' class can notify for its own members. Setters pass the property's exact name, which
        ''' binding uses to match the change.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing, and the method returns without creating
            ' event args.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Uses the same contract pattern as Party. WebAdress comes first because it has no Order,
    ''' followed by PaymentMethod, OtherPaymentDescription, PaymentSupplierName, PaymentDate,
    ''' SendDate, DeliveryName and DeliveryTaxNo in Order 1 to 7.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InternetDetail", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class InternetDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unrecognized elements for the data-contract round trip and is excluded from binary
        ''' serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private WebAdressField As String
        
        ''' <summary>
        ''' A Long that defaults to 0 until set. It is not OptionalField, so binary streams must
        ''' contain it.
        ''' </summary>
        Private PaymentMethodField As Long
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OtherPaymentDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PaymentSupplierNameField As String
        
        ''' <summary>
        ''' An unset Date holds Date.MinValue, and that value is what gets serialized, since the
        ''' member is required.
        ''' </summary>
        Private PaymentDateField As Date
        
        ''' <summary>
        ''' Nullable, so HasValue False stands for no send date. The field is still not
        ''' OptionalField.
        ''' </summary>
        Private SendDateField As System.Nullable(Of Date)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DeliveryNameField As String
        
        ''' <summary>
        ''' Nullable Long, so a missing tax number is Nothing rather than 0.
        ''' </summary>
        Private DeliveryTaxNoField As System.Nullable(Of Long)
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The member name spelling is part of the wire contract and must match the element the
        ''' service sends.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property WebAdress() As String
            Get
                Return Me.WebAdressField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WebAdressField, value) <> true) Then
                    Me.WebAdressField = value
                    Me.RaisePropertyChanged("WebAdress")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required and written even when 0, because EmitDefaultValue stays True. For example, a
        ''' new InternetDetail serializes PaymentMethod as 0 unless the caller assigns it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property PaymentMethod() As Long
            Get
                Return Me.PaymentMethodField
            End Get
            Set
                If (Me.PaymentMethodField.Equals(value) <> true) Then
                    Me.PaymentMethodField = value
                    Me.RaisePropertyChanged("PaymentMethod")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property OtherPaymentDescription() As String
            Get
                Return Me.OtherPaymentDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OtherPaymentDescriptionField, value) <> true) Then
                    Me.OtherPaymentDescriptionField = value
                    Me.RaisePropertyChanged("OtherPaymentDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property PaymentSupplierName() As String
            Get
                Return Me.PaymentSupplierNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PaymentSupplierNameField, value) <> true) Then
                    Me.PaymentSupplierNameField = value
                    Me.RaisePropertyChanged("PaymentSupplierName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required. A caller that never sets it sends Date.MinValue rather than omitting the
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property PaymentDate() As Date
            Get
                Return Me.PaymentDateField
            End Get
            Set
                ' DateTime Equals compares ticks only. Assigning the same instant with a different
                ' Kind counts as no change, so neither the new Kind nor the event is applied.
                If (Me.PaymentDateField.Equals(value) <> true) Then
                    Me.PaymentDateField = value
                    Me.RaisePropertyChanged("PaymentDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired on a Nullable means the element must appear in incoming XML even when empty.
        ''' A Nothing value is written as a nil element, not left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property SendDate() As System.Nullable(Of Date)
            Get
                Return Me.SendDateField
            End Get
            Set
                ' Nullable Equals treats Nothing and Nothing as equal, so no event fires. Nothing
                ' compared with a value, or two different values, counts as a change.
                If (Me.SendDateField.Equals(value) <> true) Then
                    Me.SendDateField = value
                    Me.RaisePropertyChanged("SendDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional string. Nothing omits the element between SendDate and DeliveryTaxNo.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property DeliveryName() As String
            Get
                Return Me.DeliveryNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DeliveryNameField, value) <> true) Then
                    Me.DeliveryNameField = value
                    Me.RaisePropertyChanged("DeliveryName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like SendDate, so a nil element is written when no tax number is set, and
        ''' incoming XML must carry the element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property DeliveryTaxNo() As System.Nullable(Of Long)
            Get
                Return Me.DeliveryTaxNoField
            End Get
            Set
                ' For example, changing from Nothing to 123 raises the event, and assigning 123
                ' again afterwards does not.
                If (Me.DeliveryTaxNoField.Equals(value) <> true) Then
                    Me.DeliveryTaxNoField = value
                    Me.RaisePropertyChanged("DeliveryTaxNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Subscribers belong to this instance only. A deserialized InternetDetail starts with no
        ''' handlers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Uses the same local-copy pattern as in Party, so a concurrent unsubscribe cannot cause a
        ''' null call between the test and the invocation.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Uses the same contract pattern. The serialized order is ReceiptNumber, ReceiptDate,
    ''' ReceiptType, ZReportNumber and OkcSerialNumber; for example, with ZReportNumber left
    ''' Nothing, the output skips straight from ReceiptType to OkcSerialNumber.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OkcReceipt", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class OkcReceipt
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unknown receipt elements for re-serialization. It is excluded from binary streams.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiptNumberField As String
        
        ''' <summary>
        ''' Not optional. It holds Date.MinValue until assigned, and that value is sent because the
        ''' member is required.
        ''' </summary>
        Private ReceiptDateField As Date
        
        ''' <summary>
        ''' Not optional, so binary streams must contain it. Its XML counterpart below is required
        ''' as well.
        ''' </summary>
        Private ReceiptTypeField As ReceiptType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZReportNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OkcSerialNumberField As String
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without an Order it precedes ReceiptDate. When it is Nothing, no element is written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ReceiptNumber() As String
            Get
                Return Me.ReceiptNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiptNumberField, value) <> true) Then
                    Me.ReceiptNumberField = value
                    Me.RaisePropertyChanged("ReceiptNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required. The setter's Equals compares ticks, so only a different instant counts as a
        ''' change.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property ReceiptDate() As Date
            Get
                Return Me.ReceiptDateField
            End Get
            Set
                If (Me.ReceiptDateField.Equals(value) <> true) Then
                    Me.ReceiptDateField = value
                    Me.RaisePropertyChanged("ReceiptDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The property shares its name with its type. In the As clause VB resolves the name to the
        ''' type, while Me.ReceiptTypeField holds the value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ReceiptType() As ReceiptType
            Get
                Return Me.ReceiptTypeField
            End Get
            Set
                If (Me.ReceiptTypeField.Equals(value) <> true) Then
                    Me.ReceiptTypeField = value
                    Me.RaisePropertyChanged("ReceiptType")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional string at Order 3. It is compared by reference like the other strings here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property ZReportNumber() As String
            Get
                Return Me.ZReportNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ZReportNumberField, value) <> true) Then
                    Me.ZReportNumberField = value
                    Me.RaisePropertyChanged("ZReportNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Last in the serialized sequence. An element that appears before ZReportNumber in
        ''' incoming XML is not matched to it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property OkcSerialNumber() As String
            Get
                Return Me.OkcSerialNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OkcSerialNumberField, value) <> true) Then
                    Me.OkcSerialNumberField = value
                    Me.RaisePropertyChanged("OkcSerialNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only by the setters above, never when the serializer fills ExtensionData.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Snapshots the handler list before invoking it. Every setter in this class calls it with
        ''' its own property name after storing the new value, so handlers see the updated value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
