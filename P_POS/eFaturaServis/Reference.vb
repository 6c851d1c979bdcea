Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace eFaturaServis

    ''' <summary>
    ''' Data contract for the outcome of sending a pack of application responses. The Name and
    ''' Namespace in the attribute fix the XML element names, so renaming the class does not change
    ''' the wire contract, but editing either value breaks matching with the service's messages.
    ''' Being Serializable as well lets the runtime formatters handle it, which is what the
    ''' NonSerialized and OptionalField markers on the fields are for.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationResponsePackResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationResponsePackResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds any elements the service sent that no member of this class maps to. NonSerialized
        ''' keeps it out of formatter-based serialization; the data contract serializer reaches it
        ''' only through the ExtensionData property.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Not marked OptionalField, so formatter deserialization expects it in every stream,
        ''' unlike the string and list fields around it.
        ''' </summary>
        Private ServiceResultField As Result

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String

        ''' <summary>
        ''' Stays 0 until it is set or deserialized; nothing here tells a real 0 from an unset one.
        ''' </summary>
        Private ErrorCodeField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoicesField As ArrayOfString

        ''' <summary>
        ''' The data contract serializer fills this on read and writes it back on write, so unknown
        ''' elements survive a round trip when the object is sent again. The setter raises no
        ''' PropertyChanged, and Browsable(false) hides it from property grids.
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
        ''' IsRequired means deserialization throws a SerializationException when the response lacks
        ''' this element. With no Order it is written in the first group of members, before
        ''' ErrorCode and Invoices.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Raises the event only when the value really differs, so setting the same Result
                ' twice in a row notifies once.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property

        ''' <summary>
        ''' EmitDefaultValue false leaves Nothing out of the XML entirely; on read a missing element
        ''' leaves the field Nothing rather than an empty string.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Compares references, not text: a different String instance with the same
                ' characters still counts as a change and raises the event, while assigning
                ' Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The serializer writes members without Order first, alphabetically, then the rest by
        ''' ascending Order, so this class goes ServiceResult, ServiceResultDescription, ErrorCode
        ''' (2), Invoices (3). Order values only rank members, so the absence of 0 and 1 does not
        ''' matter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integers compare by value: setting 5 over 5 raises nothing, setting 5 over 0
                ' raises one event.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' The invoice strings come back as an ArrayOfString; with EmitDefaultValue false a Nothing
        ''' list is omitted, while an empty list is still written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Invoices() As ArrayOfString
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' Only replacing the list with another instance raises the event; calling Add or
                ' Clear on the current list changes its contents without any notification.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raised synchronously by every notifying setter in this class, on whatever thread
        ''' performs the assignment.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' The name passed in must match the property name exactly for bindings to refresh the
        ''' right property. RaiseEvent with no handlers attached does nothing, so setters work
        ''' without any subscriber.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' List of strings with its own collection contract: ItemName makes every entry a child element
    ''' named string, so a list holding "A" and "B" serializes as two such children in order.
    ''' Inheriting List(Of String) gives callers ordinary list operations with no change
    ''' notification.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.CollectionDataContractAttribute(Name:="ArrayOfString", [Namespace]:="http://tempuri.org/", ItemName:="string")>  _
    Public Class ArrayOfString
        Inherits System.Collections.Generic.List(Of String)
    End Class

    ''' <summary>
    ''' Data contract for the result of a single application response: the service outcome,
    ''' identifiers for the response and its invoice, and a status code with text. Same wire rules
    ''' as the pack result: Name and Namespace fix the element names, and fields without
    ''' OptionalField are expected in formatter streams.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationResponseResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationResponseResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Collects unmapped elements for round-tripping; kept out of formatter serialization by
        ''' NonSerialized.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        Private ServiceResultField As Result

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DocumentReferenceIdField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceUUIDField As String

        ''' <summary>
        ''' StatusCode and ErrorCode are plain integers without OptionalField, so both default to 0
        ''' and are expected in every formatter stream.
        ''' </summary>
        Private StatusCodeField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusMessageField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescriptionField As String

        Private ErrorCodeField As Integer

        ''' <summary>
        ''' Filled and written back by the data contract serializer to keep unknown elements;
        ''' assigning it raises no event.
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
        ''' Required: a response missing this element fails deserialization instead of yielding a
        ''' default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Notifies only on a real change of value.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Omitted from the XML when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Reference comparison, so an equal but separate string instance still raises the
                ' event.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Has no Order, so it sorts alphabetically with the other unordered members; the written
        ''' sequence is ServiceResult, ServiceResultDescription, UUID, then DocumentReferenceId (3)
        ''' through ErrorCode (8).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Same reference test as the other string setters; Nothing over Nothing raises
                ' nothing.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 3 puts it directly after the three unordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property DocumentReferenceId() As String
            Get
                Return Me.DocumentReferenceIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DocumentReferenceIdField, value) <> true) Then
                    Me.DocumentReferenceIdField = value
                    Me.RaisePropertyChanged("DocumentReferenceId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written after DocumentReferenceId because of Order 4; skipped entirely when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property InvoiceUUID() As String
            Get
                Return Me.InvoiceUUIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoiceUUIDField, value) <> true) Then
                    Me.InvoiceUUIDField = value
                    Me.RaisePropertyChanged("InvoiceUUID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required and an integer, so it is always written, including a value of 0, and its
        ''' absence on read throws.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.StatusCodeField
            End Get
            Set
                ' Value comparison: repeating the current code raises no event.
                If (Me.StatusCodeField.Equals(value) <> true) Then
                    Me.StatusCodeField = value
                    Me.RaisePropertyChanged("StatusCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 6 places it between StatusCode and StatusDescription on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property StatusMessage() As String
            Get
                Return Me.StatusMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusMessageField, value) <> true) Then
                    Me.StatusMessageField = value
                    Me.RaisePropertyChanged("StatusMessage")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Optional text written after StatusMessage; absent in the XML whenever it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property StatusDescription() As String
            Get
                Return Me.StatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusDescriptionField, value) <> true) Then
                    Me.StatusDescriptionField = value
                    Me.RaisePropertyChanged("StatusDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 8 makes it the last member written; required, so it must appear in every response.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Subscribers receive the property name passed by each setter, including the exact casing
        ''' used there.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Shared by every setter in this class; a no-op when nobody has subscribed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Data contract for the status of an envelope: an array of per-invoice results plus
    ''' envelope-level outcome, identifier, source and error code. The contract name and namespace
    ''' are fixed by the attribute and must match the service.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EnvelopeStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements this contract does not map so they are written back unchanged.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Array of per-invoice results; OptionalField lets formatter streams lack it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoicesField() As InvoiceStateResult

        Private ServiceResultField As Result

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceIdentifierField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String

        Private ErrorCodeField As Integer

        ''' <summary>
        ''' Serializer-managed store for unknown elements; setting it raises no event.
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
        ''' Unordered and first alphabetically, so the sequence is Invoices, ServiceResult,
        ''' ServiceResultDescription, then InstanceIdentifier (3), Source (4), ErrorCode (5). A
        ''' Nothing array is not written at all.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Invoices() As InvoiceStateResult()
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' Only assigning a different array instance notifies; replacing an element in
                ' place raises nothing here, and each InvoiceStateResult raises events only for
                ' its own properties.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required; an envelope reply without it fails deserialization.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Fires only when the new Result differs from the stored one.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Skipped in the XML when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' A new string instance with identical text still raises the event.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 3: first of the ordered members, after the unordered group.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property InstanceIdentifier() As String
            Get
                Return Me.InstanceIdentifierField
            End Get
            Set
                ' Reference test, as in the other string setters.
                If (Object.ReferenceEquals(Me.InstanceIdentifierField, value) <> true) Then
                    Me.InstanceIdentifierField = value
                    Me.RaisePropertyChanged("InstanceIdentifier")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written after InstanceIdentifier; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property Source() As String
            Get
                Return Me.SourceField
            End Get
            Set
                ' Raises the event for any different string instance.
                If (Object.ReferenceEquals(Me.SourceField, value) <> true) Then
                    Me.SourceField = value
                    Me.RaisePropertyChanged("Source")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required integer with Order 5, always written last for this contract, even when 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Setting the current code again raises no event.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raised from the setters in this class only.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Passes the literal property name through; bindings match on it exactly.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Data contract for the status of one invoice, used as the element type of both envelope and
    ''' e-archive results. Holds the service outcome, identifiers, a status code with description,
    ''' an error code and a reference number.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps unmapped elements for round-tripping and stays out of formatter serialization.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Required in formatter streams, as are the two integer fields below.
        ''' </summary>
        Private ServiceResultField As Result

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceIdField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescriptionField As String

        ''' <summary>
        ''' Both integers start at 0 and are always written because their members are required.
        ''' </summary>
        Private StatusCodeField As Integer

        Private ErrorCodeField As Integer

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReferenceNoField As String

        ''' <summary>
        ''' Serializer-managed store; assignment raises no notification.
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
        ''' Required: a per-invoice entry missing it makes the whole containing result fail to
        ''' deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Value comparison prevents a repeat event for an unchanged result.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Left out of the XML when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Unordered, so the sequence is ServiceResult, ServiceResultDescription, UUID, then
        ''' InvoiceId (3), StatusDescription (4), StatusCode (5), ErrorCode (6), ReferenceNo (7).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Different string instance means an event, even with the same text.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 3: first member after the unordered group.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property InvoiceId() As String
            Get
                Return Me.InvoiceIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoiceIdField, value) <> true) Then
                    Me.InvoiceIdField = value
                    Me.RaisePropertyChanged("InvoiceId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written before StatusCode here because of Order 4, the reverse of
        ''' ApplicationResponseResult's sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property StatusDescription() As String
            Get
                Return Me.StatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusDescriptionField, value) <> true) Then
                    Me.StatusDescriptionField = value
                    Me.RaisePropertyChanged("StatusDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required, so a status of 0 is still written and a missing element throws on read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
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

        ''' <summary>
        ''' Order 6 puts the error code between StatusCode and ReferenceNo.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 7 makes it the last element written; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property ReferenceNo() As String
            Get
                Return Me.ReferenceNoField
            End Get
            Set
                ' Reference test, so the same text in a new instance raises the event.
                If (Object.ReferenceEquals(Me.ReferenceNoField, value) <> true) Then
                    Me.ReferenceNoField = value
                    Me.RaisePropertyChanged("ReferenceNo")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Notifies for changes to this invoice's own properties only.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Name must match the property exactly for bindings to refresh it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Data contract for the status of an e-archive query: the same members as the envelope result
    ''' plus an invoice count. The attribute fixes the wire name and namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EArchiveStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class EArchiveStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds elements not mapped here so they can be written back.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' Per-invoice results; may be Nothing when the reply omits them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoicesField() As InvoiceStateResult

        Private ServiceResultField As Result

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InstanceIdentifierField As String

        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SourceField As String

        ''' <summary>
        ''' Both integers are required members and default to 0.
        ''' </summary>
        Private ErrorCodeField As Integer

        ''' <summary>
        ''' The lowercase name matches the property, whose name becomes the XML element name because
        ''' the DataMember sets no Name.
        ''' </summary>
        Private invoiceCountField As Integer

        ''' <summary>
        ''' Filled by the serializer on read; setting it raises no event.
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
        ''' Unordered and alphabetically first, so it leads the written sequence ahead of
        ''' ServiceResult and ServiceResultDescription.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Invoices() As InvoiceStateResult()
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' Only replacing the array instance raises the event; changes to its elements do
                ' not.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Required: a reply without it cannot be deserialized.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Notifies only when the Result actually changes.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' A distinct string instance with equal text still counts as a change.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 3: first of the ordered members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property InstanceIdentifier() As String
            Get
                Return Me.InstanceIdentifierField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InstanceIdentifierField, value) <> true) Then
                    Me.InstanceIdentifierField = value
                    Me.RaisePropertyChanged("InstanceIdentifier")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Written after InstanceIdentifier; absent when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property Source() As String
            Get
                Return Me.SourceField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SourceField, value) <> true) Then
                    Me.SourceField = value
                    Me.RaisePropertyChanged("Source")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Order 5, before invoiceCount.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Repeating the current code raises no event.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Renaming this property to another casing would change the expected element name and
        ''' break deserialization. Nothing here ties it to the Invoices array: a result with
        ''' Invoices Nothing and invoiceCount 3 is representable, so callers must not assume they
        ''' agree.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property invoiceCount() As Integer
            Get
                Return Me.invoiceCountField
            End Get
            Set
                If (Me.invoiceCountField.Equals(value) <> true) Then
                    Me.invoiceCountField = value
                    ' The event carries the lowercase name, matching the property so bindings find
                    ' it.
                    Me.RaisePropertyChanged("invoiceCount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raised synchronously from the setters in this class.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Shared by all setters; harmless when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
