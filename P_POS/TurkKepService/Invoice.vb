' Holds one invoice as a serializable data contract: header identifiers, dates, parties, lines,
' tax subtotals, allowance and payable totals, delivery and status data. Every value lives in a
' private backing field behind a public property. Each setter except ExtensionData's compares the
' incoming value with the stored one, assigns only when they differ, and then calls
' RaisePropertyChanged, so listeners hear of real changes only. The DataMember attributes fix the
' XML element order and decide which members must be present and which are dropped when Nothing.
' No member computes or cross-checks another, so totals, dates and counts are kept exactly as a
' caller sets them.
Imports System.ComponentModel

Namespace TurkKepService

    ''' <summary>
    ''' The DataContract name and namespace set the XML element name and namespace the serializer
    ''' reads and writes, so renaming the class does not change the wire format but changing these
    ''' arguments does. Serializable also opens the type to formatter-based serialization, which
    ''' works on the private fields rather than the properties. DebuggerStepThrough makes the
    ''' debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.SerializableAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="Invoice", [Namespace]:="http://tempuri.org/")> _
    Public Class Invoice
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' NonSerialized keeps the extension data out of formatter-based serialization. Only the
        ''' data-contract path fills and writes this field, so unknown elements are lost if an
        ''' instance is copied through a binary formatter.
        ''' </summary>
        <System.NonSerializedAttribute()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Plain Long with IsRequired on its property. An instance that never had InvoiceId set
        ''' still writes 0, and a document without this element fails to deserialize.
        ''' </summary>
        Private InvoiceIdField As Long

        ''' <summary>
        ''' OptionalField lets formatter-based deserialization accept a stream that lacks this
        ''' field, leaving it Nothing. The fields marked this way are the reference-typed ones whose
        ''' properties carry EmitDefaultValue:=False. Value-typed fields, including the Nullable
        ''' ones, are not marked.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private NoteListField As ArrayOfString

        ''' <summary>
        ''' Holds the caller's array reference, not a copy. Changing an element of that array
        ''' changes this invoice without any PropertyChanged notification.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private LinesField() As InvoiceLine

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private TaxSubtotalsField() As TaxSubtotal

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DespatchNotesField() As DespatchNote

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AttachmentsField() As Document

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private InvoiceReferenceField As String

        ''' <summary>
        ''' Value-typed flag whose default is False. Its property is IsRequired, so False is written
        ''' out explicitly rather than omitted.
        ''' </summary>
        Private CopyIndicatorField As Boolean

        Private IssueDateField As Date

        ''' <summary>
        ''' Nullable even though its property is IsRequired. A missing value is written as an
        ''' explicit nil element rather than left out, and reading a document that omits the element
        ''' entirely fails.
        ''' </summary>
        Private IssueTimeField As System.Nullable(Of Date)

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private UUIDField As String

        ''' <summary>
        ''' Its property compares with Equals, so the InvoiceType type is treated by value here. Its
        ''' members are not shown in this file, so nothing is assumed about their meaning.
        ''' </summary>
        Private InvoiceTypeField As InvoiceType

        Private ProfileField As Profile

        Private DocumentCurrencyField As CurrencyType

        ''' <summary>
        ''' Nullable Decimal: Nothing and zero are distinct states. Nothing is written as nil, and 0
        ''' is written as a number.
        ''' </summary>
        Private PricingExchangeRateField As System.Nullable(Of Decimal)

        Private TotalTaxAmountField As Decimal

        ''' <summary>
        ''' The misspelling is part of the member name and therefore of the XML element name.
        ''' Correcting it would change the contract.
        ''' </summary>
        Private WitholdingTotalTaxAmountField As System.Nullable(Of Decimal)

        Private PeriodStartDateField As System.Nullable(Of Date)

        Private PeriodEndDateField As System.Nullable(Of Date)

        ''' <summary>
        ''' Nullable wrapper over DurationMeasure, stored independently of PeriodDurationField.
        ''' Nothing links the unit to the count.
        ''' </summary>
        Private PeriodDurationMeasureField As System.Nullable(Of DurationMeasure)

        ''' <summary>
        ''' Non-nullable Long, so an unset duration is 0, not absent. Its paired measure field can
        ''' still be Nothing at the same time.
        ''' </summary>
        Private PeriodDurationField As Long

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OrderIdField As String

        Private OrderDateField As System.Nullable(Of Date)

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ReceiptIdField As String

        Private ReceiptDateField As System.Nullable(Of Date)

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private CustomerPartyField As Party

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PaymentTermsNoteField As String

        Private PenaltySurchargePercentField As System.Nullable(Of Decimal)

        Private PenaltyAmountField As Decimal

        Private AllowanceChargeIndicatorField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AllowanceChargeReasonField As String

        Private AllowanceChargeMultiplierFactorField As Decimal

        Private TotalAllowanceChargeAmountField As Decimal

        Private AllowanceChargeBaseAmountField As Decimal

        Private TotalLineExtensionAmountField As Decimal

        Private TotalTaxExlusiveAmountField As Decimal

        Private TotalTaxInclusiveAmountField As Decimal

        Private AllowanceTotalAmountField As Decimal

        Private ChargeTotalAmountField As Decimal

        Private TotalPayableRoundingAmountField As Decimal

        Private TotalPayableAmountField As Decimal

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResponseStatusCodeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ResponseDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ApplicationResponseDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SenderAliasField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PostboxAliasField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private XSLTNameField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ERPInvoiceNoField As String

        Private ArchivedField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ExemptionReasonField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ExemptionReasonCodeField As String

        ''' <summary>
        ''' Raw Long status value with no enumeration or range check. Any Long the caller or the
        ''' document supplies is stored as is.
        ''' </summary>
        Private StatusField As Long

        ''' <summary>
        ''' Carries XML content as one string. The class neither parses nor validates it; it is
        ''' serialized as ordinary string text.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private XMLContentField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private DeliveryTypeField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SendMethodField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private InternetDetailField As InternetDetail

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private AdditionalInfoField() As AdditionalInfo

        ''' <summary>
        ''' Non-nullable Date. If never set it holds the minimum Date value, and because the
        ''' property is IsRequired that minimum value is written out.
        ''' </summary>
        Private EnvelopeDateField As Date

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private EnvelopeReferenceField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SupplierPartyField As Party

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private OkcReceiptField As OkcReceipt

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PassengerField As Passenger

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private RepresentativeField As Representative

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private PaymentMeansField As PaymentMeans

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private GtbReferenceField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private GtbTescilNoField As String

        ''' <summary>
        ''' Nullable Date whose property is IsRequired, like the other nullable dates below. Nothing
        ''' travels as a nil element.
        ''' </summary>
        Private FiiliIhracatTarihiField As System.Nullable(Of Date)

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private ShipmentField As Shipment

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private SgkInvoiceField As SgkInvoice

        ''' <summary>
        ''' Long count stored as given. Nothing ties it to the length of LinesField or to any other
        ''' collection here.
        ''' </summary>
        Private InvoiceCountField As Long

        Private FreeExportField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private BeyannameNoField As String

        Private BeyannameTarihiField As System.Nullable(Of Date)

        Private IntacTarihiField As System.Nullable(Of Date)

        Private NotificationSendField As Boolean

        ''' <summary>
        ''' Browsable(False) hides this member from property grids. On read the data-contract
        ''' serializer stores elements it does not recognise here, and on write it emits them again,
        ''' which lets a newer document survive a read-modify-write cycle through this type.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                ' Returns the stored object itself, so a caller that replaces or clears it changes
                ' what is written back on the next serialization.
                Return Me.extensionDataField
            End Get
            Set(value As System.Runtime.Serialization.ExtensionDataObject)
                ' Unlike every other setter here, this one assigns unconditionally and raises no
                ' PropertyChanged, so extension data never triggers listeners.
                Me.extensionDataField = value
            End Set
        End Property

        ''' <summary>
        ''' InvoiceId and NoteList have no Order, and the data-contract serializer writes unordered
        ''' members first, alphabetically, before the ordered ones. That places InvoiceId, then
        ''' NoteList, ahead of Lines with Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True)> _
        Public Property InvoiceId() As Long
            Get
                Return Me.InvoiceIdField
            End Get
            Set(value As Long)
                ' Long.Equals compares values. For example, setting 42 when 42 is stored skips
                ' both the assignment and the event, while setting 43 stores it and raises
                ' "InvoiceId" once.
                If (Me.InvoiceIdField.Equals(value) <> True) Then
                    Me.InvoiceIdField = value
                    ' The string passed must match the property name exactly. Bindings look the
                    ' property up by this text, so a typo silently stops UI updates without a
                    ' compile error.
                    Me.RaisePropertyChanged("InvoiceId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EmitDefaultValue:=False drops the element when NoteList is Nothing, so a reader sees an
        ''' absent note list rather than a nil one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False)> _
        Public Property NoteList() As ArrayOfString
            Get
                Return Me.NoteListField
            End Get
            Set(value As ArrayOfString)
                ' Reference comparison: assigning a different ArrayOfString instance raises the
                ' event even when its contents match the old one, and changing the stored instance
                ' in place raises nothing.
                If (Object.ReferenceEquals(Me.NoteListField, value) <> True) Then
                    Me.NoteListField = value
                    Me.RaisePropertyChanged("NoteList")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order values only rank members relative to each other. No member uses Order 1, which is
        ''' harmless because the serializer sorts by the numbers rather than requiring them to be
        ''' consecutive.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=2)> _
        Public Property Lines() As InvoiceLine()
            Get
                Return Me.LinesField
            End Get
            Set(value As InvoiceLine())
                ' Arrays compare by reference too. Passing the same array back after editing its
                ' elements counts as no change, so the event fires only when a different array, or
                ' Nothing, is assigned.
                If (Object.ReferenceEquals(Me.LinesField, value) <> True) Then
                    Me.LinesField = value
                    Me.RaisePropertyChanged("Lines")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored independently of TotalTaxAmount. Replacing the subtotal array does not
        ''' recalculate or check the total.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=3)> _
        Public Property TaxSubtotals() As TaxSubtotal()
            Get
                Return Me.TaxSubtotalsField
            End Get
            Set(value As TaxSubtotal())
                If (Object.ReferenceEquals(Me.TaxSubtotalsField, value) <> True) Then
                    Me.TaxSubtotalsField = value
                    Me.RaisePropertyChanged("TaxSubtotals")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional array dropped from the XML when Nothing. An empty array is still a non-Nothing
        ''' value and is written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=4)> _
        Public Property DespatchNotes() As DespatchNote()
            Get
                Return Me.DespatchNotesField
            End Get
            Set(value As DespatchNote())
                If (Object.ReferenceEquals(Me.DespatchNotesField, value) <> True) Then
                    Me.DespatchNotesField = value
                    Me.RaisePropertyChanged("DespatchNotes")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds Document objects by reference. The class neither reads nor limits their content.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=5)> _
        Public Property Attachments() As Document()
            Get
                Return Me.AttachmentsField
            End Get
            Set(value As Document())
                If (Object.ReferenceEquals(Me.AttachmentsField, value) <> True) Then
                    Me.AttachmentsField = value
                    Me.RaisePropertyChanged("Attachments")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=6)> _
        Public Property InvoiceReference() As String
            Get
                Return Me.InvoiceReferenceField
            End Get
            Set(value As String)
                ' For strings, ReferenceEquals compares instances, not text. Setting a separately
                ' built string with the same characters as the stored one still assigns it and
                ' raises "InvoiceReference".
                If (Object.ReferenceEquals(Me.InvoiceReferenceField, value) <> True) Then
                    Me.InvoiceReferenceField = value
                    Me.RaisePropertyChanged("InvoiceReference")
                End If
            End Set
        End Property

        ''' <summary>
        ''' IsRequired with a Boolean means the element is always written and must be present on
        ''' read. Its absence is a deserialization error, not a silent False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=7)> _
        Public Property CopyIndicator() As Boolean
            Get
                Return Me.CopyIndicatorField
            End Get
            Set(value As Boolean)
                ' Boolean.Equals compares values, so reassigning the current flag raises nothing.
                If (Me.CopyIndicatorField.Equals(value) <> True) Then
                    Me.CopyIndicatorField = value
                    Me.RaisePropertyChanged("CopyIndicator")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required, non-nullable Date. Whatever time and kind the caller supplies is stored as is;
        ''' IssueTime is a separate nullable member and is not derived from this value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=8)> _
        Public Property IssueDate() As Date
            Get
                Return Me.IssueDateField
            End Get
            Set(value As Date)
                ' Date.Equals compares ticks only and ignores Kind. Setting a Local date whose
                ' ticks equal the stored Utc date is treated as unchanged, so the field keeps its
                ' old Kind and no event fires.
                If (Me.IssueDateField.Equals(value) <> True) Then
                    Me.IssueDateField = value
                    Me.RaisePropertyChanged("IssueDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nullable and IsRequired together: the element must exist in the XML, but it may carry
        ''' nil, which reads back as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=9)> _
        Public Property IssueTime() As System.Nullable(Of Date)
            Get
                Return Me.IssueTimeField
            End Get
            Set(value As System.Nullable(Of Date))
                ' Nullable(Of Date).Equals returns True when both sides are Nothing. Nothing to
                ' Nothing raises nothing, while Nothing to a value, or the reverse, raises
                ' "IssueTime".
                If (Me.IssueTimeField.Equals(value) <> True) Then
                    Me.IssueTimeField = value
                    Me.RaisePropertyChanged("IssueTime")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional string. It is written only when it is not Nothing, and the class does not check
        ''' its format.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=10)> _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set(value As String)
                ' Same instance comparison as the other strings. Copies with equal text raise the
                ' event even though the visible value did not change.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> True) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=11)> _
        Public Property InvoiceType() As InvoiceType
            Get
                Return Me.InvoiceTypeField
            End Get
            Set(value As InvoiceType)
                ' Compared with Equals, like the other value-typed members, so the event depends
                ' on the type's own equality.
                If (Me.InvoiceTypeField.Equals(value) <> True) Then
                    Me.InvoiceTypeField = value
                    Me.RaisePropertyChanged("InvoiceType")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=12)> _
        Public Property Profile() As Profile
            Get
                Return Me.ProfileField
            End Get
            Set(value As Profile)
                If (Me.ProfileField.Equals(value) <> True) Then
                    Me.ProfileField = value
                    Me.RaisePropertyChanged("Profile")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=13)> _
        Public Property DocumentCurrency() As CurrencyType
            Get
                Return Me.DocumentCurrencyField
            End Get
            Set(value As CurrencyType)
                ' Required currency member compared by Equals. Nothing here converts amounts when
                ' it changes, so every amount keeps the value it was given.
                If (Me.DocumentCurrencyField.Equals(value) <> True) Then
                    Me.DocumentCurrencyField = value
                    Me.RaisePropertyChanged("DocumentCurrency")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nullable rate kept apart from DocumentCurrency. No amount on this class is multiplied by
        ''' it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=14)> _
        Public Property PricingExchangeRate() As System.Nullable(Of Decimal)
            Get
                Return Me.PricingExchangeRateField
            End Get
            Set(value As System.Nullable(Of Decimal))
                ' Nullable(Of Decimal).Equals compares numeric value, not scale. Setting 1.50 when
                ' 1.5 is stored counts as equal, so the stored 1.5 is kept and no event is raised.
                If (Me.PricingExchangeRateField.Equals(value) <> True) Then
                    Me.PricingExchangeRateField = value
                    Me.RaisePropertyChanged("PricingExchangeRate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as given. Nothing sums TaxSubtotals into this value or checks it against them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=15)> _
        Public Property TotalTaxAmount() As Decimal
            Get
                Return Me.TotalTaxAmountField
            End Get
            Set(value As Decimal)
                ' Decimal.Equals ignores trailing zeros. For example, 18.0 and 18.00 are the same
                ' value, so the second assignment neither replaces the field nor notifies.
                If (Me.TotalTaxAmountField.Equals(value) <> True) Then
                    Me.TotalTaxAmountField = value
                    Me.RaisePropertyChanged("TotalTaxAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required but nullable, so a withholding total that was never set is written as nil
        ''' rather than as zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=16)> _
        Public Property WitholdingTotalTaxAmount() As System.Nullable(Of Decimal)
            Get
                Return Me.WitholdingTotalTaxAmountField
            End Get
            Set(value As System.Nullable(Of Decimal))
                If (Me.WitholdingTotalTaxAmountField.Equals(value) <> True) Then
                    Me.WitholdingTotalTaxAmountField = value
                    Me.RaisePropertyChanged("WitholdingTotalTaxAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Start and end dates are independent nullable fields. No check enforces start before end
        ''' or that both are set together.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=17)> _
        Public Property PeriodStartDate() As System.Nullable(Of Date)
            Get
                Return Me.PeriodStartDateField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.PeriodStartDateField.Equals(value) <> True) Then
                    Me.PeriodStartDateField = value
                    Me.RaisePropertyChanged("PeriodStartDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=18)> _
        Public Property PeriodEndDate() As System.Nullable(Of Date)
            Get
                Return Me.PeriodEndDateField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.PeriodEndDateField.Equals(value) <> True) Then
                    Me.PeriodEndDateField = value
                    Me.RaisePropertyChanged("PeriodEndDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required nullable: an unset measure travels as nil while PeriodDuration still travels as
        ''' its number, 0 by default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=19)> _
        Public Property PeriodDurationMeasure() As System.Nullable(Of DurationMeasure)
            Get
                Return Me.PeriodDurationMeasureField
            End Get
            Set(value As System.Nullable(Of DurationMeasure))
                If (Me.PeriodDurationMeasureField.Equals(value) <> True) Then
                    Me.PeriodDurationMeasureField = value
                    Me.RaisePropertyChanged("PeriodDurationMeasure")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Non-nullable Long, so there is no way to express an absent duration apart from its
        ''' measure. 0 is always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=20)> _
        Public Property PeriodDuration() As Long
            Get
                Return Me.PeriodDurationField
            End Get
            Set(value As Long)
                If (Me.PeriodDurationField.Equals(value) <> True) Then
                    Me.PeriodDurationField = value
                    Me.RaisePropertyChanged("PeriodDuration")
                End If
            End Set
        End Property

        ''' <summary>
        ''' OrderId is dropped when Nothing, but its paired OrderDate below is IsRequired and always
        ''' written, as nil if unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=21)> _
        Public Property OrderId() As String
            Get
                Return Me.OrderIdField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.OrderIdField, value) <> True) Then
                    Me.OrderIdField = value
                    Me.RaisePropertyChanged("OrderId")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=22)> _
        Public Property OrderDate() As System.Nullable(Of Date)
            Get
                Return Me.OrderDateField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.OrderDateField.Equals(value) <> True) Then
                    Me.OrderDateField = value
                    Me.RaisePropertyChanged("OrderDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' ReceiptId and ReceiptDate follow the same pattern as the order pair: an optional string
        ''' plus a required nullable date, with no link enforced between them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=23)> _
        Public Property ReceiptId() As String
            Get
                Return Me.ReceiptIdField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ReceiptIdField, value) <> True) Then
                    Me.ReceiptIdField = value
                    Me.RaisePropertyChanged("ReceiptId")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=24)> _
        Public Property ReceiptDate() As System.Nullable(Of Date)
            Get
                Return Me.ReceiptDateField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.ReceiptDateField.Equals(value) <> True) Then
                    Me.ReceiptDateField = value
                    Me.RaisePropertyChanged("ReceiptDate")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Party instance held by reference. Changes made inside the Party object do not raise
        ''' PropertyChanged on this invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=25)> _
        Public Property CustomerParty() As Party
            Get
                Return Me.CustomerPartyField
            End Get
            Set(value As Party)
                If (Object.ReferenceEquals(Me.CustomerPartyField, value) <> True) Then
                    Me.CustomerPartyField = value
                    Me.RaisePropertyChanged("CustomerParty")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=26)> _
        Public Property PaymentTermsNote() As String
            Get
                Return Me.PaymentTermsNoteField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.PaymentTermsNoteField, value) <> True) Then
                    Me.PaymentTermsNoteField = value
                    Me.RaisePropertyChanged("PaymentTermsNote")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Nullable percent stored independently of PenaltyAmount. Nothing derives one from the
        ''' other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=27)> _
        Public Property PenaltySurchargePercent() As System.Nullable(Of Decimal)
            Get
                Return Me.PenaltySurchargePercentField
            End Get
            Set(value As System.Nullable(Of Decimal))
                If (Me.PenaltySurchargePercentField.Equals(value) <> True) Then
                    Me.PenaltySurchargePercentField = value
                    Me.RaisePropertyChanged("PenaltySurchargePercent")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=28)> _
        Public Property PenaltyAmount() As Decimal
            Get
                Return Me.PenaltyAmountField
            End Get
            Set(value As Decimal)
                If (Me.PenaltyAmountField.Equals(value) <> True) Then
                    Me.PenaltyAmountField = value
                    Me.RaisePropertyChanged("PenaltyAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required flag kept separate from the allowance and charge amounts. Setting it does not
        ''' change or validate any amount.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=29)> _
        Public Property AllowanceChargeIndicator() As Boolean
            Get
                Return Me.AllowanceChargeIndicatorField
            End Get
            Set(value As Boolean)
                If (Me.AllowanceChargeIndicatorField.Equals(value) <> True) Then
                    Me.AllowanceChargeIndicatorField = value
                    Me.RaisePropertyChanged("AllowanceChargeIndicator")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=30)> _
        Public Property AllowanceChargeReason() As String
            Get
                Return Me.AllowanceChargeReasonField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.AllowanceChargeReasonField, value) <> True) Then
                    Me.AllowanceChargeReasonField = value
                    Me.RaisePropertyChanged("AllowanceChargeReason")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored only. No property here multiplies the factor by AllowanceChargeBaseAmount to
        ''' produce TotalAllowanceChargeAmount, so callers must keep the three consistent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=31)> _
        Public Property AllowanceChargeMultiplierFactor() As Decimal
            Get
                Return Me.AllowanceChargeMultiplierFactorField
            End Get
            Set(value As Decimal)
                If (Me.AllowanceChargeMultiplierFactorField.Equals(value) <> True) Then
                    Me.AllowanceChargeMultiplierFactorField = value
                    Me.RaisePropertyChanged("AllowanceChargeMultiplierFactor")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=32)> _
        Public Property TotalAllowanceChargeAmount() As Decimal
            Get
                Return Me.TotalAllowanceChargeAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalAllowanceChargeAmountField.Equals(value) <> True) Then
                    Me.TotalAllowanceChargeAmountField = value
                    Me.RaisePropertyChanged("TotalAllowanceChargeAmount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=33)> _
        Public Property AllowanceChargeBaseAmount() As Decimal
            Get
                Return Me.AllowanceChargeBaseAmountField
            End Get
            Set(value As Decimal)
                If (Me.AllowanceChargeBaseAmountField.Equals(value) <> True) Then
                    Me.AllowanceChargeBaseAmountField = value
                    Me.RaisePropertyChanged("AllowanceChargeBaseAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Totals from here through TotalPayableAmount are independent required Decimals. Nothing
        ''' recalculates them when Lines, TaxSubtotals or the allowance fields change, and nothing
        ''' checks that they add up.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=34)> _
        Public Property TotalLineExtensionAmount() As Decimal
            Get
                Return Me.TotalLineExtensionAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalLineExtensionAmountField.Equals(value) <> True) Then
                    Me.TotalLineExtensionAmountField = value
                    Me.RaisePropertyChanged("TotalLineExtensionAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The misspelling is carried into the element name. Correcting it would stop the property
        ''' from matching existing XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=35)> _
        Public Property TotalTaxExlusiveAmount() As Decimal
            Get
                Return Me.TotalTaxExlusiveAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalTaxExlusiveAmountField.Equals(value) <> True) Then
                    Me.TotalTaxExlusiveAmountField = value
                    Me.RaisePropertyChanged("TotalTaxExlusiveAmount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=36)> _
        Public Property TotalTaxInclusiveAmount() As Decimal
            Get
                Return Me.TotalTaxInclusiveAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalTaxInclusiveAmountField.Equals(value) <> True) Then
                    Me.TotalTaxInclusiveAmountField = value
                    Me.RaisePropertyChanged("TotalTaxInclusiveAmount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=37)> _
        Public Property AllowanceTotalAmount() As Decimal
            Get
                Return Me.AllowanceTotalAmountField
            End Get
            Set(value As Decimal)
                If (Me.AllowanceTotalAmountField.Equals(value) <> True) Then
                    Me.AllowanceTotalAmountField = value
                    Me.RaisePropertyChanged("AllowanceTotalAmount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=38)> _
        Public Property ChargeTotalAmount() As Decimal
            Get
                Return Me.ChargeTotalAmountField
            End Get
            Set(value As Decimal)
                If (Me.ChargeTotalAmountField.Equals(value) <> True) Then
                    Me.ChargeTotalAmountField = value
                    Me.RaisePropertyChanged("ChargeTotalAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored rounding adjustment. TotalPayableAmount is not derived from it and must be set by
        ''' the caller.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=39)> _
        Public Property TotalPayableRoundingAmount() As Decimal
            Get
                Return Me.TotalPayableRoundingAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalPayableRoundingAmountField.Equals(value) <> True) Then
                    Me.TotalPayableRoundingAmountField = value
                    Me.RaisePropertyChanged("TotalPayableRoundingAmount")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=40)> _
        Public Property TotalPayableAmount() As Decimal
            Get
                Return Me.TotalPayableAmountField
            End Get
            Set(value As Decimal)
                If (Me.TotalPayableAmountField.Equals(value) <> True) Then
                    Me.TotalPayableAmountField = value
                    Me.RaisePropertyChanged("TotalPayableAmount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' From here through ApplicationResponseDescription the members are optional strings
        ''' dropped when Nothing. The class reads none of them itself, so their content has no
        ''' effect on any other member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=41)> _
        Public Property ResponseStatusCode() As String
            Get
                Return Me.ResponseStatusCodeField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ResponseStatusCodeField, value) <> True) Then
                    Me.ResponseStatusCodeField = value
                    Me.RaisePropertyChanged("ResponseStatusCode")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=42)> _
        Public Property ResponseDescription() As String
            Get
                Return Me.ResponseDescriptionField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ResponseDescriptionField, value) <> True) Then
                    Me.ResponseDescriptionField = value
                    Me.RaisePropertyChanged("ResponseDescription")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=43)> _
        Public Property ApplicationResponseDescription() As String
            Get
                Return Me.ApplicationResponseDescriptionField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ApplicationResponseDescriptionField, value) <> True) Then
                    Me.ApplicationResponseDescriptionField = value
                    Me.RaisePropertyChanged("ApplicationResponseDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional alias strings, stored and serialized unchanged. Neither is validated or
        ''' compared with any party member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=44)> _
        Public Property SenderAlias() As String
            Get
                Return Me.SenderAliasField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.SenderAliasField, value) <> True) Then
                    Me.SenderAliasField = value
                    Me.RaisePropertyChanged("SenderAlias")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=45)> _
        Public Property PostboxAlias() As String
            Get
                Return Me.PostboxAliasField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.PostboxAliasField, value) <> True) Then
                    Me.PostboxAliasField = value
                    Me.RaisePropertyChanged("PostboxAlias")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Plain optional string. No transform is loaded or checked here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=46)> _
        Public Property XSLTName() As String
            Get
                Return Me.XSLTNameField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.XSLTNameField, value) <> True) Then
                    Me.XSLTNameField = value
                    Me.RaisePropertyChanged("XSLTName")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=47)> _
        Public Property ERPInvoiceNo() As String
            Get
                Return Me.ERPInvoiceNoField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ERPInvoiceNoField, value) <> True) Then
                    Me.ERPInvoiceNoField = value
                    Me.RaisePropertyChanged("ERPInvoiceNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required Boolean with default False, always written. It is not tied to Status or to any
        ''' other field.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=48)> _
        Public Property Archived() As Boolean
            Get
                Return Me.ArchivedField
            End Get
            Set(value As Boolean)
                If (Me.ArchivedField.Equals(value) <> True) Then
                    Me.ArchivedField = value
                    Me.RaisePropertyChanged("Archived")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The reason and its code are separate optional strings. Setting one leaves the other
        ''' unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=49)> _
        Public Property ExemptionReason() As String
            Get
                Return Me.ExemptionReasonField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ExemptionReasonField, value) <> True) Then
                    Me.ExemptionReasonField = value
                    Me.RaisePropertyChanged("ExemptionReason")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=50)> _
        Public Property ExemptionReasonCode() As String
            Get
                Return Me.ExemptionReasonCodeField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.ExemptionReasonCodeField, value) <> True) Then
                    Me.ExemptionReasonCodeField = value
                    Me.RaisePropertyChanged("ExemptionReasonCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required Long. An unset status writes 0, and any incoming number is accepted without
        ''' validation.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=51)> _
        Public Property Status() As Long
            Get
                Return Me.StatusField
            End Get
            Set(value As Long)
                If (Me.StatusField.Equals(value) <> True) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional string that can carry a whole XML payload. Because strings compare by instance
        ''' here, assigning equal but separately built content still raises "XMLContent".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=52)> _
        Public Property XMLContent() As String
            Get
                Return Me.XMLContentField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.XMLContentField, value) <> True) Then
                    Me.XMLContentField = value
                    Me.RaisePropertyChanged("XMLContent")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional strings stored verbatim. No list of allowed values is enforced for either.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=53)> _
        Public Property DeliveryType() As String
            Get
                Return Me.DeliveryTypeField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.DeliveryTypeField, value) <> True) Then
                    Me.DeliveryTypeField = value
                    Me.RaisePropertyChanged("DeliveryType")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=54)> _
        Public Property SendMethod() As String
            Get
                Return Me.SendMethodField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.SendMethodField, value) <> True) Then
                    Me.SendMethodField = value
                    Me.RaisePropertyChanged("SendMethod")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reference-typed detail object, optional and dropped when Nothing. Edits inside it are
        ''' not seen by this class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=55)> _
        Public Property InternetDetail() As InternetDetail
            Get
                Return Me.InternetDetailField
            End Get
            Set(value As InternetDetail)
                If (Object.ReferenceEquals(Me.InternetDetailField, value) <> True) Then
                    Me.InternetDetailField = value
                    Me.RaisePropertyChanged("InternetDetail")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The property shares its name with its element type. Assigning a different array raises
        ''' the event, but editing elements of the stored array does not.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=56)> _
        Public Property AdditionalInfo() As AdditionalInfo()
            Get
                Return Me.AdditionalInfoField
            End Get
            Set(value As AdditionalInfo())
                If (Object.ReferenceEquals(Me.AdditionalInfoField, value) <> True) Then
                    Me.AdditionalInfoField = value
                    Me.RaisePropertyChanged("AdditionalInfo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required non-nullable Date. An unset envelope date is written as the minimum Date value
        ''' instead of being omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=57)> _
        Public Property EnvelopeDate() As Date
            Get
                Return Me.EnvelopeDateField
            End Get
            Set(value As Date)
                If (Me.EnvelopeDateField.Equals(value) <> True) Then
                    Me.EnvelopeDateField = value
                    Me.RaisePropertyChanged("EnvelopeDate")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=58)> _
        Public Property EnvelopeReference() As String
            Get
                Return Me.EnvelopeReferenceField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.EnvelopeReferenceField, value) <> True) Then
                    Me.EnvelopeReferenceField = value
                    Me.RaisePropertyChanged("EnvelopeReference")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional Party held by reference, independent of CustomerParty. The two may even be the
        ''' same instance.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=59)> _
        Public Property SupplierParty() As Party
            Get
                Return Me.SupplierPartyField
            End Get
            Set(value As Party)
                If (Object.ReferenceEquals(Me.SupplierPartyField, value) <> True) Then
                    Me.SupplierPartyField = value
                    Me.RaisePropertyChanged("SupplierParty")
                End If
            End Set
        End Property

        ''' <summary>
        ''' From here to Representative the members are optional objects held by reference. Each is
        ''' omitted when Nothing, and none is used by any other member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=60)> _
        Public Property OkcReceipt() As OkcReceipt
            Get
                Return Me.OkcReceiptField
            End Get
            Set(value As OkcReceipt)
                If (Object.ReferenceEquals(Me.OkcReceiptField, value) <> True) Then
                    Me.OkcReceiptField = value
                    Me.RaisePropertyChanged("OkcReceipt")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=61)> _
        Public Property Passenger() As Passenger
            Get
                Return Me.PassengerField
            End Get
            Set(value As Passenger)
                If (Object.ReferenceEquals(Me.PassengerField, value) <> True) Then
                    Me.PassengerField = value
                    Me.RaisePropertyChanged("Passenger")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=62)> _
        Public Property Representative() As Representative
            Get
                Return Me.RepresentativeField
            End Get
            Set(value As Representative)
                If (Object.ReferenceEquals(Me.RepresentativeField, value) <> True) Then
                    Me.RepresentativeField = value
                    Me.RaisePropertyChanged("Representative")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional PaymentMeans object. PaymentTermsNote is a separate string and is not read from
        ''' it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=63)> _
        Public Property PaymentMeans() As PaymentMeans
            Get
                Return Me.PaymentMeansField
            End Get
            Set(value As PaymentMeans)
                If (Object.ReferenceEquals(Me.PaymentMeansField, value) <> True) Then
                    Me.PaymentMeansField = value
                    Me.RaisePropertyChanged("PaymentMeans")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Two optional strings stored independently. No format or pairing rule is applied.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=64)> _
        Public Property GtbReference() As String
            Get
                Return Me.GtbReferenceField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.GtbReferenceField, value) <> True) Then
                    Me.GtbReferenceField = value
                    Me.RaisePropertyChanged("GtbReference")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=65)> _
        Public Property GtbTescilNo() As String
            Get
                Return Me.GtbTescilNoField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.GtbTescilNoField, value) <> True) Then
                    Me.GtbTescilNoField = value
                    Me.RaisePropertyChanged("GtbTescilNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required nullable Date, written as nil when unset. It is not compared with IssueDate or
        ''' any other date here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=66)> _
        Public Property FiiliIhracatTarihi() As System.Nullable(Of Date)
            Get
                Return Me.FiiliIhracatTarihiField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.FiiliIhracatTarihiField.Equals(value) <> True) Then
                    Me.FiiliIhracatTarihiField = value
                    Me.RaisePropertyChanged("FiiliIhracatTarihi")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional Shipment object held by reference and omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=67)> _
        Public Property Shipment() As Shipment
            Get
                Return Me.ShipmentField
            End Get
            Set(value As Shipment)
                If (Object.ReferenceEquals(Me.ShipmentField, value) <> True) Then
                    Me.ShipmentField = value
                    Me.RaisePropertyChanged("Shipment")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional SgkInvoice object held by reference. Setting it changes no other member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=68)> _
        Public Property SgkInvoice() As SgkInvoice
            Get
                Return Me.SgkInvoiceField
            End Get
            Set(value As SgkInvoice)
                If (Object.ReferenceEquals(Me.SgkInvoiceField, value) <> True) Then
                    Me.SgkInvoiceField = value
                    Me.RaisePropertyChanged("SgkInvoice")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required Long written even when 0. Its value is not derived from Lines.Length or any
        ''' other count.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=69)> _
        Public Property InvoiceCount() As Long
            Get
                Return Me.InvoiceCountField
            End Get
            Set(value As Long)
                If (Me.InvoiceCountField.Equals(value) <> True) Then
                    Me.InvoiceCountField = value
                    Me.RaisePropertyChanged("InvoiceCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required Boolean, always written. Setting it does not require or clear BeyannameNo or
        ''' the related dates.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=70)> _
        Public Property FreeExport() As Boolean
            Get
                Return Me.FreeExportField
            End Get
            Set(value As Boolean)
                If (Me.FreeExportField.Equals(value) <> True) Then
                    Me.FreeExportField = value
                    Me.RaisePropertyChanged("FreeExport")
                End If
            End Set
        End Property

        ''' <summary>
        ''' BeyannameNo is an optional string, while BeyannameTarihi and IntacTarihi below are
        ''' required nullable dates, so these export-related dates always appear in the XML even
        ''' when the number is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=False, Order:=71)> _
        Public Property BeyannameNo() As String
            Get
                Return Me.BeyannameNoField
            End Get
            Set(value As String)
                If (Object.ReferenceEquals(Me.BeyannameNoField, value) <> True) Then
                    Me.BeyannameNoField = value
                    Me.RaisePropertyChanged("BeyannameNo")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=72)> _
        Public Property BeyannameTarihi() As System.Nullable(Of Date)
            Get
                Return Me.BeyannameTarihiField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.BeyannameTarihiField.Equals(value) <> True) Then
                    Me.BeyannameTarihiField = value
                    Me.RaisePropertyChanged("BeyannameTarihi")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=73)> _
        Public Property IntacTarihi() As System.Nullable(Of Date)
            Get
                Return Me.IntacTarihiField
            End Get
            Set(value As System.Nullable(Of Date))
                If (Me.IntacTarihiField.Equals(value) <> True) Then
                    Me.IntacTarihiField = value
                    Me.RaisePropertyChanged("IntacTarihi")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Highest Order value, so this element is written last among the ordered members. A new
        ''' member meant to follow it needs a larger Order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=True, Order:=74)> _
        Public Property NotificationSend() As Boolean
            Get
                Return Me.NotificationSendField
            End Get
            Set(value As Boolean)
                If (Me.NotificationSendField.Equals(value) <> True) Then
                    Me.NotificationSendField = value
                    Me.RaisePropertyChanged("NotificationSend")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Declared through INotifyPropertyChanged so binding frameworks can subscribe.
        ''' ExtensionData is the only property whose changes never reach it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected so a derived class can report its own changes through the same event. It sends
        ''' whatever name it is given without checking that a property with that name exists.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached. Otherwise handlers run
            ' synchronously on the setter's thread after the field is already updated, so a
            ' handler reading the property sees the new value, and an exception from a handler
            ' reaches the setter's caller with the new value already stored.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
