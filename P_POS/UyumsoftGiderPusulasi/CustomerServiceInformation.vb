Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CustomerServiceInformation
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Each flag is serialized as an XML attribute rather than a child element. Attribute order is
    ''' not significant, and each value is written as "true" or "false".
    ''' </summary>
    Private hasEarchiveField As Boolean
    
    ''' <summary>
    ''' All fourteen flags default to False. A flag whose attribute is missing from incoming XML
    ''' keeps that default, so False can mean either not enabled or not reported.
    ''' </summary>
    Private hasEInvoiceField As Boolean
    
    Private hasELedgerField As Boolean
    
    Private hasETicketField As Boolean
    
    Private hasVoucherField As Boolean
    
    Private hasProducerReceiptField As Boolean
    
    Private hasEDespatchField As Boolean
    
    Private hasEGuestCheckField As Boolean
    
    Private hasEForeignExchangeField As Boolean
    
    Private hasEGibArchiveField As Boolean
    
    Private hasEInsuranceCommissionField As Boolean
    
    Private hasPreAccountingField As Boolean
    
    Private hasLucaIntegrationField As Boolean
    
    ''' <summary>
    ''' HasExpenseReceipt works like every other flag here. It is a plain stored Boolean, and no
    ''' member of this class derives it from or ties it to another flag.
    ''' </summary>
    Private hasExpenseReceiptField As Boolean
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEarchive() As Boolean
        Get
            ' The getter only returns the stored flag. Its value reflects the last assignment or
            ' deserialization and is never refreshed from the service on read.
            Return Me.hasEarchiveField
        End Get
        Set
            Me.hasEarchiveField = value
            ' Each setter raises only its own property name. A listener watching one flag is not
            ' notified when another flag changes, even when several are set together during
            ' deserialization.
            Me.RaisePropertyChanged("HasEarchive")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEInvoice() As Boolean
        Get
            Return Me.hasEInvoiceField
        End Get
        Set
            Me.hasEInvoiceField = value
            Me.RaisePropertyChanged("HasEInvoice")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasELedger() As Boolean
        Get
            Return Me.hasELedgerField
        End Get
        Set
            Me.hasELedgerField = value
            Me.RaisePropertyChanged("HasELedger")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasETicket() As Boolean
        Get
            Return Me.hasETicketField
        End Get
        Set
            Me.hasETicketField = value
            Me.RaisePropertyChanged("HasETicket")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasVoucher() As Boolean
        Get
            Return Me.hasVoucherField
        End Get
        Set
            Me.hasVoucherField = value
            Me.RaisePropertyChanged("HasVoucher")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasProducerReceipt() As Boolean
        Get
            Return Me.hasProducerReceiptField
        End Get
        Set
            Me.hasProducerReceiptField = value
            Me.RaisePropertyChanged("HasProducerReceipt")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEDespatch() As Boolean
        Get
            Return Me.hasEDespatchField
        End Get
        Set
            Me.hasEDespatchField = value
            Me.RaisePropertyChanged("HasEDespatch")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEGuestCheck() As Boolean
        Get
            Return Me.hasEGuestCheckField
        End Get
        Set
            Me.hasEGuestCheckField = value
            Me.RaisePropertyChanged("HasEGuestCheck")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEForeignExchange() As Boolean
        Get
            Return Me.hasEForeignExchangeField
        End Get
        Set
            Me.hasEForeignExchangeField = value
            ' Setting a flag has no side effects beyond the notification; related flags are not
            ' adjusted to match.
            Me.RaisePropertyChanged("HasEForeignExchange")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEGibArchive() As Boolean
        Get
            Return Me.hasEGibArchiveField
        End Get
        Set
            Me.hasEGibArchiveField = value
            Me.RaisePropertyChanged("HasEGibArchive")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEInsuranceCommission() As Boolean
        Get
            Return Me.hasEInsuranceCommissionField
        End Get
        Set
            Me.hasEInsuranceCommissionField = value
            Me.RaisePropertyChanged("HasEInsuranceCommission")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasPreAccounting() As Boolean
        Get
            Return Me.hasPreAccountingField
        End Get
        Set
            Me.hasPreAccountingField = value
            Me.RaisePropertyChanged("HasPreAccounting")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasLucaIntegration() As Boolean
        Get
            Return Me.hasLucaIntegrationField
        End Get
        Set
            Me.hasLucaIntegrationField = value
            Me.RaisePropertyChanged("HasLucaIntegration")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasExpenseReceipt() As Boolean
        Get
            Return Me.hasExpenseReceiptField
        End Get
        Set
            Me.hasExpenseReceiptField = value
            Me.RaisePropertyChanged("HasExpenseReceipt")
        End Set
    End Property
    
    ''' <summary>
    ''' The class inherits directly from Object, outside the ServisSonuc hierarchy, so it needs its
    ''' own event to satisfy INotifyPropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Only the setters above call this method. Because it is Protected, a subclass could also
    ''' raise notifications through it under its own property names.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' A new PropertyChangedEventArgs is built on each call, and handlers run synchronously on
        ' the thread that performed the assignment.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
