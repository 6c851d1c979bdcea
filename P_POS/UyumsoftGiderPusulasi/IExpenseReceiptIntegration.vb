Option Strict Off
Option Explicit On

Imports System.ServiceModel

Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' Declares the contract a WCF client uses to reach the expense receipt service: each call on a
    ''' channel or client built from it becomes a SOAP request whose Action header selects the
    ''' server operation, and the reply, matched by its ReplyAction, is read back into the declared
    ''' response type. Every operation appears three times, as a blocking method and as a Begin/End
    ''' pair that reuse its Action strings, so all three reach one server operation.
    ''' SessionMode.NotAllowed keeps every call independent, so any order, such as saving a draft
    ''' before sending it, is the caller's job. An endpoint in configuration must name the
    ''' ConfigurationName string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftGiderPusulasi.IExpenseReceiptIntegration", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)>  _
    Public Interface IExpenseReceiptIntegration
        
        ''' <summary>
        ''' Blocking call that returns the service's current date in a DateResponse.
        ''' XmlSerializerFormat makes this operation use XmlSerializer instead of the data contract
        ''' serializer, so the proxy types it touches are read and written through public members
        ''' and XML attributes. The ServiceKnownType list registers types that may appear where a
        ''' base or looser type is declared. The same list sits on every synchronous operation here,
        ''' so a new derived type has to be added to each list or the operations that lack it cannot
        ''' serialize it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Starts the GetSystemDate exchange without blocking the caller. AsyncPattern:=True and
        ''' the identical Action and ReplyAction join this method, the blocking one and
        ''' EndGetSystemDate into a single operation. The returned IAsyncResult hands asyncState
        ''' back through its AsyncState property, and callback runs once the reply or a failure is
        ''' in. The caller must then pass that same IAsyncResult to EndGetSystemDate to get the
        ''' result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse")>  _
        Function BeginGetSystemDate(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Completes a BeginGetSystemDate call. It waits if the reply has not yet arrived, returns
        ''' the DateResponse, and rethrows any fault or communication error raised during the
        ''' exchange. It carries no attribute because WCF pairs End methods with their Begin methods
        ''' by name, so renaming one without the other breaks the pair.
        ''' </summary>
        Function EndGetSystemDate(ByVal result As System.IAsyncResult) As DateResponse
        
        ''' <summary>
        ''' Sends the format string with the request and gets text back in a StringResponse instead
        ''' of a DateResponse, so the caller has no DateTime value to compute with and how the
        ''' string is applied is up to the server. Like every operation from GetSystemDate through
        ''' AppendApplicationUsage, its Action names the ICustomerServiceBase contract rather than
        ''' IExpenseReceiptIntegration. The server dispatches on that exact string, so it must stay
        ''' as written even though the method sits on this interface.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' The format argument is supplied here, at the start, together with callback and
        ''' asyncState. The Action and ReplyAction must stay character for character the same as on
        ''' GetSystemDateWithFormat, or the three methods are no longer treated as one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse")>  _
        Function BeginGetSystemDateWithFormat(ByVal format As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the StringResponse for the matching Begin call. Passing an IAsyncResult that
        ''' came from a different Begin method is an error, because each End method only accepts the
        ''' result of its own pair.
        ''' </summary>
        Function EndGetSystemDateWithFormat(ByVal result As System.IAsyncResult) As StringResponse
        
        ''' <summary>
        ''' Sends a whole DocumentAccessInfo object and gets a single string back in a
        ''' StringResponse, so whatever the server produces arrives as plain text for the caller to
        ''' open or pass on. Members of DocumentAccessInfo that are left unset are written by
        ''' XmlSerializer rules: null references are omitted and value types go out as their
        ''' defaults. A zero or empty member therefore reaches the server as a real value, not as a
        ''' missing one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Non-blocking form of GenerateDocumentUrl. The DocumentAccessInfo is passed at the start.
        ''' Until the matching End call has returned, the caller should not change that object,
        ''' since the exchange it belongs to may still be in progress.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse")>  _
        Function BeginGenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Yields the StringResponse of the matching BeginGenerateDocumentUrl call, and rethrows
        ''' here any error from that exchange rather than in the callback.
        ''' </summary>
        Function EndGenerateDocumentUrl(ByVal result As System.IAsyncResult) As StringResponse
        
        ''' <summary>
        ''' Sends a ProductInformationRequest and receives a FlagResponse. That is the same reply
        ''' type SendDraft, CancelDraft and CancelExpenseReceipt return, so one piece of caller code
        ''' can read all four outcomes. The request object is the whole body; this contract adds no
        ''' other argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Starts RequestProductInformation asynchronously. The callback fires on completion
        ''' whether the call succeeded or failed, so only the End call tells which.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse")>  _
        Function BeginRequestProductInformation(ByVal request As ProductInformationRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Finishes RequestProductInformation and returns its FlagResponse. A fault sent by the
        ''' server surfaces here as an exception, not as a flag value.
        ''' </summary>
        Function EndRequestProductInformation(ByVal result As System.IAsyncResult) As FlagResponse
        
        ''' <summary>
        ''' Exchanges a TokenRequest for a TokenResponse. RefreshAccessToken returns the same
        ''' TokenResponse type, so code that stores or reads the token does not need to know which
        ''' of the two calls produced it. Because the contract is sessionless, nothing received here
        ''' is kept on the channel by these methods.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Asynchronous start of GetAccessToken. The TokenRequest is supplied here, and asyncState
        ''' can carry whatever the callback needs to store the token once EndGetAccessToken returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse")>  _
        Function BeginGetAccessToken(ByVal request As TokenRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the TokenResponse of the matching BeginGetAccessToken call, or throws the error
        ''' that ended it.
        ''' </summary>
        Function EndGetAccessToken(ByVal result As System.IAsyncResult) As TokenResponse
        
        ''' <summary>
        ''' The parameter is named refreshToken, but it carries a whole TokenRefreshRequest. With
        ''' this serializer the parameter name becomes the element name in the request body, so
        ''' renaming the parameter changes the message the server receives, even though the VB code
        ''' would still compile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Starts RefreshAccessToken without blocking. Its parameter name must match the one on the
        ''' synchronous method, since both describe the same message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse")>  _
        Function BeginRefreshAccessToken(ByVal refreshToken As TokenRefreshRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Completes the refresh and returns the new TokenResponse. An exception here means no new
        ''' token was received.
        ''' </summary>
        Function EndRefreshAccessToken(ByVal result As System.IAsyncResult) As TokenResponse
        
        ''' <summary>
        ''' Takes no arguments, so the request body holds only the operation wrapper. Any identity
        ''' the server uses to answer can only come from the channel or its headers, not from this
        ''' call. The reply is a UserVerificationInfoResult rather than one of the Response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Begins UserInfoWithNoCheck. Only callback and asyncState are passed, because the
        ''' operation itself has no inputs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse")>  _
        Function BeginUserInfoWithNoCheck(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the UserVerificationInfoResult for the matching Begin call.
        ''' </summary>
        Function EndUserInfoWithNoCheck(ByVal result As System.IAsyncResult) As UserVerificationInfoResult
        
        ''' <summary>
        ''' Passes the vknTckn string exactly as given, along with a QueryType. The client does no
        ''' checking, so an empty or badly formed string is still sent, and any rejection comes back
        ''' from the server inside the ResponseOfTurmobResponse or as a fault. XmlSerializer writes
        ''' an enum by member name, so a QueryType produced by casting an integer that matches no
        ''' member throws while the request is being built, before anything is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Asynchronous form of TryToGetAddressFromVknTckn, taking vknTckn and queryType in the
        ''' same order as the blocking method. Because QueryType is written by name, an undefined
        ''' value can fail here or at End, depending on when the request is serialized.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse")>  _
        Function BeginTryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ResponseOfTurmobResponse of the matching call, or rethrows the error that
        ''' stopped it, including a serialization failure of the request.
        ''' </summary>
        Function EndTryToGetAddressFromVknTckn(ByVal result As System.IAsyncResult) As ResponseOfTurmobResponse
        
        ''' <summary>
        ''' Takes no arguments and returns a list wrapper. When XmlSerializer reads the reply, a
        ''' list element that is absent becomes Nothing, while an empty element becomes a list of
        ''' zero items. Callers must handle both cases before they count or loop over the result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Starts GetCustomerCreditInfo. It takes no input beyond callback and asyncState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse")>  _
        Function BeginGetCustomerCreditInfo(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Finishes GetCustomerCreditInfo. The list inside the returned wrapper may be Nothing or
        ''' empty, as noted on the blocking method.
        ''' </summary>
        Function EndGetCustomerCreditInfo(ByVal result As System.IAsyncResult) As ResponseOfListOfCustomerCreditInfo
        
        ''' <summary>
        ''' Sends an ApplicationUsageModel and is the only operation here whose reply is the plain
        ''' Response type. Its Action is the last one that names ICustomerServiceBase; every
        ''' operation after it uses the IExpenseReceiptIntegration action names.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Non-blocking AppendApplicationUsage. A caller that ignores the outcome must still call
        ''' EndAppendApplicationUsage, because that End call is where errors surface and where the
        ''' asynchronous call is completed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse")>  _
        Function BeginAppendApplicationUsage(ByVal model As ApplicationUsageModel, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the plain Response for the matching Begin call.
        ''' </summary>
        Function EndAppendApplicationUsage(ByVal result As System.IAsyncResult) As Response
        
        ''' <summary>
        ''' Takes an array of ExpenseReceiptInfo, so several receipts travel in one request and a
        ''' single ExpenseReceiptIdentityResponse answers for the whole batch. SaveAsDraft has the
        ''' identical signature and return type, so swapping the two compiles without complaint but
        ''' sends receipts instead of drafting them. XmlSerializer omits a Nothing array but writes
        ''' an empty array as an empty element; how the server treats either is up to it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/SendExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendExpenseReceiptResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function SendExpenseReceipt(ByVal expenseReceipts() As ExpenseReceiptInfo) As ExpenseReceiptIdentityResponse
        
        ''' <summary>
        ''' Asynchronous start of SendExpenseReceipt. The receipts array is handed over here, and
        ''' the caller should leave its elements unchanged until EndSendExpenseReceipt returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/SendExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendExpenseReceiptResponse")>  _
        Function BeginSendExpenseReceipt(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ExpenseReceiptIdentityResponse for the batch sent by the matching Begin
        ''' call, or rethrows its failure.
        ''' </summary>
        Function EndSendExpenseReceipt(ByVal result As System.IAsyncResult) As ExpenseReceiptIdentityResponse
        
        ''' <summary>
        ''' Same input and output types as SendExpenseReceipt, but its Action routes the batch to
        ''' the server's draft operation. The drafts it stores are what SendDraft and CancelDraft
        ''' later address by string id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function SaveAsDraft(ByVal expenseReceipts() As ExpenseReceiptInfo) As ExpenseReceiptIdentityResponse
        
        ''' <summary>
        ''' Begins SaveAsDraft. Its Action must stay on the SaveAsDraft name, because Action is the
        ''' only thing that separates it on the wire from BeginSendExpenseReceipt, which has the
        ''' same shape.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SaveAsDraftResponse")>  _
        Function BeginSaveAsDraft(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ExpenseReceiptIdentityResponse of the draft save started by
        ''' BeginSaveAsDraft.
        ''' </summary>
        Function EndSaveAsDraft(ByVal result As System.IAsyncResult) As ExpenseReceiptIdentityResponse
        
        ''' <summary>
        ''' Works on documents by string id rather than by receipt content, so it only makes sense
        ''' for documents already stored on the service, for example by SaveAsDraft. One
        ''' FlagResponse comes back for the whole id array, so the outcome for each id is not a
        ''' separate return value. Duplicate or unknown ids are sent as given, with no filtering by
        ''' the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/SendDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Asynchronous SendDraft, taking the same documentIds array as the blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/SendDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendDraftResponse")>  _
        Function BeginSendDraft(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Completes SendDraft and returns its FlagResponse.
        ''' </summary>
        Function EndSendDraft(ByVal result As System.IAsyncResult) As FlagResponse
        
        ''' <summary>
        ''' Takes the same id array and returns the same FlagResponse as SendDraft, differing only
        ''' in Action. An id list meant for sending therefore compiles just as well here, so the two
        ''' calls must not be confused. Cancelling a receipt that was already sent goes through
        ''' CancelExpenseReceipt, which takes a context object instead of ids.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Non-blocking CancelDraft; its Action must match the CancelDraft pair and not the
        ''' SendDraft one it otherwise resembles.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/CancelDraftResponse")>  _
        Function BeginCancelDraft(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the FlagResponse of the matching BeginCancelDraft call.
        ''' </summary>
        Function EndCancelDraft(ByVal result As System.IAsyncResult) As FlagResponse
        
        ''' <summary>
        ''' Takes a single documentId and returns a ResponseOfHtmlViewResult. Viewing several
        ''' documents means one call per id, since only the status and draft operations accept
        ''' arrays.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetHtmlViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        ''' Starts GetHtmlView for one documentId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetHtmlViewResponse")>  _
        Function BeginGetHtmlView(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the HTML view result of the matching call, or rethrows its failure.
        ''' </summary>
        Function EndGetHtmlView(ByVal result As System.IAsyncResult) As ResponseOfHtmlViewResult
        
        ''' <summary>
        ''' Fetches one receipt by documentId into an ExpenseReceiptInfoResponse. Reading a batch
        ''' takes a loop of calls, and because the contract is sessionless each call is handled on
        ''' its own with no shared context.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function GetExpenseReceipt(ByVal documentId As String) As ExpenseReceiptInfoResponse
        
        ''' <summary>
        ''' Asynchronous GetExpenseReceipt for a single id. Several such calls can be in flight at
        ''' once, each finished by its own End call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptResponse")>  _
        Function BeginGetExpenseReceipt(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ExpenseReceiptInfoResponse of the matching Begin call.
        ''' </summary>
        Function EndGetExpenseReceipt(ByVal result As System.IAsyncResult) As ExpenseReceiptInfoResponse
        
        ''' <summary>
        ''' Returns an ExpenseReceiptDataResponse, the same type GetExpenseReceiptData returns. A
        ''' value of that type does not show which operation produced it, so code holding both kinds
        ''' of result has to keep track of where each came from.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetPdfViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function GetPdfView(ByVal documentId As String) As ExpenseReceiptDataResponse
        
        ''' <summary>
        ''' Starts GetPdfView for one documentId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetPdfViewResponse")>  _
        Function BeginGetPdfView(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Completes GetPdfView. Its result type is shared with EndGetExpenseReceiptData.
        ''' </summary>
        Function EndGetPdfView(ByVal result As System.IAsyncResult) As ExpenseReceiptDataResponse
        
        ''' <summary>
        ''' Same signature and return type as GetPdfView; only the Action differs, so this string
        ''' alone decides which server operation fills the ExpenseReceiptDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptData", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function GetExpenseReceiptData(ByVal documentId As String) As ExpenseReceiptDataResponse
        
        ''' <summary>
        ''' Asynchronous GetExpenseReceiptData. Keeping its Action in line with the blocking method
        ''' is what stops it from reaching GetPdfView instead.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptData", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/GetExpenseReceiptDataResponse")>  _
        Function BeginGetExpenseReceiptData(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ExpenseReceiptDataResponse of the matching Begin call.
        ''' </summary>
        Function EndGetExpenseReceiptData(ByVal result As System.IAsyncResult) As ExpenseReceiptDataResponse
        
        ''' <summary>
        ''' Cancels through an ExpenseReceiptCancellationContext rather than an id array, so one
        ''' call carries one context object, and whatever that context holds is sent as a single
        ''' unit. The reply is a FlagResponse, like CancelDraft.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/CancelExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/CancelExpenseReceiptResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function CancelExpenseReceipt(ByVal cancellationContext As ExpenseReceiptCancellationContext) As FlagResponse
        
        ''' <summary>
        ''' Starts CancelExpenseReceipt with the cancellation context.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/CancelExpenseReceipt", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/CancelExpenseReceiptResponse")>  _
        Function BeginCancelExpenseReceipt(ByVal cancellationContext As ExpenseReceiptCancellationContext, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the FlagResponse of the cancellation, or rethrows the fault that ended it.
        ''' </summary>
        Function EndCancelExpenseReceipt(ByVal result As System.IAsyncResult) As FlagResponse
        
        ''' <summary>
        ''' Takes an array of ids and returns a list of status entries in one round trip, which is
        ''' cheaper than repeated single-id calls. The reply list may be Nothing or shorter than the
        ''' input, so results should be matched to ids by content, not by position.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatus", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function QueryExpenseReceiptStatus(ByVal documentIds() As String) As ResponseOfListOfExpenseReceiptStatusInfo
        
        ''' <summary>
        ''' Asynchronous status query for the given documentIds.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatus", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusResponse")>  _
        Function BeginQueryExpenseReceiptStatus(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the status list of the matching Begin call.
        ''' </summary>
        Function EndQueryExpenseReceiptStatus(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceiptStatusInfo
        
        ''' <summary>
        ''' The only operation that takes a filter context; PagedQueryContext is among the
        ''' registered known types so a paging base or derived instance can be serialized. The
        ''' result is a paged wrapper, so reading every match means calling again with the context
        ''' moved to the next page.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptList", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function QueryExpenseReceiptList(ByVal context As PagedExpenseReceiptFilterContext) As ResponseOfPagedResponseOfExpenseReceipt
        
        ''' <summary>
        ''' Starts one page of QueryExpenseReceiptList. Each page is a separate call with its own
        ''' End.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptList", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptListResponse")>  _
        Function BeginQueryExpenseReceiptList(ByVal context As PagedExpenseReceiptFilterContext, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns one page of results for the context passed to the matching Begin call.
        ''' </summary>
        Function EndQueryExpenseReceiptList(ByVal result As System.IAsyncResult) As ResponseOfPagedResponseOfExpenseReceipt
        
        ''' <summary>
        ''' Same id-array input as QueryExpenseReceiptStatus, but the reply list type holds status
        ''' entries with log information. It is a larger reply for the same ids, so the plain status
        ''' query is the lighter choice when logs are not needed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusWithLogs", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function QueryExpenseReceiptStatusWithLogs(ByVal documentIds() As String) As ResponseOfListOfExpenseReceiptStatusWithLogInfo
        
        ''' <summary>
        ''' Asynchronous status-with-logs query.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusWithLogs", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueryExpenseReceiptStatusWithLogsResponse")>  _
        Function BeginQueryExpenseReceiptStatusWithLogs(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the status-with-log list of the matching Begin call.
        ''' </summary>
        Function EndQueryExpenseReceiptStatusWithLogs(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceiptStatusWithLogInfo
        
        ''' <summary>
        ''' Takes document ids together with an ExpenseReceiptStatus and returns a list of expense
        ''' receipts. The status is an enum written by member name, so a value outside its declared
        ''' members fails when the request is serialized, before the call is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/QueueExpenseReceiptFromEArchiveInvoices", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueueExpenseReceiptFromEArchiveInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function QueueExpenseReceiptFromEArchiveInvoices(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus) As ResponseOfListOfExpenseReceipt
        
        ''' <summary>
        ''' The Action and ReplyAction strings are split across lines with &amp; and joined at
        ''' compile time into the same text the blocking method uses. When editing, the joined
        ''' result must still match exactly; a space added at a break would make it a different
        ''' action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/QueueExpenseReceiptFromEArchiveInvoice" & _ 
            "s", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/QueueExpenseReceiptFromEArchiveInvoicesR" & _ 
            "esponse")>  _
        Function BeginQueueExpenseReceiptFromEArchiveInvoices(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ResponseOfListOfExpenseReceipt of the matching Begin call.
        ''' </summary>
        Function EndQueueExpenseReceiptFromEArchiveInvoices(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceipt
        
        ''' <summary>
        ''' Parameter order is documentId first, then phoneNumber. The phone number is sent as
        ''' given, with no formatting or checking by the client. The reply is a
        ''' ResponseOfSmsProviderInfoAttribute, not a receipt; the receipt comes back only from
        ''' VerifyVerificationCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/SendVerificationCode", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendVerificationCodeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function SendVerificationCode(ByVal documentId As String, ByVal phoneNumber As String) As ResponseOfSmsProviderInfoAttribute
        
        ''' <summary>
        ''' Starts SendVerificationCode, with documentId and phoneNumber in the same order as the
        ''' blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/SendVerificationCode", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/SendVerificationCodeResponse")>  _
        Function BeginSendVerificationCode(ByVal documentId As String, ByVal phoneNumber As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ResponseOfSmsProviderInfoAttribute of the matching Begin call.
        ''' </summary>
        Function EndSendVerificationCode(ByVal result As System.IAsyncResult) As ResponseOfSmsProviderInfoAttribute
        
        ''' <summary>
        ''' The parameter order here is code first, then documentId, the reverse of
        ''' SendVerificationCode. Both are strings, so VerifyVerificationCode(documentId, code)
        ''' compiles but sends the document id as the code, for example code "D1" and documentId
        ''' "4821". Named arguments avoid this mistake. On success the reply carries a
        ''' ResponseOfExpenseReceipt.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IExpenseReceiptIntegration/VerifyVerificationCode", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/VerifyVerificationCodeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(TokenRequestBase)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Attribute)),  _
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
        Function VerifyVerificationCode(ByVal code As String, ByVal documentId As String) As ResponseOfExpenseReceipt
        
        ''' <summary>
        ''' Asynchronous verification, taking code and documentId in the same reversed order as the
        ''' blocking method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="http://tempuri.org/IExpenseReceiptIntegration/VerifyVerificationCode", ReplyAction:="http://tempuri.org/IExpenseReceiptIntegration/VerifyVerificationCodeResponse")>  _
        Function BeginVerifyVerificationCode(ByVal code As String, ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' Returns the ResponseOfExpenseReceipt of the matching verification call, or rethrows the
        ''' error that stopped it.
        ''' </summary>
        Function EndVerifyVerificationCode(ByVal result As System.IAsyncResult) As ResponseOfExpenseReceipt
        
    End Interface
    
End Namespace
