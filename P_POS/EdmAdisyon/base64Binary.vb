' Wraps a binary payload and its content type as a data contract, used by the CONTENT and
' CONTENTPDF properties of AdisyonGetResponse. The DataContractSerializer writes Value as base64
' text. Setters raise PropertyChanged only when a different reference is assigned.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Namespace EdmAdisyon
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="base64Binary", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
 System.SerializableAttribute()>  _
Public Class base64Binary
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing means no bytes were received; an empty array is a separate, non-Nothing value.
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
            ' Changing bytes inside the current array raises no event. Only assigning another
            ' array does, even one with identical contents.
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
    
    ''' <summary>
    ''' Handlers run synchronously after the field has changed; with none attached this does
    ''' nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
