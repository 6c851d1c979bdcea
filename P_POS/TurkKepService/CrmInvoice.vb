' Defines a serializable data contract for an invoice record exchanged with a web service: an
' organization's identity, a start date, and invoice counts and credit totals. Each property is
' backed by a private field and raises PropertyChanged only when an assignment actually changes
' the stored value. ExtensionData keeps any incoming elements this class does not declare, so they
' survive a read-modify-send round trip.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace TurkKepService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CrmInvoice", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class CrmInvoice
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' NonSerialized keeps the round-trip data out of binary serialization, while the data
        ''' contract serializer handles it through IExtensibleDataObject.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private NoField As Long
        
        Private OrganizationField As Long
        
        ''' <summary>
        ''' OptionalField lets binary deserialization succeed when a stream lacks this field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomerNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VknField As String
        
        Private StartDateField As Date
        
        Private EInvoiceIncomingCountField As Long
        
        Private EInvoiceOutgoingCountField As Long
        
        Private EArchiveInvoiceCountField As Long
        
        Private TotalInvoiceCreditField As Long
        
        Private TotalEArchiveCreditField As Long
        
        ''' <summary>
        ''' The data contract serializer stores unrecognized elements here when reading and writes
        ''' them back when writing.
        ''' </summary>
        <Global.System.Runtime.CompilerServices.SpecialName(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ExtensionData() As Global.System.Runtime.Serialization.ExtensionDataObject Implements Global.System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes deserialization fail if the element is missing. No and Organization
        ''' have no Order, so they are written before the ordered members, in alphabetical order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property No() As Long
            Get
                Return Me.NoField
            End Get
            Set
                ' Value types compare with Equals, so assigning the same number raises nothing.
                ' For example, if No is 5, assigning 5 does nothing, while assigning 6 stores it
                ' and raises PropertyChanged with "No".
                If (Me.NoField.Equals(value) <> true) Then
                    Me.NoField = value
                    Me.RaisePropertyChanged("No")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property Organization() As Long
            Get
                Return Me.OrganizationField
            End Get
            Set
                If (Me.OrganizationField.Equals(value) <> true) Then
                    Me.OrganizationField = value
                    Me.RaisePropertyChanged("Organization")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue False leaves the element out when the value is Nothing, so a null name
        ''' never appears in outgoing XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Property CustomerName() As String
            Get
                Return Me.CustomerNameField
            End Get
            Set
                ' Strings are compared by reference, not by content. Assigning an equal but
                ' separate string instance still stores it and raises the event, while assigning
                ' Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.CustomerNameField, value) <> true) Then
                    Me.CustomerNameField = value
                    Me.RaisePropertyChanged("CustomerName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Vkn() As String
            Get
                Return Me.VknField
            End Get
            Set
                If (Object.ReferenceEquals(Me.VknField, value) <> true) Then
                    Me.VknField = value
                    Me.RaisePropertyChanged("Vkn")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Date is a value type and EmitDefaultValue is left at its default, so an unset StartDate
        ''' is still written out, as DateTime.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property StartDate() As Date
            Get
                Return Me.StartDateField
            End Get
            Set
                If (Me.StartDateField.Equals(value) <> true) Then
                    Me.StartDateField = value
                    Me.RaisePropertyChanged("StartDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public Property EInvoiceIncomingCount() As Long
            Get
                Return Me.EInvoiceIncomingCountField
            End Get
            Set
                If (Me.EInvoiceIncomingCountField.Equals(value) <> true) Then
                    Me.EInvoiceIncomingCountField = value
                    Me.RaisePropertyChanged("EInvoiceIncomingCount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property EInvoiceOutgoingCount() As Long
            Get
                Return Me.EInvoiceOutgoingCountField
            End Get
            Set
                If (Me.EInvoiceOutgoingCountField.Equals(value) <> true) Then
                    Me.EInvoiceOutgoingCountField = value
                    Me.RaisePropertyChanged("EInvoiceOutgoingCount")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property EArchiveInvoiceCount() As Long
            Get
                Return Me.EArchiveInvoiceCountField
            End Get
            Set
                If (Me.EArchiveInvoiceCountField.Equals(value) <> true) Then
                    Me.EArchiveInvoiceCountField = value
                    Me.RaisePropertyChanged("EArchiveInvoiceCount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Like the counts, the credit totals are required Long values, so a reply that omits them
        ''' fails to deserialize instead of defaulting to zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property TotalInvoiceCredit() As Long
            Get
                Return Me.TotalInvoiceCreditField
            End Get
            Set
                If (Me.TotalInvoiceCreditField.Equals(value) <> true) Then
                    Me.TotalInvoiceCreditField = value
                    Me.RaisePropertyChanged("TotalInvoiceCredit")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=9)>  _
        Public Property TotalEArchiveCredit() As Long
            Get
                Return Me.TotalEArchiveCreditField
            End Get
            Set
                If (Me.TotalEArchiveCreditField.Equals(value) <> true) Then
                    Me.TotalEArchiveCreditField = value
                    Me.RaisePropertyChanged("TotalEArchiveCredit")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers receive the name passed to RaisePropertyChanged, and that name must match the
        ''' property exactly for data binding to refresh the right value.
        ''' </summary>
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This method is Protected so derived classes can raise notifications for their own
        ''' properties; RaiseEvent does nothing when no handler is attached.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
