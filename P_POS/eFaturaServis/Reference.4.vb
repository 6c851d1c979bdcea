Option Strict Off
Option Explicit On


Namespace eFaturaServis
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceSummaryResult", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceSummaryResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds any elements the data contract serializer reads but does not recognize, so that a
        ''' reply with extra members can be written back out with them intact. NonSerialized keeps
        ''' this object out of the separate binary serialization path that the Serializable
        ''' attribute enables.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization of a stream that lacks this field succeed and
        ''' leave the array Nothing, instead of failing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OutgoingInvoiceSummaryField() As InvoiceSummary
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IncomingInvoiceSummaryField() As InvoiceSummary
        
        ''' <summary>
        ''' The setter compares this with Equals, so assigning a value equal to the current one
        ''' raises no change notice.
        ''' </summary>
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' ErrorCode and both counts start at 0. They are required members, so a reply that omits
        ''' any of them fails to deserialize rather than keeping that 0.
        ''' </summary>
        Private ErrorCodeField As Integer
        
        Private OutgoingInvoiceCountField As Integer
        
        Private IncomingInvoiceCountField As Integer
        
        ''' <summary>
        ''' Browsable(false) hides this member from property grids and designers. Unlike the data
        ''' members, its setter stores the value without raising PropertyChanged.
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
        ''' This member has no Order, so it is written first. DataContractSerializer puts members
        ''' without an Order first, in alphabetical order, and then the rest by ascending Order,
        ''' giving OutgoingInvoiceSummary, IncomingInvoiceSummary, ServiceResult,
        ''' ServiceResultDescription, ErrorCode, OutgoingInvoiceCount, IncomingInvoiceCount.
        ''' EmitDefaultValue false leaves the element out when the array is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property OutgoingInvoiceSummary() As InvoiceSummary()
            Get
                Return Me.OutgoingInvoiceSummaryField
            End Get
            Set
                ' The check is by reference. Passing back the same array after changing its items
                ' raises no event, while a new array with identical items does.
                If (Object.ReferenceEquals(Me.OutgoingInvoiceSummaryField, value) <> true) Then
                    Me.OutgoingInvoiceSummaryField = value
                    Me.RaisePropertyChanged("OutgoingInvoiceSummary")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Order 1 places this member right after OutgoingInvoiceSummary. Changing any Order value
        ''' changes the element sequence on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property IncomingInvoiceSummary() As InvoiceSummary()
            Get
                Return Me.IncomingInvoiceSummaryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.IncomingInvoiceSummaryField, value) <> true) Then
                    Me.IncomingInvoiceSummaryField = value
                    Me.RaisePropertyChanged("IncomingInvoiceSummary")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes a reply that lacks this element throw a SerializationException instead
        ''' of keeping the default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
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
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Strings are also compared by reference here. The same text held in a different
                ' string instance still counts as a change, for example "OK" deserialized in two
                ' separate replies.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This member is required and does not set EmitDefaultValue to false, so an ErrorCode of 0
        ''' is still written as an element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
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
        ''' Counts are stored as received. Nothing here checks them against the summary arrays, so
        ''' OutgoingInvoiceCount can be 3 while OutgoingInvoiceSummary is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property OutgoingInvoiceCount() As Integer
            Get
                Return Me.OutgoingInvoiceCountField
            End Get
            Set
                If (Me.OutgoingInvoiceCountField.Equals(value) <> true) Then
                    Me.OutgoingInvoiceCountField = value
                    Me.RaisePropertyChanged("OutgoingInvoiceCount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property IncomingInvoiceCount() As Integer
            Get
                Return Me.IncomingInvoiceCountField
            End Get
            Set
                If (Me.IncomingInvoiceCountField.Equals(value) <> true) Then
                    Me.IncomingInvoiceCountField = value
                    Me.RaisePropertyChanged("IncomingInvoiceCount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Every setter except ExtensionData raises this event, passing the property name as
        ''' written, for example "IncomingInvoiceCount".
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Only the setters call this, and only after the field has been updated, so handlers that
        ''' read the property see the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden field VB declares for the event. Copying it to a
            ' local means the null check and the call use the same delegate, even if a handler is
            ' removed in between.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the notice is dropped; nothing is kept for listeners that attach
            ' later.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the thread that called the setter, before the
                ' setter returns.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceSummary", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceSummary
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unrecognized elements of a summary entry for a round trip, and is excluded from
        ''' binary serialization in the same way as in InvoiceSummaryResult.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' When a binary stream lacks this field, status is left Nothing rather than causing an
        ''' error.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private statusField As String
        
        ''' <summary>
        ''' count starts at 0 until deserialization or a caller sets it.
        ''' </summary>
        Private countField As Integer
        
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
        ''' status has no Order, so it comes before count (Order 1). The lowercase property names
        ''' are used as the element names unchanged.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                ' This is a reference comparison, so a new string with the same text still raises
                ' "status".
                If (Object.ReferenceEquals(Me.statusField, value) <> true) Then
                    Me.statusField = value
                    Me.RaisePropertyChanged("status")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' count is required. An entry without a count element fails deserialization, while a
        ''' missing status just leaves Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public Property count() As Integer
            Get
                Return Me.countField
            End Get
            Set
                ' Integer Equals compares values: setting 4 over 4 raises nothing, while setting 4
                ' over 5 raises "count".
                If (Me.countField.Equals(value) <> true) Then
                    Me.countField = value
                    Me.RaisePropertyChanged("count")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Works as in InvoiceSummaryResult: it copies the delegate, checks it for Nothing and
        ''' invokes it synchronously with this instance as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CustomerInfoResult", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerInfoResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds unrecognized elements of a customer reply so they survive being serialized again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Required on the wire. The setter uses Equals, so repeating the current value raises
        ''' nothing.
        ''' </summary>
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' ErrorCode is an Integer here and starts at 0.
        ''' </summary>
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' xmlData is stored exactly as received. Nothing in this class parses or checks its
        ''' contents.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xmlDataField As String
        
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
        ''' ServiceResult and ServiceResultDescription both lack an Order, so they come first in
        ''' alphabetical order, followed by ErrorCode (2) and xmlData (3). No member uses Order 1;
        ''' only the relative order matters.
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
        
        ''' <summary>
        ''' When the description is Nothing it is left out on serialization, and a reply without it
        ''' deserializes to Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' A description with equal text in a new string instance still raises the event,
                ' because only references are compared.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ErrorCode is required, so a reply without it throws during deserialization rather than
        ''' reading as 0.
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
        ''' EmitDefaultValue false drops the element only for Nothing. An empty string is not the
        ''' default and is still written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property xmlData() As String
            Get
                Return Me.xmlDataField
            End Get
            Set
                ' The reference check means replacing xmlData with an equal but separate string
                ' still notifies listeners.
                If (Object.ReferenceEquals(Me.xmlDataField, value) <> true) Then
                    Me.xmlDataField = value
                    Me.RaisePropertyChanged("xmlData")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same copy, check and invoke steps as the other records, with this instance as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ServerStatusResult", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ServerStatusResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unrecognized elements of a server status reply for round trips, outside binary
        ''' serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This is the only required member of this record; a reply without it fails
        ''' deserialization.
        ''' </summary>
        Private ServiceResultField As Result
        
        ''' <summary>
        ''' ErrorCode is a String here, not an Integer as in the other results. It is optional, so a
        ''' missing code reads as Nothing rather than 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ErrorCodeField As String
        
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
        ''' This member has no Order, so it is written before ErrorCode (Order 1).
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
        
        ''' <summary>
        ''' EmitDefaultValue false leaves the element out when ErrorCode is Nothing. Callers must
        ''' therefore handle Nothing, not only text codes.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Property ErrorCode() As String
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Because strings are compared by reference, setting the same code text from a new
                ' reply still raises "ErrorCode".
                If (Object.ReferenceEquals(Me.ErrorCodeField, value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for this record in the same way as the other result types.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DBJobProcessResult", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DBJobProcessResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unrecognized elements of a job result so they are written back out, and stays out
        ''' of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Direction is compared with Equals in its setter and is required on the wire.
        ''' </summary>
        Private DirectionField As Direction
        
        ''' <summary>
        ''' The received count and the processed count are separate integers that both start at 0,
        ''' and nothing here links them.
        ''' </summary>
        Private ReceivedRecordCountField As Integer
        
        Private ProcessedCountField As Integer
        
        ''' <summary>
        ''' JobName may be absent in a binary stream or in a reply, and is left Nothing in either
        ''' case.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private JobNameField As String
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' ErrorCode is an Integer here. It is required, so 0 is written rather than left out.
        ''' </summary>
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Per-invoice outcomes. The array is optional and stays Nothing when the reply carries no
        ''' list.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultListField() As InvoiceIDRecordResult
        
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
        ''' Direction and ReceivedRecordCount have no Order, so they come first in alphabetical
        ''' order. Then follow ProcessedCount (2), JobName (3), ServiceResult (4),
        ''' ServiceResultDescription (5), ErrorCode (6) and ResultList (7).
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Direction() As Direction
            Get
                Return Me.DirectionField
            End Get
            Set
                If (Me.DirectionField.Equals(value) <> true) Then
                    Me.DirectionField = value
                    Me.RaisePropertyChanged("Direction")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ReceivedRecordCount is required. A reply without it fails instead of reporting 0
        ''' records.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ReceivedRecordCount() As Integer
            Get
                Return Me.ReceivedRecordCountField
            End Get
            Set
                If (Me.ReceivedRecordCountField.Equals(value) <> true) Then
                    Me.ReceivedRecordCountField = value
                    Me.RaisePropertyChanged("ReceivedRecordCount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The values are stored as sent, with no check between them: 10 received and 7 processed
        ''' are both kept unchanged, and so would be 7 received and 10 processed.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ProcessedCount() As Integer
            Get
                Return Me.ProcessedCountField
            End Get
            Set
                If (Me.ProcessedCountField.Equals(value) <> true) Then
                    Me.ProcessedCountField = value
                    Me.RaisePropertyChanged("ProcessedCount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' JobName is left out when it is Nothing, but an empty string is still written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property JobName() As String
            Get
                Return Me.JobNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.JobNameField, value) <> true) Then
                    Me.JobNameField = value
                    Me.RaisePropertyChanged("JobName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ServiceResult is required at Order 4. The setter compares with Equals, so repeating the
        ''' same result raises nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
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
        
        ''' <summary>
        ''' The description is optional. When it is Nothing it is neither written nor required on
        ''' read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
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
        ''' ErrorCode is required at Order 6, between ServiceResultDescription and ResultList.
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
        ''' Only a ResultList of Nothing is left out. An empty array is not the default, so it is
        ''' still written as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public Property ResultList() As InvoiceIDRecordResult()
            Get
                Return Me.ResultListField
            End Get
            Set
                ' The check is by reference: changing items inside the current array and assigning
                ' it again raises no "ResultList" event.
                If (Object.ReferenceEquals(Me.ResultListField, value) <> true) Then
                    Me.ResultListField = value
                    Me.RaisePropertyChanged("ResultList")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Notifies subscribers synchronously with this job result as sender, and does nothing when
        ''' there are none.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceIDRecordResult", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceIDRecordResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps unrecognized elements of one invoice outcome so they survive being serialized
        ''' again.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' All three fields of this record are optional, so any of them may be Nothing after
        ''' deserialization.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SenderTaxIdField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultField As String
        
        ''' <summary>
        ''' Hidden from designers, and set without raising PropertyChanged.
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
        ''' InvoiceId and SenderTaxId have no Order, so they are written first in alphabetical
        ''' order, before Result at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property InvoiceId() As String
            Get
                Return Me.InvoiceIdField
            End Get
            Set
                ' A reference comparison: an equal identifier held in a new string still raises
                ' "InvoiceId".
                If (Object.ReferenceEquals(Me.InvoiceIdField, value) <> true) Then
                    Me.InvoiceIdField = value
                    Me.RaisePropertyChanged("InvoiceId")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SenderTaxId is left out when it is Nothing and is stored as received, without any format
        ''' check.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property SenderTaxId() As String
            Get
                Return Me.SenderTaxIdField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SenderTaxIdField, value) <> true) Then
                    Me.SenderTaxIdField = value
                    Me.RaisePropertyChanged("SenderTaxId")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Result here is a plain String outcome for one invoice. It is optional and omitted when
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property Result() As String
            Get
                Return Me.ResultField
            End Get
            Set
                ' The reference check means the same outcome text taken from a new reply still
                ' notifies listeners.
                If (Object.ReferenceEquals(Me.ResultField, value) <> true) Then
                    Me.ResultField = value
                    Me.RaisePropertyChanged("Result")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises PropertyChanged for one invoice outcome with the same copy, check and invoke
        ''' steps as the other records.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
