Namespace UyumsoftAdisyon
    
    ''' <summary>
    ''' Defines the WCF client contract for the guest-check service, declaring each operation twice:
    ''' a blocking form and a Task-returning form that WCF maps to the same SOAP action. Calls go
    ''' out through a channel or proxy built on this interface. The server picks its handler by each
    ''' operation's Action string, and the actions here fall under two prefixes: general customer
    ''' operations first, guest-check operations after them. SessionMode.NotAllowed keeps every call
    ''' independent, so the channel enforces no call order. Endpoint settings in configuration must
    ''' name the ConfigurationName given here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftAdisyon.IGuestCheckIntegration", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)>  _
    Public Interface IGuestCheckIntegration
        
        ''' <summary>
        ''' Takes no arguments and returns the server's date wrapped in a DateResponse, so the
        ''' caller reads the value out of the response rather than getting a bare DateTime.
        ''' XmlSerializerFormat makes WCF use XmlSerializer for this operation's body. The
        ''' ServiceKnownType list names the types that may appear on the wire where a base type is
        ''' declared, and a type missing from it cannot be read or written in that position. The
        ''' same list repeats on every blocking operation below, so a new type must be added to each
        ''' of them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemDate() As DateResponse
        
        ''' <summary>
        ''' Task form of GetSystemDate. WCF pairs it with the blocking form by name and treats the
        ''' two as one operation, so its Action and ReplyAction must stay identical to the ones
        ''' above, and the serializer and known-type settings declared there govern this call too. A
        ''' fault or communication failure surfaces as an exception when the task is awaited, not at
        ''' the call itself.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse")>  _
        Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse)
        
        ''' <summary>
        ''' Sends a single format string and returns the server date as text inside a
        ''' StringResponse; the server, not this code, decides how the pattern is read. The
        ''' parameter name format becomes the element name in the request body, so renaming it here
        ''' changes the message, and the server would no longer find the value. GenerateDocumentUrl
        ''' returns the same wrapper type, so code that unpacks a StringResponse can serve both
        ''' calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse
        
        ''' <summary>
        ''' Awaitable form of GetSystemDateWithFormat. It carries the same format argument under the
        ''' same name and completes with the StringResponse. Its action strings must match the
        ''' blocking declaration for WCF to treat the two as one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Sends one DocumentAccessInfo object and receives a StringResponse, so the URL comes back
        ''' as text the caller must unwrap and check, not as a Uri. The whole request is one complex
        ''' parameter, so adding public members to DocumentAccessInfo changes what XmlSerializer
        ''' writes without touching this signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse
        
        ''' <summary>
        ''' Task form of GenerateDocumentUrl. The task finishes when the reply arrives, and a
        ''' service fault is raised when it is awaited, so the await, not this call, is where errors
        ''' must be caught.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Posts a ProductInformationRequest and receives only a FlagResponse, with no product data
        ''' in this reply. SendDraft, CancelDraft, CancelGuestCheck and ChangeIsArchiveStatus also
        ''' return FlagResponse, so one handler can check the outcome of all these calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse
        
        ''' <summary>
        ''' Awaitable counterpart of RequestProductInformation, with the same request type and the
        ''' same action pair. The FlagResponse is available only once the task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Exchanges a TokenRequest for a TokenResponse. Because the contract forbids sessions, the
        ''' channel keeps nothing between calls, and the caller must store whatever the response
        ''' holds if later calls are to use it. RefreshAccessToken returns the same TokenResponse
        ''' type, so the code that stores the result can handle both paths.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse
        
        ''' <summary>
        ''' Task form of GetAccessToken. Callers that await it must still keep the returned
        ''' TokenResponse themselves, since nothing on this interface holds it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse")>  _
        Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Sends a TokenRefreshRequest and returns a new TokenResponse, the same type
        ''' GetAccessToken yields. The parameter is named refreshToken although it carries the whole
        ''' request object, and that name is the element name on the wire, so it must stay unchanged
        ''' for the server to bind it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse
        
        ''' <summary>
        ''' Awaitable form of RefreshAccessToken. It keeps the refreshToken parameter name and the
        ''' action pair identical to the blocking declaration.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse")>  _
        Function RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Takes no arguments, so the request body carries no input of its own. It returns a
        ''' UserVerificationInfoResult instead of one of the Response-named wrappers the other
        ''' operations use, so callers read the outcome through that type's own members.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function UserInfoWithNoCheck() As UserVerificationInfoResult
        
        ''' <summary>
        ''' Task version of UserInfoWithNoCheck. Like the blocking form, it sends an empty body and
        ''' completes with a UserVerificationInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse")>  _
        Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult)
        
        ''' <summary>
        ''' Sends the vknTckn string together with a queryType of type QueryType, and both go into
        ''' the request body under exactly these parameter names. The result comes back in a
        ''' ResponseOfTurmobResponse, which the caller unwraps before reading the address. The
        ''' identifier is passed as a plain string, and nothing on this interface checks its format
        ''' before it is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse
        
        ''' <summary>
        ''' Awaitable form of TryToGetAddressFromVknTckn. Both arguments keep their names and order,
        ''' since they map to elements of the same request message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse")>  _
        Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType) As System.Threading.Tasks.Task(Of ResponseOfTurmobResponse)
        
        ''' <summary>
        ''' Takes no arguments and returns a ResponseOfListOfCustomerCreditInfo, so one reply can
        ''' carry several credit entries at once, and nothing in the request narrows which ones come
        ''' back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo
        
        ''' <summary>
        ''' Task form of GetCustomerCreditInfo, completing with the same list-carrying response once
        ''' the reply has been read.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse")>  _
        Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo)
        
        ''' <summary>
        ''' Sends an ApplicationUsageModel and returns the plain Response type, which no other
        ''' operation in this contract returns. It is the last operation whose Action uses the
        ''' ICustomerServiceBase prefix; the operations after it use the IGuestCheckIntegration
        ''' prefix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response
        
        ''' <summary>
        ''' Awaitable form of AppendApplicationUsage, with the same model parameter and action
        ''' strings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse")>  _
        Function AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel) As System.Threading.Tasks.Task(Of Response)
        
        ''' <summary>
        ''' Submits one or more GuestCheckInfo objects in a single call and returns a
        ''' GuestCheckIdentityResponse. SaveAsDraft has exactly the same parameter and return types,
        ''' so the Action string alone tells the server to submit rather than store a draft. Copying
        ''' a declaration between the two without changing the Action would change what happens to
        ''' the checks, and the compiler would not notice. The blocking call holds the calling
        ''' thread until the reply arrives or the binding's timeout expires.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SendGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SendGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SendGuestCheck(ByVal guestChecks() As GuestCheckInfo) As GuestCheckIdentityResponse
        
        ''' <summary>
        ''' Task form of SendGuestCheck. The whole array goes out in one message, so the task
        ''' completes once for the batch, not once per check.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SendGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SendGuestCheckResponse")>  _
        Function SendGuestCheckAsync(ByVal guestChecks() As GuestCheckInfo) As System.Threading.Tasks.Task(Of GuestCheckIdentityResponse)
        
        ''' <summary>
        ''' Stores the given checks as drafts and returns a GuestCheckIdentityResponse, the same
        ''' type SendGuestCheck returns, so one routine can read both replies. SendDraft and
        ''' CancelDraft, by contrast, take only string document ids and no check content.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SaveAsDraft(ByVal guestChecks() As GuestCheckInfo) As GuestCheckIdentityResponse
        
        ''' <summary>
        ''' Awaitable form of SaveAsDraft, with the same array parameter and action pair as the
        ''' blocking declaration.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal guestChecks() As GuestCheckInfo) As System.Threading.Tasks.Task(Of GuestCheckIdentityResponse)
        
        ''' <summary>
        ''' Takes an array of document ids and returns a single FlagResponse for the whole array.
        ''' CancelDraft has exactly this signature, so again only the Action string tells the server
        ''' whether to send or to cancel.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SendDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SendDraft(ByVal documentIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SendDraft. The documentIds array is sent in one request message, and the
        ''' one FlagResponse arrives when the task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/SendDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends only an array of document ids, with no other context, and gets one FlagResponse
        ''' back for the whole array. CancelGuestCheck, by contrast, takes a
        ''' GuestCheckCancellationContext object instead of plain ids.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CancelDraft(ByVal documentIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Awaitable form of CancelDraft. A service fault surfaces as an exception at the await, so
        ''' the caller handles failure there rather than at the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Asks for the HTML view of one check by its documentId and returns a
        ''' ResponseOfHtmlViewResult. It takes a single id, not an array, so viewing several checks
        ''' means one round trip per check.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetHtmlViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetHtmlView(ByVal documentId As String) As ResponseOfHtmlViewResult
        
        ''' <summary>
        ''' Task form of GetHtmlView, making one request per document id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetHtmlViewResponse")>  _
        Function GetHtmlViewAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of ResponseOfHtmlViewResult)
        
        ''' <summary>
        ''' Fetches one check by documentId and returns a GuestCheckInfoResponse. That is a
        ''' different type from the GuestCheckDataResponse returned by GetGuestCheckData and
        ''' GetPdfView, so these reads cannot share one result handler.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetGuestCheck(ByVal documentId As String) As GuestCheckInfoResponse
        
        ''' <summary>
        ''' Awaitable form of GetGuestCheck, with the same single documentId argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckResponse")>  _
        Function GetGuestCheckAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckInfoResponse)
        
        ''' <summary>
        ''' Asks for the PDF view of one check and returns a GuestCheckDataResponse, the same type
        ''' GetGuestCheckData returns. Only the Action string decides which of the two the server
        ''' produces, so the caller must know which operation it called before reading the returned
        ''' data.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetPdfViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetPdfView(ByVal documentId As String) As GuestCheckDataResponse
        
        ''' <summary>
        ''' Task form of GetPdfView. Its return type matches GetGuestCheckDataAsync, so calling one
        ''' in place of the other would still compile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetPdfViewResponse")>  _
        Function GetPdfViewAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckDataResponse)
        
        ''' <summary>
        ''' Reads data for one check by documentId into a GuestCheckDataResponse. Its signature is
        ''' identical to GetPdfView's, so only the Action string separates the two on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckData", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetGuestCheckData(ByVal documentId As String) As GuestCheckDataResponse
        
        ''' <summary>
        ''' Awaitable form of GetGuestCheckData, sharing its action pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckData", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/GetGuestCheckDataResponse")>  _
        Function GetGuestCheckDataAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckDataResponse)
        
        ''' <summary>
        ''' Cancels a check through a GuestCheckCancellationContext rather than a bare id, so
        ''' whatever else the cancellation needs travels inside that object's serialized members.
        ''' Like the draft operations, it returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CancelGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CancelGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CancelGuestCheck(ByVal cancellationContext As GuestCheckCancellationContext) As FlagResponse
        
        ''' <summary>
        ''' Task form of CancelGuestCheck. It sends the whole cancellation context as one request
        ''' body.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CancelGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CancelGuestCheckResponse")>  _
        Function CancelGuestCheckAsync(ByVal cancellationContext As GuestCheckCancellationContext) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Looks up status for several checks at once from an array of document ids and returns a
        ''' list-shaped ResponseOfListOfGuestCheckStatusInfo. QueryGuestCheckStatusWithLogs takes
        ''' the same input but returns a different element type, so switching between them means
        ''' changing the code that reads the reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatus", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryGuestCheckStatus(ByVal documentIds() As String) As ResponseOfListOfGuestCheckStatusInfo
        
        ''' <summary>
        ''' Awaitable form of QueryGuestCheckStatus. One call covers the whole id array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatus", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusResponse")>  _
        Function QueryGuestCheckStatusAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of ResponseOfListOfGuestCheckStatusInfo)
        
        ''' <summary>
        ''' Sends a PagedGuestCheckFilterContext and returns a ResponseOfPagedResponseOfGuestCheck.
        ''' Unlike the id-based queries, the selection is described by the context object rather
        ''' than by listing document ids.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckList", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryGuestCheckList(ByVal context As PagedGuestCheckFilterContext) As ResponseOfPagedResponseOfGuestCheck
        
        ''' <summary>
        ''' Task form of QueryGuestCheckList, with the same filter context argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckList", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckListResponse")>  _
        Function QueryGuestCheckListAsync(ByVal context As PagedGuestCheckFilterContext) As System.Threading.Tasks.Task(Of ResponseOfPagedResponseOfGuestCheck)
        
        ''' <summary>
        ''' Takes the same document-id array as QueryGuestCheckStatus but returns a
        ''' ResponseOfListOfGuestCheckStatusWithLogInfo, so its reply must be read through that
        ''' different element type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusWithLogs", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryGuestCheckStatusWithLogs(ByVal documentIds() As String) As ResponseOfListOfGuestCheckStatusWithLogInfo
        
        ''' <summary>
        ''' Awaitable form of QueryGuestCheckStatusWithLogs, sharing its action pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusWithLogs", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/QueryGuestCheckStatusWithLogsResponse")>  _
        Function QueryGuestCheckStatusWithLogsAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of ResponseOfListOfGuestCheckStatusWithLogInfo)
        
        ''' <summary>
        ''' Applies one isArchive value to every id in documentIds. There is no per-id flag, so
        ''' setting some checks to True and others to False takes two calls. Passing False sends the
        ''' same operation with the flag cleared, so this one operation covers both directions. It
        ''' returns a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/ChangeIsArchiveStatus", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/ChangeIsArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function ChangeIsArchiveStatus(ByVal documentIds() As String, ByVal isArchive As Boolean) As FlagResponse
        
        ''' <summary>
        ''' Task form of ChangeIsArchiveStatus. The array and the Boolean travel together in one
        ''' message, in this parameter order and under these names.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/ChangeIsArchiveStatus", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/ChangeIsArchiveStatusResponse")>  _
        Function ChangeIsArchiveStatusAsync(ByVal documentIds() As String, ByVal isArchive As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Clones one check by documentId, with createNewId sent as a Boolean element in the
        ''' request, and returns a ResponseOfClonedGuestCheckInfo. The id is a single string, so
        ''' each call clones only one check.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CloneGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CloneGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(WhoAmIInfo)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CloneGuestCheck(ByVal documentId As String, ByVal createNewId As Boolean) As ResponseOfClonedGuestCheckInfo
        
        ''' <summary>
        ''' Awaitable form of CloneGuestCheck, the last operation of the contract. It keeps both
        ''' parameters and the action pair of the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IGuestCheckIntegration/CloneGuestCheck", ReplyAction:="http://tempuri.org/IGuestCheckIntegration/CloneGuestCheckResponse")>  _
        Function CloneGuestCheckAsync(ByVal documentId As String, ByVal createNewId As Boolean) As System.Threading.Tasks.Task(Of ResponseOfClonedGuestCheckInfo)
        
    End Interface
    
End Namespace
