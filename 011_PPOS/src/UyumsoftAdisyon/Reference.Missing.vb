' Completes the UyumsoftAdisyon service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace UyumsoftAdisyon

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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryObjectType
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
    Public Class ClonedGuestCheckInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private sourceGuestCheckIdField As String
        
        Private clonedGuestCheckIdField As String
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property SourceGuestCheckId() As String
            Get
                Return Me.sourceGuestCheckIdField
            End Get
            Set
                Me.sourceGuestCheckIdField = value
                Me.RaisePropertyChanged("SourceGuestCheckId")
            End Set
        End Property
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ClonedGuestCheckId() As String
            Get
                Return Me.clonedGuestCheckIdField
            End Get
            Set
                Me.clonedGuestCheckIdField = value
                Me.RaisePropertyChanged("ClonedGuestCheckId")
            End Set
        End Property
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DateType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentAccessFileType
        All = 0
        [Default] = 1
        Xml = 2
        Pdf = 3
        Html = 4
    End Enum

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

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBFaalKodlari
        Belirtilmemis = 0
        Faal = 1
        Tanimsiz = 2
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBSirketTurleri
        Belirtilmemis = 0
        Gercek = 1
        Adi = 2
        Kollektif = 3
        AdiKomandit = 4
        ESHKomandit = 5
        LTD = 6
        Anonim = 7
        Koop = 8
        Diger = 9
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheck
        Inherits EntityUpdatedHistory
        Private createDateUtcField As Date
        
        Private documentIdField As String
        
        Private guestCheckNumberField As String
        Private issueDateField As System.Nullable(Of Date)
        Private statusField As Integer
        
        Private statusEnumField As GuestCheckStatus
        
        Private targetTitleField As String
        
        Private targetVknTcknField As String
        
        Private serverField As String
        
        Private tableField As String
        
        Private documentCurrencyCodeField As String
        Private payableAmountField As Decimal
        
        Private taxAmountField As Decimal
        Private localDocumentIdField As String
        
        Private isArchivedField As Boolean
        
        Private signedDateField As System.Nullable(Of Date)
        
        Private hashField As String
        
        Private isImportedField As Boolean
        
        Private tableOpenDateField As System.Nullable(Of Date)
        
        Private tableCloseDateField As System.Nullable(Of Date)
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property CreateDateUtc() As Date
            Get
                Return Me.createDateUtcField
            End Get
            Set
                Me.createDateUtcField = value
                Me.RaisePropertyChanged("CreateDateUtc")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property GuestCheckNumber() As String
            Get
                Return Me.guestCheckNumberField
            End Get
            Set
                Me.guestCheckNumberField = value
                Me.RaisePropertyChanged("GuestCheckNumber")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
        Public Property IssueDate() As System.Nullable(Of Date)
            Get
                Return Me.issueDateField
            End Get
            Set
                Me.issueDateField = value
                Me.RaisePropertyChanged("IssueDate")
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
        Public Property StatusEnum() As GuestCheckStatus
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
        Public Property Server() As String
            Get
                Return Me.serverField
            End Get
            Set
                Me.serverField = value
                Me.RaisePropertyChanged("Server")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property Table() As String
            Get
                Return Me.tableField
            End Get
            Set
                Me.tableField = value
                Me.RaisePropertyChanged("Table")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property DocumentCurrencyCode() As String
            Get
                Return Me.documentCurrencyCodeField
            End Get
            Set
                Me.documentCurrencyCodeField = value
                Me.RaisePropertyChanged("DocumentCurrencyCode")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property PayableAmount() As Decimal
            Get
                Return Me.payableAmountField
            End Get
            Set
                Me.payableAmountField = value
                Me.RaisePropertyChanged("PayableAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property TaxAmount() As Decimal
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
                Me.RaisePropertyChanged("TaxAmount")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property IsArchived() As Boolean
            Get
                Return Me.isArchivedField
            End Get
            Set
                Me.isArchivedField = value
                Me.RaisePropertyChanged("IsArchived")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=15)>  _
        Public Property SignedDate() As System.Nullable(Of Date)
            Get
                Return Me.signedDateField
            End Get
            Set
                Me.signedDateField = value
                Me.RaisePropertyChanged("SignedDate")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property Hash() As String
            Get
                Return Me.hashField
            End Get
            Set
                Me.hashField = value
                Me.RaisePropertyChanged("Hash")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property IsImported() As Boolean
            Get
                Return Me.isImportedField
            End Get
            Set
                Me.isImportedField = value
                Me.RaisePropertyChanged("IsImported")
            End Set
        End Property
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=18)>  _
        Public Property TableOpenDate() As System.Nullable(Of Date)
            Get
                Return Me.tableOpenDateField
            End Get
            Set
                Me.tableOpenDateField = value
                Me.RaisePropertyChanged("TableOpenDate")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=19)>  _
        Public Property TableCloseDate() As System.Nullable(Of Date)
            Get
                Return Me.tableCloseDateField
            End Get
            Set
                Me.tableCloseDateField = value
                Me.RaisePropertyChanged("TableCloseDate")
            End Set
        End Property
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property GuestCheckNumber() As String
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GuestCheck() As CreditNoteType
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatusInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatusWithLogInfo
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
    Partial Public Class IndicatorType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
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
    Partial Public Class MeasureType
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

    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfGuestCheck
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Private itemsField() As GuestCheck
        
        Private pageIndexField As Integer
        
        Private pageSizeField As Integer
        
        Private totalCountField As Integer
        
        Private totalPagesField As Integer
        <System.Xml.Serialization.XmlElementAttribute("Items", Order:=0)>  _
        Public Property Items() As GuestCheck()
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

    <System.ServiceModel.MessageContractAttribute(WrapperName:="RequestProductInformation", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class ProductInformationRequest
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

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum SystemDocumentType
        GuestCheck
    End Enum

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

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetSystemDate", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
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

End Namespace
