' Defines the data contracts for a remote adisyon service. There is a request and a response for
' each of three operations: sending, cancelling and logging out. All of them share one XML
' namespace. Each class only holds data, and its properties are DataMembers, so the
' DataContractSerializer writes each one as an element named after the property. With no explicit
' Order, those elements come out in ordinal name order. The send, cancel and logout requests each
' carry a SESSION_ID string that the caller fills before serializing. For a send, the caller
' builds base64Binary payloads, wraps each one in an ADISYON and puts them in the ADISYONS array.
' Every class keeps unknown incoming elements in ExtensionData, and every setter raises
' PropertyChanged only when its own comparison sees a change.
Option Strict On
Option Explicit On


Namespace EdmAdisyon
    
    '''<summary>
    '''Represents the input object for LOGOUT operation
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLogoutRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonLogoutRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized makes the [Serializable] formatters skip this field. Only the data
        ''' contract serializer fills it, through the ExtensionData property below.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary-formatted stream that lacks this field still deserialize.
        ''' The string is left as Nothing instead of throwing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SESSION_IDField As String
        
        ''' <summary>
        ''' The serializer writes the stored unknown elements back out when this object is
        ''' serialized again. Clearing or replacing this value therefore drops data that the local
        ''' contract does not describe. Browsable(false) only hides the property from designers and
        ''' property grids.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' This setter raises no PropertyChanged, unlike the data member setters, so
                ' listeners are never told when extension data is replaced.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is named SESSION_ID because no Name is given on the DataMember. Renaming the
        ''' property would change the element written on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SESSION_ID() As String
            Get
                Return Me.SESSION_IDField
            End Get
            Set
                ' The comparison is by reference, not by text. A different String instance holding
                ' the same characters still counts as a change and raises the event. Assigning
                ' Nothing when the field is already Nothing raises nothing.
                If (Object.ReferenceEquals(Me.SESSION_IDField, value) <> true) Then
                    Me.SESSION_IDField = value
                    Me.RaisePropertyChanged("SESSION_ID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread executes the setter, before the setter
        ''' returns.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' In Visual Basic, RaiseEvent does nothing when no handler is attached. Setting properties
        ''' on an instance nobody listens to costs only the comparison. The method is Protected, so
        ''' a derived class can raise notifications for its own properties through it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the output object for LOGOUT service.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLogoutResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonLogoutResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' DebuggerStepThrough on each class makes the debugger step over these accessors instead
        ''' of into them. Tracing a value usually means watching the caller.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A Boolean field defaults to False. A reply whose LOGOUT element is absent therefore
        ''' reads exactly like one where the service reported False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LOGOUTField As Boolean
        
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
        ''' During deserialization the serializer assigns through this setter, so the same change
        ''' check runs for incoming data.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LOGOUT() As Boolean
            Get
                Return Me.LOGOUTField
            End Get
            Set
                ' Booleans are compared by value. For example, setting True twice raises the event
                ' once, and setting False on a fresh instance raises nothing because the default
                ' is already False.
                If (Me.LOGOUTField.Equals(value) <> true) Then
                    Me.LOGOUTField = value
                    Me.RaisePropertyChanged("LOGOUT")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the input object for SEND operation.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonSendRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' ExtensionData of a request holds only what arrived when this object was itself
        ''' deserialized. A request built in code starts with Nothing here.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The array starts as Nothing. The serializer writes a Nothing array as a nil element, but
        ''' an empty array as an element with no children, so the two reach the service differently.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ADISYONSField() As AdisyonSendRequest.ADISYON
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SESSION_IDField As String
        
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
        ''' The contract name of the item type is set explicitly as AdisyonSendRequest.ADISYON, so
        ''' the wire type name does not follow the Visual Basic nesting by itself.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ADISYONS() As AdisyonSendRequest.ADISYON()
            Get
                Return Me.ADISYONSField
            End Get
            Set
                ' Only a different array instance counts as a change. Filling or replacing
                ' elements inside the current array raises no event, and neither does reassigning
                ' the same array.
                If (Object.ReferenceEquals(Me.ADISYONSField, value) <> true) Then
                    Me.ADISYONSField = value
                    Me.RaisePropertyChanged("ADISYONS")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' With no Order set, ADISYONS is written before SESSION_ID because data members go out in
        ''' ordinal name order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SESSION_ID() As String
            Get
                Return Me.SESSION_IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SESSION_IDField, value) <> true) Then
                    Me.SESSION_IDField = value
                    Me.RaisePropertyChanged("SESSION_ID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
        
        '''<summary>
        '''Represents the ADISYON object of the request.
        '''</summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.Diagnostics.DebuggerStepThroughAttribute(),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest.ADISYON", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
         System.SerializableAttribute()>  _
        Public Class ADISYON
            Inherits Object
            Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
            
            ''' <summary>
            ''' Each nested class keeps its own extension data. Unknown elements inside one item
            ''' stay with that item rather than with the outer request.
            ''' </summary>
            <System.NonSerializedAttribute()>  _
            Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
            
            ''' <summary>
            ''' Each item wraps a single CONTENT object. The bytes live one level deeper in
            ''' base64Binary.Value, so a caller builds the base64Binary first and then assigns it
            ''' here.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private CONTENTField As AdisyonSendRequest.base64Binary
            
            <Global.System.ComponentModel.BrowsableAttribute(false)>  _
            Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
                Get
                    Return Me.extensionDataField
                End Get
                Set
                    Me.extensionDataField = value
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property CONTENT() As AdisyonSendRequest.base64Binary
                Get
                    Return Me.CONTENTField
                End Get
                Set
                    ' This checks only whether a different base64Binary object is assigned.
                    ' Changing Value or contentType on the object already held raises the event on
                    ' that object, not on this ADISYON.
                    If (Object.ReferenceEquals(Me.CONTENTField, value) <> true) Then
                        Me.CONTENTField = value
                        Me.RaisePropertyChanged("CONTENT")
                    End If
                End Set
            End Property
            
            Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
            
            Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End Sub
        End Class
        
        '''<summary>
        '''Represents the CONTENT object in the request.
        '''</summary>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
         System.Diagnostics.DebuggerStepThroughAttribute(),  _
         System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest.base64Binary", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
         System.SerializableAttribute()>  _
        Public Class base64Binary
            Inherits Object
            Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
            
            ''' <summary>
            ''' The two nested classes are separate contracts. Each one carries its own
            ''' ExtensionData and PropertyChanged event, with no link to the outer request.
            ''' </summary>
            <System.NonSerializedAttribute()>  _
            Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
            
            ''' <summary>
            ''' The serializer writes this byte array as base64 text in the XML, so the payload
            ''' grows by about a third on the wire. For example, 300 bytes become 400 characters,
            ''' since every 3 bytes map to 4 characters.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private ValueField() As Byte
            
            ''' <summary>
            ''' The content type is kept exactly as assigned. Nothing in this class checks its
            ''' format or whether it matches the bytes in Value.
            ''' </summary>
            <System.Runtime.Serialization.OptionalFieldAttribute()>  _
            Private contentTypeField As String
            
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
            ''' In ordinal order an uppercase V (86) sorts before a lowercase c (99), so Value is
            ''' written ahead of contentType.
            ''' </summary>
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property Value() As Byte()
                Get
                    Return Me.ValueField
                End Get
                Set
                    ' Writing into the existing byte array in place raises no event. Only
                    ' assigning a different array does.
                    If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                        Me.ValueField = value
                        Me.RaisePropertyChanged("Value")
                    End If
                End Set
            End Property
            
            <System.Runtime.Serialization.DataMemberAttribute()>  _
            Public Property contentType() As String
                Get
                    Return Me.contentTypeField
                End Get
                Set
                    If (Object.ReferenceEquals(Me.contentTypeField, value) <> true) Then
                        Me.contentTypeField = value
                        Me.RaisePropertyChanged("contentType")
                    End If
                End Set
            End Property
            
            Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
            
            Protected Sub RaisePropertyChanged(ByVal propertyName As String)
                RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''Represents the output object for SEND operation.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonSendResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' On responses, ExtensionData catches any elements the service sends that this contract
        ''' does not define, so they are kept rather than lost.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This is Nothing when the reply omits the element. The class supplies no default number.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ADISYON_NOField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private MessageField As String
        
        ''' <summary>
        ''' Result defaults to False. A reply with no Result element therefore cannot be told apart
        ''' from one that reports failure.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultField As Boolean
        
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
        ''' With no Order given, the reply's elements are written and expected as ADISYON_NO, then
        ''' Message, then Result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ADISYON_NO() As String
            Get
                Return Me.ADISYON_NOField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ADISYON_NOField, value) <> true) Then
                    Me.ADISYON_NOField = value
                    Me.RaisePropertyChanged("ADISYON_NO")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.MessageField
            End Get
            Set
                ' A null Message replacing an existing one counts as a change, because
                ' ReferenceEquals sees two different references.
                If (Object.ReferenceEquals(Me.MessageField, value) <> true) Then
                    Me.MessageField = value
                    Me.RaisePropertyChanged("Message")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Result() As Boolean
            Get
                Return Me.ResultField
            End Get
            Set
                ' Setting False on a fresh instance raises nothing. The event appears only once
                ' Result first becomes True, or goes back to False afterwards.
                If (Me.ResultField.Equals(value) <> true) Then
                    Me.ResultField = value
                    Me.RaisePropertyChanged("Result")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the input object for the CANCEL operation.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonCancelRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonCancelRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The request sends ID and UUID as two independent strings. The class does not check that
        ''' they point to the same item, or that UUID has a GUID form.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SESSION_IDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UUIDField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        ''' The elements of this request go out as ID, then SESSION_ID, then UUID, following ordinal
        ''' name order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SESSION_ID() As String
            Get
                Return Me.SESSION_IDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SESSION_IDField, value) <> true) Then
                    Me.SESSION_IDField = value
                    Me.RaisePropertyChanged("SESSION_ID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UUID() As String
            Get
                Return Me.UUIDField
            End Get
            Set
                ' Like the other string setters, this compares references. An equal UUID built as
                ' a new string still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
                    Me.UUIDField = value
                    Me.RaisePropertyChanged("UUID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<summary>
    '''Represents the output object for CANCEL service operation.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonCancelResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
     System.SerializableAttribute()>  _
    Public Class AdisyonCancelResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' This holds whatever ID string the service returns. Nothing in this class compares it
        ''' with the ID sent in AdisyonCancelRequest.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IDField As String
        
        ''' <summary>
        ''' STATUS defaults to False, so a missing STATUS element reads the same as a reported
        ''' False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private STATUSField As Boolean
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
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
        ''' The square brackets only escape the identifier in Visual Basic. The data member element
        ''' and the PropertyChanged name are both plain STATUS.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property [STATUS]() As Boolean
            Get
                Return Me.STATUSField
            End Get
            Set
                ' Booleans are compared by value here, unlike the ID setter above, which compares
                ' references.
                If (Me.STATUSField.Equals(value) <> true) Then
                    Me.STATUSField = value
                    Me.RaisePropertyChanged("STATUS")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
