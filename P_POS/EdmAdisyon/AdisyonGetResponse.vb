' Defines one record returned by the service's get-adisyon operation; the client's GetAdisyon
' returns an array of these. It is a data contract holding an ID, a UUID, an active flag, a status
' string and two binary payloads, each wrapped in a base64Binary object. Setters store a value and
' raise PropertyChanged only when it differs from the stored one. Unrecognised elements from the
' wire are kept in ExtensionData for round-tripping.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Namespace EdmAdisyon
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="AdisyonGetResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
 System.SerializableAttribute()>  _
Public Class AdisyonGetResponse
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Excluded from formatter serialization. The DataContractSerializer fills and writes it
    ''' through IExtensibleDataObject.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Holds a base64Binary wrapper rather than a byte array directly. Nothing means no payload
    ''' element was received.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CONTENTField As base64Binary
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CONTENTPDFField As base64Binary
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private IDField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ISACTIVEField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private STATUSField As String
    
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
    Public Property CONTENT() As base64Binary
        Get
            Return Me.CONTENTField
        End Get
        Set
            ' Compares only the wrapper reference. Changing Value inside the current base64Binary
            ' raises that object's PropertyChanged, not this one's. CONTENT is raised here only
            ' when a different wrapper instance is assigned.
            If (Object.ReferenceEquals(Me.CONTENTField, value) <> true) Then
                Me.CONTENTField = value
                Me.RaisePropertyChanged("CONTENT")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property CONTENTPDF() As base64Binary
        Get
            Return Me.CONTENTPDFField
        End Get
        Set
            If (Object.ReferenceEquals(Me.CONTENTPDFField, value) <> true) Then
                Me.CONTENTPDFField = value
                Me.RaisePropertyChanged("CONTENTPDF")
            End If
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
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ISACTIVE() As Boolean
        Get
            Return Me.ISACTIVEField
        End Get
        Set
            ' Value comparison, so repeating the stored Boolean raises no event.
            If (Me.ISACTIVEField.Equals(value) <> true) Then
                Me.ISACTIVEField = value
                Me.RaisePropertyChanged("ISACTIVE")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property STATUS() As String
        Get
            Return Me.STATUSField
        End Get
        Set
            ' Reference comparison: an equal status text held in a new String instance still
            ' raises STATUS.
            If (Object.ReferenceEquals(Me.STATUSField, value) <> true) Then
                Me.STATUSField = value
                Me.RaisePropertyChanged("STATUS")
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
    ''' Raises PropertyChanged synchronously after the field is updated; with no handlers attached
    ''' it does nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
