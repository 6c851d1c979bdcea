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
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits EntityUpdatedHistory
    End Class

    ''' <summary>
    ''' A data type that XmlSerializer reads and writes in the service's XML namespace.
    ''' DebuggerStepThrough makes the debugger step over its members, and DesignerCategory("code")
    ''' makes Visual Studio open it as code instead of in a designer. It derives from EntityBaseInt
    ''' and appears in the XmlInclude lists of both EntityBase and EntityBaseInt. An instance held
    ''' in a member typed as either base is therefore written with an xsi:type naming this class,
    ''' and it is read back as this class.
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
    End Class

''' <summary>
''' A data type that derives directly from Object, so it stands outside the Response and EntityBase
''' families and needs no XmlInclude entry anywhere. It implements INotifyPropertyChanged, so
''' WinForms or WPF bindings can listen for value changes. A notice goes out only when
''' RaisePropertyChanged is called.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class CustomerServiceInformation
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Handlers attached here belong to this instance alone. XmlSerializer writes only public
    ''' fields and properties, so neither the event nor its subscribers are part of the serialized
    ''' data.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Protected, so only this class and its subclasses can announce a change. The argument should
    ''' be the exact property name. Binding clients treat Nothing or an empty string as meaning that
    ''' every property changed.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' In Visual Basic, RaiseEvent does nothing when no handler is attached, so no Nothing
        ' check is needed first. Handlers run synchronously on the calling thread before this
        ' method returns.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2")>  _
    Partial Public Class DespatchAdviceType
        Inherits Object
        ' The UBL document travels as read: every element and attribute of it is kept here.
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As System.Xml.XmlElement()
        ''' <summary>
        ''' When reading, any attribute on the incoming element that no other member claims goes
        ''' into this array. When writing, each entry is emitted on the element in array order.
        ''' Nothing or an empty array adds no attributes.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchIdentitiesResponse
        Inherits Response
        ''' <summary>
        ''' XmlElement on an array writes each DespatchIdentity as its own Value element directly
        ''' inside the response, with no wrapping array element. Because Order is set, XmlSerializer
        ''' requires every serialized member declared in this class to carry an Order as well; a new
        ''' member without one makes the serializer throw when it builds its type map. Members
        ''' inherited from Response are written before these. SaveAsDraft, CompressedSaveAsDraft,
        ''' SendDespatch, CompressedSendDespatch and TransformAndSend all return this type.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As DespatchIdentity()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchIdentity
        Inherits Object
        ''' <summary>
        ''' Order 0 puts Id first. The element name defaults to the property name, so renaming the
        ''' property changes the XML exchanged with the service.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Id() As String
        ''' <summary>
        ''' Order 1 writes Number after Id. The two Order values fix the element sequence inside
        ''' each Value element, so they must stay distinct and in this order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Number() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchInfo
        Inherits Object
        ''' <summary>
        ''' The only member of DespatchInfo. Its content is whatever DespatchAdviceType holds in Any
        ''' and AnyAttr, so callers must build the full UBL document as XmlElement nodes before
        ''' passing DespatchInfo items to SaveAsDraft or SendDespatch.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DespatchAdvice() As DespatchAdviceType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchStatusResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchStatusWithLogResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchViewResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchesDataResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchesResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GenerateDocumentUrl", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class DocumentAccessInfo
    End Class

    ''' <summary>
    ''' Root of the entity hierarchy. XmlInclude tells XmlSerializer in advance which subclasses may
    ''' appear where EntityBase is the declared type, and this list names every descendant declared
    ''' in the namespace, from EntityBaseInt down to ProductInformationRequest. A new subclass must
    ''' be added here and to the list of each ancestor that carries one. Otherwise, serializing it
    ''' through a base-typed member throws an InvalidOperationException saying the type was not
    ''' expected.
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
    ''' Sits directly under EntityBase. Its XmlInclude list is EntityBase's list without itself:
    ''' CustomerCreditInfo, EntityCreateHistory, and all of EntityCreateHistory's descendants.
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
    ''' Declared MustInherit, so XmlSerializer cannot create an instance of it. XML for a member
    ''' typed as this class must carry an xsi:type naming a concrete subclass, such as
    ''' UserAccessToken, ProductInformationRequest or one of EntityUpdatedHistory's subclasses. Its
    ''' XmlInclude list covers exactly those descendants.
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
    ''' Also MustInherit, deriving from EntityCreateHistory. Its concrete subclasses are
    ''' ExpenseReceipt, CompanyBaseEntity, CustomerServiceStatus and
    ''' CustomerWithoutServiceInformation, which are exactly the four types its XmlInclude names.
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
    ''' A data class outside the Response family that implements INotifyPropertyChanged for binding.
    ''' XmlSerializer needs a public parameterless constructor. None is declared here, so Visual
    ''' Basic supplies one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Subscribers attached to one EnvelopeData instance hear only that instance. When XML is
        ''' deserialized, the serializer creates new objects, and those start with no handlers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Call this after the stored value has changed, so that a handler reading the property
        ''' back sees the new value.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is created on each call. Listeners compare its
            ' PropertyName with their bound members, so a name that matches no property is ignored
            ' by bound controls.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Completes a three-level chain: Response, then ResponseOfEnvelopeData, then this class.
    ''' GetDespatchEnvelope declares it as its reply type. ResponseOfEnvelopeData names it in
    ''' XmlInclude, so data in a member typed as the middle class can still be read back as this
    ''' one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeResponse
        Inherits ResponseOfEnvelopeData
    End Class

    ''' <summary>
    ''' A concrete leaf under EntityUpdatedHistory. All four of its ancestors list it in their
    ''' XmlInclude attributes, so it can travel in members typed as any of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceipt
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FlagResponse
        Inherits Response
    End Class

    ''' <summary>
    ''' The WCF service contract used by the despatch client. ConfigurationName is the string that
    ''' the contract attribute of a client endpoint in the application configuration must match;
    ''' renaming the interface leaves configuration intact, but changing this string does not.
    ''' Operations come in pairs: a blocking method and a Task-returning method with the Async
    ''' suffix. WCF drops that suffix when naming the operation, and both methods in a pair carry
    ''' the same Action and ReplyAction, so they map to one service operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumIrsaliye.IDespatchIntegration")>  _
    Public Interface IDespatchIntegration
        ''' <summary>
        ''' Action is sent as the SOAP action header and routes the request; ReplyAction is the
        ''' action the reply must carry. XmlSerializerFormat switches the operation from
        ''' DataContractSerializer to XmlSerializer, which is why the data types use
        ''' Xml.Serialization attributes. SupportFaults makes declared faults use XmlSerializer too.
        ''' The operation sends no input and reads the reply as a DateResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDate() As DateResponse

        ''' <summary>
        ''' Async partner of GetSystemDate. The Task completes when the reply arrives. A SOAP fault
        ''' or a communication error surfaces as an exception when the Task is awaited, not when the
        ''' method is called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateResponse")>  _
        Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse)

        ''' <summary>
        ''' The format string is sent in an element named format. With wrapped XmlSerializer
        ''' messages, each parameter name becomes its element name, so renaming the parameter
        ''' changes the request. The result comes back inside a StringResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse

        ''' <summary>
        ''' Sends the same request as GetSystemDateWithFormat. Nothing is formatted on the client;
        ''' the text inside the returned StringResponse is whatever the service produced.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)

        ''' <summary>
        ''' Takes a DocumentAccessInfo, whose MessageContract names GenerateDocumentUrl as its
        ''' wrapper, the same name as this operation. The reply is a StringResponse, the same type
        ''' GetSystemDateWithFormat returns, so the reply type alone does not tell the two apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse

        ''' <summary>
        ''' Task form of GenerateDocumentUrl. Awaiting it yields the same StringResponse that the
        ''' blocking call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IDespatchIntegration/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)

        ''' <summary>
        ''' ProductInformationRequest sits under EntityCreateHistory, so the request carries the
        ''' members it inherits from that hierarchy. The reply is a FlagResponse, the type shared
        ''' with SendDraft, CancelDraft and several other operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IDespatchIntegration/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse

        ''' <summary>
        ''' Async variant of RequestProductInformation. There is no CancellationToken parameter, so
        ''' once started, the call ends only with a reply, a fault or the binding's timeout.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IDespatchIntegration/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' TokenRequest's MessageContract names GetAccessToken as its wrapper. The reply type,
        ''' TokenResponse, derives from ResponseOfUserAccessToken, which lists TokenResponse in its
        ''' XmlInclude.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetAccessToken", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse

        ''' <summary>
        ''' Awaiting this gets a TokenResponse without blocking the caller's thread. On a WinForms
        ''' UI thread, the code after Await resumes on that same thread.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetAccessToken", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetAccessTokenResponse")>  _
        Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse)

        ''' <summary>
        ''' Sends no parameters. The reply is a UserVerificationInfoResult, which descends from
        ''' Response through ResponseOfUserVerificationInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UserInfoWithNoCheck() As UserVerificationInfoResult

        ''' <summary>
        ''' Task form of UserInfoWithNoCheck. Both methods share one wire operation, so a change on
        ''' the service side affects both alike.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/IDespatchIntegration/UserInfoWithNoCheckResponse")>  _
        Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult)

        ''' <summary>
        ''' vknTckn is sent as a single string under an element of that name. The reply,
        ''' ResponseOfMerkezBilgiSorguSonuc, is a Response subclass.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TryToGetAddressFromVknTckn(ByVal vknTckn As String) As ResponseOfMerkezBilgiSorguSonuc

        ''' <summary>
        ''' Async twin of TryToGetAddressFromVknTckn. The contract does no checking of vknTckn, so
        ''' any string is sent exactly as given.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/IDespatchIntegration/TryToGetAddressFromVknTcknResponse")>  _
        Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of ResponseOfMerkezBilgiSorguSonuc)

        ''' <summary>
        ''' A parameterless call. Its reply type, ResponseOfListOfCustomerCreditInfo, derives
        ''' directly from Response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo

        ''' <summary>
        ''' Task-returning pair of GetCustomerCreditInfo, with the same Action and ReplyAction
        ''' strings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetCustomerCreditInfoResponse")>  _
        Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo)

        ''' <summary>
        ''' Sends two strings, vknTckn and then alias. Alias is a Visual Basic keyword, so the
        ''' parameter is written in brackets; the brackets are not part of the name, and the element
        ''' sent is alias.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/IsEDespatchUser", ReplyAction:="http://tempuri.org/IDespatchIntegration/IsEDespatchUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsEDespatchUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse

        ''' <summary>
        ''' Takes the same two parameters as IsEDespatchUser, in the same order. The FlagResponse is
        ''' available when the Task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/IsEDespatchUser", ReplyAction:="http://tempuri.org/IDespatchIntegration/IsEDespatchUserResponse")>  _
        Function IsEDespatchUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' PagedQueryContext's MessageContract names GetEDespatchUsers as its wrapper. The reply is
        ''' a SystemUsersResponse, the same type FilterEDespatchUsers returns, so one reader can
        ''' handle both replies.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEDespatchUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse

        ''' <summary>
        ''' Task-returning form of GetEDespatchUsers, resolving to a SystemUsersResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetEDespatchUsersResponse")>  _
        Function GetEDespatchUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        ''' <summary>
        ''' SystemUserFilterContext carries a MessageContract whose wrapper name,
        ''' FilterEDespatchUsers, matches this operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FilterEDespatchUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse

        ''' <summary>
        ''' Awaitable form of FilterEDespatchUsers. Its result type is the same as the paged
        ''' listing's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsers", ReplyAction:="http://tempuri.org/IDespatchIntegration/FilterEDespatchUsersResponse")>  _
        Function FilterEDespatchUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        ''' <summary>
        ''' Takes one vknTckn string and returns a UserAliassesResponse, a Response subclass.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse

        ''' <summary>
        ''' Task form of GetUserAliasses. A fault from the service is raised when the Task is
        ''' awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)

        ''' <summary>
        ''' XmlSerializer writes the array as a despatches element holding one DespatchInfo element
        ''' per item, each wrapping its DespatchAdvice. The reply is a DespatchIdentitiesResponse,
        ''' whose Value elements carry an Id and a Number.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveAsDraft(ByVal despatches As DespatchInfo()) As DespatchIdentitiesResponse

        ''' <summary>
        ''' Async form of SaveAsDraft. The whole DespatchInfo array is serialized before the request
        ''' is sent, so a large batch takes memory for as long as that lasts.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal despatches As DespatchInfo()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        ''' <summary>
        ''' BinaryRequestData is a message-contract class. This operation, CompressedSendDespatch
        ''' and the compressed receipt-advice calls all take it as their only input. The reply type
        ''' is the same as for the uncompressed SaveAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As DespatchIdentitiesResponse

        ''' <summary>
        ''' Task form of CompressedSaveAsDraft, resolving to a DespatchIdentitiesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        ''' <summary>
        ''' despatchesIds is a string array sent as a despatchesIds element with one child per id;
        ''' an empty array sends an empty element. The reply, ClonedDespatchServiceResponse, is a
        ''' Response subclass.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CloneDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/CloneDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CloneDespatches(ByVal despatchesIds As String()) As ClonedDespatchServiceResponse

        ''' <summary>
        ''' Awaitable form of CloneDespatches, with the same array parameter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CloneDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/CloneDespatchesResponse")>  _
        Function CloneDespatchesAsync(ByVal despatchesIds As String()) As System.Threading.Tasks.Task(Of ClonedDespatchServiceResponse)

        ''' <summary>
        ''' Takes despatchIds as a string array instead of DespatchInfo documents. It replies with a
        ''' FlagResponse, the same type CancelDraft uses.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDraft(ByVal despatchIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of SendDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Has the same parameter shape and reply type as SendDraft; only the Action differs.
        ''' Calling one in place of the other compiles but reaches a different service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelDraft(ByVal despatchIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of CancelDraft, with the same despatchIds array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes the same input and reply types as SaveAsDraft and differs only in Action, so the
        ''' DespatchInfo array is built the same way for both.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDespatch(ByVal despatches As DespatchInfo()) As DespatchIdentitiesResponse

        ''' <summary>
        ''' Async form of SendDespatch. Exceptions from the channel appear when the Task is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendDespatchResponse")>  _
        Function SendDespatchAsync(ByVal despatches As DespatchInfo()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        ''' <summary>
        ''' Compressed counterpart of SendDespatch. It takes BinaryRequestData instead of a
        ''' DespatchInfo array and returns the same DespatchIdentitiesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendDespatch(ByVal data As BinaryRequestData) As DespatchIdentitiesResponse

        ''' <summary>
        ''' Task form of CompressedSendDespatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendDespatchResponse")>  _
        Function CompressedSendDespatchAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        ''' <summary>
        ''' Declares the base Response type itself as its reply, not a subclass, so callers see only
        ''' the members Response declares.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RetrySendDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/RetrySendDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RetrySendDespatches(ByVal despatchIds As String()) As Response

        ''' <summary>
        ''' Task form of RetrySendDespatches. The awaited result is typed as Response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/RetrySendDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/RetrySendDespatchesResponse")>  _
        Function RetrySendDespatchesAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of Response)

        ''' <summary>
        ''' OutboxDespatchListQueryModel's MessageContract names GetOutboxDespatchList as its
        ''' wrapper, matching this operation. The reply is an OutboxDespatchListResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchList(ByVal query As OutboxDespatchListQueryModel) As OutboxDespatchListResponse

        ''' <summary>
        ''' Awaitable form of GetOutboxDespatchList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchListResponse")>  _
        Function GetOutboxDespatchListAsync(ByVal query As OutboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of OutboxDespatchListResponse)

        ''' <summary>
        ''' Takes a single despatchId string. The reply, DespatchResponse, is also what
        ''' GetInboxDespatch returns, so one reader can handle both outbox and inbox replies.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatch(ByVal despatchId As String) As DespatchResponse

        ''' <summary>
        ''' Task form of GetOutboxDespatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchResponse")>  _
        Function GetOutboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchResponse)

        ''' <summary>
        ''' GetOutboxDespatches and GetOutboxDespatchesData take the same OutboxDespatchQueryModel
        ''' but reply with different types: DespatchesResponse here and DespatchesDataResponse
        ''' there.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatches(ByVal query As OutboxDespatchQueryModel) As DespatchesResponse

        ''' <summary>
        ''' Task form of GetOutboxDespatches.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesResponse")>  _
        Function GetOutboxDespatchesAsync(ByVal query As OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesResponse)

        ''' <summary>
        ''' Returns a DespatchesDataResponse, the type that GetOutboxDespatchPdf,
        ''' GetInboxDespatchesData and GetInboxDespatchPdf also return.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchesData(ByVal query As OutboxDespatchQueryModel) As DespatchesDataResponse

        ''' <summary>
        ''' Task form of GetOutboxDespatchesData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchesDataResponse")>  _
        Function GetOutboxDespatchesDataAsync(ByVal query As OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        ''' <summary>
        ''' Takes an array of ids and returns a DespatchStatusWithLogResponse.
        ''' GetInboxDespatchStatusWithLogs has the identical shape for the inbox side.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchStatusWithLogs(ByVal despatchIds As String()) As DespatchStatusWithLogResponse

        ''' <summary>
        ''' Awaitable form of GetOutboxDespatchStatusWithLogs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchStatusWithLogsResponse")>  _
        Function GetOutboxDespatchStatusWithLogsAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusWithLogResponse)

        ''' <summary>
        ''' Returns a DespatchStatusResponse. Like DespatchStatusWithLogResponse, it derives
        ''' directly from Response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDespatchStatus(ByVal despatchIds As String()) As DespatchStatusResponse

        ''' <summary>
        ''' Task form of QueryOutboxDespatchStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryOutboxDespatchStatusResponse")>  _
        Function QueryOutboxDespatchStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusResponse)

        ''' <summary>
        ''' DespatchViewResponse is shared with GetInboxDespatchView and GetReceiptAdviceView, so
        ''' view replies for all three are read through one type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchView(ByVal despatchId As String) As DespatchViewResponse

        ''' <summary>
        ''' Task form of GetOutboxDespatchView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchViewResponse")>  _
        Function GetOutboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        ''' <summary>
        ''' Replies with a DespatchesDataResponse. GetReceiptAdvicePdf replies with a
        ''' PdfDataResponse instead, so code that reads PDF replies must handle both types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxDespatchPdf(ByVal despatchId As String) As DespatchesDataResponse

        ''' <summary>
        ''' Awaitable form of GetOutboxDespatchPdf.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetOutboxDespatchPdfResponse")>  _
        Function GetOutboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        ''' <summary>
        ''' Takes an array of despatch ids and returns a FlagResponse, the same shape as
        ''' SetDespatchesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetDespatchReceiptAdvicesTaken(ByVal despatchIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of SetDespatchReceiptAdvicesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchReceiptAdvicesTakenResponse")>  _
        Function SetDespatchReceiptAdvicesTakenAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Inbox counterpart of GetOutboxDespatch, with the same parameter and reply types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatch(ByVal despatchId As String) As DespatchResponse

        ''' <summary>
        ''' Task form of GetInboxDespatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatch", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchResponse")>  _
        Function GetInboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchResponse)

        ''' <summary>
        ''' The InboxDespatchQueryModel parameter is shared with GetInboxDespatchesData; the two
        ''' differ in Action and reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatches(ByVal query As InboxDespatchQueryModel) As DespatchesResponse

        ''' <summary>
        ''' Awaitable form of GetInboxDespatches.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatches", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesResponse")>  _
        Function GetInboxDespatchesAsync(ByVal query As InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesResponse)

        ''' <summary>
        ''' InboxDespatchListQueryModel's MessageContract names GetInboxDespatchList as its wrapper,
        ''' matching this operation. The reply is an InboxDespatchListResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchList(ByVal query As InboxDespatchListQueryModel) As InboxDespatchListResponse

        ''' <summary>
        ''' Task form of GetInboxDespatchList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchListResponse")>  _
        Function GetInboxDespatchListAsync(ByVal query As InboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of InboxDespatchListResponse)

        ''' <summary>
        ''' Takes the same query type as GetInboxDespatches but replies with a
        ''' DespatchesDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchesData(ByVal query As InboxDespatchQueryModel) As DespatchesDataResponse

        ''' <summary>
        ''' Task form of GetInboxDespatchesData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchesDataResponse")>  _
        Function GetInboxDespatchesDataAsync(ByVal query As InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        ''' <summary>
        ''' Inbox mirror of GetOutboxDespatchStatusWithLogs: an id array in, a
        ''' DespatchStatusWithLogResponse out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchStatusWithLogs(ByVal despatchIds As String()) As DespatchStatusWithLogResponse

        ''' <summary>
        ''' Awaitable form of GetInboxDespatchStatusWithLogs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogs", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchStatusWithLogsResponse")>  _
        Function GetInboxDespatchStatusWithLogsAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusWithLogResponse)

        ''' <summary>
        ''' Inbox mirror of QueryOutboxDespatchStatus, returning a DespatchStatusResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDespatchStatus(ByVal despatchIds As String()) As DespatchStatusResponse

        ''' <summary>
        ''' Task form of QueryInboxDespatchStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryInboxDespatchStatusResponse")>  _
        Function QueryInboxDespatchStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of DespatchStatusResponse)

        ''' <summary>
        ''' Takes despatchIds and returns a FlagResponse. Only the Action separates it from
        ''' SetDespatchReceiptAdvicesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetDespatchesTaken(ByVal despatchIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of SetDespatchesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetDespatchesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetDespatchesTakenResponse")>  _
        Function SetDespatchesTakenAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Each ReceiptAdviceInfo is written as its own element inside a receiptAdvices element.
        ''' The reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendReceiptAdvice(ByVal receiptAdvices As ReceiptAdviceInfo()) As FlagResponse

        ''' <summary>
        ''' Awaitable form of SendReceiptAdvice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceResponse")>  _
        Function SendReceiptAdviceAsync(ByVal receiptAdvices As ReceiptAdviceInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes BinaryRequestData, like the other compressed calls, but returns a FlagResponse
        ''' instead of an identities response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendReceiptAdvice(ByVal data As BinaryRequestData) As FlagResponse

        ''' <summary>
        ''' Task form of CompressedSendReceiptAdvice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdvice", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceResponse")>  _
        Function CompressedSendReceiptAdviceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Shares its input and reply types with SendReceiptAdvice; only the Action separates the
        ''' two.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveReceiptAdviceAsDraft(ByVal receiptAdvices As ReceiptAdviceInfo()) As FlagResponse

        ''' <summary>
        ''' Task form of SaveReceiptAdviceAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceAsDraftResponse")>  _
        Function SaveReceiptAdviceAsDraftAsync(ByVal receiptAdvices As ReceiptAdviceInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes BinaryRequestData and returns a FlagResponse, the same shape as
        ''' CompressedSendReceiptAdvice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveReceiptAdviceAsDraft(ByVal data As BinaryRequestData) As FlagResponse

        ''' <summary>
        ''' Awaitable form of CompressedSaveReceiptAdviceAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceAsDraftResponse")>  _
        Function CompressedSaveReceiptAdviceAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes ReceiptAdviceTypeInfo items instead of ReceiptAdviceInfo, and returns a
        ''' ReceiptAdviceIdentitiesResponse instead of a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUblResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendReceiptAdviceUbl(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As ReceiptAdviceIdentitiesResponse

        ''' <summary>
        ''' Task form of SendReceiptAdviceUbl.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/SendReceiptAdviceUblResponse")>  _
        Function SendReceiptAdviceUblAsync(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        ''' <summary>
        ''' Takes BinaryRequestData and returns a ReceiptAdviceIdentitiesResponse, the same reply as
        ''' SendReceiptAdviceUbl.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUblResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendReceiptAdviceUbl(ByVal data As BinaryRequestData) As ReceiptAdviceIdentitiesResponse

        ''' <summary>
        ''' Awaitable form of CompressedSendReceiptAdviceUbl.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUbl", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSendReceiptAdviceUblResponse")>  _
        Function CompressedSendReceiptAdviceUblAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        ''' <summary>
        ''' Has the same shape as SendReceiptAdviceUbl and differs only in Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveReceiptAdviceUblAsDraft(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As ReceiptAdviceIdentitiesResponse

        ''' <summary>
        ''' Task form of SaveReceiptAdviceUblAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/SaveReceiptAdviceUblAsDraftResponse")>  _
        Function SaveReceiptAdviceUblAsDraftAsync(ByVal receiptAdvices As ReceiptAdviceTypeInfo()) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        ''' <summary>
        ''' Takes BinaryRequestData and returns a ReceiptAdviceIdentitiesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveReceiptAdviceUblAsDraft(ByVal data As BinaryRequestData) As ReceiptAdviceIdentitiesResponse

        ''' <summary>
        ''' Task form of CompressedSaveReceiptAdviceUblAsDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraft", ReplyAction:="http://tempuri.org/IDespatchIntegration/CompressedSaveReceiptAdviceUblAsDraftResponse")>  _
        Function CompressedSaveReceiptAdviceUblAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of ReceiptAdviceIdentitiesResponse)

        ''' <summary>
        ''' The parameter is named despatchId but typed as a string array. The element sent is named
        ''' despatchId either way, so the name must stay as written.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryReceiptAdviceStatus(ByVal despatchId As String()) As ReceiptAdviceStatusResponse

        ''' <summary>
        ''' Awaitable form of QueryReceiptAdviceStatus, resolving to a ReceiptAdviceStatusResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/QueryReceiptAdviceStatusResponse")>  _
        Function QueryReceiptAdviceStatusAsync(ByVal despatchId As String()) As System.Threading.Tasks.Task(Of ReceiptAdviceStatusResponse)

        ''' <summary>
        ''' Inbox mirror of GetOutboxDespatchView, taking one id string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchView(ByVal despatchId As String) As DespatchViewResponse

        ''' <summary>
        ''' Task form of GetInboxDespatchView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchViewResponse")>  _
        Function GetInboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        ''' <summary>
        ''' Inbox mirror of GetOutboxDespatchPdf, replying with a DespatchesDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxDespatchPdf(ByVal despatchId As String) As DespatchesDataResponse

        ''' <summary>
        ''' Awaitable form of GetInboxDespatchPdf.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxDespatchPdfResponse")>  _
        Function GetInboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of DespatchesDataResponse)

        ''' <summary>
        ''' Takes a ReceiptAdviceViewContext, the same input type as GetReceiptAdvicePdf, and
        ''' returns a DespatchViewResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetReceiptAdviceView(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As DespatchViewResponse

        ''' <summary>
        ''' Task form of GetReceiptAdviceView.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceView", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdviceViewResponse")>  _
        Function GetReceiptAdviceViewAsync(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of DespatchViewResponse)

        ''' <summary>
        ''' Shares its input with GetReceiptAdviceView but replies with a PdfDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetReceiptAdvicePdf(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As PdfDataResponse

        ''' <summary>
        ''' Awaitable form of GetReceiptAdvicePdf.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdf", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetReceiptAdvicePdfResponse")>  _
        Function GetReceiptAdvicePdfAsync(ByVal receiptAdviceViewContext As ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of PdfDataResponse)

        ''' <summary>
        ''' The three parameters are written in declared order: the despatchesId array, then
        ''' isInbox, then isArchived. The Booleans are sent as the text true or false. Passing the
        ''' two Booleans in swapped positions still compiles but exchanges their values, so named
        ''' arguments at call sites avoid mistakes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ChangeDespatchArchiveStatus(ByVal despatchesId As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse

        ''' <summary>
        ''' Task form of ChangeDespatchArchiveStatus, with the same three parameters in the same
        ''' order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/ChangeDespatchArchiveStatusResponse")>  _
        Function ChangeDespatchArchiveStatusAsync(ByVal despatchesId As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' InboxReceiptAdviceListQueryModel's MessageContract names GetInboxReceiptAdvicesList as
        ''' its wrapper, matching this operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvicesList(ByVal query As InboxReceiptAdviceListQueryModel) As InboxReceiptAdviceListResponse

        ''' <summary>
        ''' Awaitable form of GetInboxReceiptAdvicesList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesList", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesListResponse")>  _
        Function GetInboxReceiptAdvicesListAsync(ByVal query As InboxReceiptAdviceListQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdviceListResponse)

        ''' <summary>
        ''' The ids are sent under the element receiptAdviceDocumentIds, with one child per string.
        ''' The reply is a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetReceiptAdvicesTaken(ByVal receiptAdviceDocumentIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of SetReceiptAdvicesTaken.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTaken", ReplyAction:="http://tempuri.org/IDespatchIntegration/SetReceiptAdvicesTakenResponse")>  _
        Function SetReceiptAdvicesTakenAsync(ByVal receiptAdviceDocumentIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' InboxReceiptAdviceQueryModel is shared with GetInboxReceiptAdvicesData; the replies
        ''' differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvices", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvices(ByVal query As InboxReceiptAdviceQueryModel) As InboxReceiptAdvicesResponse

        ''' <summary>
        ''' Task form of GetInboxReceiptAdvices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvices", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesResponse")>  _
        Function GetInboxReceiptAdvicesAsync(ByVal query As InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdvicesResponse)

        ''' <summary>
        ''' Takes the same query type as GetInboxReceiptAdvices but replies with an
        ''' InboxReceiptAdviceDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxReceiptAdvicesData(ByVal query As InboxReceiptAdviceQueryModel) As InboxReceiptAdviceDataResponse

        ''' <summary>
        ''' Awaitable form of GetInboxReceiptAdvicesData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesData", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetInboxReceiptAdvicesDataResponse")>  _
        Function GetInboxReceiptAdvicesDataAsync(ByVal query As InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of InboxReceiptAdviceDataResponse)

        ''' <summary>
        ''' Takes despatchIds and returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MoveToDraftStatus(ByVal despatchIds As String()) As FlagResponse

        ''' <summary>
        ''' Task form of MoveToDraftStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IDespatchIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal despatchIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes an array of UblTransformationRequest and replies with a
        ''' DespatchIdentitiesResponse, like SaveAsDraft and SendDespatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransformAndSend", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransformAndSendResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransformAndSend(ByVal requests As UblTransformationRequest()) As DespatchIdentitiesResponse

        ''' <summary>
        ''' Awaitable form of TransformAndSend.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransformAndSend", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransformAndSendResponse")>  _
        Function TransformAndSendAsync(ByVal requests As UblTransformationRequest()) As System.Threading.Tasks.Task(Of DespatchIdentitiesResponse)

        ''' <summary>
        ''' Sends the id array and then targetBranchAlias as a single string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferInboxDespatchToAnotherBranch(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        ''' <summary>
        ''' Task form of TransferInboxDespatchToAnotherBranch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferInboxDespatchToAnotherBranchResponse")>  _
        Function TransferInboxDespatchToAnotherBranchAsync(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Outbox counterpart with identical parameters and reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferOutboxDespatchToAnotherBranch(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        ''' <summary>
        ''' Task form of TransferOutboxDespatchToAnotherBranch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranch", ReplyAction:="http://tempuri.org/IDespatchIntegration/TransferOutboxDespatchToAnotherBranchResponse")>  _
        Function TransferOutboxDespatchToAnotherBranchAsync(ByVal despatchIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Takes one DespatchAdviceType directly instead of wrapping it in DespatchInfo. The method
        ''' name, the parameter name and the Action strings must stay exactly as written, since
        ''' together they form the operation the service receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ValidateDespath", ReplyAction:="http://tempuri.org/IDespatchIntegration/ValidateDespathResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateDespath(ByVal despatch As DespatchAdviceType) As FlagResponse

        ''' <summary>
        ''' Awaitable form of ValidateDespath.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/ValidateDespath", ReplyAction:="http://tempuri.org/IDespatchIntegration/ValidateDespathResponse")>  _
        Function ValidateDespathAsync(ByVal despatch As DespatchAdviceType) As System.Threading.Tasks.Task(Of FlagResponse)

        ''' <summary>
        ''' Sends despatchId followed by the isInbox flag. The reply is an EnvelopeResponse, the
        ''' leaf of the ResponseOfEnvelopeData chain.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelope", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetDespatchEnvelope(ByVal despatchId As String, ByVal isInbox As Boolean) As EnvelopeResponse

        ''' <summary>
        ''' Task form of GetDespatchEnvelope, taking the same two parameters.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelope", ReplyAction:="http://tempuri.org/IDespatchIntegration/GetDespatchEnvelopeResponse")>  _
        Function GetDespatchEnvelopeAsync(ByVal despatchId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)

    End Interface

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxDespatchListQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxDespatchListResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxDespatchesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxDespatchQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxReceiptAdviceDataResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceListQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxReceiptAdviceListResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetInboxReceiptAdvicesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class InboxReceiptAdviceQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxReceiptAdvicesResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetOutboxDespatchList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class OutboxDespatchListQueryModel
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxDespatchListResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetOutboxDespatchesData", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class OutboxDespatchQueryModel
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetEDespatchUsers", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class PagedQueryContext
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PdfDataResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductInformationRequest
        Inherits EntityCreateHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceIdentitiesResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceStatusResponse
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReceiptAdviceType
    End Class

    ''' <summary>
    ''' A reply type between Response and EnvelopeResponse. Its XmlInclude names EnvelopeResponse,
    ''' so XmlSerializer knows that subclass when a member is typed as this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EnvelopeResponse)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfEnvelopeData
        Inherits Response
    End Class

    ''' <summary>
    ''' The reply type of GetCustomerCreditInfo, deriving directly from Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfCustomerCreditInfo
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ResponseOfMerkezBilgiSorguSonuc
        Inherits Response
    End Class

    ''' <summary>
    ''' Its XmlInclude registers TokenResponse, the reply type GetAccessToken declares.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse))>  _
    Public Class ResponseOfUserAccessToken
        Inherits Response
    End Class

    ''' <summary>
    ''' Its XmlInclude registers UserVerificationInfoResult, which UserInfoWithNoCheck returns.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult))>  _
    Public Class ResponseOfUserVerificationInfo
        Inherits Response
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class StringResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="FilterEDespatchUsers", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SystemUserFilterContext
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUsersResponse
        Inherits Response
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAccessToken", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class TokenRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TokenResponse
        Inherits ResponseOfUserAccessToken
    End Class

    ''' <summary>
    ''' Derives from EntityCreateHistory but not from EntityUpdatedHistory, so it appears in three
    ''' XmlInclude lists: those of EntityBase, EntityBaseInt and EntityCreateHistory.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAccessToken
        Inherits EntityCreateHistory
    End Class

    ''' <summary>
    ''' The reply type of GetUserAliasses, deriving directly from Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAliassesResponse
        Inherits Response
        
    End Class

''' <summary>
''' A data type deriving from Object that implements INotifyPropertyChanged, like
''' CustomerServiceInformation and EnvelopeData.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserShortInfo
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Raised only through RaisePropertyChanged below. Bindings that attach here are notified once
    ''' per call.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The helper is Protected, so code outside this class and its subclasses cannot send change
    ''' notices for it.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' The event is raised with Me as the sender, so a handler shared among several instances
        ' can tell which one changed.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' Derives from WhoAmIInfo and so inherits its PropertyChanged event. WhoAmIInfo names this type in
''' its XmlInclude, so it can travel in members typed as WhoAmIInfo.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserVerificationInfo
    Inherits WhoAmIInfo
End Class

    ''' <summary>
    ''' The reply type of UserInfoWithNoCheck. ResponseOfUserVerificationInfo lists it in
    ''' XmlInclude.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfoResult
        Inherits ResponseOfUserVerificationInfo
        
    End Class

    ''' <summary>
    ''' The base of UserVerificationInfo. Its XmlInclude registers that subclass for the serializer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>
    <System.SerializableAttribute(),
             System.Diagnostics.DebuggerStepThroughAttribute(),
             System.ComponentModel.DesignerCategoryAttribute("code"),
             System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),
             System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfo))>
    Public Class WhoAmIInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        ''' <summary>
        ''' UserVerificationInfo inherits this event, so one subscription on a UserVerificationInfo
        ''' hears changes announced at both levels.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Visual Basic allows RaiseEvent only inside the class that declares the event, so
        ''' UserVerificationInfo must call this helper to raise PropertyChanged.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raises the event synchronously. An exception thrown by a handler propagates back to
            ' the code that called RaisePropertyChanged.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
