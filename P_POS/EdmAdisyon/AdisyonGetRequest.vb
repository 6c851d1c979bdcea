' Defines the request message for fetching adisyon records as a data contract for the
' DataContractSerializer. It carries creation and general date ranges, identifiers, a session ID
' and three Boolean flags. Each property is backed by a private field. Its setter stores a new
' value and then calls RaisePropertyChanged, but only when the new value differs from the stored
' one. Elements arriving on the wire that this type does not know are kept in ExtensionData, so
' they are written back out if the object is serialized again.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Namespace EdmAdisyon
''' <summary>
''' DebuggerStepThrough makes the debugger step over these members. The serializer matches this type
''' by the contract name and namespace given here, not by the VB class name, so both must agree with
''' what the service uses.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonGetRequest", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
 System.SerializableAttribute()>  _
Public Class AdisyonGetRequest
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps extension data out of formatter serialization, which the Serializable
    ''' attribute enables. The DataContractSerializer reaches this data through
    ''' IExtensibleDataObject instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets formatter deserialization succeed for a stream that lacks this field,
    ''' leaving it Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CR_END_DATEField As System.Nullable(Of Date)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CR_START_DATEField As System.Nullable(Of Date)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private END_DATEField As System.Nullable(Of Date)
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IDField As String
    
    ''' <summary>
    ''' A plain Boolean, not nullable, so a flag never set cannot be told apart from False, and it
    ''' is always sent as a value.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ISACTIVEField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ISARCHIVEDField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ISXMLField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SESSION_IDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private START_DATEField As System.Nullable(Of Date)
    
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
    
    ''' <summary>
    ''' No Order is given, so the DataContractSerializer writes these members in alphabetical name
    ''' order. Renaming a property therefore changes both its element name and its position in the
    ''' message.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CR_END_DATE() As System.Nullable(Of Date)
        Get
            Return Me.CR_END_DATEField
        End Get
        Set
            ' Nullable Equals compares values. Assigning a Date equal to the stored one, or
            ' Nothing when the field is already Nothing, raises no event. Assigning Nothing over a
            ' stored date does raise one.
            If (Me.CR_END_DATEField.Equals(value) <> true) Then
                Me.CR_END_DATEField = value
                Me.RaisePropertyChanged("CR_END_DATE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CR_START_DATE() As System.Nullable(Of Date)
        Get
            Return Me.CR_START_DATEField
        End Get
        Set
            If (Me.CR_START_DATEField.Equals(value) <> true) Then
                Me.CR_START_DATEField = value
                Me.RaisePropertyChanged("CR_START_DATE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property END_DATE() As System.Nullable(Of Date)
        Get
            Return Me.END_DATEField
        End Get
        Set
            If (Me.END_DATEField.Equals(value) <> true) Then
                Me.END_DATEField = value
                Me.RaisePropertyChanged("END_DATE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ID() As String
        Get
            Return Me.IDField
        End Get
        Set
            ' ReferenceEquals compares references, not text. A different String instance with the
            ' same characters still counts as a change and raises the event. Reassigning the same
            ' instance, or Nothing over Nothing, does not.
            If (Object.ReferenceEquals(Me.IDField, value) <> true) Then
                Me.IDField = value
                Me.RaisePropertyChanged("ID")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ISACTIVE() As Boolean
        Get
            Return Me.ISACTIVEField
        End Get
        Set
            ' Boolean Equals compares values, so writing the stored value again is a no-op and
            ' raises nothing.
            If (Me.ISACTIVEField.Equals(value) <> true) Then
                Me.ISACTIVEField = value
                Me.RaisePropertyChanged("ISACTIVE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ISARCHIVED() As Boolean
        Get
            Return Me.ISARCHIVEDField
        End Get
        Set
            If (Me.ISARCHIVEDField.Equals(value) <> true) Then
                Me.ISARCHIVEDField = value
                Me.RaisePropertyChanged("ISARCHIVED")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ISXML() As Boolean
        Get
            Return Me.ISXMLField
        End Get
        Set
            If (Me.ISXMLField.Equals(value) <> true) Then
                Me.ISXMLField = value
                Me.RaisePropertyChanged("ISXML")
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
    Public Property START_DATE() As System.Nullable(Of Date)
        Get
            Return Me.START_DATEField
        End Get
        Set
            If (Me.START_DATEField.Equals(value) <> true) Then
                Me.START_DATEField = value
                Me.RaisePropertyChanged("START_DATE")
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
    ''' RaiseEvent does nothing when no handler is attached, so no null check is needed. Handlers
    ''' run synchronously on the setter's thread after the field already holds the new value.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
