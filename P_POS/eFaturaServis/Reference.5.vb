' Defines the reply shapes a remote invoice service returns, so the DataContractSerializer can map
' its XML onto typed objects and back. Five result classes share one pattern. Each member has a
' backing field and a property whose setter stores a value only when it differs, then raises
' PropertyChanged. An ExtensionData slot keeps XML elements the classes do not declare.
' EnvelopeStateResult and EArchiveStateResult nest arrays of InvoiceStateResult, and
' ApplicationResponsePackResult carries its strings in ArrayOfString; the DataMember attributes
' fix element order, presence and omission of null values.
Option Strict On
Option Explicit On


Namespace eFaturaServis
    
    ''' <summary>
    ''' Holds a service outcome, an integer error code and an optional list of strings. Members
    ''' without an Order are written first in alphabetical order, then the ordered ones by their
    ''' Order value. That gives ServiceResult, ServiceResultDescription, ErrorCode (2), Invoices
    ''' (3). The serializer reads elements in that sequence, so renumbering or removing an Order
    ''' changes which replies can be read. DebuggerStepThrough makes the debugger step over these
    ''' accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationResponsePackResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationResponsePackResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps this slot out of [Serializable] formatter output, so a binary copy
        ''' drops any unknown XML elements collected here. The data contract serializer reaches it
        ''' through ExtensionData instead.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The property is marked IsRequired, so a reply missing this element throws a
        ''' SerializationException rather than leaving the default value in place.
        ''' </summary>
        Private ServiceResultField As Result
        
        ''' <summary>
        ''' OptionalField lets [Serializable] formatters read older streams that lack this field
        ''' without failing. It does not affect the XML contract, where EmitDefaultValue on the
        ''' property decides omission.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' As a required Integer with EmitDefaultValue left at its default, it is written even when
        ''' 0 and must be present when reading.
        ''' </summary>
        Private ErrorCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoicesField As ArrayOfString
        
        ''' <summary>
        ''' Keeps reply elements that match no declared member so they survive a read-then-write
        ''' round trip. Browsable(false) hides it from property grids. Unlike the other setters,
        ''' this one assigns unconditionally and raises no event.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Equals compares by value, so assigning the result the field already holds raises
                ' nothing. Only a different value is stored and announced.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With EmitDefaultValue false, a Nothing description is left out of the written XML
        ''' entirely instead of being sent as a nil element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' ReferenceEquals compares identity, not text. A string built at run time with the
                ' same characters as the current value is still stored and announced, while
                ' reassigning the same instance does nothing.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 2 places this after the two unordered members, which sort alphabetically ahead of
        ''' any ordered member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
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
        ''' Replacing the list raises PropertyChanged, but adding to or removing from the existing
        ''' list does not, since ArrayOfString is a plain List(Of String) with no notification of
        ''' its own.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Invoices() As ArrayOfString
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' ReferenceEquals(Nothing, Nothing) is True, so setting Nothing when the member is
                ' already Nothing raises no event.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Bound controls attach here to refresh when a setter stores a new value. With no handler
        ''' attached, RaiseEvent simply does nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Handlers run synchronously on the caller's thread. The name each setter passes must
        ''' match its property exactly, including case, or listeners keyed on that name miss the
        ''' change. During deserialization the serializer calls the setters, but a freshly created
        ''' object has no handlers yet.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Serializes as a repeated element named "string" under the contract name ArrayOfString.
    ''' Inheriting List(Of String) gives it every list operation. An empty list and Nothing differ
    ''' on the wire: with EmitDefaultValue false on Invoices, Nothing is omitted, while an empty
    ''' list is written as an empty element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.CollectionDataContractAttribute(Name:="ArrayOfString", [Namespace]:="http://tempuri.org/", ItemName:="string")>  _
    Public Class ArrayOfString
        Inherits System.Collections.Generic.List(Of String)
        
    End Class
    
    ''' <summary>
    ''' Describes the outcome of a single response call with identifiers and a status. Wire order
    ''' starts with the unordered ServiceResult, ServiceResultDescription and UUID, sorted
    ''' alphabetically. Then come DocumentReferenceId (3), InvoiceUUID (4), StatusCode (5),
    ''' StatusMessage (6), StatusDescription (7) and ErrorCode (8). Gaps in the numbers carry no
    ''' meaning; only relative order counts. ServiceResult, StatusCode and ErrorCode are the
    ''' required members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="ApplicationResponseResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationResponseResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The property is required, so this is the first element every reply of this shape must
        ''' contain.
        ''' </summary>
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
        ''' A required integer among optional strings: a reply lacking it fails to deserialize even
        ''' if every string is present.
        ''' </summary>
        Private StatusCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescriptionField As String
        
        Private ErrorCodeField As Integer
        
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
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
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
        ''' Having no Order, UUID falls in the leading unordered group, after
        ''' ServiceResultDescription by alphabetical sort.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property InvoiceUUID() As String
            Get
                Return Me.InvoiceUUIDField
            End Get
            Set
                ' Identity comparison as in the other string setters, so a freshly read identifier
                ' with the same text still raises the event.
                If (Object.ReferenceEquals(Me.InvoiceUUIDField, value) <> true) Then
                    Me.InvoiceUUIDField = value
                    Me.RaisePropertyChanged("InvoiceUUID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' StatusCode precedes both status texts here (5 against 6 and 7); InvoiceStateResult
        ''' places StatusDescription before StatusCode, so the orders cannot be copied between
        ''' classes.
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
        ''' StatusMessage is written before StatusDescription because of Order 6 against 7, not
        ''' because of field declaration order, which the serializer ignores.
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
        ''' ErrorCode sits at a different position in each class (2 here in the pack result, 8 here,
        ''' 5 or 6 elsewhere), so each class's XML puts it in its own place.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification path as the pack result; PropertyChanged handlers of this class see
        ''' only its own members, not those of any nested object.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Summarizes a state query with one InvoiceStateResult per entry. Invoices sorts
    ''' alphabetically before ServiceResult and ServiceResultDescription among the unordered
    ''' members. Then follow InstanceIdentifier (3), Source (4) and ErrorCode (5). Only
    ''' ServiceResult and ErrorCode are required, so a reply with no invoice entries is still valid.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="EnvelopeStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Holds nested InvoiceStateResult objects, each with its own ExtensionData and
        ''' PropertyChanged. A change inside an element raises on that element, not on this
        ''' envelope.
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
        ''' With EmitDefaultValue false, a Nothing array is omitted, while a zero-length array is
        ''' written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property Invoices() As InvoiceStateResult()
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' Only swapping the whole array raises Invoices. Writing into an index of the
                ' existing array leaves the reference unchanged and raises nothing.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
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
        ''' InstanceIdentifier and Source are optional strings, so either may arrive as Nothing even
        ''' when ServiceResult is present.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Value comparison on the Integer, so setting 0 on a new object raises nothing,
                ' because the field already defaults to 0.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the status of one invoice and appears only inside the Invoices arrays of the
    ''' envelope and e-archive results. Wire order is ServiceResult, ServiceResultDescription and
    ''' UUID (unordered, alphabetical), then InvoiceId (3), StatusDescription (4), StatusCode (5),
    ''' ErrorCode (6) and ReferenceNo (7). ServiceResult, StatusCode and ErrorCode are required in
    ''' every entry, so one malformed entry fails the whole enclosing reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each array element keeps its own unknown elements, so a round trip preserves extra data
        ''' per invoice as well as on the outer result.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescriptionField As String
        
        Private StatusCodeField As Integer
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' ReferenceNo is both declared and ordered last; it is optional and omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReferenceNoField As String
        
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
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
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
        ''' Required even though it follows the optional StatusDescription; the serializer checks
        ''' required members in order, so a missing code is caught at this position.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property ReferenceNo() As String
            Get
                Return Me.ReferenceNoField
            End Get
            Set
                ' A Nothing value here means the element was absent or never set; the two cases
                ' cannot be told apart after reading.
                If (Object.ReferenceEquals(Me.ReferenceNoField, value) <> true) Then
                    Me.ReferenceNoField = value
                    Me.RaisePropertyChanged("ReferenceNo")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raised per element; a caller watching a list of invoices must subscribe to each
        ''' InvoiceStateResult separately.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Has the same members and order as EnvelopeStateResult, plus a required invoiceCount at Order
    ''' 6, which is written last. The element name is the lowercase property name, and XML names are
    ''' case-sensitive. Renaming the property to InvoiceCount would therefore change the contract
    ''' and make replies fail the required check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.Runtime.Serialization.DataContractAttribute(Name:="EArchiveStateResult", [Namespace]:="http://tempuri.org/")>  _
    Public Class EArchiveStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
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
        ''' Nothing here keeps this equal to the length of Invoices. Both are read independently, so
        ''' a caller should not infer one from the other, for example a count of 3 with Invoices
        ''' left as Nothing.
        ''' </summary>
        Private invoiceCountField As Integer
        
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
        Public Property Invoices() As InvoiceStateResult()
            Get
                Return Me.InvoicesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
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
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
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
        ''' IsRequired with an Integer type means a reply must contain this element even when its
        ''' value is 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property invoiceCount() As Integer
            Get
                Return Me.invoiceCountField
            End Get
            Set
                ' The event name keeps the lowercase spelling, matching the property, so handlers
                ' comparing against "InvoiceCount" will not match.
                If (Me.invoiceCountField.Equals(value) <> true) Then
                    Me.invoiceCountField = value
                    Me.RaisePropertyChanged("invoiceCount")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification path as the other classes; raising PropertyChanged for Invoices here
        ''' does not notify listeners on the nested InvoiceStateResult items.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
