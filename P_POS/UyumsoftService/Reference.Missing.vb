' Completes the UyumsoftService service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace UyumsoftService

    ''' <summary>
    ''' Adres in this namespace is a separate VB type from the UyumsoftAdisyon one with the same XML
    ''' name. Its body declares no members, so its child elements are skipped on reading.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Adres
        Inherits Object
        
    End Class

    ''' <summary>
    ''' AliasType values are sent by name, e.g. InvoiceSenderbox. GetSystemUsersCompressedList and
    ''' its Old variant take one as their type argument.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum AliasType
        ''' <summary>
        ''' InvoiceReceiverbox is 0, so an AliasType variable that was never assigned sends
        ''' InvoiceReceiverbox.
        ''' </summary>
        InvoiceReceiverbox = 0
        InvoiceSenderbox = 1
        DespatchReceiverbox = 2
        ''' <summary>
        ''' The last of the four values, 3.
        ''' </summary>
        DespatchSenderbox = 3
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AmountType
    End Class

    ''' <summary>
    ''' ApplicationUsageModel declares no members; AppendApplicationUsage sends it as its only
    ''' argument.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ApplicationUsageModel
        
    End Class

    ''' <summary>
    ''' Inside this namespace the unqualified name Attribute resolves to this MustInherit class, not
    ''' to System.Attribute. Its XmlInclude lets a member declared as Attribute carry a
    ''' SmsProviderInfoAttribute, chosen by xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SmsProviderInfoAttribute)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public MustInherit Class Attribute
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' The change event for Attribute and its subclasses, exposed through
        ''' INotifyPropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class and subclasses such as SmsProviderInfoAttribute can raise
        ''' it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me; nothing happens when no handler is attached.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

''' <summary>
''' BilgiSorguSonuc derives from ServisSonuc, which is declared further down; VB does not care about
''' declaration order. Its own includes let MerkezBilgiSorguSonuc or TurmobResponse appear where
''' BilgiSorguSonuc is declared.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class BilgiSorguSonuc
    Inherits ServisSonuc
End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryObjectType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryRequestData
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ClonedInvoiceInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CodeType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits EntityUpdatedHistory
    End Class

    ''' <summary>
    ''' CustomerCreditInfo derives directly from EntityBaseInt. GetCustomerCreditInfo returns a list
    ''' of them inside ResponseOfListOfCustomerCreditInfo.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerCreditInfo
        Inherits EntityBaseInt
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerInfo
        Inherits Object
        ''' <summary>
        ''' [Alias] escapes the VB keyword, and the element is written as Alias. Order 0 makes it
        ''' the first element of CustomerInfo, which InvoiceInfo.TargetCustomer carries.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property [Alias]() As String
    End Class

    ''' <summary>
    ''' GetSummaryReport takes this enum as periodFormat and sends the member name, e.g. YearWeek.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerReportPeriodFormat
        ''' <summary>
        ''' YearMonth is 0, so an unset periodFormat sends YearMonth.
        ''' </summary>
        YearMonth = 0
        YearWeek = 1
        YearMonthDay = 2
        ''' <summary>
        ''' Auto is a VB keyword, hence the brackets; the wire text is Auto.
        ''' </summary>
        [Auto] = 3
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits EntityUpdatedHistory
    End Class

    ''' <summary>
    ''' DateResponse derives from Response, so it carries the IsSucceded and Message attributes.
    ''' GetSystemDate returns it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DateResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DateType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchToInvoiceConversionRequest
    End Class

    ''' <summary>
    ''' A third copy of DocumentAccessFileType under the same XML name. As with the others, the
    ''' member names are the wire text.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentAccessFileType
        ''' <summary>
        ''' All is 0, the value of an unset field.
        ''' </summary>
        All = 0
        ''' <summary>
        ''' The brackets escape the keyword Default and are not part of the XML text.
        ''' </summary>
        [Default] = 1
        Xml = 2
        Pdf = 3
        Html = 4
    End Enum

    ''' <summary>
    ''' The XmlType namespace here is urn:names:myinvoice:domain, not tempuri, so this type's member
    ''' elements are read and written in that namespace. Elements sent in any other namespace would
    ''' not bind.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentMailingEntry
        Inherits Object
        
    End Class

    ''' <summary>
    ''' DocumentNotificationInfo shares the urn:names:myinvoice:domain namespace with
    ''' DocumentMailingEntry and implements change notification like the other root types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentNotificationInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The interface event, raised through RaisePropertyChanged below.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected raiser for this class and its subclasses.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me; RaiseEvent is a no-op without handlers.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseStatusInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EArchiveInvoiceInformation
        Inherits Object
        ''' <summary>
        ''' DeliveryType is a value-type enum, so an EArchiveInvoiceInformation whose DeliveryType
        ''' was never set holds CdFirst, the value-0 member.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DeliveryType() As InvoiceDeliveryType
    End Class

    ''' <summary>
    ''' The entity root of this namespace. Its includes cover EntityBaseInt, CustomerCreditInfo,
    ''' both MustInherit history classes and their concrete descendants, so a member declared as
    ''' EntityBase can carry any of them by xsi:type.
    ''' </summary>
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
    End Class

    ''' <summary>
    ''' EntityBaseInt repeats the includes below it. Code that serializes a member declared as
    ''' EntityBaseInt therefore recognizes UserAccessToken or ExpenseReceipt there.
    ''' </summary>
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

    ''' <summary>
    ''' MustInherit, so an EntityCreateHistory slot on the wire must name a concrete subclass, e.g.
    ''' xsi:type="ProductInformationRequest"; XmlSerializer cannot instantiate this class itself.
    ''' </summary>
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

    ''' <summary>
    ''' Also MustInherit; its four includes are the concrete types below it that an xsi:type may
    ''' select where this class is the declared type.
    ''' </summary>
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

    ''' <summary>
    ''' EnvelopeStatus has explicit values 0 through 39 with no gaps. On the wire the member name is
    ''' sent, not the number, so names such as EnvelopIsQueued or CouldNotSaveSigniture must keep
    ''' their exact spelling or replies carrying them fail to read.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum EnvelopeStatus
        ''' <summary>
        ''' NoEnvelope is 0 and is what a status field holds before any reply sets it.
        ''' </summary>
        NoEnvelope = 0
        Preparing = 1
        ''' <summary>
        ''' Wire text EnvelopIsQueued, spelled exactly as declared.
        ''' </summary>
        EnvelopIsQueued = 2
        EnvelopIsProcessing = 3
        FileIsNotZip = 4
        InvalidEnvelopIdLength = 5
        EnvelopCouldNotCopiedFromArchive = 6
        CouldNotOpenZip = 7
        ZipIsEmpty = 8
        FileIsNotXml = 9
        EnvelopeIdAndXmlNameMustBeSame = 10
        CouldNotParseDocument = 11
        EnvelopeIdNotFound = 12
        EnvelopeIdAndZipNameMustBeSame = 13
        InvalidVersion = 14
        SchematronCheckFailed = 15
        XmlSchemaCheckFailed = 16
        CouldNotTakeTcknVknForSigner = 17
        ''' <summary>
        ''' The text CouldNotSaveSigniture is matched character for character when reading.
        ''' </summary>
        CouldNotSaveSigniture = 18
        EnvelopeIdIsAlreadyUsed = 19
        EnvelopeContainsIdIsAlreadyUsed = 20
        CouldNotCheckPermission = 21
        DoesNotHaveSenderUnitPermission = 22
        DoesNotHavePostBoxPermission = 23
        CouldNotCheckSignPermission = 24
        SignerHasNoPermission = 25
        IllegalSign = 26
        CouldNotCheckAddress = 27
        AddressNotFound = 28
        DoesNotHaveEntegratorApplication = 29
        CouldNotPrepareSystemResponse = 30
        SystemError = 31
        ''' <summary>
        ''' Value 32. Code comparing statuses numerically relies on these explicit numbers staying
        ''' fixed.
        ''' </summary>
        EnvelopedProcessSuccessfully = 32
        CouldNotSendDocumentToTheAddress = 33
        DocumentSendingFailedWillNotRetry = 34
        TargetDoesNotSendSystemResponse = 35
        TargetSendFailedSystemResponse = 36
        InvoiceLinkedToCancel = 37
        ''' <summary>
        ''' Value 38. Reordering the members would not change it, because every value here is
        ''' explicit.
        ''' </summary>
        CompletedSuccessfully = 38
        ''' <summary>
        ''' The highest value, 39. A reply with a status name not listed here throws on
        ''' deserialization instead of mapping to a number.
        ''' </summary>
        CouldNotFindEnvelopeId = 39
    End Enum

    ''' <summary>
    ''' ExpenseReceipt is concrete at the bottom of the entity chain and named in the includes of
    ''' all four ancestors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceipt
        Inherits EntityUpdatedHistory
    End Class

    ''' <summary>
    ''' ExpenseReceiptData derives from ExpenseReceiptIdentity, whose XmlInclude lets it stand where
    ''' an identity is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptData
        Inherits ExpenseReceiptIdentity
    End Class

