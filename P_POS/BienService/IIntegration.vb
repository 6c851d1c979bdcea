Imports System.ServiceModel

Namespace BienService
    
    ''' <summary>
    ''' Declares every SOAP operation a WCF client proxy or channel can call on the e-invoicing
    ''' endpoint. Each method call becomes a request message, and the message's Action header names
    ''' the server handler. Every operation appears twice: a blocking method and a Task-returning
    ''' twin with the same Action and ReplyAction, which WCF merges into one operation, so the two
    ''' must always be changed together. The blocking declarations carry the XmlSerializer format
    ''' and a shared known-type list, which lets messages hold the listed types where a base is
    ''' declared. SessionMode.NotAllowed forbids a sessionful binding, so the channel keeps no
    ''' per-caller state between calls.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="BienService.IIntegration", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)>  _
    Public Interface IIntegration
        
        ''' <summary>
        ''' Takes no arguments, so the request body carries nothing and only the Action header
        ''' identifies the call; the reply is read into a DateResponse. This Action sits under
        ''' ICustomerServiceBase even though the interface is IIntegration. The Action text is what
        ''' identifies the operation in the message, so it must stay exactly as written. The
        ''' known-type list here is repeated on every blocking operation below. It names the types
        ''' the XmlSerializer must be ready to read or write wherever a message declares only a base
        ''' or unrelated type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetSystemDate() As DateResponse
        
        ''' <summary>
        ''' Sends the same message as GetSystemDate without holding the calling thread. Awaiting the
        ''' task yields the DateResponse. A SOAP fault, a communication error or a timeout shows up
        ''' as an exception when the task is awaited. There is no CancellationToken, so a slow call
        ''' ends only by reply, fault, timeout or aborting the channel.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse")>  _
        Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse)
        
        ''' <summary>
        ''' The format string travels as an element named format, and the reply is a StringResponse
        ''' rather than a DateResponse. Any formatting is therefore done on the far side, and the
        ''' caller receives text. If it needs a Date again, it must parse that text with the same
        ''' format. This contract does not decide how an empty or null format is handled; the
        ''' service does.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse
        
        ''' <summary>
        ''' Task form of GetSystemDateWithFormat, matched to it by the identical Action and
        ''' ReplyAction. The format argument is written into the request exactly as in the blocking
        ''' call. The StringResponse arrives only when the task completes, and faults are raised at
        ''' the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' The DocumentAccessInfo argument is written field by field by the XmlSerializer into an
        ''' element named documentAccessInfo, and the reply comes back as a StringResponse.
        ''' DocumentAccessInfo therefore has to be a public type with a parameterless constructor
        ''' and public members. The serializer cannot handle it otherwise, and the proxy fails
        ''' before any message is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse
        
        ''' <summary>
        ''' Task form of GenerateDocumentUrl with the same Action pair. The request object is
        ''' serialized when the message is built. Awaiting the task returns the StringResponse or
        ''' raises the fault or timeout that ended the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Sends a ProductInformationRequest and gets back a FlagResponse. FlagResponse is the same
        ''' reply type that TestConnection, SendDraft and several other operations return, not a
        ''' type of its own for this call. The Action is under ICustomerServiceBase, like the other
        ''' operations in this first group, and must stay exactly as written.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse
        
        ''' <summary>
        ''' Task form of RequestProductInformation. It shares that operation's Action and
        ''' ReplyAction, so WCF treats the two as one operation. Awaiting it yields the
        ''' FlagResponse, and because there is no cancellation parameter, only a reply, fault,
        ''' timeout or channel abort completes it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Exchanges a TokenRequest for a TokenResponse. Nothing in this contract attaches the
        ''' result to later calls, and with sessions disallowed the channel keeps nothing between
        ''' calls. Whatever the response holds must therefore be kept and passed on by the calling
        ''' code. TokenRequestBase is in the known-type list, so the serializer can handle instances
        ''' declared against that base.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse
        
        ''' <summary>
        ''' Task form of GetAccessToken with the same Action pair. Because every later call may
        ''' depend on what this reply holds, callers that await it must finish handling the
        ''' TokenResponse before starting calls that need it. The order comes from the calling code,
        ''' since the contract does not enforce it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse")>  _
        Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Returns the same TokenResponse type as GetAccessToken, so both results can be stored and
        ''' handled the same way. The parameter is named refreshToken but holds a whole
        ''' TokenRefreshRequest object. Under the XmlSerializer format that name is also the request
        ''' element name, so renaming the parameter changes the XML the endpoint receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse
        
        ''' <summary>
        ''' Task form of RefreshAccessToken with the identical Action pair. Its parameter name must
        ''' stay refreshToken for the same wire reason as on the blocking method. Awaiting it yields
        ''' the TokenResponse or raises the fault that ended the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse")>  _
        Function RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Takes no arguments, so the body tells the endpoint nothing, and any reply can depend
        ''' only on what the headers and transport carry. The result type is
        ''' UserVerificationInfoResult, which is not named like the other Response types in this
        ''' contract. The Action is under ICustomerServiceBase and must stay exactly as written.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function UserInfoWithNoCheck() As UserVerificationInfoResult
        
        ''' <summary>
        ''' Task form of UserInfoWithNoCheck, paired with it by the shared Action and ReplyAction.
        ''' Awaiting it yields the UserVerificationInfoResult, and any fault is raised at the await
        ''' rather than when the method is called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse")>  _
        Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult)
        
        ''' <summary>
        ''' Sends the vknTckn string and a QueryType value. The XmlSerializer writes an enum as its
        ''' member name, or as its XmlEnum name if one is set, not as its number. Renaming or adding
        ''' a QueryType member therefore changes what goes on the wire, and the service must
        ''' recognise the new text. The reply is read into ResponseOfTurmobResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse
        
        ''' <summary>
        ''' Task form of TryToGetAddressFromVknTckn with the same Action pair. Both arguments are
        ''' written the same way as in the blocking call, including the enum-by-name rule for
        ''' queryType. The ResponseOfTurmobResponse arrives when the task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse")>  _
        Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType) As System.Threading.Tasks.Task(Of ResponseOfTurmobResponse)
        
        ''' <summary>
        ''' Takes no arguments and returns ResponseOfListOfCustomerCreditInfo, whose name indicates
        ''' a list of CustomerCreditInfo entries. Code reading it should allow for that list being
        ''' empty or absent rather than assume at least one entry. The Action is under
        ''' ICustomerServiceBase, like the rest of this first group.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo
        
        ''' <summary>
        ''' Task form of GetCustomerCreditInfo. It shares that operation's Action pair, so both map
        ''' to one operation. Awaiting it yields the ResponseOfListOfCustomerCreditInfo, and faults
        ''' or timeouts are raised at the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse")>  _
        Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo)
        
        ''' <summary>
        ''' Sends an ApplicationUsageModel and receives the plain Response type, which
        ''' RetrySendInvoices also returns, rather than a FlagResponse. This is the last operation
        ''' whose Action is under ICustomerServiceBase. Every operation after it uses the
        ''' IIntegration prefix instead.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response
        
        ''' <summary>
        ''' Task form of AppendApplicationUsage with the identical Action and ReplyAction. There is
        ''' no cancellation parameter, so once started it runs until a reply, fault or timeout, or
        ''' until the channel is aborted.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse")>  _
        Function AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel) As System.Threading.Tasks.Task(Of Response)
        
        ''' <summary>
        ''' Alias is a Visual Basic keyword, which is why alias is written in brackets. The brackets
        ''' are only VB syntax, and the request element is still named alias. This is the first
        ''' operation whose Action is under IIntegration. The reply is a FlagResponse built from the
        ''' vknTckn and alias pair sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IIntegration/IsEInvoiceUserResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function IsEInvoiceUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of IsEInvoiceUser, sharing its Action pair. The [alias] parameter keeps its
        ''' brackets here too, for the same keyword reason, and travels as alias. Awaiting it yields
        ''' the FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IIntegration/IsEInvoiceUserResponse")>  _
        Function IsEInvoiceUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes a PagedQueryContext, so each reply is one page of a SystemUsersResponse. Sessions
        ''' are disallowed and the channel holds no cursor. Reading further means calling again with
        ''' a different PagedQueryContext, and each call stands alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/GetEInvoiceUsersResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetEInvoiceUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse
        
        ''' <summary>
        ''' Task form of GetEInvoiceUsers with the same Action pair. When pages are fetched with
        ''' this method, each page's task must be awaited before the next PagedQueryContext is sent,
        ''' if the caller needs the pages in order. Nothing in the contract orders concurrent calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/GetEInvoiceUsersResponse")>  _
        Function GetEInvoiceUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)
        
        ''' <summary>
        ''' Returns the same SystemUsersResponse type as GetEInvoiceUsers, so both listings can feed
        ''' one handler. Only the request differs: here it is a SystemUserFilterContext, serialized
        ''' into an element named context.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/FilterEInvoiceUsersResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function FilterEInvoiceUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse
        
        ''' <summary>
        ''' Task form of FilterEInvoiceUsers, matched by its identical Action and ReplyAction.
        ''' Awaiting it yields the SystemUsersResponse, and faults are raised at the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/FilterEInvoiceUsersResponse")>  _
        Function FilterEInvoiceUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)
        
        ''' <summary>
        ''' The spelling Aliasses appears in the method name, in the Action and in the ReplyAction.
        ''' The Action text is what selects the operation, so correcting the spelling here alone
        ''' would send a message the endpoint does not route to this operation. The reply is a
        ''' UserAliassesResponse for the vknTckn given.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse
        
        ''' <summary>
        ''' Task form of GetUserAliasses. It keeps the same spelling in its Action for the same
        ''' reason as the blocking method. Awaiting it yields the UserAliassesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)
        
        ''' <summary>
        ''' The whole XSLT travels as one string element named fileContent, next to an XsltViewType
        ''' that the XmlSerializer writes by member name. A large stylesheet makes a large message,
        ''' and the bindings' message size limits apply to it. GetXsltView takes the same
        ''' XsltViewType, and its reply is a StringElementResponse, not a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IIntegration/SetXsltViewResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SetXsltView(ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SetXsltView with the same Action pair. The fileContent string is serialized
        ''' into the request exactly as in the blocking call. Awaiting it yields the FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IIntegration/SetXsltViewResponse")>  _
        Function SetXsltViewAsync(ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes the same XsltViewType as SetXsltView and returns a StringElementResponse. That is
        ''' a different type from the StringResponse returned by GetSystemDateWithFormat and
        ''' GenerateDocumentUrl, so handlers written for one do not automatically accept the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IIntegration/GetXsltViewResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetXsltView(ByVal type As XsltViewType) As StringElementResponse
        
        ''' <summary>
        ''' Task form of GetXsltView, sharing its Action and ReplyAction. Awaiting it yields the
        ''' StringElementResponse or raises the fault that ended the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IIntegration/GetXsltViewResponse")>  _
        Function GetXsltViewAsync(ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse)
        
        ''' <summary>
        ''' Sends one InvoiceType object graph, written by the XmlSerializer into an element named
        ''' invoice, and returns a FlagResponse. Where an instance of a type from the known-type
        ''' list, such as AmountType or IdentifierType, sits in a member declared as another type,
        ''' that list is what lets the serializer write it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IIntegration/ValidateInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function ValidateInvoice(ByVal invoice As InvoiceType) As FlagResponse
        
        ''' <summary>
        ''' Task form of ValidateInvoice with the same Action pair. The entire InvoiceType graph is
        ''' serialized into the request as in the blocking call. The FlagResponse arrives when the
        ''' task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IIntegration/ValidateInvoiceResponse")>  _
        Function ValidateInvoiceAsync(ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes an InboxInvoiceQueryModel and returns an InvoicesResponse. That is the same reply
        ''' type GetOutboxInvoices uses, so inbox and outbox results can share handling code.
        ''' GetInboxInvoicesData accepts the same query model, so one query object can be sent to
        ''' both.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoices(ByVal query As InboxInvoiceQueryModel) As InvoicesResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoices, paired with it by the shared Action. Awaiting it yields
        ''' the InvoicesResponse, and faults and timeouts are raised at the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesResponse")>  _
        Function GetInboxInvoicesAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)
        
        ''' <summary>
        ''' Uses InboxInvoiceListQueryModel and InboxInvoiceListResponse, which are different types
        ''' from the InboxInvoiceQueryModel and InvoicesResponse of GetInboxInvoices. A query built
        ''' for one inbox listing cannot be passed to the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceListResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoiceList(ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceList with the identical Action pair. Awaiting it yields the
        ''' InboxInvoiceListResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceListResponse")>  _
        Function GetInboxInvoiceListAsync(ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse)
        
        ''' <summary>
        ''' Takes a single invoiceId string and returns an InvoiceResponse. GetOutboxInvoice returns
        ''' the same type, so the reply type alone does not show which side an invoice came from.
        ''' The operation that was called does.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoice(ByVal invoiceId As String) As InvoiceResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoice with the same Action and ReplyAction. Awaiting it yields
        ''' the InvoiceResponse for the invoiceId sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceResponse")>  _
        Function GetInboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)
        
        ''' <summary>
        ''' Accepts the same InboxInvoiceQueryModel as GetInboxInvoices but returns an
        ''' InvoicesDataResponse. The two calls can therefore share one query object and differ only
        ''' in what comes back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesDataResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoicesData(ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoicesData, sharing its Action pair. Awaiting it yields the
        ''' InvoicesDataResponse, and there is no cancellation parameter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesDataResponse")>  _
        Function GetInboxInvoicesDataAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)
        
        ''' <summary>
        ''' Returns an InvoiceDataResponse, the same type as GetInboxInvoicePdf,
        ''' GetOutboxInvoiceData and GetOutboxInvoicePdf. A handler for that type needs to know
        ''' which of these calls produced the reply before it decides what the content is.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceDataResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceData with the same Action pair. Awaiting it yields the
        ''' InvoiceDataResponse for the invoiceId sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceDataResponse")>  _
        Function GetInboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Takes an array of ids, written as repeated entries under an invoiceIds element, and
        ''' returns one InvoiceStatusResponse for the whole array. Checking many invoices in one
        ''' call saves a round trip per invoice. QueryOutboxInvoiceStatus has the same shape for the
        ''' other direction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatusResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueryInboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse
        
        ''' <summary>
        ''' Task form of QueryInboxInvoiceStatus with the identical Action pair. The whole
        ''' invoiceIds array goes in one request, and one InvoiceStatusResponse comes back when the
        ''' task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatusResponse")>  _
        Function QueryInboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)
        
        ''' <summary>
        ''' The parameter is named invoices but holds strings. SendInvoice's same-named parameter
        ''' holds InvoiceInfo objects instead, so a call meant for one cannot be passed to the
        ''' other. One FlagResponse comes back for the whole array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IIntegration/SetInvoicesTakenResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SetInvoicesTaken(ByVal invoices() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SetInvoicesTaken, sharing its Action pair. Awaiting it yields the single
        ''' FlagResponse for the array sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IIntegration/SetInvoicesTakenResponse")>  _
        Function SetInvoicesTakenAsync(ByVal invoices() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends an array of DocumentResponseInfo objects in one message and receives a single
        ''' FlagResponse. QueryDocumentResponseStatus later looks things up by invoiceIds strings,
        ''' not by DocumentResponseInfo objects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IIntegration/SendDocumentResponseResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SendDocumentResponse(ByVal responses() As DocumentResponseInfo) As FlagResponse
        
        ''' <summary>
        ''' Task form of SendDocumentResponse with the same Action pair. All DocumentResponseInfo
        ''' entries are serialized into one request, and the FlagResponse arrives when the task
        ''' completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IIntegration/SendDocumentResponseResponse")>  _
        Function SendDocumentResponseAsync(ByVal responses() As DocumentResponseInfo) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes invoiceIds strings and returns a DocumentResponseStatusResponse. The lookup key is
        ''' the invoice id, so callers need to keep the ids of the invoices they sent responses for
        ''' in order to query them here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryDocumentResponseStatusResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueryDocumentResponseStatus(ByVal invoiceIds() As String) As DocumentResponseStatusResponse
        
        ''' <summary>
        ''' Task form of QueryDocumentResponseStatus, sharing its Action and ReplyAction. Awaiting
        ''' it yields the DocumentResponseStatusResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryDocumentResponseStatusResponse")>  _
        Function QueryDocumentResponseStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse)
        
        ''' <summary>
        ''' Outbox listing takes an InvoiceQueryModel, while the inbox counterpart takes an
        ''' InboxInvoiceQueryModel. Because the two types differ, a query object cannot be reused
        ''' across directions, even though both return an InvoicesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoices(ByVal query As InvoiceQueryModel) As InvoicesResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoices with the same Action pair. Awaiting it yields the
        ''' InvoicesResponse, and faults are raised at the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesResponse")>  _
        Function GetOutboxInvoicesAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)
        
        ''' <summary>
        ''' Uses OutboxInvoiceListQueryModel and OutboxInvoiceListResponse, a pair of types separate
        ''' from the InvoiceQueryModel and InvoicesResponse of GetOutboxInvoices. It mirrors how
        ''' GetInboxInvoiceList stands apart from GetInboxInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceListResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoiceList(ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceList, sharing its Action pair. Awaiting it yields the
        ''' OutboxInvoiceListResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceListResponse")>  _
        Function GetOutboxInvoiceListAsync(ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse)
        
        ''' <summary>
        ''' Same signature as GetInboxInvoice: one invoiceId in, one InvoiceResponse out. The Action
        ''' alone decides which direction is searched, so calling the wrong one of the two compiles
        ''' cleanly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoice(ByVal invoiceId As String) As InvoiceResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoice with the identical Action pair. Awaiting it yields the
        ''' InvoiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponse")>  _
        Function GetOutboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)
        
        ''' <summary>
        ''' Takes the same InvoiceQueryModel as GetOutboxInvoices and returns an
        ''' InvoicesDataResponse, matching how GetInboxInvoicesData relates to GetInboxInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesDataResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoicesData(ByVal query As InvoiceQueryModel) As InvoicesDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicesData, sharing its Action pair. The InvoicesDataResponse
        ''' arrives when the task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesDataResponse")>  _
        Function GetOutboxInvoicesDataAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)
        
        ''' <summary>
        ''' One invoiceId in, one InvoiceDataResponse out, the same shape as GetInboxInvoiceData.
        ''' Only the Action decides the direction, so the compiler cannot catch a call made to the
        ''' wrong one of the pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceDataResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceData with the same Action pair. Awaiting it yields the
        ''' InvoiceDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceDataResponse")>  _
        Function GetOutboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' The outbox twin of QueryInboxInvoiceStatus: the same invoiceIds array and the same
        ''' InvoiceStatusResponse. Ids sent to the wrong one of the two are not caught by this
        ''' contract, because both signatures match.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatusResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueryOutboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse
        
        ''' <summary>
        ''' Task form of QueryOutboxInvoiceStatus, sharing its Action and ReplyAction. Awaiting it
        ''' yields the InvoiceStatusResponse for the whole array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatusResponse")>  _
        Function QueryOutboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)
        
        ''' <summary>
        ''' Unlike the status queries, this is a single operation rather than an inbox/outbox pair,
        ''' and it has no flag choosing a direction. It takes invoiceIds and returns an
        ''' InvoiceGtbInfoResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponsesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueryInvoiceGtbResponses(ByVal invoiceIds() As String) As InvoiceGtbInfoResponse
        
        ''' <summary>
        ''' Task form of QueryInvoiceGtbResponses with the identical Action pair. Awaiting it yields
        ''' the InvoiceGtbInfoResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponsesResponse")>  _
        Function QueryInvoiceGtbResponsesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse)
        
        ''' <summary>
        ''' Has exactly the same argument and reply types as SendInvoice: an InvoiceInfo array in,
        ''' an InvoiceIdentitiesResponse out. The Action alone decides between the two, so swapping
        ''' the calls compiles and runs but sends a different request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SaveAsDraft(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of SaveAsDraft, sharing its Action pair. Every InvoiceInfo in the array is
        ''' serialized into the one request, and the InvoiceIdentitiesResponse arrives when the task
        ''' completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Same parameter and reply types as SaveAsDraft and SubmitInvoicesBatch's invoices
        ''' argument. The whole InvoiceInfo array travels in one message, so message size grows with
        ''' the number and size of invoices and is subject to the bindings' limits.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IIntegration/SendInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SendInvoice(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of SendInvoice with the same Action pair. There is no cancellation parameter,
        ''' so once the request is sent, the call ends only with a reply, fault or timeout, or when
        ''' the channel is aborted.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IIntegration/SendInvoiceResponse")>  _
        Function SendInvoiceAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Carries its content in one BinaryRequestData object rather than an InvoiceInfo array.
        ''' Nothing in this contract compresses anything, so the content must already be in the form
        ''' this operation expects before the call. The reply is the same InvoiceIdentitiesResponse
        ''' that SaveAsDraft returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of CompressedSaveAsDraft, sharing its Action pair. Awaiting it yields the
        ''' InvoiceIdentitiesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' The BinaryRequestData counterpart of SendInvoice, with the same
        ''' InvoiceIdentitiesResponse reply. It differs from CompressedSaveAsDraft only by its
        ''' Action, so both accept the same argument type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IIntegration/CompressedSendInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CompressedSendInvoice(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of CompressedSendInvoice with the identical Action pair. The
        ''' InvoiceIdentitiesResponse arrives when the task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IIntegration/CompressedSendInvoiceResponse")>  _
        Function CompressedSendInvoiceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Takes only invoiceIds strings, so no invoice content travels with this request. One
        ''' FlagResponse comes back for the whole array. CancelDraft and MoveToDraftStatus have the
        ''' same signature and differ only by their Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDraft", ReplyAction:="http://tempuri.org/IIntegration/SendDraftResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SendDraft(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SendDraft, sharing its Action pair. Awaiting it yields the FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDraft", ReplyAction:="http://tempuri.org/IIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Same string-array-in, FlagResponse-out signature as SendDraft. A call meant for one and
        ''' sent to the other compiles and runs, so the method name chosen is the only thing that
        ''' decides what is requested.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IIntegration/CancelDraftResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CancelDraft(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of CancelDraft with the same Action and ReplyAction. Awaiting it yields the
        ''' FlagResponse for the ids sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' One invoiceId in, one InvoiceViewResponse out. GetOutboxInvoiceView and
        ''' GetOutboxInvoiceResponseView return the same type, so code displaying it can be shared
        ''' across all three calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceViewResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceView, sharing its Action pair. Awaiting it yields the
        ''' InvoiceViewResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceViewResponse")>  _
        Function GetInboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' The outbox twin of GetInboxInvoiceView, with the same signature and reply type. Only the
        ''' Action decides which side the invoiceId is looked up in.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceViewResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceView with the identical Action pair. Awaiting it yields the
        ''' InvoiceViewResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceViewResponse")>  _
        Function GetOutboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' Only an outbox form of this operation appears in the contract. It takes the same
        ''' invoiceId and returns the same InvoiceViewResponse as GetOutboxInvoiceView, so the two
        ''' are told apart only by their Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseViewResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoiceResponseView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceResponseView, sharing its Action pair. Awaiting it yields
        ''' the InvoiceViewResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseViewResponse")>  _
        Function GetOutboxInvoiceResponseViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' Returns an InvoiceStatusWithLogResponse for a whole array of ids. LogRecordItem is in
        ''' the known-type list, so the XmlSerializer can read LogRecordItem instances wherever a
        ''' reply declares a base or unrelated type in their place.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceStatusWithLogs with the same Action pair. Awaiting it yields
        ''' the InvoiceStatusWithLogResponse for all ids sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogsResponse")>  _
        Function GetInboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)
        
        ''' <summary>
        ''' The outbox twin of GetInboxInvoiceStatusWithLogs, with the same array parameter and the
        ''' same InvoiceStatusWithLogResponse. Only the Action tells the two apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceStatusWithLogs, sharing its Action pair. Awaiting it yields
        ''' the InvoiceStatusWithLogResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogsResponse")>  _
        Function GetOutboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)
        
        ''' <summary>
        ''' Takes invoiceIds and returns the plain Response type, like AppendApplicationUsage,
        ''' rather than the FlagResponse used by the other id-array operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IIntegration/RetrySendInvoicesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function RetrySendInvoices(ByVal invoiceIds() As String) As Response
        
        ''' <summary>
        ''' Task form of RetrySendInvoices with the identical Action pair. Awaiting it yields the
        ''' Response, and faults are raised at the await.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IIntegration/RetrySendInvoicesResponse")>  _
        Function RetrySendInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of Response)
        
        ''' <summary>
        ''' Sends invoiceIds and receives a CloneInvoiceServiceResponse, a reply type used by no
        ''' other operation in this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IIntegration/CloneInvoicesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CloneInvoices(ByVal invoiceIds() As String) As CloneInvoiceServiceResponse
        
        ''' <summary>
        ''' Task form of CloneInvoices, sharing its Action and ReplyAction. Awaiting it yields the
        ''' CloneInvoiceServiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IIntegration/CloneInvoicesResponse")>  _
        Function CloneInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse)
        
        ''' <summary>
        ''' Takes a whole EArchiveCancelInvoiceContext object in an element named request and
        ''' returns a FlagResponse. RecoverEArchiveCancel, by contrast, takes only a single
        ''' documentId string, so the two calls are not built from the same input.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IIntegration/CancelEArchiveInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function CancelEArchiveInvoice(ByVal request As EArchiveCancelInvoiceContext) As FlagResponse
        
        ''' <summary>
        ''' Task form of CancelEArchiveInvoice with the same Action pair. Awaiting it yields the
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IIntegration/CancelEArchiveInvoiceResponse")>  _
        Function CancelEArchiveInvoiceAsync(ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Returns an InvoiceDataResponse, so whatever holds the PDF comes back inside the SOAP
        ''' XML, and its size counts against the client binding's MaxReceivedMessageSize, which
        ''' defaults to 65,536 bytes. Byte arrays under the XmlSerializer are written as base64,
        ''' four characters for every three bytes: a 300,000-byte array becomes 400,000 characters.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicePdfResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoicePdf, sharing its Action pair. The same message size limit
        ''' applies, and an oversized reply surfaces as an exception when the task is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicePdfResponse")>  _
        Function GetInboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' The outbox twin of GetInboxInvoicePdf, with the same invoiceId and the same
        ''' InvoiceDataResponse. The base64 growth and message size limit noted there apply equally
        ''' here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicePdfResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetOutboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicePdf with the identical Action pair. Awaiting it yields the
        ''' InvoiceDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicePdfResponse")>  _
        Function GetOutboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Sends the ids and two Booleans, written as true or false, so there are four combinations
        ''' of isInbox and isArchived. The contract does not check that isInbox matches the ids
        ''' given. A mismatch is sent as is, and the single FlagResponse covers the whole array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatusResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function ChangeInvoiceArchiveStatus(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse
        
        ''' <summary>
        ''' Task form of ChangeInvoiceArchiveStatus, sharing its Action pair. Awaiting it yields the
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatusResponse")>  _
        Function ChangeInvoiceArchiveStatusAsync(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends an AliasType value, written by member name, and returns a ByteArrayResponse. This
        ''' contract does not describe the content of the bytes, so decompressing and parsing them
        ''' is up to calling code.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetSystemUsersCompressedList(ByVal type As AliasType) As ByteArrayResponse
        
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedList with the same Action pair. Awaiting it yields
        ''' the ByteArrayResponse. The payload sits in one message, so the client's message size
        ''' limit applies to it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListResponse")>  _
        Function GetSystemUsersCompressedListAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)
        
        ''' <summary>
        ''' Has exactly the same AliasType parameter and ByteArrayResponse reply as
        ''' GetSystemUsersCompressedList. Only the Action differs, so the compiler cannot catch a
        ''' call made to the wrong one of the two.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOldResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetSystemUsersCompressedListOld(ByVal type As AliasType) As ByteArrayResponse
        
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedListOld, sharing its Action and ReplyAction.
        ''' Awaiting it yields the ByteArrayResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOldResponse")>  _
        Function GetSystemUsersCompressedListOldAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)
        
        ''' <summary>
        ''' Takes a FileUploadRequest in an element named request and returns a
        ''' StringElementResponse, the same reply type as GetXsltView. Whatever file content
        ''' FileUploadRequest carries travels inside the one message and is subject to its size
        ''' limits.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IIntegration/ImportExistingInvoiceResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function ImportExistingInvoice(ByVal request As FileUploadRequest) As StringElementResponse
        
        ''' <summary>
        ''' Task form of ImportExistingInvoice with the same Action pair. Awaiting it yields the
        ''' StringElementResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IIntegration/ImportExistingInvoiceResponse")>  _
        Function ImportExistingInvoiceAsync(ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse)
        
        ''' <summary>
        ''' Sends a QueueInvoiceNotificationRequest and returns a FlagResponse. No other operation
        ''' in this contract takes that request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceNotificationResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueueInvoiceNotification(ByVal request As QueueInvoiceNotificationRequest) As FlagResponse
        
        ''' <summary>
        ''' Task form of QueueInvoiceNotification, sharing its Action pair. Awaiting it yields the
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceNotificationResponse")>  _
        Function QueueInvoiceNotificationAsync(ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Unlike the Inbox and Outbox method pairs, this single operation takes an isInbox Boolean
        ''' next to the invoiceId, so the caller picks the side by value rather than by method. The
        ''' reply is an EnvelopeResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IIntegration/GetInvoiceEnvelopeResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetInvoiceEnvelope(ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse
        
        ''' <summary>
        ''' Task form of GetInvoiceEnvelope with the identical Action pair. Awaiting it yields the
        ''' EnvelopeResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IIntegration/GetInvoiceEnvelopeResponse")>  _
        Function GetInvoiceEnvelopeAsync(ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)
        
        ''' <summary>
        ''' Takes no arguments and returns a FlagResponse. Getting any reply at all shows that the
        ''' address, binding, security settings and contract match the endpoint, because a mismatch
        ''' in any of them ends the call with an exception instead.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TestConnection", ReplyAction:="http://tempuri.org/IIntegration/TestConnectionResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function TestConnection() As FlagResponse
        
        ''' <summary>
        ''' Task form of TestConnection, sharing its Action pair. A connection or configuration
        ''' failure is raised as an exception when the task is awaited, not when the method is
        ''' called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TestConnection", ReplyAction:="http://tempuri.org/IIntegration/TestConnectionResponse")>  _
        Function TestConnectionAsync() As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' The XmlSerializer writes each Date as an xs:dateTime: with an offset for Local values,
        ''' with Z for Utc, and with no zone for Unspecified. The same clock time can therefore name
        ''' different instants depending on how the Date was built. Nothing here rejects an endDate
        ''' earlier than startDate. periodFormat is written by its enum member name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IIntegration/GetSummaryReportResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function GetSummaryReport(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse
        
        ''' <summary>
        ''' Task form of GetSummaryReport with the same Action pair. The startDate and endDate are
        ''' serialized with the same Kind-dependent zone rules as in the blocking call. Awaiting it
        ''' yields the SummaryReportResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IIntegration/GetSummaryReportResponse")>  _
        Function GetSummaryReportAsync(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse)
        
        ''' <summary>
        ''' Takes no arguments, so the ResponseOfWhoAmIInfo can depend only on what the message
        ''' headers and transport carry. It is the IIntegration counterpart to UserInfoWithNoCheck
        ''' in having an empty request body.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IIntegration/WhoAmIResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function WhoAmI() As ResponseOfWhoAmIInfo
        
        ''' <summary>
        ''' Task form of WhoAmI, sharing its Action pair. Awaiting it yields the
        ''' ResponseOfWhoAmIInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IIntegration/WhoAmIResponse")>  _
        Function WhoAmIAsync() As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo)
        
        ''' <summary>
        ''' Has the same invoiceIds-in, FlagResponse-out signature as SendDraft and CancelDraft. The
        ''' Action alone selects this operation, so the compiler cannot tell these calls apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function MoveToDraftStatus(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of MoveToDraftStatus with the identical Action pair. Awaiting it yields the
        ''' FlagResponse for the whole array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends an array of invoiceIds together with a single targetBranchAlias string, so every
        ''' id in one call goes to the same alias. Moving ids to different aliases takes separate
        ''' calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranchResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function TransferInboxInvoiceToAnotherBranch(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of TransferInboxInvoiceToAnotherBranch, sharing its Action pair. Awaiting it
        ''' yields the FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranchResponse")>  _
        Function TransferInboxInvoiceToAnotherBranchAsync(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes one documentId string, not an array and not the EArchiveCancelInvoiceContext used
        ''' by CancelEArchiveInvoice. Handling several documents therefore means one call each.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IIntegration/RecoverEArchiveCancelResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function RecoverEArchiveCancel(ByVal documentId As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of RecoverEArchiveCancel with the same Action pair. Several of these can be
        ''' started and awaited together, since the contract holds no session state between calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IIntegration/RecoverEArchiveCancelResponse")>  _
        Function RecoverEArchiveCancelAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes many documentIds plus an InvoiceStatus enum written by member name. The reply
        ''' type, ResponseOfOutboxInvoiceListItem, is named for a single OutboxInvoiceListItem. The
        ''' Advanced form, by contrast, returns ResponseOfListOfOutboxInvoiceListItem.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatches", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueueInvoiceFromDespatches(ByVal documentIds() As String, ByVal status As InvoiceStatus) As ResponseOfOutboxInvoiceListItem
        
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatches, sharing its Action and ReplyAction. Awaiting it
        ''' yields the ResponseOfOutboxInvoiceListItem.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatches", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesResponse")>  _
        Function QueueInvoiceFromDespatchesAsync(ByVal documentIds() As String, ByVal status As InvoiceStatus) As System.Threading.Tasks.Task(Of ResponseOfOutboxInvoiceListItem)
        
        ''' <summary>
        ''' Takes all its input in one DespatchToInvoiceConversionRequest object instead of separate
        ''' ids and a status. Its reply type is named for a list of OutboxInvoiceListItem entries,
        ''' which code reading it should allow to be empty.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvanced", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvancedResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function QueueInvoiceFromDespatchesAdvanced(ByVal request As DespatchToInvoiceConversionRequest) As ResponseOfListOfOutboxInvoiceListItem
        
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatchesAdvanced with the identical Action pair. Awaiting
        ''' it yields the ResponseOfListOfOutboxInvoiceListItem.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvanced", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvancedResponse")>  _
        Function QueueInvoiceFromDespatchesAdvancedAsync(ByVal request As DespatchToInvoiceConversionRequest) As System.Threading.Tasks.Task(Of ResponseOfListOfOutboxInvoiceListItem)
        
        ''' <summary>
        ''' Takes the same InvoiceInfo array as SaveAsDraft and SendInvoice, plus an
        ''' InvoicesBatchSubmitType written by member name. That parameter is named action but
        ''' travels in the body and has nothing to do with the SOAP Action header, which is the same
        ''' for every call of this operation. The reply is an InvoiceBatchOperationResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SubmitInvoicesBatch", ReplyAction:="http://tempuri.org/IIntegration/SubmitInvoicesBatchResponse"),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(LogRecordItem)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(InvoiceListItemBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(QuantityType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AmountType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(BinaryObjectType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(MeasureType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(NumericType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TextType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(CodeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TimeType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(DateType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IndicatorType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(IdentifierType)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(ServisSonuc)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
         System.ServiceModel.XmlSerializerFormatAttribute()>  _
        Function SubmitInvoicesBatch(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As InvoiceBatchOperationResponse
        
        ''' <summary>
        ''' Task form of SubmitInvoicesBatch, sharing its Action pair. The whole invoices array and
        ''' the action value are serialized into one request. Awaiting it yields the
        ''' InvoiceBatchOperationResponse or raises the fault or timeout that ended the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SubmitInvoicesBatch", ReplyAction:="http://tempuri.org/IIntegration/SubmitInvoicesBatchResponse")>  _
        Function SubmitInvoicesBatchAsync(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As System.Threading.Tasks.Task(Of InvoiceBatchOperationResponse)
    End Interface
End Namespace
