Option Strict On
Option Explicit On


Namespace eFaturaServis
    
    ''' <summary>
    ''' Holds the answer to a customer registration lookup. The serializer matches XML elements by
    ''' the contract Name and namespace given here, not by the VB class name, so renaming the class
    ''' is harmless but changing Name breaks the mapping. Serializable lets the classic formatters
    ''' handle the type, while DataContractSerializer follows the DataContract rules.
    ''' DebuggerStepThrough makes the debugger step over every member.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/", Name:="EInvoiceCustomerResult")>  _
    Public Class EInvoiceCustomerResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps XML elements that the contract does not know, so they survive a read-then-write
        ''' round trip through DataContractSerializer. NonSerialized leaves this field out of
        ''' Serializable formatter output, so that path drops those unknown elements.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the Serializable formatters read a stream that lacks this field,
        ''' leaving it Nothing. It has no effect on the XML contract, which is governed by the
        ''' DataMember attribute on the property.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TaxIdOrPersonalIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AliasField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NameField As String
        
        ''' <summary>
        ''' Holds DateTime.MinValue until it is set or read from a reply. Its property is
        ''' IsRequired, so every incoming message must carry the element.
        ''' </summary>
        Private RegisterTimeField As Date
        
        ''' <summary>
        ''' False until set. Because the property is required, the element is always present in a
        ''' valid reply.
        ''' </summary>
        Private ISExistField As Boolean
        
        Private AliasCreateDateField As Date
        
        Private FirstCreationTimeField As Date
        
        ''' <summary>
        ''' Raised synchronously by RaisePropertyChanged on the thread that runs the setter. When
        ''' nobody has subscribed, RaiseEvent does nothing.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Setting this property raises no PropertyChanged, unlike the data properties below.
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
        ''' This member has no Order, so the serializer places it before every ordered member. The
        ''' element sequence is TaxIdOrPersonalId, Alias (1), Type (2), Name (3), then the required
        ''' members up to FirstCreationTime (7). EmitDefaultValue False leaves the element out when
        ''' the value is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property TaxIdOrPersonalId() As String
            Get
                Return Me.TaxIdOrPersonalIdField
            End Get
            Set
                ' ReferenceEquals compares string instances, not text. Assigning Nothing over
                ' Nothing does nothing. Assigning an equal string held in a different instance
                ' still stores it and raises the event.
                If (Object.ReferenceEquals(Me.TaxIdOrPersonalIdField, value) <> true) Then
                    Me.TaxIdOrPersonalIdField = value
                    ' The literal must match the property name exactly for bound controls to
                    ' refresh, so renaming the property needs this string renamed too.
                    Me.RaisePropertyChanged("TaxIdOrPersonalId")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property [Alias]() As String
            Get
                Return Me.AliasField
            End Get
            Set
                If (Object.ReferenceEquals(Me.AliasField, value) <> true) Then
                    Me.AliasField = value
                    Me.RaisePropertyChanged("Alias")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Type() As String
            Get
                Return Me.TypeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TypeField, value) <> true) Then
                    Me.TypeField = value
                    Me.RaisePropertyChanged("Type")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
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
        
        ''' <summary>
        ''' IsRequired makes deserialization throw a SerializationException when the element is
        ''' missing from a reply. On writing, the value is always emitted, even DateTime.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property RegisterTime() As Date
            Get
                Return Me.RegisterTimeField
            End Get
            Set
                ' DateTime.Equals compares ticks only. Assigning the same instant with a different
                ' Kind therefore leaves the stored value, Kind included, unchanged and raises no
                ' event.
                If (Me.RegisterTimeField.Equals(value) <> true) Then
                    Me.RegisterTimeField = value
                    Me.RaisePropertyChanged("RegisterTime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, so a reply without this element fails to deserialize. False is still written
        ''' on output because EmitDefaultValue keeps its default of True.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property ISExist() As Boolean
            Get
                Return Me.ISExistField
            End Get
            Set
                ' Boolean Equals means True over True is ignored, and only a real flip notifies
                ' listeners.
                If (Me.ISExistField.Equals(value) <> true) Then
                    Me.ISExistField = value
                    Me.RaisePropertyChanged("ISExist")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same rules as RegisterTime: required, always emitted, and compared by ticks in the
        ''' setter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property AliasCreateDate() As Date
            Get
                Return Me.AliasCreateDateField
            End Get
            Set
                If (Me.AliasCreateDateField.Equals(value) <> true) Then
                    Me.AliasCreateDateField = value
                    Me.RaisePropertyChanged("AliasCreateDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 7 makes this the last element of the contract. A new member needs an Order above 7
        ''' to land after it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property FirstCreationTime() As Date
            Get
                Return Me.FirstCreationTimeField
            End Get
            Set
                If (Me.FirstCreationTimeField.Equals(value) <> true) Then
                    Me.FirstCreationTimeField = value
                    Me.RaisePropertyChanged("FirstCreationTime")
                End If
            End Set
        End Property
        
        '''<summary>
        '''Gelen property name bilgisine göre, System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        '''event'ini tetikler.
        '''</summary>
        '''<param name="propertyName">System.ComponentModel.PropertyChangedEventArgs.PropertyName özelliği için kullanılacak isim.</param>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Every setter in the class funnels through here with its own property name. Protected
            ' lets a derived class raise notifications for its own members.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the outcome of a service call: a result value with its description text, an
    ''' accept-or-reject flag and a numeric error code. The same outcome fields recur in the result
    ''' records below.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/", Name:="ResponseResult")>  _
    Public Class ResponseResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in EInvoiceCustomerResult. Unknown elements round-trip through the data
        ''' contract path but are dropped by the Serializable formatters.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Starts at the default of Result until set or read. Its property is required, so every
        ''' reply must supply it.
        ''' </summary>
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' Required in the contract, so False is written explicitly rather than omitted.
        ''' </summary>
        Private AcceptOrRejectInvoiceField As Boolean
        
        Private ErrorCodeField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' ServiceResult and ServiceResultDescription both lack an Order, so they come first in
        ''' ordinal name order. The sequence is ServiceResult, ServiceResultDescription,
        ''' AcceptOrRejectInvoice (2), ErrorCode (3). No member uses Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' The setter uses the Equals of Result, so notification fires only when that
                ' comparison reports a different value.
                If (Me.ServiceResultField.Equals(value) <> true) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional in the contract. A Nothing description is not written at all, and a missing
        ''' element on reading leaves the field Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Reference comparison, as for the other strings: equal text in a new instance
                ' still counts as a change.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property AcceptOrRejectInvoice() As Boolean
            Get
                Return Me.AcceptOrRejectInvoiceField
            End Get
            Set
                If (Me.AcceptOrRejectInvoiceField.Equals(value) <> true) Then
                    Me.AcceptOrRejectInvoiceField = value
                    Me.RaisePropertyChanged("AcceptOrRejectInvoice")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required and always emitted, so an ErrorCode of 0 is written as an explicit element
        ''' rather than skipped.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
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
        
        '''<summary>
        '''Gelen property name bilgisine göre, System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        '''event'ini tetikler.
        '''</summary>
        '''<param name="propertyName">System.ComponentModel.PropertyChangedEventArgs.PropertyName özelliği için kullanılacak isim.</param>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Same single notification point as in the other records. The strings passed by the
            ' setters must keep matching their property names.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply for a batch of invoices. It carries the same outcome fields as ResponseResult plus an
    ''' array with one InvoiceInfoResult per invoice.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/", Name:="InvoicePackResult")>  _
    Public Class InvoicePackResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Required in the contract, like ServiceResult in the other records.
        ''' </summary>
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Nothing when the reply carries no Invoices element. Code that walks the array must allow
        ''' for that as well as for an empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoicesField() As InvoiceInfoResult
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order, this and ServiceResultDescription come first. The sequence is
        ''' ServiceResult, ServiceResultDescription, ErrorCode (2), Invoices (3).
        ''' </summary>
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
        ''' EmitDefaultValue False omits the element only when the array is Nothing. An empty array
        ''' is still written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Invoices() As InvoiceInfoResult()
            Get
                Return Me.InvoicesField
            End Get
            Set
                ' Only replacing the whole array raises the event. The getter hands out the stored
                ' array itself, so changing or replacing entries inside it goes unnoticed by
                ' listeners.
                If (Object.ReferenceEquals(Me.InvoicesField, value) <> true) Then
                    Me.InvoicesField = value
                    Me.RaisePropertyChanged("Invoices")
                End If
            End Set
        End Property
        
        '''<summary>
        '''Gelen property name bilgisine göre, System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        '''event'ini tetikler.
        '''</summary>
        '''<param name="propertyName">System.ComponentModel.PropertyChangedEventArgs.PropertyName özelliği için kullanılacak isim.</param>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raises the event for whichever property name a setter passes. The array setter calls
            ' it only on a new array reference.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reports the state of one e-archive invoice, identified by UUID and InvoiceId. It has a
    ''' status code with text and a cancellation block of flag, code, text and date, alongside the
    ''' usual outcome fields.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/", Name:="EArchiveInvoiceStateResult")>  _
    Public Class EArchiveInvoiceStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown reply elements are kept here for a data contract round trip and are not written
        ''' by the Serializable formatters.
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
        Private InvoiceStatusDescriptionField As String
        
        ''' <summary>
        ''' Required, so 0 is emitted explicitly and a reply without it fails to deserialize.
        ''' </summary>
        Private InvoiceStatusCodeField As Integer
        
        Private HasCancelInvoiceField As Boolean
        
        ''' <summary>
        ''' Required even when HasCancelInvoice is False, so every reply must include a cancel
        ''' status code.
        ''' </summary>
        Private CancelStatusCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CancelStatusDescriptionField As String
        
        ''' <summary>
        ''' Holds DateTime.MinValue until set. The contract requires it in every reply, whether or
        ''' not a cancellation exists.
        ''' </summary>
        Private CancelDateField As Date
        
        Private ErrorCodeField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Three members lack an Order and sort by ordinal name: ServiceResult,
        ''' ServiceResultDescription, UUID. They are followed by InvoiceId (3) through ErrorCode
        ''' (10).
        ''' </summary>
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
        ''' UUID sorts after the two ServiceResult members because uppercase S precedes U in ordinal
        ''' comparison. Adding an unordered member would reshuffle this alphabetical block.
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
        
        ''' <summary>
        ''' Optional in the contract. A Nothing value is omitted on writing and stays Nothing when
        ''' absent on reading.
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property InvoiceStatusDescription() As String
            Get
                Return Me.InvoiceStatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.InvoiceStatusDescriptionField, value) <> true) Then
                    Me.InvoiceStatusDescriptionField = value
                    Me.RaisePropertyChanged("InvoiceStatusDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required, so even a zero status code appears as an explicit element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property InvoiceStatusCode() As Integer
            Get
                Return Me.InvoiceStatusCodeField
            End Get
            Set
                If (Me.InvoiceStatusCodeField.Equals(value) <> true) Then
                    Me.InvoiceStatusCodeField = value
                    Me.RaisePropertyChanged("InvoiceStatusCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required Boolean, always written and always expected on reading.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property HasCancelInvoice() As Boolean
            Get
                Return Me.HasCancelInvoiceField
            End Get
            Set
                If (Me.HasCancelInvoiceField.Equals(value) <> true) Then
                    Me.HasCancelInvoiceField = value
                    Me.RaisePropertyChanged("HasCancelInvoice")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The setter compares with Integer Equals, so assigning the current code raises nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property CancelStatusCode() As Integer
            Get
                Return Me.CancelStatusCodeField
            End Get
            Set
                If (Me.CancelStatusCodeField.Equals(value) <> true) Then
                    Me.CancelStatusCodeField = value
                    Me.RaisePropertyChanged("CancelStatusCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=8)>  _
        Public Property CancelStatusDescription() As String
            Get
                Return Me.CancelStatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CancelStatusDescriptionField, value) <> true) Then
                    Me.CancelStatusDescriptionField = value
                    Me.RaisePropertyChanged("CancelStatusDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required in every reply, even one where HasCancelInvoice is False. The setter compares
        ''' by ticks, ignoring Kind.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=9)>  _
        Public Property CancelDate() As Date
            Get
                Return Me.CancelDateField
            End Get
            Set
                If (Me.CancelDateField.Equals(value) <> true) Then
                    Me.CancelDateField = value
                    Me.RaisePropertyChanged("CancelDate")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 10 makes this the last element. A new member needs an Order above 10 to follow it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=10)>  _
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
        
        '''<summary>
        '''Gelen property name bilgisine göre, System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        '''event'ini tetikler.
        '''</summary>
        '''<param name="propertyName">System.ComponentModel.PropertyChangedEventArgs.PropertyName özelliği için kullanılacak isim.</param>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raises notifications for all eleven data properties of this record. The
            ' ExtensionData setter never calls it.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reports the state of an e-archive report, identified by ReportNo, with a status code and
    ''' description alongside the outcome fields.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/", Name:="EArchiveReportStateResult")>  _
    Public Class EArchiveReportStateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same extension-data role as in the other records and likewise excluded from Serializable
        ''' formatter output.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReportNoField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReportStatusDescriptionField As String
        
        ''' <summary>
        ''' Required in the contract, so 0 is emitted explicitly and must be present on reading.
        ''' </summary>
        Private ReportStatusCodeField As Integer
        
        Private ErrorCodeField As Integer
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unordered members come first by name. The sequence is ServiceResult,
        ''' ServiceResultDescription, ReportNo (2), ReportStatusDescription (3), ReportStatusCode
        ''' (4), ErrorCode (5).
        ''' </summary>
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
        ''' Optional string. Nothing is omitted on writing, and a missing element leaves the field
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property ReportNo() As String
            Get
                Return Me.ReportNoField
            End Get
            Set
                ' Compared by reference, so a new instance holding the same report number still
                ' stores it and raises the event.
                If (Object.ReferenceEquals(Me.ReportNoField, value) <> true) Then
                    Me.ReportNoField = value
                    Me.RaisePropertyChanged("ReportNo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property ReportStatusDescription() As String
            Get
                Return Me.ReportStatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReportStatusDescriptionField, value) <> true) Then
                    Me.ReportStatusDescriptionField = value
                    Me.RaisePropertyChanged("ReportStatusDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required in the contract. Integer Equals in the setter means an unchanged code raises no
        ''' event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property ReportStatusCode() As Integer
            Get
                Return Me.ReportStatusCodeField
            End Get
            Set
                If (Me.ReportStatusCodeField.Equals(value) <> true) Then
                    Me.ReportStatusCodeField = value
                    Me.RaisePropertyChanged("ReportStatusCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required and always emitted, so an ErrorCode of 0 is sent explicitly.
        ''' </summary>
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
        
        '''<summary>
        '''Gelen property name bilgisine göre, System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        '''event'ini tetikler.
        '''</summary>
        '''<param name="propertyName">System.ComponentModel.PropertyChangedEventArgs.PropertyName özelliği için kullanılacak isim.</param>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Shared by the six data setters of this record. Each passes a literal that must stay
            ' equal to its property name.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