''' <summary>
''' Response subtype listed in Response's XmlInclude set, so it can be read from an element declared
''' as Response by its xsi:type.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptDataResponse
    Inherits Response
End Class

    ''' <summary>
    ''' ExpenseReceiptIdentity is a notifying root type. Its include names ExpenseReceiptData as the
    ''' subclass xsi:type may select.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptData))>  _
    Public Class ExpenseReceiptIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Change event exposed through INotifyPropertyChanged.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Also reached by ExpenseReceiptData, since it inherits from this class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me, and the args carry the given name unchecked.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Another Response subtype from the include list; it carries IsSucceded and Message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptIdentityResponse
        Inherits Response
    End Class

    ''' <summary>
    ''' The XmlType namespace urn:names:myinvoice:expensereceipt puts this type's member elements in
    ''' that namespace rather than tempuri.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:expensereceipt")>  _
    Public Class ExpenseReceiptInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Interface event for property changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected raiser for this class and subclasses.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Does nothing if no handler is subscribed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

''' <summary>
''' Response subtype carried by xsi:type where Response is declared.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptInfoResponse
    Inherits Response
End Class

    ''' <summary>
    ''' FilterablePagedQueryContext sits between PagedQueryContext and
    ''' PagedExpenseReceiptFilterContext, and its include names that subclass.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class FilterablePagedQueryContext
        Inherits PagedQueryContext
    End Class

    ''' <summary>
    ''' The UyumsoftService copy of GIBFaalKodlari. Names and values match the other namespaces, but
    ''' the VB types differ.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBFaalKodlari
        ''' <summary>
        ''' 0, the default for an unset field.
        ''' </summary>
        Belirtilmemis = 0
        Faal = 1
        Tanimsiz = 2
    End Enum

    ''' <summary>
    ''' Company types, sent and read by member name.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBSirketTurleri
        ''' <summary>
        ''' Belirtilmemis is 0 and also the starting value of an unset field.
        ''' </summary>
        Belirtilmemis = 0
        Gercek = 1
        Adi = 2
        Kollektif = 3
        AdiKomandit = 4
        ESHKomandit = 5
        LTD = 6
        Anonim = 7
        Koop = 8
        ''' <summary>
        ''' Diger is 9, the highest value.
        ''' </summary>
        Diger = 9
    End Enum

    ''' <summary>
    ''' HtmlViewResult in this namespace is its own VB type, a notifying root with no properties of
    ''' its own; ResponseOfHtmlViewResult wraps it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class HtmlViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Exposed through the interface for binding code.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected raiser; subclasses call it with a property name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me; nothing is raised when no handler is attached.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' The contract's ConfigurationName is what an endpoint's contract attribute in the
    ''' configuration file must match, here UyumsoftService.IBasicIntegration. Every operation
    ''' except GetSystemDateWithFormat takes a UserInformation first. Each one has a synchronous
    ''' method and a Task-returning twin with identical Action and ReplyAction.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftService.IBasicIntegration")>  _
    Public Interface IBasicIntegration
        ''' <summary>
        ''' Sends userInfo inside a GetSystemDate wrapper under the action shown and reads the
        ''' GetSystemDateResponse reply into a DateResponse. XmlSerializerFormat makes WCF use
        ''' XmlSerializer, so the Xml.Serialization attributes on the data types shape the message.
        ''' SupportFaults:=True makes fault details go through XmlSerializer too.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDate(ByVal userInfo As UserInformation) As DateResponse

        ''' <summary>
        ''' Task-based twin of GetSystemDate. It shares the same Action and ReplyAction, so WCF
        ''' treats the pair as one operation and both put the same SOAP action on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse")>  _
        Function GetSystemDateAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of DateResponse)

        ''' <summary>
        ''' The one operation here without a userInfo parameter. It sends only an element named
        ''' format and returns a StringResponse; renaming the parameter would rename that element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse

        ''' <summary>
        ''' Asynchronous form of GetSystemDateWithFormat. The action strings are identical, so
        ''' switching between the two changes nothing on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)

        ''' <summary>
        ''' Sends userInfo and documentAccessInfo, in that order, as children of the
        ''' GenerateDocumentUrl wrapper; the reply is read as a StringResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GenerateDocumentUrl(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse

        ''' <summary>
        ''' Awaiting this Task yields the same StringResponse the synchronous GenerateDocumentUrl
        ''' returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)

        ''' <summary>
        ''' The request argument is a ProductInformationRequest, a concrete subclass of
        ''' EntityCreateHistory; the reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RequestProductInformation(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As FlagResponse

        ''' <summary>
        ''' Async pair of RequestProductInformation under the identical action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' vknTckn and alias travel as string elements. The brackets around alias only escape the
        ''' VB keyword and do not appear in the XML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsEInvoiceUser(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse

        ''' <summary>
        ''' Async IsEInvoiceUser; the Task completes with the FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse")>  _
        Function IsEInvoiceUserAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' pagination is declared as PagedQueryContext, whose includes let a
        ''' FilterablePagedQueryContext or PagedExpenseReceiptFilterContext be passed in its place,
        ''' marked with xsi:type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEInvoiceUsers(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As SystemUsersResponse

        ''' <summary>
        ''' Task form of GetEInvoiceUsers, with the same SystemUsersResponse result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse")>  _
        Function GetEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        ''' <summary>
        ''' Takes a SystemUserFilterContext instead of a paging context, yet returns the same
        ''' SystemUsersResponse as GetEInvoiceUsers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FilterEInvoiceUsers(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As SystemUsersResponse

        ''' <summary>
        ''' Async FilterEInvoiceUsers under the same action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse")>  _
        Function FilterEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        ''' <summary>
        ''' The request wrapper element takes the operation name, which defaults to the method name.
        ''' Renaming GetUserAliasses would therefore rename the wrapper, even though the explicit
        ''' Action strings stay the same.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserAliasses(ByVal userInfo As UserInformation, ByVal vknTckn As String) As UserAliassesResponse

        ''' <summary>
        ''' Async GetUserAliasses; the Task result is the UserAliassesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)

        ''' <summary>
        ''' type (an XsltViewType) and fileContent (a string) follow userInfo in the request body;
        ''' the reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse

        ''' <summary>
        ''' Task twin of SetXsltView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse")>  _
        Function SetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' The reply type is StringElementResponse, which differs from the StringResponse that
        ''' GetSystemDateWithFormat returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As StringElementResponse

        ''' <summary>
        ''' Async GetXsltView with the same StringElementResponse result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse")>  _
        Function GetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse)

        ''' <summary>
        ''' invoice is an InvoiceType, whose Any and AnyAttr hold the UBL XML, so the invoice is
        ''' sent as the raw elements and attributes stored there.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateInvoice(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As FlagResponse

        ''' <summary>
        ''' Async ValidateInvoice; the same raw-XML invoice is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse")>  _
        Function ValidateInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' query is an InboxInvoiceQueryModel. The InvoicesResponse reply type is shared with
        ''' GetOutboxInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoices(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesResponse

        ''' <summary>
        ''' Task form of GetInboxInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse")>  _
        Function GetInboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        ''' <summary>
        ''' List variant: InboxInvoiceListQueryModel goes in, InboxInvoiceListResponse comes out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse

        ''' <summary>
        ''' Async GetInboxInvoiceList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse")>  _
        Function GetInboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse)

        ''' <summary>
        ''' A single invoiceId string selects the invoice; the reply is an InvoiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        ''' <summary>
        ''' Async GetInboxInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse")>  _
        Function GetInboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        ''' <summary>
        ''' invoiceIds is a string array, written as an invoiceIds element holding one string child
        ''' per id. The statuses come back in an InvoiceStatusResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        ''' <summary>
        ''' Async QueryInboxInvoiceStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse")>  _
        Function QueryInboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        ''' <summary>
        ''' The parameter is named invoices although it holds id strings. Its name, not its content,
        ''' decides the element name invoices on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetInvoicesTaken(ByVal userInfo As UserInformation, ByVal invoices As String()) As FlagResponse

        ''' <summary>
        ''' Task twin of SetInvoicesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse")>  _
        Function SetInvoicesTakenAsync(ByVal userInfo As UserInformation, ByVal invoices As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' responses is an array of DocumentResponseInfo; the reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDocumentResponse(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As FlagResponse

        ''' <summary>
        ''' Async SendDocumentResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse")>  _
        Function SendDocumentResponseAsync(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes the same kind of string array as QueryInboxInvoiceStatus, but the reply is a
        ''' DocumentResponseStatusResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryDocumentResponseStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As DocumentResponseStatusResponse

        ''' <summary>
        ''' Async QueryDocumentResponseStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse")>  _
        Function QueryDocumentResponseStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse)

        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoices. Its query type is InvoiceQueryModel rather than
        ''' InboxInvoiceQueryModel, and the reply is still an InvoicesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoices(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesResponse

        ''' <summary>
        ''' Async GetOutboxInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse")>  _
        Function GetOutboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        ''' <summary>
        ''' OutboxInvoiceListQueryModel carries InvoiceIds and PageSize; the reply is an
        ''' OutboxInvoiceListResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse

        ''' <summary>
        ''' Async GetOutboxInvoiceList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse")>  _
        Function GetOutboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse)

        ''' <summary>
        ''' Returns an InvoiceResponse for one outbox invoiceId, the same reply type as
        ''' GetInboxInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        ''' <summary>
        ''' Async GetOutboxInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse")>  _
        Function GetOutboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        ''' <summary>
        ''' Data variant: the same InvoiceQueryModel input as GetOutboxInvoices, with an
        ''' InvoicesDataResponse reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesDataResponse

        ''' <summary>
        ''' Async GetOutboxInvoicesData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse")>  _
        Function GetOutboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        ''' <summary>
        ''' Single-id data call returning InvoiceDataResponse, the type the two Pdf operations also
        ''' return.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        ''' <summary>
        ''' Async GetOutboxInvoiceData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse")>  _
        Function GetOutboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        ''' <summary>
        ''' Inbox data query: InboxInvoiceQueryModel goes in, InvoicesDataResponse comes out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse

        ''' <summary>
        ''' Async GetInboxInvoicesData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse")>  _
        Function GetInboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        ''' <summary>
        ''' Single inbox invoiceId in, InvoiceDataResponse out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        ''' <summary>
        ''' Async GetInboxInvoiceData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse")>  _
        Function GetInboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        ''' <summary>
        ''' Outbox status query. It shares the InvoiceStatusResponse reply with
        ''' QueryInboxInvoiceStatus, so one routine can read both.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        ''' <summary>
        ''' Async QueryOutboxInvoiceStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse")>  _
        Function QueryOutboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        ''' <summary>
        ''' Takes the usual invoiceIds array; the reply is an InvoiceGtbInfoResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoiceGtbResponses(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceGtbInfoResponse

        ''' <summary>
        ''' Async QueryInvoiceGtbResponses.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse")>  _
        Function QueryInvoiceGtbResponsesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse)

        ''' <summary>
        ''' invoices is an array of InvoiceInfo, each holding Invoice, TargetCustomer and
        ''' EArchiveInvoiceInfo in that element order. The reply is an InvoiceIdentitiesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveAsDraft(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        ''' <summary>
        ''' Async SaveAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        ''' <summary>
        ''' Same input and reply types as SaveAsDraft; only the action strings and the wrapper name
        ''' differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoice(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        ''' <summary>
        ''' Async SendInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse")>  _
        Function SendInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        ''' <summary>
        ''' Takes one BinaryRequestData instead of an InvoiceInfo array, but returns the same
        ''' InvoiceIdentitiesResponse as SaveAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveAsDraft(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        ''' <summary>
        ''' Async CompressedSaveAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        ''' <summary>
        ''' Binary-input counterpart of SendInvoice, with the same reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendInvoice(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        ''' <summary>
        ''' Async CompressedSendInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse")>  _
        Function CompressedSendInvoiceAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        ''' <summary>
        ''' Takes invoice id strings and returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        ''' <summary>
        ''' Async SendDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Same shape as SendDraft under its own action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        ''' <summary>
        ''' Async CancelDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Returns an InvoiceViewResponse for one inbox invoiceId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        ''' <summary>
        ''' Async GetInboxInvoiceView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse")>  _
        Function GetInboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        ''' <summary>
        ''' Outbox form of the view call, with the same InvoiceViewResponse reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        ''' <summary>
        ''' Async GetOutboxInvoiceView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse")>  _
        Function GetOutboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        ''' <summary>
        ''' Also replies with an InvoiceViewResponse, keyed by one invoiceId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceResponseView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        ''' <summary>
        ''' Async GetOutboxInvoiceResponseView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse")>  _
        Function GetOutboxInvoiceResponseViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        ''' <summary>
        ''' Takes an id array and replies with an InvoiceStatusWithLogResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        ''' <summary>
        ''' Async GetInboxInvoiceStatusWithLogs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse")>  _
        Function GetInboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        ''' <summary>
        ''' Outbox form with the same InvoiceStatusWithLogResponse reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        ''' <summary>
        ''' Async GetOutboxInvoiceStatusWithLogs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse")>  _
        Function GetOutboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        ''' <summary>
        ''' The one operation of this contract whose reply is declared as the base Response itself,
        ''' so only IsSucceded and Message are typed on the result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RetrySendInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As Response

        ''' <summary>
        ''' Async RetrySendInvoices; the Task result is a Response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse")>  _
        Function RetrySendInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of Response)

        ''' <summary>
        ''' Takes an id array and replies with a CloneInvoiceServiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CloneInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As CloneInvoiceServiceResponse

        ''' <summary>
        ''' Async CloneInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse")>  _
        Function CloneInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse)

        ''' <summary>
        ''' request is an EArchiveCancelInvoiceContext; the reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelEArchiveInvoice(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As FlagResponse

        ''' <summary>
        ''' Async CancelEArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse")>  _
        Function CancelEArchiveInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Returns an InvoiceDataResponse, not a raw byte array, for one inbox invoiceId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        ''' <summary>
        ''' Async GetInboxInvoicePdf.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse")>  _
        Function GetInboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        ''' <summary>
        ''' Outbox form, with the same InvoiceDataResponse reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        ''' <summary>
        ''' Async GetOutboxInvoicePdf.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse")>  _
        Function GetOutboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        ''' <summary>
        ''' Two Booleans follow the id array, isInbox then isArchived, written as true or false
        ''' element text in that order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ChangeInvoiceArchiveStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse

        ''' <summary>
        ''' Async ChangeInvoiceArchiveStatus; argument order on the wire is the same as in the
        ''' synchronous method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse")>  _
        Function ChangeInvoiceArchiveStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' type is an AliasType, sent as its member name, e.g. DespatchSenderbox; the reply is a
        ''' ByteArrayResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedList(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        ''' <summary>
        ''' Async GetSystemUsersCompressedList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse")>  _
        Function GetSystemUsersCompressedListAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        ''' <summary>
        ''' Same signature as GetSystemUsersCompressedList under a different action and wrapper
        ''' name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedListOld(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        ''' <summary>
        ''' Async GetSystemUsersCompressedListOld.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse")>  _
        Function GetSystemUsersCompressedListOldAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        ''' <summary>
        ''' FileUploadRequest goes in, StringElementResponse comes out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ImportExistingInvoice(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As StringElementResponse

        ''' <summary>
        ''' Async ImportExistingInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse")>  _
        Function ImportExistingInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse)

        ''' <summary>
        ''' Takes a QueueInvoiceNotificationRequest and returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueueInvoiceNotification(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As FlagResponse

        ''' <summary>
        ''' Async QueueInvoiceNotification.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse")>  _
        Function QueueInvoiceNotificationAsync(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Sends invoiceId followed by the isInbox flag; the reply is an EnvelopeResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInvoiceEnvelope(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse

        ''' <summary>
        ''' Async GetInvoiceEnvelope.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse")>  _
        Function GetInvoiceEnvelopeAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)

        ''' <summary>
        ''' Sends userInfo alone and returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TestConnection(ByVal userInfo As UserInformation) As FlagResponse

        ''' <summary>
        ''' Async TestConnection.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse")>  _
        Function TestConnectionAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' startDate and endDate go out as xs:dateTime text, and periodFormat as the enum name,
        ''' e.g. Auto for CustomerReportPeriodFormat.Auto. The reply is a SummaryReportResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSummaryReport(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse

        ''' <summary>
        ''' Async GetSummaryReport, with the same three arguments after userInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse")>  _
        Function GetSummaryReportAsync(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse)

        ''' <summary>
        ''' Sends userInfo alone; the reply is a ResponseOfWhoAmIInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function WhoAmI(ByVal userInfo As UserInformation) As ResponseOfWhoAmIInfo

        ''' <summary>
        ''' Async WhoAmI.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse")>  _
        Function WhoAmIAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo)

        ''' <summary>
        ''' Takes an id array and returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MoveToDraftStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        ''' <summary>
        ''' Async MoveToDraftStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' targetBranchAlias follows the id array as a plain string element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferInboxInvoiceToAnotherBranch(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        ''' <summary>
        ''' Async TransferInboxInvoiceToAnotherBranch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse")>  _
        Function TransferInboxInvoiceToAnotherBranchAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes one documentId string rather than an array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RecoverEArchiveCancel(ByVal userInfo As UserInformation, ByVal documentId As String) As FlagResponse

        ''' <summary>
        ''' Async RecoverEArchiveCancel, the last operation of the contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse")>  _
        Function RecoverEArchiveCancelAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse)

    End Interface

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IdentifierType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxInvoiceListQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxInvoiceQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IndicatorType
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class IntegrationClient
        Inherits System.ServiceModel.ClientBase(Of IIntegration)
        Implements IIntegration
        ''' <summary>
        ''' IntegrationClient derives from ClientBase(Of IIntegration). Every method below hands its
        ''' arguments, unchanged and in order, to MyBase.Channel and returns what the channel
        ''' returns. None of its signatures carries the UserInformation that IBasicIntegration
        ''' operations take. This constructor reads the one endpoint configured for the contract; if
        ''' the configuration has none, or several, ClientBase throws InvalidOperationException.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        ''' <summary>
        ''' Picks the endpoint element whose name equals endpointConfigurationName. An unknown name
        ''' throws InvalidOperationException when the client is built.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        ''' <summary>
        ''' Uses the named endpoint's binding and behaviours but replaces its address with
        ''' remoteAddress, given as a URI string.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        ''' <summary>
        ''' Same as above, but the address comes as a prebuilt EndpointAddress, which can also carry
        ''' identity and headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        ''' <summary>
        ''' Bypasses configuration entirely: binding and address come from code, so endpoint
        ''' behaviours from the config file, such as one that adds a message inspector, are not
        ''' applied unless the caller adds them to Endpoint.EndpointBehaviors.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        ''' <summary>
        ''' Takes no arguments and returns the channel's DateResponse as is.
        ''' </summary>
        Public Function GetSystemDate() As DateResponse Implements IIntegration.GetSystemDate
            ' The first access to Channel creates the channel and implicitly opens the client, so
            ' the first call also carries the connection setup. Any IClientMessageInspector on the
            ' endpoint, such as UyumSoftMessageInspector, sees the request before it leaves.
            Return MyBase.Channel.GetSystemDate()
        End Function
        ''' <summary>
        ''' Returns the channel's Task without awaiting it, so errors from the call itself surface
        ''' when the caller awaits.
        ''' </summary>
        Public Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse) Implements IIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync()
        End Function
        ''' <summary>
        ''' format passes through untouched; the StringResponse carries IsSucceded and Message from
        ''' Response.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As StringResponse Implements IIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        ''' <summary>
        ''' Async form; the Task is handed back directly.
        ''' </summary>
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse) Implements IIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        ''' <summary>
        ''' documentAccessInfo is forwarded as the single argument.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse Implements IIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(documentAccessInfo)
        End Function
        ''' <summary>
        ''' Task form of GenerateDocumentUrl.
        ''' </summary>
        Public Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse) Implements IIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(documentAccessInfo)
        End Function
        ''' <summary>
        ''' Forwards a ProductInformationRequest and returns a FlagResponse.
        ''' </summary>
        Public Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse Implements IIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(request)
        End Function
        ''' <summary>
        ''' Task form of RequestProductInformation.
        ''' </summary>
        Public Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(request)
        End Function
        ''' <summary>
        ''' Takes a TokenRequest and returns a TokenResponse, one of the types named in Response's
        ''' XmlInclude list.
        ''' </summary>
        Public Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse Implements IIntegration.GetAccessToken
            Return MyBase.Channel.GetAccessToken(request)
        End Function
        ''' <summary>
        ''' Task form of GetAccessToken.
        ''' </summary>
        Public Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse) Implements IIntegration.GetAccessTokenAsync
            Return MyBase.Channel.GetAccessTokenAsync(request)
        End Function
        ''' <summary>
        ''' The parameter is named refreshToken but is a TokenRefreshRequest object. The reply is a
        ''' TokenResponse, as for GetAccessToken.
        ''' </summary>
        Public Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse Implements IIntegration.RefreshAccessToken
            Return MyBase.Channel.RefreshAccessToken(refreshToken)
        End Function
        ''' <summary>
        ''' Task form of RefreshAccessToken.
        ''' </summary>
        Public Function RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest) As System.Threading.Tasks.Task(Of TokenResponse) Implements IIntegration.RefreshAccessTokenAsync
            Return MyBase.Channel.RefreshAccessTokenAsync(refreshToken)
        End Function
        ''' <summary>
        ''' Takes nothing and returns a UserVerificationInfoResult, another type from Response's
        ''' include list.
        ''' </summary>
        Public Function UserInfoWithNoCheck() As UserVerificationInfoResult Implements IIntegration.UserInfoWithNoCheck
            Return MyBase.Channel.UserInfoWithNoCheck()
        End Function
        ''' <summary>
        ''' Task form of UserInfoWithNoCheck.
        ''' </summary>
        Public Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult) Implements IIntegration.UserInfoWithNoCheckAsync
            Return MyBase.Channel.UserInfoWithNoCheckAsync()
        End Function
        ''' <summary>
        ''' vknTckn and queryType go through in that order. The result type wraps TurmobResponse,
        ''' which ServisSonuc and BilgiSorguSonuc list as an includable subtype.
        ''' </summary>
        Public Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse Implements IIntegration.TryToGetAddressFromVknTckn
            Return MyBase.Channel.TryToGetAddressFromVknTckn(vknTckn, queryType)
        End Function
        ''' <summary>
        ''' Task form of TryToGetAddressFromVknTckn.
        ''' </summary>
        Public Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType) As System.Threading.Tasks.Task(Of ResponseOfTurmobResponse) Implements IIntegration.TryToGetAddressFromVknTcknAsync
            Return MyBase.Channel.TryToGetAddressFromVknTcknAsync(vknTckn, queryType)
        End Function
        ''' <summary>
        ''' Returns the list wrapper for CustomerCreditInfo, which derives from EntityBaseInt.
        ''' </summary>
        Public Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo Implements IIntegration.GetCustomerCreditInfo
            Return MyBase.Channel.GetCustomerCreditInfo()
        End Function
        ''' <summary>
        ''' Task form of GetCustomerCreditInfo.
        ''' </summary>
        Public Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo) Implements IIntegration.GetCustomerCreditInfoAsync
            Return MyBase.Channel.GetCustomerCreditInfoAsync()
        End Function
        ''' <summary>
        ''' Sends an ApplicationUsageModel and returns a plain Response.
        ''' </summary>
        Public Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response Implements IIntegration.AppendApplicationUsage
            Return MyBase.Channel.AppendApplicationUsage(model)
        End Function
        ''' <summary>
        ''' Task form of AppendApplicationUsage.
        ''' </summary>
        Public Function AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel) As System.Threading.Tasks.Task(Of Response) Implements IIntegration.AppendApplicationUsageAsync
            Return MyBase.Channel.AppendApplicationUsageAsync(model)
        End Function
        ''' <summary>
        ''' The brackets around alias escape the VB keyword; both strings are passed straight on.
        ''' </summary>
        Public Function IsEInvoiceUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse Implements IIntegration.IsEInvoiceUser
            Return MyBase.Channel.IsEInvoiceUser(vknTckn, [alias])
        End Function
        ''' <summary>
        ''' Task form of IsEInvoiceUser.
        ''' </summary>
        Public Function IsEInvoiceUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.IsEInvoiceUserAsync
            Return MyBase.Channel.IsEInvoiceUserAsync(vknTckn, [alias])
        End Function
        ''' <summary>
        ''' pagination may be a PagedQueryContext or one of its included subclasses.
        ''' </summary>
        Public Function GetEInvoiceUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse Implements IIntegration.GetEInvoiceUsers
            Return MyBase.Channel.GetEInvoiceUsers(pagination)
        End Function
        ''' <summary>
        ''' Task form of GetEInvoiceUsers.
        ''' </summary>
        Public Function GetEInvoiceUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IIntegration.GetEInvoiceUsersAsync
            Return MyBase.Channel.GetEInvoiceUsersAsync(pagination)
        End Function
        ''' <summary>
        ''' Forwards a SystemUserFilterContext.
        ''' </summary>
        Public Function FilterEInvoiceUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse Implements IIntegration.FilterEInvoiceUsers
            Return MyBase.Channel.FilterEInvoiceUsers(context)
        End Function
        ''' <summary>
        ''' Task form of FilterEInvoiceUsers.
        ''' </summary>
        Public Function FilterEInvoiceUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IIntegration.FilterEInvoiceUsersAsync
            Return MyBase.Channel.FilterEInvoiceUsersAsync(context)
        End Function
        ''' <summary>
        ''' Forwards one vknTckn string and returns a UserAliassesResponse.
        ''' </summary>
        Public Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse Implements IIntegration.GetUserAliasses
            Return MyBase.Channel.GetUserAliasses(vknTckn)
        End Function
        ''' <summary>
        ''' Task form of GetUserAliasses.
        ''' </summary>
        Public Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse) Implements IIntegration.GetUserAliassesAsync
            Return MyBase.Channel.GetUserAliassesAsync(vknTckn)
        End Function
        ''' <summary>
        ''' type and fileContent are forwarded in declaration order.
        ''' </summary>
        Public Function SetXsltView(ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse Implements IIntegration.SetXsltView
            Return MyBase.Channel.SetXsltView(type, fileContent)
        End Function
        ''' <summary>
        ''' Task form of SetXsltView.
        ''' </summary>
        Public Function SetXsltViewAsync(ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SetXsltViewAsync
            Return MyBase.Channel.SetXsltViewAsync(type, fileContent)
        End Function
        ''' <summary>
        ''' Returns a StringElementResponse for the requested XsltViewType.
        ''' </summary>
        Public Function GetXsltView(ByVal type As XsltViewType) As StringElementResponse Implements IIntegration.GetXsltView
            Return MyBase.Channel.GetXsltView(type)
        End Function
        ''' <summary>
        ''' Task form of GetXsltView.
        ''' </summary>
        Public Function GetXsltViewAsync(ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IIntegration.GetXsltViewAsync
            Return MyBase.Channel.GetXsltViewAsync(type)
        End Function
        ''' <summary>
        ''' The InvoiceType's raw XML members go out as the invoice argument.
        ''' </summary>
        Public Function ValidateInvoice(ByVal invoice As InvoiceType) As FlagResponse Implements IIntegration.ValidateInvoice
            Return MyBase.Channel.ValidateInvoice(invoice)
        End Function
        ''' <summary>
        ''' Task form of ValidateInvoice.
        ''' </summary>
        Public Function ValidateInvoiceAsync(ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.ValidateInvoiceAsync
            Return MyBase.Channel.ValidateInvoiceAsync(invoice)
        End Function
        ''' <summary>
        ''' Forwards an InboxInvoiceQueryModel and returns an InvoicesResponse.
        ''' </summary>
        Public Function GetInboxInvoices(ByVal query As InboxInvoiceQueryModel) As InvoicesResponse Implements IIntegration.GetInboxInvoices
            Return MyBase.Channel.GetInboxInvoices(query)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoices.
        ''' </summary>
        Public Function GetInboxInvoicesAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IIntegration.GetInboxInvoicesAsync
            Return MyBase.Channel.GetInboxInvoicesAsync(query)
        End Function
        ''' <summary>
        ''' List query for the inbox.
        ''' </summary>
        Public Function GetInboxInvoiceList(ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse Implements IIntegration.GetInboxInvoiceList
            Return MyBase.Channel.GetInboxInvoiceList(query)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoiceList.
        ''' </summary>
        Public Function GetInboxInvoiceListAsync(ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse) Implements IIntegration.GetInboxInvoiceListAsync
            Return MyBase.Channel.GetInboxInvoiceListAsync(query)
        End Function
        ''' <summary>
        ''' One invoiceId in, InvoiceResponse out.
        ''' </summary>
        Public Function GetInboxInvoice(ByVal invoiceId As String) As InvoiceResponse Implements IIntegration.GetInboxInvoice
            Return MyBase.Channel.GetInboxInvoice(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoice.
        ''' </summary>
        Public Function GetInboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IIntegration.GetInboxInvoiceAsync
            Return MyBase.Channel.GetInboxInvoiceAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Inbox data query returning an InvoicesDataResponse.
        ''' </summary>
        Public Function GetInboxInvoicesData(ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse Implements IIntegration.GetInboxInvoicesData
            Return MyBase.Channel.GetInboxInvoicesData(query)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoicesData.
        ''' </summary>
        Public Function GetInboxInvoicesDataAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IIntegration.GetInboxInvoicesDataAsync
            Return MyBase.Channel.GetInboxInvoicesDataAsync(query)
        End Function
        ''' <summary>
        ''' Single inbox id, InvoiceDataResponse result.
        ''' </summary>
        Public Function GetInboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetInboxInvoiceData
            Return MyBase.Channel.GetInboxInvoiceData(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoiceData.
        ''' </summary>
        Public Function GetInboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetInboxInvoiceDataAsync
            Return MyBase.Channel.GetInboxInvoiceDataAsync(invoiceId)
        End Function
        ''' <summary>
        ''' invoiceIds is passed as the same array instance the caller gave.
        ''' </summary>
        Public Function QueryInboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IIntegration.QueryInboxInvoiceStatus
            Return MyBase.Channel.QueryInboxInvoiceStatus(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of QueryInboxInvoiceStatus.
        ''' </summary>
        Public Function QueryInboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IIntegration.QueryInboxInvoiceStatusAsync
            Return MyBase.Channel.QueryInboxInvoiceStatusAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' The invoices array holds id strings.
        ''' </summary>
        Public Function SetInvoicesTaken(ByVal invoices() As String) As FlagResponse Implements IIntegration.SetInvoicesTaken
            Return MyBase.Channel.SetInvoicesTaken(invoices)
        End Function
        ''' <summary>
        ''' Task form of SetInvoicesTaken.
        ''' </summary>
        Public Function SetInvoicesTakenAsync(ByVal invoices() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SetInvoicesTakenAsync
            Return MyBase.Channel.SetInvoicesTakenAsync(invoices)
        End Function
        ''' <summary>
        ''' Forwards an array of DocumentResponseInfo.
        ''' </summary>
        Public Function SendDocumentResponse(ByVal responses() As DocumentResponseInfo) As FlagResponse Implements IIntegration.SendDocumentResponse
            Return MyBase.Channel.SendDocumentResponse(responses)
        End Function
        ''' <summary>
        ''' Task form of SendDocumentResponse.
        ''' </summary>
        Public Function SendDocumentResponseAsync(ByVal responses() As DocumentResponseInfo) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SendDocumentResponseAsync
            Return MyBase.Channel.SendDocumentResponseAsync(responses)
        End Function
        ''' <summary>
        ''' Returns a DocumentResponseStatusResponse for the given ids.
        ''' </summary>
        Public Function QueryDocumentResponseStatus(ByVal invoiceIds() As String) As DocumentResponseStatusResponse Implements IIntegration.QueryDocumentResponseStatus
            Return MyBase.Channel.QueryDocumentResponseStatus(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of QueryDocumentResponseStatus.
        ''' </summary>
        Public Function QueryDocumentResponseStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse) Implements IIntegration.QueryDocumentResponseStatusAsync
            Return MyBase.Channel.QueryDocumentResponseStatusAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Outbox query using InvoiceQueryModel.
        ''' </summary>
        Public Function GetOutboxInvoices(ByVal query As InvoiceQueryModel) As InvoicesResponse Implements IIntegration.GetOutboxInvoices
            Return MyBase.Channel.GetOutboxInvoices(query)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoices.
        ''' </summary>
        Public Function GetOutboxInvoicesAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IIntegration.GetOutboxInvoicesAsync
            Return MyBase.Channel.GetOutboxInvoicesAsync(query)
        End Function
        ''' <summary>
        ''' Forwards an OutboxInvoiceListQueryModel, whose InvoiceIds and PageSize are written in
        ''' Order 0 and 1.
        ''' </summary>
        Public Function GetOutboxInvoiceList(ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse Implements IIntegration.GetOutboxInvoiceList
            Return MyBase.Channel.GetOutboxInvoiceList(query)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoiceList.
        ''' </summary>
        Public Function GetOutboxInvoiceListAsync(ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse) Implements IIntegration.GetOutboxInvoiceListAsync
            Return MyBase.Channel.GetOutboxInvoiceListAsync(query)
        End Function
        ''' <summary>
        ''' One outbox invoiceId, InvoiceResponse result.
        ''' </summary>
        Public Function GetOutboxInvoice(ByVal invoiceId As String) As InvoiceResponse Implements IIntegration.GetOutboxInvoice
            Return MyBase.Channel.GetOutboxInvoice(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoice.
        ''' </summary>
        Public Function GetOutboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IIntegration.GetOutboxInvoiceAsync
            Return MyBase.Channel.GetOutboxInvoiceAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Outbox data query returning an InvoicesDataResponse.
        ''' </summary>
        Public Function GetOutboxInvoicesData(ByVal query As InvoiceQueryModel) As InvoicesDataResponse Implements IIntegration.GetOutboxInvoicesData
            Return MyBase.Channel.GetOutboxInvoicesData(query)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoicesData.
        ''' </summary>
        Public Function GetOutboxInvoicesDataAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IIntegration.GetOutboxInvoicesDataAsync
            Return MyBase.Channel.GetOutboxInvoicesDataAsync(query)
        End Function
        ''' <summary>
        ''' Single outbox id, InvoiceDataResponse result.
        ''' </summary>
        Public Function GetOutboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetOutboxInvoiceData
            Return MyBase.Channel.GetOutboxInvoiceData(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoiceData.
        ''' </summary>
        Public Function GetOutboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetOutboxInvoiceDataAsync
            Return MyBase.Channel.GetOutboxInvoiceDataAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Outbox status for the given ids, as an InvoiceStatusResponse.
        ''' </summary>
        Public Function QueryOutboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IIntegration.QueryOutboxInvoiceStatus
            Return MyBase.Channel.QueryOutboxInvoiceStatus(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of QueryOutboxInvoiceStatus.
        ''' </summary>
        Public Function QueryOutboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IIntegration.QueryOutboxInvoiceStatusAsync
            Return MyBase.Channel.QueryOutboxInvoiceStatusAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Returns an InvoiceGtbInfoResponse for the given ids.
        ''' </summary>
        Public Function QueryInvoiceGtbResponses(ByVal invoiceIds() As String) As InvoiceGtbInfoResponse Implements IIntegration.QueryInvoiceGtbResponses
            Return MyBase.Channel.QueryInvoiceGtbResponses(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of QueryInvoiceGtbResponses.
        ''' </summary>
        Public Function QueryInvoiceGtbResponsesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse) Implements IIntegration.QueryInvoiceGtbResponsesAsync
            Return MyBase.Channel.QueryInvoiceGtbResponsesAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Each InvoiceInfo element carries its Invoice, TargetCustomer and EArchiveInvoiceInfo.
        ''' </summary>
        Public Function SaveAsDraft(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(invoices)
        End Function
        ''' <summary>
        ''' Task form of SaveAsDraft.
        ''' </summary>
        Public Function SaveAsDraftAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(invoices)
        End Function
        ''' <summary>
        ''' Same array type as SaveAsDraft, forwarded to SendInvoice.
        ''' </summary>
        Public Function SendInvoice(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IIntegration.SendInvoice
            Return MyBase.Channel.SendInvoice(invoices)
        End Function
        ''' <summary>
        ''' Task form of SendInvoice.
        ''' </summary>
        Public Function SendInvoiceAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.SendInvoiceAsync
            Return MyBase.Channel.SendInvoiceAsync(invoices)
        End Function
        ''' <summary>
        ''' Forwards one BinaryRequestData.
        ''' </summary>
        Public Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IIntegration.CompressedSaveAsDraft
            Return MyBase.Channel.CompressedSaveAsDraft(data)
        End Function
        ''' <summary>
        ''' Task form of CompressedSaveAsDraft.
        ''' </summary>
        Public Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.CompressedSaveAsDraftAsync
            Return MyBase.Channel.CompressedSaveAsDraftAsync(data)
        End Function
        ''' <summary>
        ''' Binary counterpart of SendInvoice.
        ''' </summary>
        Public Function CompressedSendInvoice(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IIntegration.CompressedSendInvoice
            Return MyBase.Channel.CompressedSendInvoice(data)
        End Function
        ''' <summary>
        ''' Task form of CompressedSendInvoice.
        ''' </summary>
        Public Function CompressedSendInvoiceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IIntegration.CompressedSendInvoiceAsync
            Return MyBase.Channel.CompressedSendInvoiceAsync(data)
        End Function
        ''' <summary>
        ''' Id array in, FlagResponse out.
        ''' </summary>
        Public Function SendDraft(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.SendDraft
            Return MyBase.Channel.SendDraft(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of SendDraft.
        ''' </summary>
        Public Function SendDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Id array in, FlagResponse out.
        ''' </summary>
        Public Function CancelDraft(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of CancelDraft.
        ''' </summary>
        Public Function CancelDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Returns an InvoiceViewResponse for an inbox id.
        ''' </summary>
        Public Function GetInboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetInboxInvoiceView
            Return MyBase.Channel.GetInboxInvoiceView(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoiceView.
        ''' </summary>
        Public Function GetInboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetInboxInvoiceViewAsync
            Return MyBase.Channel.GetInboxInvoiceViewAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Returns an InvoiceViewResponse for an outbox id.
        ''' </summary>
        Public Function GetOutboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetOutboxInvoiceView
            Return MyBase.Channel.GetOutboxInvoiceView(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoiceView.
        ''' </summary>
        Public Function GetOutboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetOutboxInvoiceViewAsync
            Return MyBase.Channel.GetOutboxInvoiceViewAsync(invoiceId)
        End Function
        ''' <summary>
        ''' A third view call with the same reply type.
        ''' </summary>
        Public Function GetOutboxInvoiceResponseView(ByVal invoiceId As String) As InvoiceViewResponse Implements IIntegration.GetOutboxInvoiceResponseView
            Return MyBase.Channel.GetOutboxInvoiceResponseView(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoiceResponseView.
        ''' </summary>
        Public Function GetOutboxInvoiceResponseViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IIntegration.GetOutboxInvoiceResponseViewAsync
            Return MyBase.Channel.GetOutboxInvoiceResponseViewAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Inbox statuses with logs, as an InvoiceStatusWithLogResponse.
        ''' </summary>
        Public Function GetInboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IIntegration.GetInboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogs(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoiceStatusWithLogs.
        ''' </summary>
        Public Function GetInboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IIntegration.GetInboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogsAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Outbox statuses with logs.
        ''' </summary>
        Public Function GetOutboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IIntegration.GetOutboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogs(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoiceStatusWithLogs.
        ''' </summary>
        Public Function GetOutboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IIntegration.GetOutboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogsAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Returns a plain Response, so only IsSucceded and Message are typed on the result.
        ''' </summary>
        Public Function RetrySendInvoices(ByVal invoiceIds() As String) As Response Implements IIntegration.RetrySendInvoices
            Return MyBase.Channel.RetrySendInvoices(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of RetrySendInvoices.
        ''' </summary>
        Public Function RetrySendInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of Response) Implements IIntegration.RetrySendInvoicesAsync
            Return MyBase.Channel.RetrySendInvoicesAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Returns a CloneInvoiceServiceResponse.
        ''' </summary>
        Public Function CloneInvoices(ByVal invoiceIds() As String) As CloneInvoiceServiceResponse Implements IIntegration.CloneInvoices
            Return MyBase.Channel.CloneInvoices(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of CloneInvoices.
        ''' </summary>
        Public Function CloneInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse) Implements IIntegration.CloneInvoicesAsync
            Return MyBase.Channel.CloneInvoicesAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' Forwards an EArchiveCancelInvoiceContext.
        ''' </summary>
        Public Function CancelEArchiveInvoice(ByVal request As EArchiveCancelInvoiceContext) As FlagResponse Implements IIntegration.CancelEArchiveInvoice
            Return MyBase.Channel.CancelEArchiveInvoice(request)
        End Function
        ''' <summary>
        ''' Task form of CancelEArchiveInvoice.
        ''' </summary>
        Public Function CancelEArchiveInvoiceAsync(ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.CancelEArchiveInvoiceAsync
            Return MyBase.Channel.CancelEArchiveInvoiceAsync(request)
        End Function
        ''' <summary>
        ''' Inbox Pdf call, returning an InvoiceDataResponse.
        ''' </summary>
        Public Function GetInboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetInboxInvoicePdf
            Return MyBase.Channel.GetInboxInvoicePdf(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetInboxInvoicePdf.
        ''' </summary>
        Public Function GetInboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetInboxInvoicePdfAsync
            Return MyBase.Channel.GetInboxInvoicePdfAsync(invoiceId)
        End Function
        ''' <summary>
        ''' Outbox Pdf call, with the same reply type.
        ''' </summary>
        Public Function GetOutboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse Implements IIntegration.GetOutboxInvoicePdf
            Return MyBase.Channel.GetOutboxInvoicePdf(invoiceId)
        End Function
        ''' <summary>
        ''' Task form of GetOutboxInvoicePdf.
        ''' </summary>
        Public Function GetOutboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IIntegration.GetOutboxInvoicePdfAsync
            Return MyBase.Channel.GetOutboxInvoicePdfAsync(invoiceId)
        End Function
        ''' <summary>
        ''' isInbox and isArchived keep their positions after the id array, so swapping the
        ''' arguments at a call site swaps their meaning silently.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatus(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse Implements IIntegration.ChangeInvoiceArchiveStatus
            Return MyBase.Channel.ChangeInvoiceArchiveStatus(invoiceIds, isInbox, isArchived)
        End Function
        ''' <summary>
        ''' Task form of ChangeInvoiceArchiveStatus.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatusAsync(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.ChangeInvoiceArchiveStatusAsync
            Return MyBase.Channel.ChangeInvoiceArchiveStatusAsync(invoiceIds, isInbox, isArchived)
        End Function
        ''' <summary>
        ''' An unset AliasType argument sends InvoiceReceiverbox, the value-0 member.
        ''' </summary>
        Public Function GetSystemUsersCompressedList(ByVal type As AliasType) As ByteArrayResponse Implements IIntegration.GetSystemUsersCompressedList
            Return MyBase.Channel.GetSystemUsersCompressedList(type)
        End Function
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedList.
        ''' </summary>
        Public Function GetSystemUsersCompressedListAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IIntegration.GetSystemUsersCompressedListAsync
            Return MyBase.Channel.GetSystemUsersCompressedListAsync(type)
        End Function
        ''' <summary>
        ''' Same arguments as GetSystemUsersCompressedList under the Old operation.
        ''' </summary>
        Public Function GetSystemUsersCompressedListOld(ByVal type As AliasType) As ByteArrayResponse Implements IIntegration.GetSystemUsersCompressedListOld
            Return MyBase.Channel.GetSystemUsersCompressedListOld(type)
        End Function
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedListOld.
        ''' </summary>
        Public Function GetSystemUsersCompressedListOldAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IIntegration.GetSystemUsersCompressedListOldAsync
            Return MyBase.Channel.GetSystemUsersCompressedListOldAsync(type)
        End Function
        ''' <summary>
        ''' Forwards a FileUploadRequest and returns a StringElementResponse.
        ''' </summary>
        Public Function ImportExistingInvoice(ByVal request As FileUploadRequest) As StringElementResponse Implements IIntegration.ImportExistingInvoice
            Return MyBase.Channel.ImportExistingInvoice(request)
        End Function
        ''' <summary>
        ''' Task form of ImportExistingInvoice.
        ''' </summary>
        Public Function ImportExistingInvoiceAsync(ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IIntegration.ImportExistingInvoiceAsync
            Return MyBase.Channel.ImportExistingInvoiceAsync(request)
        End Function
        ''' <summary>
        ''' Forwards a QueueInvoiceNotificationRequest.
        ''' </summary>
        Public Function QueueInvoiceNotification(ByVal request As QueueInvoiceNotificationRequest) As FlagResponse Implements IIntegration.QueueInvoiceNotification
            Return MyBase.Channel.QueueInvoiceNotification(request)
        End Function
        ''' <summary>
        ''' Task form of QueueInvoiceNotification.
        ''' </summary>
        Public Function QueueInvoiceNotificationAsync(ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.QueueInvoiceNotificationAsync
            Return MyBase.Channel.QueueInvoiceNotificationAsync(request)
        End Function
        ''' <summary>
        ''' invoiceId and isInbox are forwarded in order; the result is an EnvelopeResponse.
        ''' </summary>
        Public Function GetInvoiceEnvelope(ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse Implements IIntegration.GetInvoiceEnvelope
            Return MyBase.Channel.GetInvoiceEnvelope(invoiceId, isInbox)
        End Function
        ''' <summary>
        ''' Task form of GetInvoiceEnvelope.
        ''' </summary>
        Public Function GetInvoiceEnvelopeAsync(ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse) Implements IIntegration.GetInvoiceEnvelopeAsync
            Return MyBase.Channel.GetInvoiceEnvelopeAsync(invoiceId, isInbox)
        End Function
        ''' <summary>
        ''' No arguments; the result is a FlagResponse.
        ''' </summary>
        Public Function TestConnection() As FlagResponse Implements IIntegration.TestConnection
            ' Once the client's channel has faulted, this and every other call through Channel
            ' throws CommunicationObjectFaultedException, so a faulted client has to be aborted
            ' and replaced.
            Return MyBase.Channel.TestConnection()
        End Function
        ''' <summary>
        ''' Task form of TestConnection.
        ''' </summary>
        Public Function TestConnectionAsync() As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.TestConnectionAsync
            Return MyBase.Channel.TestConnectionAsync()
        End Function
        ''' <summary>
        ''' startDate, endDate and periodFormat are forwarded in order.
        ''' </summary>
        Public Function GetSummaryReport(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse Implements IIntegration.GetSummaryReport
            Return MyBase.Channel.GetSummaryReport(startDate, endDate, periodFormat)
        End Function
        ''' <summary>
        ''' Task form of GetSummaryReport.
        ''' </summary>
        Public Function GetSummaryReportAsync(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse) Implements IIntegration.GetSummaryReportAsync
            Return MyBase.Channel.GetSummaryReportAsync(startDate, endDate, periodFormat)
        End Function
        ''' <summary>
        ''' No arguments; the result is a ResponseOfWhoAmIInfo.
        ''' </summary>
        Public Function WhoAmI() As ResponseOfWhoAmIInfo Implements IIntegration.WhoAmI
            Return MyBase.Channel.WhoAmI()
        End Function
        ''' <summary>
        ''' Task form of WhoAmI.
        ''' </summary>
        Public Function WhoAmIAsync() As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo) Implements IIntegration.WhoAmIAsync
            Return MyBase.Channel.WhoAmIAsync()
        End Function
        ''' <summary>
        ''' Id array in, FlagResponse out.
        ''' </summary>
        Public Function MoveToDraftStatus(ByVal invoiceIds() As String) As FlagResponse Implements IIntegration.MoveToDraftStatus
            Return MyBase.Channel.MoveToDraftStatus(invoiceIds)
        End Function
        ''' <summary>
        ''' Task form of MoveToDraftStatus.
        ''' </summary>
        Public Function MoveToDraftStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.MoveToDraftStatusAsync
            Return MyBase.Channel.MoveToDraftStatusAsync(invoiceIds)
        End Function
        ''' <summary>
        ''' The id array is followed by targetBranchAlias.
        ''' </summary>
        Public Function TransferInboxInvoiceToAnotherBranch(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As FlagResponse Implements IIntegration.TransferInboxInvoiceToAnotherBranch
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranch(invoiceIds, targetBranchAlias)
        End Function
        ''' <summary>
        ''' Task form of TransferInboxInvoiceToAnotherBranch.
        ''' </summary>
        Public Function TransferInboxInvoiceToAnotherBranchAsync(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.TransferInboxInvoiceToAnotherBranchAsync
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranchAsync(invoiceIds, targetBranchAlias)
        End Function
        ''' <summary>
        ''' One documentId string in, FlagResponse out.
        ''' </summary>
        Public Function RecoverEArchiveCancel(ByVal documentId As String) As FlagResponse Implements IIntegration.RecoverEArchiveCancel
            Return MyBase.Channel.RecoverEArchiveCancel(documentId)
        End Function
        ''' <summary>
        ''' Task form of RecoverEArchiveCancel.
        ''' </summary>
        Public Function RecoverEArchiveCancelAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IIntegration.RecoverEArchiveCancelAsync
            Return MyBase.Channel.RecoverEArchiveCancelAsync(documentId)
        End Function
        ''' <summary>
        ''' documentIds and an InvoiceStatus go in; a ResponseOfOutboxInvoiceListItem comes back.
        ''' </summary>
        Public Function QueueInvoiceFromDespatches(ByVal documentIds() As String, ByVal status As InvoiceStatus) As ResponseOfOutboxInvoiceListItem Implements IIntegration.QueueInvoiceFromDespatches
            Return MyBase.Channel.QueueInvoiceFromDespatches(documentIds, status)
        End Function
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatches.
        ''' </summary>
        Public Function QueueInvoiceFromDespatchesAsync(ByVal documentIds() As String, ByVal status As InvoiceStatus) As System.Threading.Tasks.Task(Of ResponseOfOutboxInvoiceListItem) Implements IIntegration.QueueInvoiceFromDespatchesAsync
            Return MyBase.Channel.QueueInvoiceFromDespatchesAsync(documentIds, status)
        End Function
        ''' <summary>
        ''' Takes a DespatchToInvoiceConversionRequest and returns a list wrapper of
        ''' OutboxInvoiceListItem.
        ''' </summary>
        Public Function QueueInvoiceFromDespatchesAdvanced(ByVal request As DespatchToInvoiceConversionRequest) As ResponseOfListOfOutboxInvoiceListItem Implements IIntegration.QueueInvoiceFromDespatchesAdvanced
            Return MyBase.Channel.QueueInvoiceFromDespatchesAdvanced(request)
        End Function
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatchesAdvanced.
        ''' </summary>
        Public Function QueueInvoiceFromDespatchesAdvancedAsync(ByVal request As DespatchToInvoiceConversionRequest) As System.Threading.Tasks.Task(Of ResponseOfListOfOutboxInvoiceListItem) Implements IIntegration.QueueInvoiceFromDespatchesAdvancedAsync
            Return MyBase.Channel.QueueInvoiceFromDespatchesAdvancedAsync(request)
        End Function
        ''' <summary>
        ''' invoices and action, an InvoicesBatchSubmitType, are forwarded in order; the result is
        ''' an InvoiceBatchOperationResponse.
        ''' </summary>
        Public Function SubmitInvoicesBatch(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As InvoiceBatchOperationResponse Implements IIntegration.SubmitInvoicesBatch
            Return MyBase.Channel.SubmitInvoicesBatch(invoices, action)
        End Function
        ''' <summary>
        ''' Task form of SubmitInvoicesBatch, the last forwarding method of the client.
        ''' </summary>
        Public Function SubmitInvoicesBatchAsync(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As System.Threading.Tasks.Task(Of InvoiceBatchOperationResponse) Implements IIntegration.SubmitInvoicesBatchAsync
            Return MyBase.Channel.SubmitInvoicesBatchAsync(invoices, action)
        End Function
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceBatchOperationStatusCode
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceData
    End Class

    ''' <summary>
    ''' The members have implicit values CdFirst = 0 and InternetEnv = 1, and are written by name.
    ''' </summary>
    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum InvoiceDeliveryType
        ''' <summary>
        ''' Value 0, so it is also the default of EArchiveInvoiceInformation.DeliveryType.
        ''' </summary>
        CdFirst
        ''' <summary>
        ''' Value 1.
        ''' </summary>
        InternetEnv
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceExportGtbInformation
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceInfo
        Inherits Object
        ''' <summary>
        ''' Order 0: the Invoice element, holding raw UBL through InvoiceType, comes first in each
        ''' InvoiceInfo.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Invoice() As InvoiceType
        ''' <summary>
        ''' Order 1: TargetCustomer follows, as a CustomerInfo whose first element is Alias.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TargetCustomer() As CustomerInfo
        ''' <summary>
        ''' Order 2: EArchiveInvoiceInfo is written last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property EArchiveInvoiceInfo() As EArchiveInvoiceInformation
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceListItemBase
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceQueryModel
    End Class

    ''' <summary>The scenario (UBL profile) of an invoice, an enum as the InvoiceScenario attribute carries it.</summary>
    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum InvoiceScenarioType
        ''' <summary>
        ''' TEMELFATURA is 0, so an unset scenario field holds it; the upper-case name is the wire
        ''' text.
        ''' </summary>
        TEMELFATURA = 0
        ''' <summary>
        ''' Value 1, written as TICARIFATURA.
        ''' </summary>
        TICARIFATURA = 1
        ''' <summary>
        ''' Value 2, written as EARSIVFATURA.
        ''' </summary>
        EARSIVFATURA = 2
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatus
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusInfo
        Inherits Object
        ''' <summary>
        ''' Order, not declaration order, fixes the sequence: StatusCode (0), InvoiceId (1), Message
        ''' (2). Message is declared first but written last.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Message() As String
        ''' <summary>
        ''' StatusCode is a plain Integer that reads as 0 when the element is absent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property StatusCode() As Integer
        ''' <summary>
        ''' InvoiceId sits between StatusCode and Message on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InvoiceId() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusWithLogInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceType
        Inherits Object
        ' The UBL document travels as read: every element and attribute of it is kept here.
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As System.Xml.XmlElement()
        ''' <summary>
        ''' Unmapped attributes of the invoice root are collected here on reading and emitted again
        ''' on writing, so ValidateInvoice and the send operations pass them on.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoicesBatchSubmitType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class KimlikNOTipi
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogRecordItem
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MeasureType
    End Class

    ''' <summary>
    ''' Meslek in this namespace is another notifying root type with no properties of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Meslek
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The event behind INotifyPropertyChanged for Meslek.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected raiser for this class and its subclasses.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me; RaiseEvent does nothing without subscribers.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NumericType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListItem
        Inherits Object
        ''' <summary>
        ''' Order 0: DocumentId is the first element of an OutboxInvoiceListItem.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
        ''' <summary>
        ''' Order 1: InvoiceId follows DocumentId.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property InvoiceId() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListQueryModel
        Inherits Object
        ''' <summary>
        ''' XmlArray writes an InvoiceIds wrapper with one string child per id. When the array is
        ''' Nothing, the element is left out.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property InvoiceIds() As String()
        ''' <summary>
        ''' PageSize is a plain Integer, so a query built without setting it sends 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property PageSize() As Integer
    End Class

    ''' <summary>
    ''' PagedExpenseReceiptFilterContext is the deepest paging context; both of its ancestors
    ''' include it, so it can stand where either is declared.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedExpenseReceiptFilterContext
        Inherits FilterablePagedQueryContext
    End Class

    ''' <summary>
    ''' PagedQueryContext is the paging root. Its includes let GetEInvoiceUsers' pagination argument
    ''' carry either subclass, marked with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FilterablePagedQueryContext)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PagedExpenseReceiptFilterContext))>  _
    Public Class PagedQueryContext
        
    End Class

    ''' <summary>
    ''' Declares no members in its body and sits outside the Response hierarchy.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfExpenseReceipt
        Inherits Object
        
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInboxInvoiceListItem
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceData
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfOutboxInvoiceListItem
        Inherits Object
        ''' <summary>
        ''' Items is read from an Items wrapper of OutboxInvoiceListItem elements. When the wrapper
        ''' is absent the property stays Nothing, so callers should check it before looping.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=0)>  _
        Public Property Items() As OutboxInvoiceListItem()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfSystemUser
    End Class

    ''' <summary>
    ''' ProductInformationRequest is concrete under EntityCreateHistory and is the argument type of
    ''' RequestProductInformation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ProductInformationRequest
        Inherits EntityCreateHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QueryType
    End Class

    ''' <summary>
    ''' Response is the base of the reply types. Its XmlInclude list lets an element declared as
    ''' Response be read as any listed subtype by its xsi:type, e.g. a FlagResponse or DateResponse.
    ''' </summary>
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
        ''' <summary>
        ''' Backing field of IsSucceded. It starts False, so a reply without the IsSucceded
        ''' attribute reads as not succeeded.
        ''' </summary>
        Private isSuccededField As Boolean
        ''' <summary>
        ''' Backing field of Message; it stays Nothing when the attribute is absent.
        ''' </summary>
        Private messageField As String
        ''' <summary>
        ''' XmlAttribute puts the flag on the response element as IsSucceded="true" or "false"
        ''' rather than in a child element. The attribute name keeps the property's spelling.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IsSucceded() As Boolean
            Get
                Return Me.isSuccededField
            End Get
            Set
                ' Stores the value before notifying, so a PropertyChanged handler that reads
                ' IsSucceded sees the new value.
                Me.isSuccededField = value
                ' This literal must match the property name; a rename that misses it leaves
                ' listeners waiting for a name that no longer changes.
                Me.RaisePropertyChanged("IsSucceded")
            End Set
        End Property
        
        ''' <summary>
        ''' Message is also an attribute of the response element, alongside IsSucceded.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                ' Stored first, so handlers read the new text.
                Me.messageField = value
                ' Raised on every set, even when the value is unchanged, because the setter does
                ' not compare old and new.
                Me.RaisePropertyChanged("Message")
            End Set
        End Property
        ''' <summary>
        ''' The change event that both setters above raise.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Protected, so response subclasses can raise it for their own properties.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is the response instance; RaiseEvent skips the call when no handler is
            ' attached.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

''' <summary>
''' Inherits IsSucceded and Message from Response and appears in Response's include list.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfExpenseReceipt
    Inherits Response
End Class

''' <summary>
''' Response subtype that pairs with HtmlViewResult; it is readable where Response is declared.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfHtmlViewResult
    Inherits Response
End Class

''' <summary>
''' Response subtype in the include list, carrying the two base attributes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceipt
    Inherits Response
End Class

''' <summary>
''' Response subtype; its body adds nothing.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusInfo
    Inherits Response
    
End Class

''' <summary>
''' Response subtype from the include list.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusWithLogInfo
    Inherits Response
End Class

''' <summary>
''' Response subtype that pairs with PagedResponseOfExpenseReceipt.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfPagedResponseOfExpenseReceipt
    Inherits Response
End Class

''' <summary>
''' Response subtype whose name refers to SmsProviderInfoAttribute, the subclass of this namespace's
''' Attribute.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfSmsProviderInfoAttribute
    Inherits Response
End Class

''' <summary>
''' The UyumsoftService copy of ServisSonuc. Its includes let BilgiSorguSonuc, MerkezBilgiSorguSonuc
''' or TurmobResponse appear by xsi:type where ServisSonuc is declared.
''' </summary>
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
    ''' <summary>
    ''' Interface event of ServisSonuc and its subclasses.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Protected raiser reached by BilgiSorguSonuc and the types below it.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The sender is Me; nothing is raised without handlers.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    ''' <summary>
    ''' Attribute here resolves to the namespace's own MustInherit class, so
    ''' SmsProviderInfoAttribute is a serializable data type, not a .NET custom attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SmsProviderInfoAttribute
        Inherits Attribute
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemDocumentType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserFilterContext
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserWithAlias
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TextType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TimeType
    End Class

    ''' <summary>
    ''' UserAccessToken is concrete under EntityCreateHistory and is listed in the includes of all
    ''' three of its ancestors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAccessToken
        Inherits EntityCreateHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserPasswordStatus
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewResult
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class XsltViewType
    End Class

End Namespace
