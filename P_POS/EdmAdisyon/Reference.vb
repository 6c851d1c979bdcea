Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.Serialization

Namespace EdmAdisyon
	
	''' <summary>
	''' Data contracts for the records exchanged with the bill service, each a plain bag of
	''' properties that the serializer fills or reads by contract name and namespace, so those
	''' attribute values, not the class names, must match the service. A send request carries a
	''' session string and an array of bill entries, each wrapping its content bytes in a
	''' base64Binary object. Cancel and logout requests carry the same kind of session string, and
	''' the responses hand back numbers, identifiers, a message and flags. Every class follows one
	''' pattern: a setter stores a value and raises PropertyChanged only when it differs, and
	''' ExtensionData keeps any elements these classes do not declare so they survive a round trip.
	''' The session string is passed through as given; nothing here creates or checks it.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLogoutRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
	 System.SerializableAttribute()>  _
	Public Class AdisyonLogoutRequest
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		''' <summary>
		''' Excluded from field-based [Serializable] serialization, so a binary copy of the object
		''' drops unknown elements; the data-contract path reaches them through ExtensionData
		''' instead.
		''' </summary>
		<System.NonSerialized()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' OptionalField lets field-based deserialization accept a stream that lacks this field,
		''' leaving it Nothing.
		''' </summary>
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private SESSION_IDField As String
		
		''' <summary>
		''' The data-contract serializer fills this with elements it read but could not map to a
		''' DataMember, and writes them back when the same instance is serialized again;
		''' Browsable(false) keeps it out of a Windows Forms property grid, and setting it raises no
		''' change event.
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
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property SESSION_ID() As String
			Get
				Return Me.SESSION_IDField
			End Get
			Set
				' Strings are compared by reference, not content, so assigning an equal but
				' separate string instance still stores it and raises the event; assigning the
				' very same instance, or Nothing over Nothing, does nothing.
				If (Object.ReferenceEquals(Me.SESSION_IDField, value) <> true) Then
					Me.SESSION_IDField = value
					Me.RaisePropertyChanged("SESSION_ID")
				End If
			End Set
		End Property
		
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' Protected so that subclasses can announce their own changes through the same event.
		''' </summary>
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			' Copying the event's backing delegate to a local before the null test means a handler
			' removed on another thread between the test and the call cannot cause a call on
			' Nothing; with no subscribers nothing happens.
			Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
			If (Not (propertyChanged) Is Nothing) Then
				propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
	''' <summary>
	''' Reply to AdisyonLogoutRequest, reduced to a single Boolean.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLogoutResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
	 System.SerializableAttribute()>  _
	Public Class AdisyonLogoutResponse
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		<System.NonSerialized()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' A Boolean cannot be Nothing, so a reply that omits LOGOUT leaves it False, the same
		''' value an explicit False gives.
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
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property LOGOUT() As Boolean
			Get
				Return Me.LOGOUTField
			End Get
			Set
				' Value types compare by value here: starting from the default False, setting True
				' twice raises PropertyChanged once, on the first call only.
				If (Me.LOGOUTField.Equals(value) <> true) Then
					Me.LOGOUTField = value
					Me.RaisePropertyChanged("LOGOUT")
				End If
			End Set
		End Property
		
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
			If (Not (propertyChanged) Is Nothing) Then
				propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
	''' <summary>
	''' Sends one or more bills in a single call; ADISYONS is the batch and SESSION_ID ties it to
	''' the caller's session.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
	 System.SerializableAttribute()>  _
	Public Class AdisyonSendRequest
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		<System.NonSerialized()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' Array of nested entries; Nothing and an empty array can both be assigned and are
		''' serialized as they stand, since nothing here checks the count.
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
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property ADISYONS() As AdisyonSendRequest.ADISYON()
			Get
				Return Me.ADISYONSField
			End Get
			Set
				' Only a new array reference counts as a change: editing elements of the current
				' array in place, or changing an entry's fields, raises nothing on this object, so
				' listeners learn of it only if the array is reassigned.
				If (Object.ReferenceEquals(Me.ADISYONSField, value) <> true) Then
					Me.ADISYONSField = value
					Me.RaisePropertyChanged("ADISYONS")
				End If
			End Set
		End Property
		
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
			Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
			If (Not (propertyChanged) Is Nothing) Then
				propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
		
		''' <summary>
		''' One bill within a send batch; its contract name is the dotted
		''' "AdisyonSendRequest.ADISYON", and that exact string must match the service's name for
		''' the entry to be recognized.
		''' </summary>
		<System.Diagnostics.DebuggerStepThroughAttribute(),  _
		 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
		 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest.ADISYON", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
		 System.SerializableAttribute()>  _
		Public Class ADISYON
			Inherits Object
			Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
			
			<System.NonSerialized()>  _
			Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
			
			''' <summary>
			''' The content is a wrapper object, not a raw byte array, so a caller builds a
			''' base64Binary, fills its Value and contentType, and assigns it here.
			''' </summary>
			<System.Runtime.Serialization.OptionalFieldAttribute()>  _
			Private CONTENTField As AdisyonSendRequest.base64Binary
			
			''' <summary>
			''' Defaults to False, so an entry built without setting it goes out with CreateInvoice
			''' False.
			''' </summary>
			<System.Runtime.Serialization.OptionalFieldAttribute()>  _
			Private CreateInvoiceField As Boolean
			
			''' <summary>
			''' Caller-supplied identifier for this entry; it travels as an ordinary string with no
			''' format check here.
			''' </summary>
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
			Public Property CONTENT() As AdisyonSendRequest.base64Binary
				Get
					Return Me.CONTENTField
				End Get
				Set
					' Replacing the wrapper raises CONTENT; changing Value or contentType on the
					' same wrapper raises only the wrapper's own event, not this one.
					If (Object.ReferenceEquals(Me.CONTENTField, value) <> true) Then
						Me.CONTENTField = value
						Me.RaisePropertyChanged("CONTENT")
					End If
				End Set
			End Property
			
			<System.Runtime.Serialization.DataMemberAttribute()>  _
			Public Property CreateInvoice() As Boolean
				Get
					Return Me.CreateInvoiceField
				End Get
				Set
					' Compared by value, so assigning False to a fresh entry raises nothing
					' because False is already the default.
					If (Me.CreateInvoiceField.Equals(value) <> true) Then
						Me.CreateInvoiceField = value
						Me.RaisePropertyChanged("CreateInvoice")
					End If
				End Set
			End Property
			
			<System.Runtime.Serialization.DataMemberAttribute()>  _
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
			
			Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
			
			Protected Sub RaisePropertyChanged(ByVal propertyName As String)
				Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
				If (Not (propertyChanged) Is Nothing) Then
					propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
				End If
			End Sub
		End Class
		
		''' <summary>
		''' Carries the bill content bytes together with a content type; DataContractSerializer
		''' writes a Byte() member as base64 text, so Value is set as raw bytes and encoded on the
		''' way out.
		''' </summary>
		<System.Diagnostics.DebuggerStepThroughAttribute(),  _
		 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
		 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendRequest.base64Binary", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
		 System.SerializableAttribute()>  _
		Public Class base64Binary
			Inherits Object
			Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
			
			<System.NonSerialized()>  _
			Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
			
			''' <summary>
			''' Raw bytes, not base64 text; passing already-encoded text as bytes would get it
			''' encoded a second time.
			''' </summary>
			<System.Runtime.Serialization.OptionalFieldAttribute()>  _
			Private ValueField() As Byte
			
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
			
			<System.Runtime.Serialization.DataMemberAttribute()>  _
			Public Property Value() As Byte()
				Get
					Return Me.ValueField
				End Get
				Set
					' Same reference rule as the other arrays: overwriting bytes inside the
					' current array raises no event.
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
				Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
				If (Not (propertyChanged) Is Nothing) Then
					propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
				End If
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Reply to a send request; it holds one set of bill and invoice numbers and identifiers even
	''' though the request may carry several entries.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonSendResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
	 System.SerializableAttribute()>  _
	Public Class AdisyonSendResponse
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		<System.NonSerialized()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private ADISYON_NOField As String
		
		''' <summary>
		''' The property name is spelled exactly as shown and that spelling becomes the member name,
		''' so it must stay unchanged for the reply element to map here rather than fall into
		''' ExtensionData.
		''' </summary>
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private ADISYON_UUİDField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private FATURA_NOField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private FATURA_UUİDField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private MessageField As String
		
		''' <summary>
		''' A missing Result element leaves False, so a reply that omits it reads the same as an
		''' explicit False; Message holds the service's accompanying text.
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
		Public Property ADISYON_UUİD() As String
			Get
				Return Me.ADISYON_UUİDField
			End Get
			Set
				If (Object.ReferenceEquals(Me.ADISYON_UUİDField, value) <> true) Then
					Me.ADISYON_UUİDField = value
					Me.RaisePropertyChanged("ADISYON_UUİD")
				End If
			End Set
		End Property
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property FATURA_NO() As String
			Get
				Return Me.FATURA_NOField
			End Get
			Set
				If (Object.ReferenceEquals(Me.FATURA_NOField, value) <> true) Then
					Me.FATURA_NOField = value
					Me.RaisePropertyChanged("FATURA_NO")
				End If
			End Set
		End Property
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property FATURA_UUİD() As String
			Get
				Return Me.FATURA_UUİDField
			End Get
			Set
				If (Object.ReferenceEquals(Me.FATURA_UUİDField, value) <> true) Then
					Me.FATURA_UUİDField = value
					Me.RaisePropertyChanged("FATURA_UUİD")
				End If
			End Set
		End Property
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property Message() As String
			Get
				Return Me.MessageField
			End Get
			Set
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
				' Equal Boolean values are skipped, so a listener sees Result change only when it
				' flips.
				If (Me.ResultField.Equals(value) <> true) Then
					Me.ResultField = value
					Me.RaisePropertyChanged("Result")
				End If
			End Set
		End Property
		
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
			If (Not (propertyChanged) Is Nothing) Then
				propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
	''' <summary>
	''' Cancels one bill under a session; ID and UUID are both plain strings, and nothing here
	''' requires either to be set or checks that they agree.
	''' </summary>
	<System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonCancelRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
	 System.SerializableAttribute()>  _
	Public Class AdisyonCancelRequest
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		<System.NonSerialized()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' ID and UUID are separate members; the serializer sends both, writing any left as Nothing
		''' as nil elements.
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
				' Reference comparison again: reassigning the same string instance raises nothing,
				' while an equal but distinct string does.
				If (Object.ReferenceEquals(Me.IDField, value) <> true) Then
					Me.IDField = value
					Me.RaisePropertyChanged("ID")
				End If
			End Set
		End Property
		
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
				If (Object.ReferenceEquals(Me.UUIDField, value) <> true) Then
					Me.UUIDField = value
					Me.RaisePropertyChanged("UUID")
				End If
			End Set
		End Property
		
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' Same pattern as the other classes: the delegate is copied to a local so that the null
		''' test and the call see the same handlers.
		''' </summary>
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
			If (Not (propertyChanged) Is Nothing) Then
				propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
			End If
		End Sub
	End Class
	
End Namespace
