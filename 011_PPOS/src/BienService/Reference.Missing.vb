' Completes the BienService service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace BienService

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Adres
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private extensionDataField As ExtensionDataObject
        
        Private mahalleSemtField As String
        
        Private caddeSokakField As String
        
        Private kapiNOField As String
        
        Private daireNOField As String
        
        Private ilceAdiField As String
        
        Private ilKoduField As String
        
        Private ilAdiField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ExtensionData() As ExtensionDataObject
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
                Me.RaisePropertyChanged("ExtensionData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MahalleSemt() As String
            Get
                Return Me.mahalleSemtField
            End Get
            Set
                Me.mahalleSemtField = value
                Me.RaisePropertyChanged("MahalleSemt")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CaddeSokak() As String
            Get
                Return Me.caddeSokakField
            End Get
            Set
                Me.caddeSokakField = value
                Me.RaisePropertyChanged("CaddeSokak")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property KapiNO() As String
            Get
                Return Me.kapiNOField
            End Get
            Set
                Me.kapiNOField = value
                Me.RaisePropertyChanged("KapiNO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DaireNO() As String
            Get
                Return Me.daireNOField
            End Get
            Set
                Me.daireNOField = value
                Me.RaisePropertyChanged("DaireNO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IlceAdi() As String
            Get
                Return Me.ilceAdiField
            End Get
            Set
                Me.ilceAdiField = value
                Me.RaisePropertyChanged("IlceAdi")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property IlKodu() As String
            Get
                Return Me.ilKoduField
            End Get
            Set
                Me.ilKoduField = value
                Me.RaisePropertyChanged("IlKodu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property IlAdi() As String
            Get
                Return Me.ilAdiField
            End Get
            Set
                Me.ilAdiField = value
                Me.RaisePropertyChanged("IlAdi")
            End Set
        End Property
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AmountType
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationUsageModel
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private operatingSystemField As String
        Private additionalData1Field As String
        
        Private additionalData2Field As String
        
        Private additionalData3Field As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property OperatingSystem() As String
            Get
                Return Me.operatingSystemField
            End Get
            Set
                Me.operatingSystemField = value
                Me.RaisePropertyChanged("OperatingSystem")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property AdditionalData1() As String
            Get
                Return Me.additionalData1Field
            End Get
            Set
                Me.additionalData1Field = value
                Me.RaisePropertyChanged("AdditionalData1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property AdditionalData2() As String
            Get
                Return Me.additionalData2Field
            End Get
            Set
                Me.additionalData2Field = value
                Me.RaisePropertyChanged("AdditionalData2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property AdditionalData3() As String
            Get
                Return Me.additionalData3Field
            End Get
            Set
                Me.additionalData3Field = value
                Me.RaisePropertyChanged("AdditionalData3")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SmsProviderInfoAttribute)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public MustInherit Class Attribute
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
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class BilgiSorguSonuc
    Inherits ServisSonuc
    Private sonucReferansNOField As Long
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property SonucReferansNO() As Long
        Get
            Return Me.sonucReferansNOField
        End Get
        Set
            Me.sonucReferansNOField = value
            Me.RaisePropertyChanged("SonucReferansNO")
        End Set
    End Property
End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryObjectType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryRequestData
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ByteArrayResponse
        Inherits Response
        
        Private valueField() As Byte
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Value() As Byte()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CloneInvoiceServiceResponse
        Inherits Response
        
        Private valueField() As ClonedInvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As ClonedInvoiceInfo()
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
    Partial Public Class ClonedInvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CodeType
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CreditNoteType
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property [Alias]() As String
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DateResponse
        Inherits Response
        Private valueField As Date
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Date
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
    Partial Public Class DateType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchToInvoiceConversionRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentMailingAttachmentInfo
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentMailingEntry
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private subjectField As String
        
        Private attachmentField As DocumentMailingAttachmentInfo
        
        Private enableNotificationField As Boolean
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private emailAccountIdentifierField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Attachment() As DocumentMailingAttachmentInfo
            Get
                Return Me.attachmentField
            End Get
            Set
                Me.attachmentField = value
                Me.RaisePropertyChanged("Attachment")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EnableNotification() As Boolean
            Get
                Return Me.enableNotificationField
            End Get
            Set
                Me.enableNotificationField = value
                Me.RaisePropertyChanged("EnableNotification")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [To]() As String
            Get
                Return Me.toField
            End Get
            Set
                Me.toField = value
                Me.RaisePropertyChanged("To")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property BodyXsltIdentifier() As String
            Get
                Return Me.bodyXsltIdentifierField
            End Get
            Set
                Me.bodyXsltIdentifierField = value
                Me.RaisePropertyChanged("BodyXsltIdentifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EmailAccountIdentifier() As String
            Get
                Return Me.emailAccountIdentifierField
            End Get
            Set
                Me.emailAccountIdentifierField = value
                Me.RaisePropertyChanged("EmailAccountIdentifier")
            End Set
        End Property
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentNotificationInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private mailingField() As DocumentMailingEntry
        
        Private messagingField() As DocumentSmsEntry
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlElementAttribute("Mailing", Order:=0)>  _
        Public Property Mailing() As DocumentMailingEntry()
            Get
                Return Me.mailingField
            End Get
            Set
                Me.mailingField = value
                Me.RaisePropertyChanged("Mailing")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Messaging", Order:=1)>  _
        Public Property Messaging() As DocumentSmsEntry()
            Get
                Return Me.messagingField
            End Get
            Set
                Me.messagingField = value
                Me.RaisePropertyChanged("Messaging")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseStatusInfo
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentResponseStatusResponse
        Inherits Response
        
        Private valueField() As DocumentResponseStatusInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As DocumentResponseStatusInfo()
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
    Partial Public Class DocumentSmsEntry
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class EArchiveCancelInvoiceContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private invoiceIdField As String
        
        Private cancelDateField As Date
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property InvoiceId() As String
            Get
                Return Me.invoiceIdField
            End Get
            Set
                Me.invoiceIdField = value
                Me.RaisePropertyChanged("InvoiceId")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property CancelDate() As Date
            Get
                Return Me.cancelDateField
            End Get
            Set
                Me.cancelDateField = value
                Me.RaisePropertyChanged("CancelDate")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EArchiveInvoiceInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DeliveryType() As InvoiceDeliveryType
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptData
        Inherits ExpenseReceiptIdentity
        
        Private fileDataField() As Byte
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="base64Binary")>  _
        Public Property FileData() As Byte()
            Get
                Return Me.fileDataField
            End Get
            Set
                Me.fileDataField = value
                Me.RaisePropertyChanged("FileData")
            End Set
        End Property
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptDataResponse
    Inherits Response
    Private valueField As ExpenseReceiptData
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceiptData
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
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptData))>  _
    Public Class ExpenseReceiptIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ExpenseReceiptNumber() As String
            Get
                Return Me.expenseReceiptNumberField
            End Get
            Set
                Me.expenseReceiptNumberField = value
                Me.RaisePropertyChanged("ExpenseReceiptNumber")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptIdentityResponse
        Inherits Response
        Private valueField() As ExpenseReceiptIdentity
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As ExpenseReceiptIdentity()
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:expensereceipt")>  _
    Public Class ExpenseReceiptInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private localDocumentIdField As String
        
        Private notificationField As DocumentNotificationInfo
        Private expenseReceiptField As CreditNoteType
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:names:myinvoice:domain", Order:=1)>  _
        Public Property Notification() As DocumentNotificationInfo
            Get
                Return Me.notificationField
            End Get
            Set
                Me.notificationField = value
                Me.RaisePropertyChanged("Notification")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2", Order:=2)>  _
        Public Property ExpenseReceipt() As CreditNoteType
            Get
                Return Me.expenseReceiptField
            End Get
            Set
                Me.expenseReceiptField = value
                Me.RaisePropertyChanged("ExpenseReceipt")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptInfoResponse
    Inherits Response
    Private valueField As ExpenseReceiptInfo
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceiptInfo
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
    Partial Public Class ExpenseReceiptStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ExpenseReceiptStatusInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ExpenseReceiptStatusWithLogInfo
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExtensionDataObject
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class FileUploadRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private fileDataField() As Byte
        
        Private fileNameField As String
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property FileData() As Byte()
            Get
                Return Me.fileDataField
            End Get
            Set
                Me.fileDataField = value
                Me.RaisePropertyChanged("FileData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
                Me.RaisePropertyChanged("FileName")
            End Set
        End Property
        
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
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class FilterablePagedQueryContext
        Inherits PagedQueryContext
        Private filterField As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Filter() As String
            Get
                Return Me.filterField
            End Get
            Set
                Me.filterField = value
                Me.RaisePropertyChanged("Filter")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FlagResponse
        Inherits Response
        Private valueField As Boolean
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Boolean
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
    Public Class HtmlViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private htmlField As String
        Private isUsingDefaultXsltField As Boolean
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Html() As String
            Get
                Return Me.htmlField
            End Get
            Set
                Me.htmlField = value
                Me.RaisePropertyChanged("Html")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IsUsingDefaultXslt() As Boolean
            Get
                Return Me.isUsingDefaultXsltField
            End Get
            Set
                Me.isUsingDefaultXsltField = value
                Me.RaisePropertyChanged("IsUsingDefaultXslt")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="BienService.IBasicIntegration")>  _
    Public Interface IBasicIntegration
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDate(ByVal userInfo As UserInformation) As DateResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse")>  _
        Function GetSystemDateAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of DateResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GenerateDocumentUrl(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RequestProductInformation(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsEInvoiceUser(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse")>  _
        Function IsEInvoiceUserAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEInvoiceUsers(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse")>  _
        Function GetEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FilterEInvoiceUsers(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse")>  _
        Function FilterEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserAliasses(ByVal userInfo As UserInformation, ByVal vknTckn As String) As UserAliassesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse")>  _
        Function SetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As StringElementResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse")>  _
        Function GetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateInvoice(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse")>  _
        Function ValidateInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoices(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse")>  _
        Function GetInboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse")>  _
        Function GetInboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse")>  _
        Function GetInboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse")>  _
        Function QueryInboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetInvoicesTaken(ByVal userInfo As UserInformation, ByVal invoices As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse")>  _
        Function SetInvoicesTakenAsync(ByVal userInfo As UserInformation, ByVal invoices As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDocumentResponse(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse")>  _
        Function SendDocumentResponseAsync(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryDocumentResponseStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As DocumentResponseStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse")>  _
        Function QueryDocumentResponseStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoices(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse")>  _
        Function GetOutboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse")>  _
        Function GetOutboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse")>  _
        Function GetOutboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse")>  _
        Function GetOutboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse")>  _
        Function GetOutboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse")>  _
        Function GetInboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse")>  _
        Function GetInboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse")>  _
        Function QueryOutboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoiceGtbResponses(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceGtbInfoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse")>  _
        Function QueryInvoiceGtbResponsesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveAsDraft(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoice(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse")>  _
        Function SendInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveAsDraft(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendInvoice(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse")>  _
        Function CompressedSendInvoiceAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse")>  _
        Function GetInboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse")>  _
        Function GetOutboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceResponseView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse")>  _
        Function GetOutboxInvoiceResponseViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse")>  _
        Function GetInboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse")>  _
        Function GetOutboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RetrySendInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As Response

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse")>  _
        Function RetrySendInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of Response)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CloneInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As CloneInvoiceServiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse")>  _
        Function CloneInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelEArchiveInvoice(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse")>  _
        Function CancelEArchiveInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse")>  _
        Function GetInboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse")>  _
        Function GetOutboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ChangeInvoiceArchiveStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse")>  _
        Function ChangeInvoiceArchiveStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedList(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse")>  _
        Function GetSystemUsersCompressedListAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedListOld(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse")>  _
        Function GetSystemUsersCompressedListOldAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ImportExistingInvoice(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As StringElementResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse")>  _
        Function ImportExistingInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueueInvoiceNotification(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse")>  _
        Function QueueInvoiceNotificationAsync(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInvoiceEnvelope(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse")>  _
        Function GetInvoiceEnvelopeAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TestConnection(ByVal userInfo As UserInformation) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse")>  _
        Function TestConnectionAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSummaryReport(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse")>  _
        Function GetSummaryReportAsync(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function WhoAmI(ByVal userInfo As UserInformation) As ResponseOfWhoAmIInfo

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse")>  _
        Function WhoAmIAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MoveToDraftStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferInboxInvoiceToAnotherBranch(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse")>  _
        Function TransferInboxInvoiceToAnotherBranchAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RecoverEArchiveCancel(ByVal userInfo As UserInformation, ByVal documentId As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse")>  _
        Function RecoverEArchiveCancelAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse)

    End Interface

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IdentifierType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxInvoiceListQueryModel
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
    Public Class InboxInvoiceListResponse
        Inherits Response
        Private valueField As PagedResponseOfInboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInboxInvoiceListItem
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
    Partial Public Class InboxInvoiceQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IndicatorType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class IntegrationClient
        Inherits System.ServiceModel.ClientBase(Of IIntegration)
        Implements IIntegration
        Public Sub New()
            MyBase.New
        End Sub
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        Public Function GetSystemDate() As DateResponse Implements IIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate()
        End Function
        Public Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse) Implements IIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync()
        End Function
        Public Function GetSystemDateWithFormat(ByVal format As String) As StringResponse Implements IIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse) Implements IIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        Public Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse Implements IIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(documentAccessInfo)
        End Function
        Public Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse) Implements IIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(documentAccessInfo)
        End Function
        Public Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse Implements IIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(request)
        End Function
        Public Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(request)
        End Function
        Public Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse Implements IIntegration.GetAccessToken
            Return MyBase.Channel.GetAccessToken(request)
        End Function
        Public Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse) Implements IIntegration.GetAccessTokenAsync
            Return MyBase.Channel.GetAccessTokenAsync(request)
        End Function
        Public Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse Implements IIntegration.RefreshAccessToken
            Return MyBase.Channel.RefreshAccessToken(refreshToken)
        End Function
        Public Function RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest) As System.Threading.Tasks.Task(Of TokenResponse) Implements IIntegration.RefreshAccessTokenAsync
            Return MyBase.Channel.RefreshAccessTokenAsync(refreshToken)
        End Function
        Public Function UserInfoWithNoCheck() As UserVerificationInfoResult Implements IIntegration.UserInfoWithNoCheck
            Return MyBase.Channel.UserInfoWithNoCheck()
        End Function
        Public Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult) Implements IIntegration.UserInfoWithNoCheckAsync
            Return MyBase.Channel.UserInfoWithNoCheckAsync()
        End Function
        Public Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse Implements IIntegration.TryToGetAddressFromVknTckn
            Return MyBase.Channel.TryToGetAddressFromVknTckn(vknTckn, queryType)
        End Function
        Public Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType) As System.Threading.Tasks.Task(Of ResponseOfTurmobResponse) Implements IIntegration.TryToGetAddressFromVknTcknAsync
            Return MyBase.Channel.TryToGetAddressFromVknTcknAsync(vknTckn, queryType)
        End Function
        Public Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo Implements IIntegration.GetCustomerCreditInfo
            Return MyBase.Channel.GetCustomerCreditInfo()
        End Function
        Public Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo) Implements IIntegration.GetCustomerCreditInfoAsync
            Return MyBase.Channel.GetCustomerCreditInfoAsync()
        End Function
        Public Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response Implements IIntegration.AppendApplicationUsage
            Return MyBase.Channel.AppendApplicationUsage(model)
        End Function
        Public Function AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel) As System.Threading.Tasks.Task(Of Response) Implements IIntegration.AppendApplicationUsageAsync
            Return MyBase.Channel.AppendApplicationUsageAsync(model)
        End Function
        Public Function IsEInvoiceUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse Implements IIntegration.IsEInvoiceUser
            Return MyBase.Channel.IsEInvoiceUser(vknTckn, [alias])
        End Function
        Public Function IsEInvoiceUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.IsEInvoiceUserAsync
            Return MyBase.Channel.IsEInvoiceUserAsync(vknTckn, [alias])
        End Function
        Public Function GetEInvoiceUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse Implements IIntegration.GetEInvoiceUsers
            Return MyBase.Channel.GetEInvoiceUsers(pagination)
        End Function
        Public Function GetEInvoiceUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IIntegration.GetEInvoiceUsersAsync
            Return MyBase.Channel.GetEInvoiceUsersAsync(pagination)
        End Function
        Public Function FilterEInvoiceUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse Implements IIntegration.FilterEInvoiceUsers
            Return MyBase.Channel.FilterEInvoiceUsers(context)
        End Function
        Public Function FilterEInvoiceUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IIntegration.FilterEInvoiceUsersAsync
            Return MyBase.Channel.FilterEInvoiceUsersAsync(context)
        End Function
        Public Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse Implements IIntegration.GetUserAliasses
            Return MyBase.Channel.GetUserAliasses(vknTckn)
        End Function
        Public Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse) Implements IIntegration.GetUserAliassesAsync
            Return MyBase.Channel.GetUserAliassesAsync(vknTckn)
        End Function
        Public Function SetXsltView(ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse Implements IIntegration.SetXsltView
            Return MyBase.Channel.SetXsltView(type, fileContent)
        End Function
        Public Function SetXsltViewAsync(ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SetXsltViewAsync
            Return MyBase.Channel.SetXsltViewAsync(type, fileContent)
        End Function
        Public Function GetXsltView(ByVal type As XsltViewType) As StringElementResponse Implements IIntegration.GetXsltView
            Return MyBase.Channel.GetXsltView(type)
        End Function
        Public Function GetXsltViewAsync(ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IIntegration.GetXsltViewAsync
            Return MyBase.Channel.GetXsltViewAsync(type)
        End Function
        Public Function ValidateInvoice(ByVal invoice As InvoiceType) As FlagResponse Implements IIntegration.ValidateInvoice
            Return MyBase.Channel.ValidateInvoice(invoice)
        End Function
        Public Function ValidateInvoiceAsync(ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.ValidateInvoiceAsync
            Return MyBase.Channel.ValidateInvoiceAsync(invoice)
        End Function
        Public Function GetInboxInvoices(ByVal query As InboxInvoiceQueryModel) As InvoicesResponse Implements IIntegration.GetInboxInvoices
            Return MyBase.Channel.GetInboxInvoices(query)
        End Function
        Public Function GetInboxInvoicesAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IIntegration.GetInboxInvoicesAsync
            Return MyBase.Channel.GetInboxInvoicesAsync(query)
        End Function
        Public Function GetInboxInvoiceList(ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse Implements IIntegration.GetInboxInvoiceList
            Return MyBase.Channel.GetInboxInvoiceList(query)
        End Function
        Public Function GetInboxInvoiceListAsync(ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse) Implements IIntegration.GetInboxInvoiceListAsync
            Return MyBase.Channel.GetInboxInvoiceListAsync(query)
        End Function
        Public Function GetInboxInvoice(ByVal invoiceId As String) As InvoiceResponse Implements IIntegration.GetInboxInvoice
            Return MyBase.Channel.GetInboxInvoice(invoiceId)
        End Function
        Public Function GetInboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IIntegration.GetInboxInvoiceAsync
            Return MyBase.Channel.GetInboxInvoiceAsync(invoiceId)
        End Function
        Public Function GetInboxInvoicesData(ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse Implements IIntegration.GetInboxInvoicesData
            Return MyBase.Channel.GetInboxInvoicesData(query)
        End Function
        Public Function GetInboxInvoicesDataAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IIntegration.GetInboxInvoicesDataAsync
            Return MyBase.Channel.GetInboxInvoicesDataAsync(query)
        End Function
        Public Function GetInboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetInboxInvoiceData
            Return MyBase.Channel.GetInboxInvoiceData(invoiceId)
        End Function
        Public Function GetInboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetInboxInvoiceDataAsync
            Return MyBase.Channel.GetInboxInvoiceDataAsync(invoiceId)
        End Function
        Public Function QueryInboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IIntegration.QueryInboxInvoiceStatus
            Return MyBase.Channel.QueryInboxInvoiceStatus(invoiceIds)
        End Function
        Public Function QueryInboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IIntegration.QueryInboxInvoiceStatusAsync
            Return MyBase.Channel.QueryInboxInvoiceStatusAsync(invoiceIds)
        End Function
        Public Function SetInvoicesTaken(ByVal invoices() As String) As FlagResponse Implements IIntegration.SetInvoicesTaken
            Return MyBase.Channel.SetInvoicesTaken(invoices)
        End Function
        Public Function SetInvoicesTakenAsync(ByVal invoices() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SetInvoicesTakenAsync
            Return MyBase.Channel.SetInvoicesTakenAsync(invoices)
        End Function
        Public Function SendDocumentResponse(ByVal responses() As DocumentResponseInfo) As FlagResponse Implements IIntegration.SendDocumentResponse
            Return MyBase.Channel.SendDocumentResponse(responses)
        End Function
        Public Function SendDocumentResponseAsync(ByVal responses() As DocumentResponseInfo) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SendDocumentResponseAsync
            Return MyBase.Channel.SendDocumentResponseAsync(responses)
        End Function
        Public Function QueryDocumentResponseStatus(ByVal invoiceIds() As String) As DocumentResponseStatusResponse Implements IIntegration.QueryDocumentResponseStatus
            Return MyBase.Channel.QueryDocumentResponseStatus(invoiceIds)
        End Function
        Public Function QueryDocumentResponseStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse) Implements IIntegration.QueryDocumentResponseStatusAsync
            Return MyBase.Channel.QueryDocumentResponseStatusAsync(invoiceIds)
        End Function
        Public Function GetOutboxInvoices(ByVal query As InvoiceQueryModel) As InvoicesResponse Implements IIntegration.GetOutboxInvoices
            Return MyBase.Channel.GetOutboxInvoices(query)
        End Function
        Public Function GetOutboxInvoicesAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IIntegration.GetOutboxInvoicesAsync
            Return MyBase.Channel.GetOutboxInvoicesAsync(query)
        End Function
        Public Function GetOutboxInvoiceList(ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse Implements IIntegration.GetOutboxInvoiceList
            Return MyBase.Channel.GetOutboxInvoiceList(query)
        End Function
        Public Function GetOutboxInvoiceListAsync(ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse) Implements IIntegration.GetOutboxInvoiceListAsync
            Return MyBase.Channel.GetOutboxInvoiceListAsync(query)
        End Function
        Public Function GetOutboxInvoice(ByVal invoiceId As String) As InvoiceResponse Implements IIntegration.GetOutboxInvoice
            Return MyBase.Channel.GetOutboxInvoice(invoiceId)
        End Function
        Public Function GetOutboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IIntegration.GetOutboxInvoiceAsync
            Return MyBase.Channel.GetOutboxInvoiceAsync(invoiceId)
        End Function
        Public Function GetOutboxInvoicesData(ByVal query As InvoiceQueryModel) As InvoicesDataResponse Implements IIntegration.GetOutboxInvoicesData
            Return MyBase.Channel.GetOutboxInvoicesData(query)
        End Function
        Public Function GetOutboxInvoicesDataAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IIntegration.GetOutboxInvoicesDataAsync
            Return MyBase.Channel.GetOutboxInvoicesDataAsync(query)
        End Function
        Public Function GetOutboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetOutboxInvoiceData
            Return MyBase.Channel.GetOutboxInvoiceData(invoiceId)
        End Function
        Public Function GetOutboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetOutboxInvoiceDataAsync
            Return MyBase.Channel.GetOutboxInvoiceDataAsync(invoiceId)
        End Function
        Public Function QueryOutboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IIntegration.QueryOutboxInvoiceStatus
            Return MyBase.Channel.QueryOutboxInvoiceStatus(invoiceIds)
        End Function
        Public Function QueryOutboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IIntegration.QueryOutboxInvoiceStatusAsync
            Return MyBase.Channel.QueryOutboxInvoiceStatusAsync(invoiceIds)
        End Function
        Public Function QueryInvoiceGtbResponses(ByVal invoiceIds() As String) As InvoiceGtbInfoResponse Implements IIntegration.QueryInvoiceGtbResponses
            Return MyBase.Channel.QueryInvoiceGtbResponses(invoiceIds)
        End Function
        Public Function QueryInvoiceGtbResponsesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse) Implements IIntegration.QueryInvoiceGtbResponsesAsync
            Return MyBase.Channel.QueryInvoiceGtbResponsesAsync(invoiceIds)
        End Function
        Public Function SaveAsDraft(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(invoices)
        End Function
        Public Function SaveAsDraftAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(invoices)
        End Function
        Public Function SendInvoice(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IIntegration.SendInvoice
            Return MyBase.Channel.SendInvoice(invoices)
        End Function
        Public Function SendInvoiceAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.SendInvoiceAsync
            Return MyBase.Channel.SendInvoiceAsync(invoices)
        End Function
        Public Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IIntegration.CompressedSaveAsDraft
            Return MyBase.Channel.CompressedSaveAsDraft(data)
        End Function
        Public Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.CompressedSaveAsDraftAsync
            Return MyBase.Channel.CompressedSaveAsDraftAsync(data)
        End Function
        Public Function CompressedSendInvoice(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IIntegration.CompressedSendInvoice
            Return MyBase.Channel.CompressedSendInvoice(data)
        End Function
        Public Function CompressedSendInvoiceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.CompressedSendInvoiceAsync
            Return MyBase.Channel.CompressedSendInvoiceAsync(data)
        End Function
        Public Function SendDraft(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.SendDraft
            Return MyBase.Channel.SendDraft(invoiceIds)
        End Function
        Public Function SendDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(invoiceIds)
        End Function
        Public Function CancelDraft(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(invoiceIds)
        End Function
        Public Function CancelDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(invoiceIds)
        End Function
        Public Function GetInboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetInboxInvoiceView
            Return MyBase.Channel.GetInboxInvoiceView(invoiceId)
        End Function
        Public Function GetInboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetInboxInvoiceViewAsync
            Return MyBase.Channel.GetInboxInvoiceViewAsync(invoiceId)
        End Function
        Public Function GetOutboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetOutboxInvoiceView
            Return MyBase.Channel.GetOutboxInvoiceView(invoiceId)
        End Function
        Public Function GetOutboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetOutboxInvoiceViewAsync
            Return MyBase.Channel.GetOutboxInvoiceViewAsync(invoiceId)
        End Function
        Public Function GetOutboxInvoiceResponseView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetOutboxInvoiceResponseView
            Return MyBase.Channel.GetOutboxInvoiceResponseView(invoiceId)
        End Function
        Public Function GetOutboxInvoiceResponseViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetOutboxInvoiceResponseViewAsync
            Return MyBase.Channel.GetOutboxInvoiceResponseViewAsync(invoiceId)
        End Function
        Public Function GetInboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IIntegration.GetInboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogs(invoiceIds)
        End Function
        Public Function GetInboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IIntegration.GetInboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogsAsync(invoiceIds)
        End Function
        Public Function GetOutboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IIntegration.GetOutboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogs(invoiceIds)
        End Function
        Public Function GetOutboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IIntegration.GetOutboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogsAsync(invoiceIds)
        End Function
        Public Function RetrySendInvoices(ByVal invoiceIds() As String) As Response Implements IIntegration.RetrySendInvoices
            Return MyBase.Channel.RetrySendInvoices(invoiceIds)
        End Function
        Public Function RetrySendInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of Response) Implements IIntegration.RetrySendInvoicesAsync
            Return MyBase.Channel.RetrySendInvoicesAsync(invoiceIds)
        End Function
        Public Function CloneInvoices(ByVal invoiceIds() As String) As CloneInvoiceServiceResponse Implements IIntegration.CloneInvoices
            Return MyBase.Channel.CloneInvoices(invoiceIds)
        End Function
        Public Function CloneInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse) Implements IIntegration.CloneInvoicesAsync
            Return MyBase.Channel.CloneInvoicesAsync(invoiceIds)
        End Function
        Public Function CancelEArchiveInvoice(ByVal request As EArchiveCancelInvoiceContext) As FlagResponse Implements IIntegration.CancelEArchiveInvoice
            Return MyBase.Channel.CancelEArchiveInvoice(request)
        End Function
        Public Function CancelEArchiveInvoiceAsync(ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.CancelEArchiveInvoiceAsync
            Return MyBase.Channel.CancelEArchiveInvoiceAsync(request)
        End Function
        Public Function GetInboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetInboxInvoicePdf
            Return MyBase.Channel.GetInboxInvoicePdf(invoiceId)
        End Function
        Public Function GetInboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetInboxInvoicePdfAsync
            Return MyBase.Channel.GetInboxInvoicePdfAsync(invoiceId)
        End Function
        Public Function GetOutboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetOutboxInvoicePdf
            Return MyBase.Channel.GetOutboxInvoicePdf(invoiceId)
        End Function
        Public Function GetOutboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetOutboxInvoicePdfAsync
            Return MyBase.Channel.GetOutboxInvoicePdfAsync(invoiceId)
        End Function
        Public Function ChangeInvoiceArchiveStatus(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse Implements IIntegration.ChangeInvoiceArchiveStatus
            Return MyBase.Channel.ChangeInvoiceArchiveStatus(invoiceIds, isInbox, isArchived)
        End Function
        Public Function ChangeInvoiceArchiveStatusAsync(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.ChangeInvoiceArchiveStatusAsync
            Return MyBase.Channel.ChangeInvoiceArchiveStatusAsync(invoiceIds, isInbox, isArchived)
        End Function
        Public Function GetSystemUsersCompressedList(ByVal type As AliasType) As ByteArrayResponse Implements IIntegration.GetSystemUsersCompressedList
            Return MyBase.Channel.GetSystemUsersCompressedList(type)
        End Function
        Public Function GetSystemUsersCompressedListAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IIntegration.GetSystemUsersCompressedListAsync
            Return MyBase.Channel.GetSystemUsersCompressedListAsync(type)
        End Function
        Public Function GetSystemUsersCompressedListOld(ByVal type As AliasType) As ByteArrayResponse Implements IIntegration.GetSystemUsersCompressedListOld
            Return MyBase.Channel.GetSystemUsersCompressedListOld(type)
        End Function
        Public Function GetSystemUsersCompressedListOldAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IIntegration.GetSystemUsersCompressedListOldAsync
            Return MyBase.Channel.GetSystemUsersCompressedListOldAsync(type)
        End Function
        Public Function ImportExistingInvoice(ByVal request As FileUploadRequest) As StringElementResponse Implements IIntegration.ImportExistingInvoice
            Return MyBase.Channel.ImportExistingInvoice(request)
        End Function
        Public Function ImportExistingInvoiceAsync(ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IIntegration.ImportExistingInvoiceAsync
            Return MyBase.Channel.ImportExistingInvoiceAsync(request)
        End Function
        Public Function QueueInvoiceNotification(ByVal request As QueueInvoiceNotificationRequest) As FlagResponse Implements IIntegration.QueueInvoiceNotification
            Return MyBase.Channel.QueueInvoiceNotification(request)
        End Function
        Public Function QueueInvoiceNotificationAsync(ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.QueueInvoiceNotificationAsync
            Return MyBase.Channel.QueueInvoiceNotificationAsync(request)
        End Function
        Public Function GetInvoiceEnvelope(ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse Implements IIntegration.GetInvoiceEnvelope
            Return MyBase.Channel.GetInvoiceEnvelope(invoiceId, isInbox)
        End Function
        Public Function GetInvoiceEnvelopeAsync(ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse) Implements IIntegration.GetInvoiceEnvelopeAsync
            Return MyBase.Channel.GetInvoiceEnvelopeAsync(invoiceId, isInbox)
        End Function
        Public Function TestConnection() As FlagResponse Implements IIntegration.TestConnection
            Return MyBase.Channel.TestConnection()
        End Function
        Public Function TestConnectionAsync() As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.TestConnectionAsync
            Return MyBase.Channel.TestConnectionAsync()
        End Function
        Public Function GetSummaryReport(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse Implements IIntegration.GetSummaryReport
            Return MyBase.Channel.GetSummaryReport(startDate, endDate, periodFormat)
        End Function
        Public Function GetSummaryReportAsync(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse) Implements IIntegration.GetSummaryReportAsync
            Return MyBase.Channel.GetSummaryReportAsync(startDate, endDate, periodFormat)
        End Function
        Public Function WhoAmI() As ResponseOfWhoAmIInfo Implements IIntegration.WhoAmI
            Return MyBase.Channel.WhoAmI()
        End Function
        Public Function WhoAmIAsync() As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo) Implements IIntegration.WhoAmIAsync
            Return MyBase.Channel.WhoAmIAsync()
        End Function
        Public Function MoveToDraftStatus(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.MoveToDraftStatus
            Return MyBase.Channel.MoveToDraftStatus(invoiceIds)
        End Function
        Public Function MoveToDraftStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.MoveToDraftStatusAsync
            Return MyBase.Channel.MoveToDraftStatusAsync(invoiceIds)
        End Function
        Public Function TransferInboxInvoiceToAnotherBranch(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As FlagResponse Implements IIntegration.TransferInboxInvoiceToAnotherBranch
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranch(invoiceIds, targetBranchAlias)
        End Function
        Public Function TransferInboxInvoiceToAnotherBranchAsync(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.TransferInboxInvoiceToAnotherBranchAsync
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranchAsync(invoiceIds, targetBranchAlias)
        End Function
        Public Function RecoverEArchiveCancel(ByVal documentId As String) As FlagResponse Implements IIntegration.RecoverEArchiveCancel
            Return MyBase.Channel.RecoverEArchiveCancel(documentId)
        End Function
        Public Function RecoverEArchiveCancelAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.RecoverEArchiveCancelAsync
            Return MyBase.Channel.RecoverEArchiveCancelAsync(documentId)
        End Function
        Public Function QueueInvoiceFromDespatches(ByVal documentIds() As String, ByVal status As InvoiceStatus) As ResponseOfOutboxInvoiceListItem Implements IIntegration.QueueInvoiceFromDespatches
            Return MyBase.Channel.QueueInvoiceFromDespatches(documentIds, status)
        End Function
        Public Function QueueInvoiceFromDespatchesAsync(ByVal documentIds() As String, ByVal status As InvoiceStatus) As System.Threading.Tasks.Task(Of ResponseOfOutboxInvoiceListItem) Implements IIntegration.QueueInvoiceFromDespatchesAsync
            Return MyBase.Channel.QueueInvoiceFromDespatchesAsync(documentIds, status)
        End Function
        Public Function QueueInvoiceFromDespatchesAdvanced(ByVal request As DespatchToInvoiceConversionRequest) As ResponseOfListOfOutboxInvoiceListItem Implements IIntegration.QueueInvoiceFromDespatchesAdvanced
            Return MyBase.Channel.QueueInvoiceFromDespatchesAdvanced(request)
        End Function
        Public Function QueueInvoiceFromDespatchesAdvancedAsync(ByVal request As DespatchToInvoiceConversionRequest) As System.Threading.Tasks.Task(Of ResponseOfListOfOutboxInvoiceListItem) Implements IIntegration.QueueInvoiceFromDespatchesAdvancedAsync
            Return MyBase.Channel.QueueInvoiceFromDespatchesAdvancedAsync(request)
        End Function
        Public Function SubmitInvoicesBatch(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As InvoiceBatchOperationResponse Implements IIntegration.SubmitInvoicesBatch
            Return MyBase.Channel.SubmitInvoicesBatch(invoices, action)
        End Function
        Public Function SubmitInvoicesBatchAsync(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As System.Threading.Tasks.Task(Of InvoiceBatchOperationResponse) Implements IIntegration.SubmitInvoicesBatchAsync
            Return MyBase.Channel.SubmitInvoicesBatchAsync(invoices, action)
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceBatchOperationResponse
        Inherits Response
        
        Private valueField() As InvoiceBatchOperationResult
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceBatchOperationResult()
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
    Partial Public Class InvoiceBatchOperationStatusCode
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceData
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
    Public Class InvoiceDataResponse
        Inherits Response
        Private valueField As InvoiceData
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As InvoiceData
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
    Public Enum InvoiceDeliveryType
        Electronic
        Paper
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceExportGtbInformation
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceGtbInfoResponse
        Inherits Response
        
        Private valueField() As InvoiceExportGtbInformation
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceExportGtbInformation()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceIdentitiesResponse
        Inherits Response
        
        Private valueField() As InvoiceIdentity
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceIdentity()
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
    Partial Public Class InvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Invoice() As InvoiceType
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TargetCustomer() As CustomerInfo
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EArchiveInvoiceInfo() As EArchiveInvoiceInformation
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceListItemBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceQueryModel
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
    Public Class InvoiceResponse
        Inherits Response
        
        Private valueField As InvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As InvoiceInfo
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
    Partial Public Class InvoiceScenarioType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Message() As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property StatusCode() As Integer
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InvoiceId() As String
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
    Public Class InvoiceStatusResponse
        Inherits Response
        
        Private valueField() As InvoiceStatusInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceStatusInfo()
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
    Public Enum InvoiceStatusType
        Draft
        Cancelled
        InQueue
        InProgress
        Sent
        Accepted
        AwaitsApproval
        Rejected
        ForceCancelled
        EArchiveCancelled
        [Error]
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusWithLogInfo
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceStatusWithLogResponse
        Inherits Response
        
        Private valueField() As InvoiceStatusWithLogInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceStatusWithLogInfo()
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
    Partial Public Class InvoiceType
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceViewResponse
        Inherits Response
        
        Private valueField As ViewResult
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As ViewResult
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
    Partial Public Class InvoicesBatchSubmitType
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
    Public Class InvoicesDataResponse
        Inherits Response
        Private valueField As PagedResponseOfInvoiceData
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInvoiceData
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoicesResponse
        Inherits Response
        
        Private valueField As PagedResponseOfInvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfInvoiceInfo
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
    Partial Public Class KimlikNOTipi
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogRecordItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class MailAttachmentInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private xmlField As Boolean
        
        Private pdfField As Boolean
        
        Private htmlField As Boolean
        
        Private additionalDocumentsField As Boolean
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Xml() As Boolean
            Get
                Return Me.xmlField
            End Get
            Set
                Me.xmlField = value
                Me.RaisePropertyChanged("Xml")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Pdf() As Boolean
            Get
                Return Me.pdfField
            End Get
            Set
                Me.pdfField = value
                Me.RaisePropertyChanged("Pdf")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Html() As Boolean
            Get
                Return Me.htmlField
            End Get
            Set
                Me.htmlField = value
                Me.RaisePropertyChanged("Html")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property AdditionalDocuments() As Boolean
            Get
                Return Me.additionalDocumentsField
            End Get
            Set
                Me.additionalDocumentsField = value
                Me.RaisePropertyChanged("AdditionalDocuments")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class MailingInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private subjectField As String
        
        Private attachmentField As MailAttachmentInformation
        Private enableNotificationField As Boolean
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private emailAccountIdentifierField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Attachment() As MailAttachmentInformation
            Get
                Return Me.attachmentField
            End Get
            Set
                Me.attachmentField = value
                Me.RaisePropertyChanged("Attachment")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EnableNotification() As Boolean
            Get
                Return Me.enableNotificationField
            End Get
            Set
                Me.enableNotificationField = value
                Me.RaisePropertyChanged("EnableNotification")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [To]() As String
            Get
                Return Me.toField
            End Get
            Set
                Me.toField = value
                Me.RaisePropertyChanged("To")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property BodyXsltIdentifier() As String
            Get
                Return Me.bodyXsltIdentifierField
            End Get
            Set
                Me.bodyXsltIdentifierField = value
                Me.RaisePropertyChanged("BodyXsltIdentifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EmailAccountIdentifier() As String
            Get
                Return Me.emailAccountIdentifierField
            End Get
            Set
                Me.emailAccountIdentifierField = value
                Me.RaisePropertyChanged("EmailAccountIdentifier")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MeasureType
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
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class MerkezBilgiSorguSonuc
    Inherits BilgiSorguSonuc
    Private adiField As String
    
    Private soyadiField As String
    
    Private babaAdiField As String
    
    Private vergiDairesiAdiField As String
    
    Private vergiDairesiKoduField As String
    
    Private vKNField As String
    
    Private unvanField As String
    Private isAdresiField As Adres
    
    Private ikametgahAdresiField As Adres
    Private meslekListesiField() As Meslek
    
    Private faalTerkBilgisiField As GIBFaalKodlari
    
    Private sirketTuruField As GIBSirketTurleri
    
    Private sorguKimlikNOTipiField As KimlikNOTipi
    Private sorguKimlikNOField As String
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Adi() As String
        Get
            Return Me.adiField
        End Get
        Set
            Me.adiField = value
            Me.RaisePropertyChanged("Adi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Soyadi() As String
        Get
            Return Me.soyadiField
        End Get
        Set
            Me.soyadiField = value
            Me.RaisePropertyChanged("Soyadi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property BabaAdi() As String
        Get
            Return Me.babaAdiField
        End Get
        Set
            Me.babaAdiField = value
            Me.RaisePropertyChanged("BabaAdi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property VergiDairesiAdi() As String
        Get
            Return Me.vergiDairesiAdiField
        End Get
        Set
            Me.vergiDairesiAdiField = value
            Me.RaisePropertyChanged("VergiDairesiAdi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property VergiDairesiKodu() As String
        Get
            Return Me.vergiDairesiKoduField
        End Get
        Set
            Me.vergiDairesiKoduField = value
            Me.RaisePropertyChanged("VergiDairesiKodu")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
    Public Property VKN() As String
        Get
            Return Me.vKNField
        End Get
        Set
            Me.vKNField = value
            Me.RaisePropertyChanged("VKN")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
    Public Property Unvan() As String
        Get
            Return Me.unvanField
        End Get
        Set
            Me.unvanField = value
            Me.RaisePropertyChanged("Unvan")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
    Public Property IsAdresi() As Adres
        Get
            Return Me.isAdresiField
        End Get
        Set
            Me.isAdresiField = value
            Me.RaisePropertyChanged("IsAdresi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
    Public Property IkametgahAdresi() As Adres
        Get
            Return Me.ikametgahAdresiField
        End Get
        Set
            Me.ikametgahAdresiField = value
            Me.RaisePropertyChanged("IkametgahAdresi")
        End Set
    End Property
    <System.Xml.Serialization.XmlArrayAttribute(Order:=9)>  _
    Public Property MeslekListesi() As Meslek()
        Get
            Return Me.meslekListesiField
        End Get
        Set
            Me.meslekListesiField = value
            Me.RaisePropertyChanged("MeslekListesi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
    Public Property FaalTerkBilgisi() As GIBFaalKodlari
        Get
            Return Me.faalTerkBilgisiField
        End Get
        Set
            Me.faalTerkBilgisiField = value
            Me.RaisePropertyChanged("FaalTerkBilgisi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
    Public Property SirketTuru() As GIBSirketTurleri
        Get
            Return Me.sirketTuruField
        End Get
        Set
            Me.sirketTuruField = value
            Me.RaisePropertyChanged("SirketTuru")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
    Public Property SorguKimlikNOTipi() As KimlikNOTipi
        Get
            Return Me.sorguKimlikNOTipiField
        End Get
        Set
            Me.sorguKimlikNOTipiField = value
            Me.RaisePropertyChanged("SorguKimlikNOTipi")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
    Public Property SorguKimlikNO() As String
        Get
            Return Me.sorguKimlikNOField
        End Get
        Set
            Me.sorguKimlikNOField = value
            Me.RaisePropertyChanged("SorguKimlikNO")
        End Set
    End Property
End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Meslek
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private extensionDataField As ExtensionDataObject
        
        Private meslekAdiField As String
        
        Private meslekKoduField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ExtensionData() As ExtensionDataObject
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
                Me.RaisePropertyChanged("ExtensionData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MeslekAdi() As String
            Get
                Return Me.meslekAdiField
            End Get
            Set
                Me.meslekAdiField = value
                Me.RaisePropertyChanged("MeslekAdi")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property MeslekKodu() As String
            Get
                Return Me.meslekKoduField
            End Get
            Set
                Me.meslekKoduField = value
                Me.RaisePropertyChanged("MeslekKodu")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NumericType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InvoiceId() As String
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property InvoiceIds() As String()
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property PageSize() As Integer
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
    Public Class OutboxInvoiceListResponse
        Inherits Response
        
        Private valueField As PagedResponseOfOutboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfOutboxInvoiceListItem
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
    Public Class PagedExpenseReceiptFilterContext
        Inherits FilterablePagedQueryContext
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        Private typeField? As ExpenseReceiptType
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        Private creationSartDateField? As Date
        
        Private creationEndDateField? As Date
        
        Private documentStartDateField? As Date
        
        Private documentEndDateField? As Date
        Private statusesField() As Integer
        
        Private statusesNotField() As Integer
        
        Private idListField() As String
        Private isArchivedField? As Boolean
        Private sortedColumnField As String
        Private ascendingField As Boolean
        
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
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=2)>  _
        Public Property [Type]() As Nullable(Of ExpenseReceiptType)
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
                Me.RaisePropertyChanged("Type")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TargetTitle() As String
            Get
                Return Me.targetTitleField
            End Get
            Set
                Me.targetTitleField = value
                Me.RaisePropertyChanged("TargetTitle")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property TargetVknTckn() As String
            Get
                Return Me.targetVknTcknField
            End Get
            Set
                Me.targetVknTcknField = value
                Me.RaisePropertyChanged("TargetVknTckn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=5)>  _
        Public Property CreationSartDate() As Nullable(Of Date)
            Get
                Return Me.creationSartDateField
            End Get
            Set
                Me.creationSartDateField = value
                Me.RaisePropertyChanged("CreationSartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=6)>  _
        Public Property CreationEndDate() As Nullable(Of Date)
            Get
                Return Me.creationEndDateField
            End Get
            Set
                Me.creationEndDateField = value
                Me.RaisePropertyChanged("CreationEndDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=7)>  _
        Public Property DocumentStartDate() As Nullable(Of Date)
            Get
                Return Me.documentStartDateField
            End Get
            Set
                Me.documentStartDateField = value
                Me.RaisePropertyChanged("DocumentStartDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=8)>  _
        Public Property DocumentEndDate() As Nullable(Of Date)
            Get
                Return Me.documentEndDateField
            End Get
            Set
                Me.documentEndDateField = value
                Me.RaisePropertyChanged("DocumentEndDate")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute("Statuses", Order:=9)>  _
        Public Property Statuses() As Integer()
            Get
                Return Me.statusesField
            End Get
            Set
                Me.statusesField = value
                Me.RaisePropertyChanged("Statuses")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("StatusesNot", Order:=10)>  _
        Public Property StatusesNot() As Integer()
            Get
                Return Me.statusesNotField
            End Get
            Set
                Me.statusesNotField = value
                Me.RaisePropertyChanged("StatusesNot")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute("IdList", Order:=11)>  _
        Public Property IdList() As String()
            Get
                Return Me.idListField
            End Get
            Set
                Me.idListField = value
                Me.RaisePropertyChanged("IdList")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True, Order:=12)>  _
        Public Property IsArchived() As Nullable(Of Boolean)
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property SortedColumn() As String
            Get
                Return Me.sortedColumnField
            End Get
            Set
                Me.sortedColumnField = value
                Me.RaisePropertyChanged("SortedColumn")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property Ascending() As Boolean
            Get
                Return Me.ascendingField
            End Get
            Set
                Me.ascendingField = value
                Me.RaisePropertyChanged("Ascending")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FilterablePagedQueryContext)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class PagedQueryContext
        Implements System.ComponentModel.INotifyPropertyChanged
        Private pageIndexField As Integer
        Private pageSizeField As Integer
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageIndex() As Integer
            Get
                Return Me.pageIndexField
            End Get
            Set
                Me.pageIndexField = value
                Me.RaisePropertyChanged("PageIndex")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                Me.pageSizeField = value
                Me.RaisePropertyChanged("PageSize")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfExpenseReceipt
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private itemsField() As ExpenseReceipt
        
        Private pageIndexField As Integer
        
        Private pageSizeField As Integer
        
        Private totalCountField As Integer
        
        Private totalPagesField As Integer
        <System.Xml.Serialization.XmlElementAttribute("Items", Order:=0)>  _
        Public Property Items() As ExpenseReceipt()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
                Me.RaisePropertyChanged("Items")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageIndex() As Integer
            Get
                Return Me.pageIndexField
            End Get
            Set
                Me.pageIndexField = value
                Me.RaisePropertyChanged("PageIndex")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property PageSize() As Integer
            Get
                Return Me.pageSizeField
            End Get
            Set
                Me.pageSizeField = value
                Me.RaisePropertyChanged("PageSize")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property TotalCount() As Integer
            Get
                Return Me.totalCountField
            End Get
            Set
                Me.totalCountField = value
                Me.RaisePropertyChanged("TotalCount")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property TotalPages() As Integer
            Get
                Return Me.totalPagesField
            End Get
            Set
                Me.totalPagesField = value
                Me.RaisePropertyChanged("TotalPages")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfOutboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property Items() As OutboxInvoiceListItem()
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfSystemUser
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
    Public Class ProductInformationRequest
        Inherits EntityCreateHistory
        Private productTypeEnumField As ProductType
        
        Private dateField As System.Nullable(Of Date)
        
        Private nameField As String
        
        Private phoneNumberField As String
        
        Private emailAddressField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProductTypeEnum() As ProductType
            Get
                Return Me.productTypeEnumField
            End Get
            Set
                Me.productTypeEnumField = value
                Me.RaisePropertyChanged("ProductTypeEnum")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=1)>  _
        Public Property [Date]() As System.Nullable(Of Date)
            Get
                Return Me.dateField
            End Get
            Set
                Me.dateField = value
                Me.RaisePropertyChanged("Date")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
                Me.RaisePropertyChanged("Name")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property PhoneNumber() As String
            Get
                Return Me.phoneNumberField
            End Get
            Set
                Me.phoneNumberField = value
                Me.RaisePropertyChanged("PhoneNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property EmailAddress() As String
            Get
                Return Me.emailAddressField
            End Get
            Set
                Me.emailAddressField = value
                Me.RaisePropertyChanged("EmailAddress")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QueryType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class QueueInvoiceNotificationRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private mailingField() As MailingInformation
        
        Private messagingField() As SmsMessageInformation
        
        Private documentIdField As String
        <System.Xml.Serialization.XmlElementAttribute("Mailing", Order:=0)>  _
        Public Property Mailing() As MailingInformation()
            Get
                Return Me.mailingField
            End Get
            Set
                Me.mailingField = value
                Me.RaisePropertyChanged("Mailing")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute("Messaging", Order:=1)>  _
        Public Property Messaging() As SmsMessageInformation()
            Get
                Return Me.messagingField
            End Get
            Set
                Me.messagingField = value
                Me.RaisePropertyChanged("Messaging")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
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
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfSmsProviderInfoAttribute)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceiptStatusWithLogInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfPagedResponseOfExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfExpenseReceiptStatusInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptInfoResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfHtmlViewResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptIdentityResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfCustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfTurmobResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserVerificationInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FlagResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StringResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateResponse))>  _
    Public Class Response
        Implements System.ComponentModel.INotifyPropertyChanged
        Private isSuccededField As Boolean
        Private messageField As String
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IsSucceded() As Boolean
            Get
                Return Me.isSuccededField
            End Get
            Set
                Me.isSuccededField = value
                Me.RaisePropertyChanged("IsSucceded")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                Me.RaisePropertyChanged("Message")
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfExpenseReceipt
    Inherits Response
    Private valueField As ExpenseReceipt
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceipt
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfHtmlViewResult
    Inherits Response
    Private valueField As HtmlViewResult
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As HtmlViewResult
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceipt
    Inherits Response
    Private valueField() As ExpenseReceipt
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceipt()
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusInfo
    Inherits Response
    Private valueField() As ExpenseReceiptStatusInfo
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceiptStatusInfo()
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
    
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusWithLogInfo
    Inherits Response
    Private valueField() As ExpenseReceiptStatusWithLogInfo
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceiptStatusWithLogInfo()
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfOutboxInvoiceListItem
        Inherits Response
        
        Private valueField() As OutboxInvoiceListItem
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As OutboxInvoiceListItem()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfOutboxInvoiceListItem
        Inherits Response
        
        Private valueField As OutboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As OutboxInvoiceListItem
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfPagedResponseOfExpenseReceipt
    Inherits Response
    Private valueField As PagedResponseOfExpenseReceipt
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As PagedResponseOfExpenseReceipt
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfSmsProviderInfoAttribute
    Inherits Response
    Private valueField As SmsProviderInfoAttribute
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As SmsProviderInfoAttribute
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
    Public Class ResponseOfTurmobResponse
        Inherits Response
        
        Private valueField As TurmobResponse
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As TurmobResponse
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

    <System.ServiceModel.MessageContractAttribute(WrapperName:="WhoAmIResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class ResponseOfWhoAmIInfo
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class ServisSonuc
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    Private extensionDataField As ExtensionDataObject
    Private sonucKodField As Short
    Private sonucAciklamaField As String
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property ExtensionData() As ExtensionDataObject
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
            Me.RaisePropertyChanged("ExtensionData")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property SonucKod() As Short
        Get
            Return Me.sonucKodField
        End Get
        Set
            Me.sonucKodField = value
            Me.RaisePropertyChanged("SonucKod")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property SonucAciklama() As String
        Get
            Return Me.sonucAciklamaField
        End Get
        Set
            Me.sonucAciklamaField = value
            Me.RaisePropertyChanged("SonucAciklama")
        End Set
    End Property
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class SmsMessageInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private subjectField As String
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private smsAccountIdentifierField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [To]() As String
            Get
                Return Me.toField
            End Get
            Set
                Me.toField = value
                Me.RaisePropertyChanged("To")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property BodyXsltIdentifier() As String
            Get
                Return Me.bodyXsltIdentifierField
            End Get
            Set
                Me.bodyXsltIdentifierField = value
                Me.RaisePropertyChanged("BodyXsltIdentifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SmsAccountIdentifier() As String
            Get
                Return Me.smsAccountIdentifierField
            End Get
            Set
                Me.smsAccountIdentifierField = value
                Me.RaisePropertyChanged("SmsAccountIdentifier")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SmsProviderInfoAttribute
        Inherits Attribute
        
        Private providerTypeField As SmsProviderType
        
        Private nameField As String
        
        Private vknField As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ProviderType() As SmsProviderType
            Get
                Return Me.providerTypeField
            End Get
            Set
                Me.providerTypeField = value
                Me.RaisePropertyChanged("ProviderType")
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
        Public Property Vkn() As String
            Get
                Return Me.vknField
            End Get
            Set
                Me.vknField = value
                Me.RaisePropertyChanged("Vkn")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SmsProviderType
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
    Public Class StringElementResponse
        Inherits Response
        Private valueField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                RaisePropertyChanged("Value")
            End Set
        End Property
        
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetSystemDateWithFormatResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class StringResponse
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SummaryReportResponse
        Inherits Response
        
        Private valueField As CustomerSummaryUsageReport
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As CustomerSummaryUsageReport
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
    Partial Public Class SystemDocumentType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserFilterContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SystemUsersResponse
        Inherits Response
        
        Private valueField As PagedResponseOfSystemUser
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfSystemUser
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
    Partial Public Class TextType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TimeType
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenResponse
        Inherits ResponseOfUserAccessToken
        
    End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class TurmobResponse
    Inherits MerkezBilgiSorguSonuc
    Private fromDbField As Integer
    Private lastQueryDateField As Date
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property FromDb() As Integer
        Get
            Return Me.fromDbField
        End Get
        Set
            Me.fromDbField = value
            Me.RaisePropertyChanged("FromDb")
        End Set
    End Property
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property LastQueryDate() As Date
        Get
            Return Me.lastQueryDateField
        End Get
        Set
            Me.lastQueryDateField = value
            Me.RaisePropertyChanged("LastQueryDate")
        End Set
    End Property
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

    <System.ServiceModel.MessageContractAttribute(WrapperName:="WhoAmI", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class UserInformation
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class XsltViewType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
