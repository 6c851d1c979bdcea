' Completes the UyumIrsaliye service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace UyumIrsaliye

    <System.ServiceModel.MessageContractAttribute(WrapperName:="CompressedSaveReceiptAdviceUblAsDraft", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class BinaryRequestData
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ClonedDespatchServiceResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerCreditInfo
        Inherits EntityBaseInt
        Private vknTcknField As String
        
        Private productField As String
        Private typeIdField As Integer
        Private contractStartDateField As System.Nullable(Of Date)
        
        Private contractEndDateField As System.Nullable(Of Date)
        Private creditsField As Integer
        Private maxFreeDateField As System.Nullable(Of Date)
        Private lastBuyedQuantityField As Integer
        Private isNeedToBuyField As Boolean
        
        Private isPrepaidField As Boolean
        
        Private tunedUsageField As Integer
        Private calculatedCreditsField As Integer
        Private quantityUnitEnumField As QuantityUnitType
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property VknTckn() As String
            Get
                Return Me.vknTcknField
            End Get
            Set
                Me.vknTcknField = value
                Me.RaisePropertyChanged("VknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Product() As String
            Get
                Return Me.productField
            End Get
            Set
                Me.productField = value
                Me.RaisePropertyChanged("Product")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property TypeId() As Integer
            Get
                Return Me.typeIdField
            End Get
            Set
                Me.typeIdField = value
                Me.RaisePropertyChanged("TypeId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property ContractStartDate() As System.Nullable(Of Date)
            Get
                Return Me.contractStartDateField
            End Get
            Set
                Me.contractStartDateField = value
                Me.RaisePropertyChanged("ContractStartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property ContractEndDate() As System.Nullable(Of Date)
            Get
                Return Me.contractEndDateField
            End Get
            Set
                Me.contractEndDateField = value
                Me.RaisePropertyChanged("ContractEndDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property Credits() As Integer
            Get
                Return Me.creditsField
            End Get
            Set
                Me.creditsField = value
                Me.RaisePropertyChanged("Credits")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=6)>  _
        Public Property MaxFreeDate() As System.Nullable(Of Date)
            Get
                Return Me.maxFreeDateField
            End Get
            Set
                Me.maxFreeDateField = value
                Me.RaisePropertyChanged("MaxFreeDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property LastBuyedQuantity() As Integer
            Get
                Return Me.lastBuyedQuantityField
            End Get
            Set
                Me.lastBuyedQuantityField = value
                Me.RaisePropertyChanged("LastBuyedQuantity")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property IsNeedToBuy() As Boolean
            Get
                Return Me.isNeedToBuyField
            End Get
            Set
                Me.isNeedToBuyField = value
                Me.RaisePropertyChanged("IsNeedToBuy")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property IsPrepaid() As Boolean
            Get
                Return Me.isPrepaidField
            End Get
            Set
                Me.isPrepaidField = value
                Me.RaisePropertyChanged("IsPrepaid")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TunedUsage() As Integer
            Get
                Return Me.tunedUsageField
            End Get
            Set
                Me.tunedUsageField = value
                Me.RaisePropertyChanged("TunedUsage")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property CalculatedCredits() As Integer
            Get
                Return Me.calculatedCreditsField
            End Get
            Set
                Me.calculatedCreditsField = value
                Me.RaisePropertyChanged("CalculatedCredits")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property QuantityUnitEnum() As QuantityUnitType
            Get
                Return Me.quantityUnitEnumField
            End Get
            Set
                Me.quantityUnitEnumField = value
                Me.RaisePropertyChanged("QuantityUnitEnum")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CustomerServiceInformation
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    Private hasEarchiveField As Boolean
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
    Private hasExpenseReceiptField As Boolean
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEarchive() As Boolean
        Get
            Return Me.hasEarchiveField
        End Get
        Set
            Me.hasEarchiveField = value
            Me.RaisePropertyChanged("HasEarchive")
        End Set
    End Property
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
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property HasEForeignExchange() As Boolean
        Get
            Return Me.hasEForeignExchangeField
        End Get
        Set
            Me.hasEForeignExchangeField = value
            Me.RaisePropertyChanged("HasEForeignExchange")
        End Set
    End Property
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
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2")>  _
    Partial Public Class DespatchAdviceType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        ' The UBL document travels as read: every element and attribute of it is kept here.
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As System.Xml.XmlElement()
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchIdentitiesResponse
        Inherits Response
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As DespatchIdentity()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Number() As String
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DespatchAdvice() As DespatchAdviceType
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchStatusResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchStatusWithLogResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchViewResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchPdfResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class DespatchesDataResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchesResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GenerateDocumentUrl", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class DocumentAccessInfo
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityBaseInt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBaseInt
        Inherits EntityBase
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public MustInherit Class EntityCreateHistory
        Inherits EntityBaseInt
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation))>  _
    Public MustInherit Class EntityUpdatedHistory
        Inherits EntityCreateHistory
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private envelopeField() As Byte
        
        Private statusField As EnvelopeStatus
        Private statusCodeField As Integer
        
        Private envelopeIdentifierField As String
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Envelope() As Byte()
            Get
                Return Me.envelopeField
            End Get
            Set
                Me.envelopeField = value
                Me.RaisePropertyChanged("Envelope")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Status() As EnvelopeStatus
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.statusCodeField
            End Get
            Set
                Me.statusCodeField = value
                Me.RaisePropertyChanged("StatusCode")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EnvelopeIdentifier() As String
            Get
                Return Me.envelopeIdentifierField
            End Get
            Set
                Me.envelopeIdentifierField = value
                Me.RaisePropertyChanged("EnvelopeIdentifier")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeResponse
        Inherits ResponseOfEnvelopeData
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceipt
        Inherits EntityUpdatedHistory
        
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        
        Private issueDateField As System.Nullable(Of Date)
        
        Private typeEnumField As ExpenseReceiptType
        Private statusField As Integer
        
        Private statusEnumField As ExpenseReceiptStatus
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        Private documentCurrencyCodeField As String
        Private payableAmountField As Decimal
        
        Private taxAmountField As Decimal
        
        Private localDocumentIdField As String
        
        Private isArchivedField As Boolean
        
        Private signedDateField As System.Nullable(Of Date)
        
        Private hashField As String
        
        Private isImportedField As Boolean
        
        Private isVerifiedField As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ExpenseReceiptNumber() As String
            Get
                Return Me.expenseReceiptNumberField
            End Get
            Set
                Me.expenseReceiptNumberField = value
                Me.RaisePropertyChanged("ExpenseReceiptNumber")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=2)>  _
        Public Property IssueDate() As System.Nullable(Of Date)
            Get
                Return Me.issueDateField
            End Get
            Set
                Me.issueDateField = value
                Me.RaisePropertyChanged("IssueDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TypeEnum() As ExpenseReceiptType
            Get
                Return Me.typeEnumField
            End Get
            Set
                Me.typeEnumField = value
                Me.RaisePropertyChanged("TypeEnum")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property Status() As Integer
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
                Me.RaisePropertyChanged("Status")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property StatusEnum() As ExpenseReceiptStatus
            Get
                Return Me.statusEnumField
            End Get
            Set
                Me.statusEnumField = value
                Me.RaisePropertyChanged("StatusEnum")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property TargetTitle() As String
            Get
                Return Me.targetTitleField
            End Get
            Set
                Me.targetTitleField = value
                Me.RaisePropertyChanged("TargetTitle")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property TargetVknTckn() As String
            Get
                Return Me.targetVknTcknField
            End Get
            Set
                Me.targetVknTcknField = value
                Me.RaisePropertyChanged("TargetVknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property DocumentCurrencyCode() As String
            Get
                Return Me.documentCurrencyCodeField
            End Get
            Set
                Me.documentCurrencyCodeField = value
                Me.RaisePropertyChanged("DocumentCurrencyCode")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property PayableAmount() As Decimal
            Get
                Return Me.payableAmountField
            End Get
            Set
                Me.payableAmountField = value
                Me.RaisePropertyChanged("PayableAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TaxAmount() As Decimal
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
                Me.RaisePropertyChanged("TaxAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property IsArchived() As Boolean
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=13)>  _
        Public Property SignedDate() As System.Nullable(Of Date)
            Get
                Return Me.signedDateField
            End Get
            Set
                Me.signedDateField = value
                Me.RaisePropertyChanged("SignedDate")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Hash() As String
            Get
                Return Me.hashField
            End Get
            Set
                Me.hashField = value
                Me.RaisePropertyChanged("Hash")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property IsImported() As Boolean
            Get
                Return Me.isImportedField
            End Get
            Set
                Me.isImportedField = value
                Me.RaisePropertyChanged("IsImported")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property IsVerified() As Boolean
            Get
                Return Me.isVerifiedField
            End Get
            Set
                Me.isVerifiedField = value
                Me.RaisePropertyChanged("IsVerified")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ExpenseReceiptStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum ExpenseReceiptType
        None
    End Enum

    <System.ServiceModel.MessageContractAttribute(WrapperName:="RequestProductInformationResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class FlagResponse
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumIrsaliye.IDespatchIntegration")>  _
    Public Interface IDespatchIntegration
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDate() As DateResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateResponse")>  _
        Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IDespatchIntegration/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IDespatchIntegration/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetAccessToken", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetAccessToken", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetAccessTokenResponse")>  _
        Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UserInfoWithNoCheck() As UserVerificationInfoResult

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheckResponse")>  _
        Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TryToGetAddressFromVknTckn(ByVal vknTckn As String) As ResponseOfMerkezBilgiSorguSonuc

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTcknResponse")>  _
        Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of ResponseOfMerkezBilgiSorguSonuc)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfoResponse")>  _
        Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/IsEDespatchUser", ReplyAction:="http://tempuri.org/IDespatchIntegration/IsEDespatchUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsEDespatchUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/IsEDespatchUser", ReplyAction:="http://tempuri.org/IDespatchIntegration/IsEDespatchUserResponse")>  _
        Function IsEDespatchUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEDespatchUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsersResponse")>  _
        Function GetEDespatchUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FilterEDespatchUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsersResponse")>  _
        Function FilterEDespatchUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveAsDraft(ByVal despatches As DespatchInfo()) As DespatchIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal despatches As DespatchInfo()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As DespatchIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CloneDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/CloneDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CloneDespatches(ByVal despatchesIds As String()) As ClonedDespatchServiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CloneDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/CloneDespatchesResponse")>  _
        Function CloneDespatchesAsync(ByVal despatchesIds As String()) As System.Threading.Tasks.Task(Of ClonedDespatchServiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDraft(ByVal despatchIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelDraft(ByVal despatchIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDespatch(ByVal despatches As DespatchInfo()) As DespatchIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDespatchResponse")>  _
        Function SendDespatchAsync(ByVal despatches As DespatchInfo()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendDespatch(ByVal data As BinaryRequestData) As DespatchIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatchResponse")>  _
        Function CompressedSendDespatchAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RetrySendDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/RetrySendDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RetrySendDespatches(ByVal despatchIds As String()) As Response

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RetrySendDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/RetrySendDespatchesResponse")>  _
        Function RetrySendDespatchesAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of Response)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchList(ByVal query As OutboxDespatchListQueryModel) As OutboxDespatchListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchListResponse")>  _
        Function GetOutboxDespatchListAsync(ByVal query As OutboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of OutboxDespatchListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatch(ByVal despatchId As String) As DespatchResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchResponse")>  _
        Function GetOutboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatches(ByVal query As OutboxDespatchQueryModel) As DespatchesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesResponse")>  _
        Function GetOutboxDespatchesAsync(ByVal query As OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchesData(ByVal query As OutboxDespatchQueryModel) As DespatchesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesDataResponse")>  _
        Function GetOutboxDespatchesDataAsync(ByVal query As OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchStatusWithLogs(ByVal despatchIds As String()) As DespatchStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogsResponse")>  _
        Function GetOutboxDespatchStatusWithLogsAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDespatchStatus(ByVal despatchIds As String()) As DespatchStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatusResponse")>  _
        Function QueryOutboxDespatchStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchView(ByVal despatchId As String) As DespatchViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchViewResponse")>  _
        Function GetOutboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchPdf(ByVal despatchId As String) As DespatchesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdfResponse")>  _
        Function GetOutboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetDespatchReceiptAdvicesTaken(ByVal despatchIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTakenResponse")>  _
        Function SetDespatchReceiptAdvicesTakenAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatch(ByVal despatchId As String) As DespatchResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchResponse")>  _
        Function GetInboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatches(ByVal query As InboxDespatchQueryModel) As DespatchesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesResponse")>  _
        Function GetInboxDespatchesAsync(ByVal query As InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchList(ByVal query As InboxDespatchListQueryModel) As InboxDespatchListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchListResponse")>  _
        Function GetInboxDespatchListAsync(ByVal query As InboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of InboxDespatchListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchesData(ByVal query As InboxDespatchQueryModel) As DespatchesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesDataResponse")>  _
        Function GetInboxDespatchesDataAsync(ByVal query As InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchStatusWithLogs(ByVal despatchIds As String()) As DespatchStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogsResponse")>  _
        Function GetInboxDespatchStatusWithLogsAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDespatchStatus(ByVal despatchIds As String()) As DespatchStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatusResponse")>  _
        Function QueryInboxDespatchStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetDespatchesTaken(ByVal despatchIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchesTakenResponse")>  _
        Function SetDespatchesTakenAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendReceiptAdvice(ByVal receiptAdvices As ReceiptAdviceInfo()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceResponse")>  _
        Function SendReceiptAdviceAsync(ByVal receiptAdvices As ReceiptAdviceInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendReceiptAdvice(ByVal data As BinaryRequestData) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceResponse")>  _
        Function CompressedSendReceiptAdviceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveReceiptAdviceAsDraft(ByVal receiptAdvices As ReceiptAdviceInfo()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraftResponse")>  _
        Function SaveReceiptAdviceAsDraftAsync(ByVal receiptAdvices As ReceiptAdviceInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveReceiptAdviceAsDraft(ByVal data As BinaryRequestData) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraftResponse")>  _
        Function CompressedSaveReceiptAdviceAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUblResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendReceiptAdviceUbl(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As ReceiptAdviceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUblResponse")>  _
        Function SendReceiptAdviceUblAsync(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUblResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendReceiptAdviceUbl(ByVal data As BinaryRequestData) As ReceiptAdviceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUblResponse")>  _
        Function CompressedSendReceiptAdviceUblAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveReceiptAdviceUblAsDraft(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As ReceiptAdviceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraftResponse")>  _
        Function SaveReceiptAdviceUblAsDraftAsync(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveReceiptAdviceUblAsDraft(ByVal data As BinaryRequestData) As ReceiptAdviceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraftResponse")>  _
        Function CompressedSaveReceiptAdviceUblAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryReceiptAdviceStatus(ByVal despatchId As String()) As ReceiptAdviceStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatusResponse")>  _
        Function QueryReceiptAdviceStatusAsync(ByVal despatchId As String()) As System.Threading.Tasks.Task(Of ReceiptAdviceStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchView(ByVal despatchId As String) As DespatchViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchViewResponse")>  _
        Function GetInboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchPdf(ByVal despatchId As String) As DespatchesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdfResponse")>  _
        Function GetInboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetReceiptAdviceView(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As DespatchViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceViewResponse")>  _
        Function GetReceiptAdviceViewAsync(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetReceiptAdvicePdf(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As PdfDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdfResponse")>  _
        Function GetReceiptAdvicePdfAsync(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of PdfDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ChangeDespatchArchiveStatus(ByVal despatchesId As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatusResponse")>  _
        Function ChangeDespatchArchiveStatusAsync(ByVal despatchesId As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvicesList(ByVal query As InboxReceiptAdviceListQueryModel) As InboxReceiptAdviceListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesListResponse")>  _
        Function GetInboxReceiptAdvicesListAsync(ByVal query As InboxReceiptAdviceListQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdviceListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetReceiptAdvicesTaken(ByVal receiptAdviceDocumentIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTakenResponse")>  _
        Function SetReceiptAdvicesTakenAsync(ByVal receiptAdviceDocumentIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvices", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvices(ByVal query As InboxReceiptAdviceQueryModel) As InboxReceiptAdvicesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvices", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesResponse")>  _
        Function GetInboxReceiptAdvicesAsync(ByVal query As InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdvicesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvicesData(ByVal query As InboxReceiptAdviceQueryModel) As InboxReceiptAdviceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesDataResponse")>  _
        Function GetInboxReceiptAdvicesDataAsync(ByVal query As InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdviceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MoveToDraftStatus(ByVal despatchIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransformAndSend", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransformAndSendResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransformAndSend(ByVal requests As UblTransformationRequest()) As DespatchIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransformAndSend", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransformAndSendResponse")>  _
        Function TransformAndSendAsync(ByVal requests As UblTransformationRequest()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferInboxDespatchToAnotherBranch(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranchResponse")>  _
        Function TransferInboxDespatchToAnotherBranchAsync(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferOutboxDespatchToAnotherBranch(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranchResponse")>  _
        Function TransferOutboxDespatchToAnotherBranchAsync(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ValidateDespath", ReplyAction:="http://tempuri.org/IDespatchIntegration/ValidateDespathResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateDespath(ByVal despatch As DespatchAdviceType) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ValidateDespath", ReplyAction:="http://tempuri.org/IDespatchIntegration/ValidateDespathResponse")>  _
        Function ValidateDespathAsync(ByVal despatch As DespatchAdviceType) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelope", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetDespatchEnvelope(ByVal despatchId As String, ByVal isInbox As Boolean) As EnvelopeResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelope", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelopeResponse")>  _
        Function GetDespatchEnvelopeAsync(ByVal despatchId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)

    End Interface

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxDespatchListQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchListResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxDespatchListResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxDespatchQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesDataResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceDataResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceListQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesListResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceListResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxReceiptAdvicesResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetOutboxDespatchList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class OutboxDespatchListQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetOutboxDespatchListResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class OutboxDespatchListResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetOutboxDespatchesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class OutboxDespatchQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetEDespatchUsers", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class PagedQueryContext
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetReceiptAdvicePdfResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class PdfDataResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="RequestProductInformation", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class ProductInformationRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityUnitType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="CompressedSaveReceiptAdviceUblAsDraftResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class ReceiptAdviceIdentitiesResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceStatusResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EnvelopeResponse)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfEnvelopeData
        Inherits Response
        
        Private valueField As EnvelopeData
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As EnvelopeData
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfCustomerCreditInfo
        Inherits Response
        
        Private valueField() As CustomerCreditInfo
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As CustomerCreditInfo()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ResponseOfMerkezBilgiSorguSonuc
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse))>  _
    Public Class ResponseOfUserAccessToken
        Inherits Response
        
        Private valueField As UserAccessToken
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserAccessToken
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult))>  _
    Public Class ResponseOfUserVerificationInfo
        Inherits Response
        
        Private valueField As UserVerificationInfo
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserVerificationInfo
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GenerateDocumentUrlResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class StringResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="FilterEDespatchUsers", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SystemUserFilterContext
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserWithAlias
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetEDespatchUsersResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SystemUsersResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAccessToken", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class TokenRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAccessTokenResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class TokenResponse
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAccessToken
        Inherits EntityCreateHistory
        Private tokenField As String
        Private expiresAtUtcField As Date
        Private claimTextField As String
        Private refreshTokenField As String
        Private refreshExpiresAtUtcField As System.Nullable(Of Date)
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
                Me.RaisePropertyChanged("Token")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ExpiresAtUtc() As Date
            Get
                Return Me.expiresAtUtcField
            End Get
            Set
                Me.expiresAtUtcField = value
                Me.RaisePropertyChanged("ExpiresAtUtc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property ClaimText() As String
            Get
                Return Me.claimTextField
            End Get
            Set
                Me.claimTextField = value
                Me.RaisePropertyChanged("ClaimText")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property RefreshToken() As String
            Get
                Return Me.refreshTokenField
            End Get
            Set
                Me.refreshTokenField = value
                Me.RaisePropertyChanged("RefreshToken")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)>  _
        Public Property RefreshExpiresAtUtc() As System.Nullable(Of Date)
            Get
                Return Me.refreshExpiresAtUtcField
            End Get
            Set
                Me.refreshExpiresAtUtcField = value
                Me.RaisePropertyChanged("RefreshExpiresAtUtc")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAliassesResponse
        Inherits Response
        Private valueField As SystemUserWithAlias
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As SystemUserWithAlias
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserPasswordStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserShortInfo
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    Private usernameField As String
    
    Private nameField As String
    
    Private surnameField As String
    Private emailField As String
    Private passwordStatusField As UserPasswordStatus
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Username() As String
        Get
            Return Me.usernameField
        End Get
        Set
            Me.usernameField = value
            Me.RaisePropertyChanged("Username")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set
            Me.nameField = value
            Me.RaisePropertyChanged("Name")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property Surname() As String
        Get
            Return Me.surnameField
        End Get
        Set
            Me.surnameField = value
            Me.RaisePropertyChanged("Surname")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property Email() As String
        Get
            Return Me.emailField
        End Get
        Set
            Me.emailField = value
            Me.RaisePropertyChanged("Email")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property PasswordStatus() As UserPasswordStatus
        Get
            Return Me.passwordStatusField
        End Get
        Set
            Me.passwordStatusField = value
            Me.RaisePropertyChanged("PasswordStatus")
        End Set
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserVerificationInfo
    Inherits WhoAmIInfo
    Private isPortalAdminField As Boolean
    
    Private isWebServiceAdminField As Boolean
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property IsPortalAdmin() As Boolean
        Get
            Return Me.isPortalAdminField
        End Get
        Set
            Me.isPortalAdminField = value
            Me.RaisePropertyChanged("IsPortalAdmin")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property IsWebServiceAdmin() As Boolean
        Get
            Return Me.isWebServiceAdminField
        End Get
        Set
            Me.isWebServiceAdminField = value
            Me.RaisePropertyChanged("IsWebServiceAdmin")
        End Set
    End Property
End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfoResult
        Inherits ResponseOfUserVerificationInfo
        
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>
    <System.SerializableAttribute(),
             System.Diagnostics.DebuggerStepThroughAttribute(),
             System.ComponentModel.DesignerCategoryAttribute("code"),
             System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),
             System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfo))>
    Public Class WhoAmIInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private userField As UserShortInfo

        Private customerField As CustomerWithoutServiceInformation

        Private companyField As CompanyBaseEntity
        Private servicesField As CustomerServiceInformation
        Private detailedServiceInfoField() As CustomerServiceStatus
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property User() As UserShortInfo
            Get
                Return Me.userField
            End Get
            Set
                Me.userField = value
                Me.RaisePropertyChanged("User")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
        Public Property Customer() As CustomerWithoutServiceInformation
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
                Me.RaisePropertyChanged("Customer")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
        Public Property Company() As CompanyBaseEntity
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
                Me.RaisePropertyChanged("Company")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property Services() As CustomerServiceInformation
            Get
                Return Me.servicesField
            End Get
            Set
                Me.servicesField = value
                Me.RaisePropertyChanged("Services")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute("DetailedServiceInfo", Order:=4)>
        Public Property DetailedServiceInfo() As CustomerServiceStatus()
            Get
                Return Me.detailedServiceInfoField
            End Get
            Set
                Me.detailedServiceInfoField = value
                Me.RaisePropertyChanged("DetailedServiceInfo")
            End Set
        End Property
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
