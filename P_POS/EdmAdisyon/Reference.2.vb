' Defines the login payloads for the EdmAdisyon service as data contracts: USER_NAME and PASSWORD
' go out in AdisyonLoginRequest, and SESSION_ID comes back in AdisyonLoginResponse. Both classes
' keep each value in a private field and raise PropertyChanged from a setter only when the new
' value is a different string reference. Both also carry unrecognised XML elements in
' ExtensionData, so a read-then-write round trip keeps them.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace EdmAdisyon
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLoginRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models")>  _
    Public Class AdisyonLoginRequest
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps extension data out of Serializable-based formatting. The data
        ''' contract serializer reaches it through the ExtensionData property instead.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PASSWORDField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private USER_NAMEField As String
        
        ''' <summary>
        ''' Setting ExtensionData raises no PropertyChanged, unlike the data members below.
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
        ''' DataMember without a Name uses the property name, so PASSWORD is also the element name
        ''' in the message. Renaming the property changes the contract.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PASSWORD() As String
            Get
                Return Me.PASSWORDField
            End Get
            Set
                ' ReferenceEquals compares string instances, not text. Assigning the very object
                ' already stored does nothing, but a new String with the same characters, built by
                ' concatenation for example, still replaces the field and raises PropertyChanged.
                If (Object.ReferenceEquals(Me.PASSWORDField, value) <> true) Then
                    Me.PASSWORDField = value
                    Me.RaisePropertyChanged("PASSWORD")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property USER_NAME() As String
            Get
                Return Me.USER_NAMEField
            End Get
            Set
                If (Object.ReferenceEquals(Me.USER_NAMEField, value) <> true) Then
                    Me.USER_NAMEField = value
                    Me.RaisePropertyChanged("USER_NAME")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters work without
        ''' subscribers. Handlers run synchronously on the setter's thread.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonLoginResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models")>  _
    Public Class AdisyonLoginResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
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
        Public Property SESSION_ID() As String
            Get
                Return Me.SESSION_IDField
            End Get
            Set
                ' Uses the same reference test as the request class: assigning Nothing when
                ' SESSION_ID is already Nothing raises no event.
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
    End Class
End Namespace
