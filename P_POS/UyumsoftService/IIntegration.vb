Namespace UyumsoftService
    
    ''' <summary>
    ''' Client-side service contract for the e-invoicing web service, used by a WCF proxy or channel
    ''' factory. Every operation is request-reply SOAP, and the service routes each call by the
    ''' Action URI on the method, not by the method name. SessionMode.NotAllowed means the endpoint
    ''' binding must not open a session, so no call can rely on state left by an earlier call on the
    ''' same channel. ConfigurationName must equal the contract attribute of the client endpoint in
    ''' the application configuration, or creating a client by endpoint name fails. Each operation
    ''' is declared twice, as a blocking call and as a Task-returning call that share one Action.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftService.IIntegration", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)>  _
    Public Interface IIntegration
        
        ''' <summary>
        ''' Blocking, argument-free call that returns a DateResponse. Its Action sits under
        ''' ICustomerServiceBase rather than IIntegration, and so do the next eight operations. The
        ''' service dispatches on that URI, so the prefix must stay exactly as written even though
        ''' the method is declared on IIntegration. XmlSerializerFormat makes this operation use
        ''' XmlSerializer instead of DataContractSerializer. The ServiceKnownType list names types
        ''' that serializer must know in advance, so derived instances of them inside a message can
        ''' still be written and read.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemDate() As DateResponse
        
        ''' <summary>
        ''' Task form of GetSystemDate. It has no format or known-type attributes of its own. WCF
        ''' merges it with the blocking declaration into a single operation because both carry
        ''' identical Action and ReplyAction values, so both send the same SOAP message. Changing
        ''' either URI on only one of the pair breaks that merge. Faults and timeouts come back
        ''' through the returned Task rather than being thrown at the call site.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateResponse")>  _
        Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of DateResponse)
        
        ''' <summary>
        ''' Sends the format string as the only request element and gets a StringResponse back, so
        ''' the text is produced by the service and not by local culture settings. ReplyAction is
        ''' the Action with Response appended: GetSystemDateWithFormat becomes
        ''' GetSystemDateWithFormatResponse, and the reply must carry exactly that URI.
        ''' XmlSerializer does not write a Nothing format the same way as an empty string, and the
        ''' contract does not say how the service reads either one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse
        
        ''' <summary>
        ''' Awaitable twin of GetSystemDateWithFormat. The StringResponse becomes the Task result,
        ''' and the request on the wire is identical to the blocking form. Callers can switch
        ''' between the two without any change visible to the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Passes one DocumentAccessInfo object and receives the resulting address inside a
        ''' StringResponse. XmlSerializer writes only public read/write fields and properties, so a
        ''' member added to DocumentAccessInfo without a public getter and setter never reaches the
        ''' service. The result is a plain string, so opening or storing it is left entirely to the
        ''' caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse
        
        ''' <summary>
        ''' Task form of GenerateDocumentUrl. Under the usual synchronization-context rules, an
        ''' Await on a UI thread resumes on that thread. That matters when the returned address is
        ''' used to update controls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Sends a ProductInformationRequest and gets a FlagResponse back. Many operations here
        ''' that change state on the service use that same reply type, among them SendDraft,
        ''' CancelDraft and SetInvoicesTaken. Code that reads a FlagResponse therefore cannot tell
        ''' from the type alone which operation produced it, so the caller has to keep that context
        ''' itself.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse
        
        ''' <summary>
        ''' Task form of RequestProductInformation. The signature takes no CancellationToken, so a
        ''' pending call can only end by completing, faulting, reaching the binding's send timeout
        ''' or being aborted through the channel.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Exchanges a TokenRequest for a TokenResponse. TokenRequestBase heads the known-type list
        ''' on every operation, so an object declared as the base type but holding a derived
        ''' instance can still be serialized. This parameter, however, is the concrete TokenRequest.
        ''' Sessions are not allowed, and nothing in this contract attaches the returned token to
        ''' later calls, so the caller has to carry it into whatever needs it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse
        
        ''' <summary>
        ''' Task form of GetAccessToken. The TokenResponse arrives as the Task result, and a failed
        ''' sign-in that comes back as a SOAP fault surfaces when the Task is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetAccessTokenResponse")>  _
        Function GetAccessTokenAsync(ByVal request As TokenRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Takes a TokenRefreshRequest and returns the same TokenResponse type as GetAccessToken,
        ''' so the code that reads a fresh sign-in and the code that reads a refresh can share one
        ''' path. The parameter is called refreshToken but is a request object, not a string. The
        ''' XML element inside the request wrapper takes its name from the parameter, so renaming
        ''' the parameter here changes the message, and the service would no longer find the
        ''' element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse
        
        ''' <summary>
        ''' Task form of RefreshAccessToken. It keeps the same parameter name as the blocking
        ''' method, because the element name on the wire comes from that name in both declarations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/RefreshAccessToken", ReplyAction:="http://tempuri.org/ICustomerServiceBase/RefreshAccessTokenResponse")>  _
        Function RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest) As System.Threading.Tasks.Task(Of TokenResponse)
        
        ''' <summary>
        ''' Takes no arguments and returns a UserVerificationInfoResult, whose name does not follow
        ''' the ...Response naming most replies here use. The request body is an empty wrapper and
        ''' sessions are not allowed. Any caller identity the answer depends on can therefore only
        ''' come from the binding, the transport or the message headers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function UserInfoWithNoCheck() As UserVerificationInfoResult
        
        ''' <summary>
        ''' Task form of UserInfoWithNoCheck. The request body is empty in both forms, so the two
        ''' calls are indistinguishable to the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheck", ReplyAction:="http://tempuri.org/ICustomerServiceBase/UserInfoWithNoCheckResponse")>  _
        Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of UserVerificationInfoResult)
        
        ''' <summary>
        ''' Sends one identifier string plus a QueryType and returns a ResponseOfTurmobResponse.
        ''' vknTckn travels as text, so leading zeros survive only if the caller never routes the
        ''' value through a numeric type before calling. XmlSerializer writes the QueryType enum by
        ''' member name. A value cast into it that matches no member makes serialization throw
        ''' before anything is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse
        
        ''' <summary>
        ''' Task form of TryToGetAddressFromVknTckn. An invalid QueryType value fails while the
        ''' request is built, so the error may appear before any network round trip.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTckn", ReplyAction:="http://tempuri.org/ICustomerServiceBase/TryToGetAddressFromVknTcknResponse")>  _
        Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType) As System.Threading.Tasks.Task(Of ResponseOfTurmobResponse)
        
        ''' <summary>
        ''' Argument-free call that returns a ResponseOfListOfCustomerCreditInfo. Nothing varies in
        ''' the request, so repeated calls send byte-for-byte equivalent bodies, and any difference
        ''' between answers comes from the service side or from headers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo
        
        ''' <summary>
        ''' Task form of GetCustomerCreditInfo. Its reply type is the same wrapper as the blocking
        ''' call, so one reading routine serves both.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfo", ReplyAction:="http://tempuri.org/ICustomerServiceBase/GetCustomerCreditInfoResponse")>  _
        Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of ResponseOfListOfCustomerCreditInfo)
        
        ''' <summary>
        ''' Sends an ApplicationUsageModel and returns the plain Response type rather than
        ''' FlagResponse. RetrySendInvoices is the only other operation here with that reply type.
        ''' This is the last operation whose Action lies under ICustomerServiceBase; from
        ''' IsEInvoiceUser on, every Action uses the IIntegration prefix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response
        
        ''' <summary>
        ''' Task form of AppendApplicationUsage. Its Action also stays under ICustomerServiceBase;
        ''' it must keep the same URI as the blocking method, not the IIntegration prefix used
        ''' below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsage", ReplyAction:="http://tempuri.org/ICustomerServiceBase/AppendApplicationUsageResponse")>  _
        Function AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel) As System.Threading.Tasks.Task(Of Response)
        
        ''' <summary>
        ''' Checks an identifier and alias pair, replying with a FlagResponse. The brackets in
        ''' [alias] only escape a Visual Basic keyword, and the element on the wire is still named
        ''' alias. Neither string is trimmed or validated by this contract, so whitespace or
        ''' letter-case differences reach the service unchanged. This is the first operation whose
        ''' Action is under IIntegration.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IIntegration/IsEInvoiceUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function IsEInvoiceUser(ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of IsEInvoiceUser. It keeps the escaped [alias] parameter so both declarations
        ''' produce the same element name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IIntegration/IsEInvoiceUserResponse")>  _
        Function IsEInvoiceUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Returns users page by page as a SystemUsersResponse, driven by a PagedQueryContext.
        ''' Sessions are not allowed, so the channel keeps no paging position. To move to another
        ''' page, the caller sends a new context describing that page. FilterEInvoiceUsers returns
        ''' the same reply type, so one result handler can serve both operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/GetEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetEInvoiceUsers(ByVal pagination As PagedQueryContext) As SystemUsersResponse
        
        ''' <summary>
        ''' Task form of GetEInvoiceUsers. Each awaited call is an independent request. Firing
        ''' several pages at once is possible from this contract's point of view, and results can
        ''' complete in any order.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/GetEInvoiceUsersResponse")>  _
        Function GetEInvoiceUsersAsync(ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)
        
        ''' <summary>
        ''' Same reply type as GetEInvoiceUsers, but driven by a SystemUserFilterContext. The two
        ''' request types are distinct, so a PagedQueryContext cannot be passed here and the
        ''' compiler keeps the two query shapes apart. SystemUserFilterContext is serialized through
        ''' its public read/write members like every other request object in this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/FilterEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function FilterEInvoiceUsers(ByVal context As SystemUserFilterContext) As SystemUsersResponse
        
        ''' <summary>
        ''' Task form of FilterEInvoiceUsers. Its SystemUsersResponse result can be handled by the
        ''' same code as the paged listing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IIntegration/FilterEInvoiceUsersResponse")>  _
        Function FilterEInvoiceUsersAsync(ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)
        
        ''' <summary>
        ''' Returns the aliases registered for one identifier in a UserAliassesResponse. The
        ''' spelling Aliasses appears in the method name, the Action URI and the reply type. The
        ''' Action must match the service exactly, so correcting the spelling here would make the
        ''' service stop recognising the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetUserAliasses(ByVal vknTckn As String) As UserAliassesResponse
        
        ''' <summary>
        ''' Task form of GetUserAliasses. Its Action carries the same spelling as the blocking
        ''' method, which both need in order to be merged into one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)
        
        ''' <summary>
        ''' Uploads stylesheet text as the string fileContent for the view chosen by XsltViewType.
        ''' XmlSerializer writes the string as escaped text, so characters such as &lt; and &amp;
        ''' become entities rather than nested XML. Characters not allowed in XML 1.0, such as most
        ''' control characters below 0x20, make writing the message fail on the client.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IIntegration/SetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SetXsltView(ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SetXsltView. A large stylesheet enlarges the request, and the binding's
        ''' message size and timeout settings apply to it exactly as they do for the blocking call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IIntegration/SetXsltViewResponse")>  _
        Function SetXsltViewAsync(ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Reads back the stylesheet for one XsltViewType as a StringElementResponse. That wrapper
        ''' differs from the StringResponse returned by GetSystemDateWithFormat and
        ''' GenerateDocumentUrl, so the two kinds of result are read through different types. A read
        ''' returns the view for the enum value passed in, so reading with a different value than
        ''' the one used in SetXsltView returns a different view.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IIntegration/GetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetXsltView(ByVal type As XsltViewType) As StringElementResponse
        
        ''' <summary>
        ''' Task form of GetXsltView. It takes the same single XsltViewType and yields a
        ''' StringElementResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IIntegration/GetXsltViewResponse")>  _
        Function GetXsltViewAsync(ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse)
        
        ''' <summary>
        ''' Serializes a whole InvoiceType object graph into the request and replies with a
        ''' FlagResponse. The complete graph counts toward the binding's maximum message size. An
        ''' invoice above the service's receive limit is rejected before the service can evaluate it
        ''' at all. Value types from the known-type list, such as AmountType or IdentifierType, can
        ''' appear anywhere in that graph as derived instances.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IIntegration/ValidateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function ValidateInvoice(ByVal invoice As InvoiceType) As FlagResponse
        
        ''' <summary>
        ''' Task form of ValidateInvoice. Serializing a large InvoiceType graph costs CPU on the
        ''' calling thread before the request is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IIntegration/ValidateInvoiceResponse")>  _
        Function ValidateInvoiceAsync(ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Queries received invoices with an InboxInvoiceQueryModel and returns an
        ''' InvoicesResponse, the same reply type GetOutboxInvoices uses. The inbox readers differ
        ''' in what they take: this call and GetInboxInvoicesData take a query model,
        ''' GetInboxInvoice and GetInboxInvoiceData take a single id, and GetInboxInvoiceList has
        ''' its own query model and reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoices(ByVal query As InboxInvoiceQueryModel) As InvoicesResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoices. The InvoicesResponse it yields matches the outbox query's
        ''' result type, so shared display code can await either.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesResponse")>  _
        Function GetInboxInvoicesAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)
        
        ''' <summary>
        ''' Uses InboxInvoiceListQueryModel, a different type from InboxInvoiceQueryModel, and
        ''' returns InboxInvoiceListResponse. The outbox side mirrors this with
        ''' OutboxInvoiceListQueryModel and OutboxInvoiceListResponse. List queries for the two
        ''' directions are therefore not interchangeable, even though GetInboxInvoices and
        ''' GetOutboxInvoices share a reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoiceList(ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceList. Its result type is specific to the inbox, unlike the
        ''' shared InvoicesResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceListResponse")>  _
        Function GetInboxInvoiceListAsync(ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse)
        
        ''' <summary>
        ''' Fetches one received invoice by id as an InvoiceResponse, the same reply type
        ''' GetOutboxInvoice returns. The id is a plain string passed through without parsing. It
        ''' must match the service's identifier exactly, including case and any separators.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoice(ByVal invoiceId As String) As InvoiceResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoice. A single id goes in and a single InvoiceResponse comes
        ''' back, in the same shape as the blocking call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceResponse")>  _
        Function GetInboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)
        
        ''' <summary>
        ''' Same query model as GetInboxInvoices, but the reply is an InvoicesDataResponse instead
        ''' of an InvoicesResponse. The same InboxInvoiceQueryModel instance can therefore drive
        ''' both calls, and the reply type is the only thing in this contract that tells the two
        ''' apart. GetOutboxInvoicesData returns the same InvoicesDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoicesData(ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoicesData. Data-bearing replies can be much larger than
        ''' listings, so the binding's receive quota and timeout are the usual limits on it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicesDataResponse")>  _
        Function GetInboxInvoicesDataAsync(ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)
        
        ''' <summary>
        ''' Single-id data fetch returning an InvoiceDataResponse. GetInboxInvoicePdf,
        ''' GetOutboxInvoiceData and GetOutboxInvoicePdf return the same type. A received
        ''' InvoiceDataResponse does not reveal which of those four calls produced it, so callers
        ''' must track the source themselves.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceData. Its result type is the same InvoiceDataResponse used
        ''' by the PDF calls, so what the payload means depends on which method was awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceDataResponse")>  _
        Function GetInboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Sends an array of ids and gets one InvoiceStatusResponse covering them. One round trip
        ''' therefore serves many invoices, and the request grows with the array. XmlSerializer does
        ''' not write a Nothing array the same way as a zero-length array. The contract does not say
        ''' how the service treats either. QueryOutboxInvoiceStatus has the identical shape for the
        ''' other direction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryInboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse
        
        ''' <summary>
        ''' Task form of QueryInboxInvoiceStatus. The ids array is sent as given, with no
        ''' de-duplication in this contract, so repeated ids travel repeatedly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryInboxInvoiceStatusResponse")>  _
        Function QueryInboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)
        
        ''' <summary>
        ''' Takes an array of strings named invoices and returns a single FlagResponse for the whole
        ''' array. The element name on the wire comes from the parameter, so it stays invoices even
        ''' though the values are identifiers. Renaming it to match the other id parameters would
        ''' change the message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IIntegration/SetInvoicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SetInvoicesTaken(ByVal invoices() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SetInvoicesTaken. Like the blocking call, it yields one flag for the entire
        ''' batch rather than one per id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IIntegration/SetInvoicesTakenResponse")>  _
        Function SetInvoicesTakenAsync(ByVal invoices() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends an array of DocumentResponseInfo objects and receives one FlagResponse. The
        ''' ReplyAction is the Action plus Response, which yields SendDocumentResponseResponse. The
        ''' doubled word is what the reply carries, and it must not be shortened.
        ''' QueryDocumentResponseStatus reads the outcome back by invoice id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IIntegration/SendDocumentResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SendDocumentResponse(ByVal responses() As DocumentResponseInfo) As FlagResponse
        
        ''' <summary>
        ''' Task form of SendDocumentResponse. It keeps the doubled ReplyAction, and the awaited
        ''' FlagResponse covers every entry in the array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IIntegration/SendDocumentResponseResponse")>  _
        Function SendDocumentResponseAsync(ByVal responses() As DocumentResponseInfo) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Looks up by invoice ids rather than by the DocumentResponseInfo objects sent earlier,
        ''' and returns a DocumentResponseStatusResponse. The caller therefore needs the invoice
        ''' ids, not the response objects, to check a sent reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryDocumentResponseStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryDocumentResponseStatus(ByVal invoiceIds() As String) As DocumentResponseStatusResponse
        
        ''' <summary>
        ''' Task form of QueryDocumentResponseStatus. It takes the same array of invoice ids and
        ''' yields the same reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryDocumentResponseStatusResponse")>  _
        Function QueryDocumentResponseStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse)
        
        ''' <summary>
        ''' Queries sent invoices with an InvoiceQueryModel. Its name has no Outbox prefix, unlike
        ''' the inbox's InboxInvoiceQueryModel, so inbox and outbox queries use different request
        ''' types. The reply is the same InvoicesResponse GetInboxInvoices returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoices(ByVal query As InvoiceQueryModel) As InvoicesResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoices. Its InvoiceQueryModel parameter is the one
        ''' GetOutboxInvoicesData also takes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesResponse")>  _
        Function GetOutboxInvoicesAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoiceList, built on OutboxInvoiceListQueryModel and
        ''' OutboxInvoiceListResponse. The ResponseOfOutboxInvoiceListItem and
        ''' ResponseOfListOfOutboxInvoiceListItem replies further down carry the same
        ''' OutboxInvoiceListItem name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoiceList(ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceList. It awaits an OutboxInvoiceListResponse and takes no
        ''' cancellation token.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceListResponse")>  _
        Function GetOutboxInvoiceListAsync(ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse)
        
        ''' <summary>
        ''' Fetches one sent invoice by id as an InvoiceResponse. Inbox and outbox ids go to
        ''' different operations, so sending an inbox id here asks the outbox side for it. No flag
        ''' in this signature switches direction, unlike GetInvoiceEnvelope.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoice(ByVal invoiceId As String) As InvoiceResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoice. The same single-string id is sent, and an InvoiceResponse
        ''' is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponse")>  _
        Function GetOutboxInvoiceAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)
        
        ''' <summary>
        ''' Takes the same InvoiceQueryModel as GetOutboxInvoices but returns an
        ''' InvoicesDataResponse. One query object can therefore feed both the listing and the data
        ''' call for the same selection.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoicesData(ByVal query As InvoiceQueryModel) As InvoicesDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicesData. It yields the same InvoicesDataResponse as the inbox
        ''' data query.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicesDataResponse")>  _
        Function GetOutboxInvoicesDataAsync(ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)
        
        ''' <summary>
        ''' Single-id outbox data fetch returning an InvoiceDataResponse. It shares that reply type
        ''' with the inbox data call and with both PDF calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoiceData(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceData. One id goes in and one InvoiceDataResponse comes out
        ''' when awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceDataResponse")>  _
        Function GetOutboxInvoiceDataAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Batch status lookup for sent invoices, identical in shape to QueryInboxInvoiceStatus: an
        ''' array of ids in, one InvoiceStatusResponse out. Only the Action differs between the two,
        ''' so the compiler cannot catch a call to the wrong direction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryOutboxInvoiceStatus(ByVal invoiceIds() As String) As InvoiceStatusResponse
        
        ''' <summary>
        ''' Task form of QueryOutboxInvoiceStatus. Its Action is under IIntegration like every
        ''' operation from IsEInvoiceUser onward.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IIntegration/QueryOutboxInvoiceStatusResponse")>  _
        Function QueryOutboxInvoiceStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)
        
        ''' <summary>
        ''' Sends an array of invoice ids and returns an InvoiceGtbInfoResponse. Unlike
        ''' GetInvoiceEnvelope, it has no inbox or outbox flag, so the ids alone decide what the
        ''' service looks up.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponsesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueryInvoiceGtbResponses(ByVal invoiceIds() As String) As InvoiceGtbInfoResponse
        
        ''' <summary>
        ''' Task form of QueryInvoiceGtbResponses. It takes the same array of ids and yields the
        ''' same reply type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IIntegration/QueryInvoiceGtbResponsesResponse")>  _
        Function QueryInvoiceGtbResponsesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse)
        
        ''' <summary>
        ''' Sends an array of InvoiceInfo objects and returns an InvoiceIdentitiesResponse.
        ''' SendInvoice has exactly the same parameter and reply types, and only the Action tells
        ''' the two apart. Calling one in place of the other compiles cleanly, so the choice must be
        ''' checked by reading the call site.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SaveAsDraft(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of SaveAsDraft. Its signature is identical to SendInvoiceAsync, so the method
        ''' name is the only guard against mixing them up.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Same signature as SaveAsDraft, routed by the SendInvoice Action. SubmitInvoicesBatch
        ''' also takes an InvoiceInfo array but adds an InvoicesBatchSubmitType argument and has a
        ''' different reply type. Every InvoiceInfo in the array is serialized into one message, so
        ''' the batch size counts toward the binding's message limits.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IIntegration/SendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SendInvoice(ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of SendInvoice. It sends the same array in one message and yields one
        ''' InvoiceIdentitiesResponse for the whole batch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IIntegration/SendInvoiceResponse")>  _
        Function SendInvoiceAsync(ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Carries its payload in a BinaryRequestData object instead of an InvoiceInfo array, yet
        ''' replies with the same InvoiceIdentitiesResponse as SaveAsDraft. Nothing in this
        ''' signature compresses anything; whoever fills BinaryRequestData decides the payload's
        ''' encoding. Any Byte() member is written by XmlSerializer as base64 text, four characters
        ''' per three bytes. For example, 300,000 bytes become 400,000 characters in the message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CompressedSaveAsDraft(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of CompressedSaveAsDraft. It sends the same BinaryRequestData and yields the
        ''' same identities reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Binary-payload counterpart of SendInvoice: it takes the same BinaryRequestData as
        ''' CompressedSaveAsDraft and gives the same reply type. As with the uncompressed pair, only
        ''' the Action separates saving a draft from sending, so a wrong choice is not caught when
        ''' compiling.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IIntegration/CompressedSendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CompressedSendInvoice(ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse
        
        ''' <summary>
        ''' Task form of CompressedSendInvoice. Its Action is CompressedSendInvoice, distinct from
        ''' CompressedSaveAsDraft despite the identical signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IIntegration/CompressedSendInvoiceResponse")>  _
        Function CompressedSendInvoiceAsync(ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)
        
        ''' <summary>
        ''' Takes an array of draft ids and returns one FlagResponse. SaveAsDraft reports what it
        ''' stored in an InvoiceIdentitiesResponse, but this call takes only plain strings. The
        ''' caller therefore has to pull the id strings out before passing them here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDraft", ReplyAction:="http://tempuri.org/IIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SendDraft(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of SendDraft. One flag covers the whole array when the Task completes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SendDraft", ReplyAction:="http://tempuri.org/IIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Same signature as SendDraft and MoveToDraftStatus: an array of id strings in, a
        ''' FlagResponse out. The three differ only in Action, so swapping one for another compiles
        ''' without complaint.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CancelDraft(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of CancelDraft. It shares its parameter and result types with SendDraftAsync
        ''' and MoveToDraftStatusAsync.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Returns a single received invoice as an InvoiceViewResponse, selected by id.
        ''' GetOutboxInvoiceView and GetOutboxInvoiceResponseView return the same type, so code that
        ''' renders a view can serve all three.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceView. It awaits the same InvoiceViewResponse as the blocking
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceViewResponse")>  _
        Function GetInboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoiceView, with the same single id in and
        ''' InvoiceViewResponse out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoiceView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceView. Apart from the Action, it is indistinguishable in
        ''' shape from the inbox view call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceViewResponse")>  _
        Function GetOutboxInvoiceViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' Returns an InvoiceViewResponse for a sent invoice's response, selected by the invoice
        ''' id. The contract has no inbox counterpart to this operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoiceResponseView(ByVal invoiceId As String) As InvoiceViewResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceResponseView. It sends one id string and awaits an
        ''' InvoiceViewResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceResponseViewResponse")>  _
        Function GetOutboxInvoiceResponseViewAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)
        
        ''' <summary>
        ''' Batch lookup like QueryInboxInvoiceStatus, but the reply is an
        ''' InvoiceStatusWithLogResponse. LogRecordItem is on the known-type list, so derived log
        ''' entries inside it can be read. Status plus logs is a larger reply than status alone for
        ''' the same ids.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceStatusWithLogs. A large ids array can produce a reply near
        ''' the binding's receive quota.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoiceStatusWithLogsResponse")>  _
        Function GetInboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)
        
        ''' <summary>
        ''' Outbox mirror of GetInboxInvoiceStatusWithLogs, with the same array of ids in and the
        ''' same InvoiceStatusWithLogResponse out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoiceStatusWithLogs(ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceStatusWithLogs. Only its Action separates it from the inbox
        ''' variant.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoiceStatusWithLogsResponse")>  _
        Function GetOutboxInvoiceStatusWithLogsAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)
        
        ''' <summary>
        ''' Takes an array of invoice ids and returns the plain Response type, as
        ''' AppendApplicationUsage does. It does not return a FlagResponse like most other id-array
        ''' operations, so its result is read through a different type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IIntegration/RetrySendInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RetrySendInvoices(ByVal invoiceIds() As String) As Response
        
        ''' <summary>
        ''' Task form of RetrySendInvoices. It awaits a Response, not a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IIntegration/RetrySendInvoicesResponse")>  _
        Function RetrySendInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of Response)
        
        ''' <summary>
        ''' Takes an array of invoice ids and returns a CloneInvoiceServiceResponse. That reply type
        ''' is specific to this operation and is not shared with the draft or send calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IIntegration/CloneInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CloneInvoices(ByVal invoiceIds() As String) As CloneInvoiceServiceResponse
        
        ''' <summary>
        ''' Task form of CloneInvoices. It sends the same id array and awaits a
        ''' CloneInvoiceServiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IIntegration/CloneInvoicesResponse")>  _
        Function CloneInvoicesAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse)
        
        ''' <summary>
        ''' Cancels through an EArchiveCancelInvoiceContext object rather than a list of ids, and
        ''' returns a FlagResponse. RecoverEArchiveCancel takes only a single documentId string.
        ''' Cancelling and recovering therefore need differently shaped input.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IIntegration/CancelEArchiveInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function CancelEArchiveInvoice(ByVal request As EArchiveCancelInvoiceContext) As FlagResponse
        
        ''' <summary>
        ''' Task form of CancelEArchiveInvoice. It sends the same context object and awaits a
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IIntegration/CancelEArchiveInvoiceResponse")>  _
        Function CancelEArchiveInvoiceAsync(ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Returns a received invoice's PDF inside an InvoiceDataResponse, the same reply type as
        ''' GetInboxInvoiceData. Code that takes an InvoiceDataResponse cannot tell a PDF from other
        ''' data by type. Any binary content in it is written as base64 and grows by about a third
        ''' on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetInboxInvoicePdf. PDF replies tend to be the largest here, so the
        ''' binding's receive size and timeout apply most directly to this call and its outbox twin.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetInboxInvoicePdfResponse")>  _
        Function GetInboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoicePdf, with one id in and an InvoiceDataResponse out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetOutboxInvoicePdf(ByVal invoiceId As String) As InvoiceDataResponse
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicePdf. It shares its result type with the data and PDF calls
        ''' for both directions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IIntegration/GetOutboxInvoicePdfResponse")>  _
        Function GetOutboxInvoicePdfAsync(ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)
        
        ''' <summary>
        ''' Changes the archive state of many invoices in one call. The single isInbox and
        ''' isArchived flags apply to every id in the array. Three inbox ids and two outbox ids
        ''' therefore need two calls: one with isInbox True for the three and one with isInbox False
        ''' for the two. Both Booleans are written as true or false elements.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function ChangeInvoiceArchiveStatus(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse
        
        ''' <summary>
        ''' Task form of ChangeInvoiceArchiveStatus. Its two flags still cover the whole array at
        ''' once.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IIntegration/ChangeInvoiceArchiveStatusResponse")>  _
        Function ChangeInvoiceArchiveStatusAsync(ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes an AliasType and returns a ByteArrayResponse. Nothing in this contract
        ''' decompresses the result, so turning the bytes into users is left to the caller. The
        ''' bytes travel as base64, so a 3,000,000-byte payload arrives as 4,000,000 characters of
        ''' text before decoding.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemUsersCompressedList(ByVal type As AliasType) As ByteArrayResponse
        
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedList. A large byte payload makes the binding's
        ''' maximum received message size the usual limit on this call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListResponse")>  _
        Function GetSystemUsersCompressedListAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)
        
        ''' <summary>
        ''' Same parameter and reply types as GetSystemUsersCompressedList; only the Action differs.
        ''' The compiler cannot tell the two apart, so the method name is the only thing that picks
        ''' which one the service runs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOldResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSystemUsersCompressedListOld(ByVal type As AliasType) As ByteArrayResponse
        
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedListOld. It keeps its own Action, separate from the
        ''' non-Old variant.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IIntegration/GetSystemUsersCompressedListOldResponse")>  _
        Function GetSystemUsersCompressedListOldAsync(ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)
        
        ''' <summary>
        ''' Sends a FileUploadRequest and returns a StringElementResponse, the same wrapper
        ''' GetXsltView uses. Any file bytes inside the request are base64-encoded and count toward
        ''' the binding's message limits.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IIntegration/ImportExistingInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function ImportExistingInvoice(ByVal request As FileUploadRequest) As StringElementResponse
        
        ''' <summary>
        ''' Task form of ImportExistingInvoice. It sends one FileUploadRequest and awaits a
        ''' StringElementResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IIntegration/ImportExistingInvoiceResponse")>  _
        Function ImportExistingInvoiceAsync(ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse)
        
        ''' <summary>
        ''' Sends a QueueInvoiceNotificationRequest and gets a FlagResponse back. The request is a
        ''' single object, not an array, so one call covers whatever that object describes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceNotificationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueueInvoiceNotification(ByVal request As QueueInvoiceNotificationRequest) As FlagResponse
        
        ''' <summary>
        ''' Task form of QueueInvoiceNotification. It sends the same request type and awaits a
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceNotificationResponse")>  _
        Function QueueInvoiceNotificationAsync(ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Fetches an EnvelopeResponse for one invoice id. The isInbox Boolean chooses which
        ''' direction the id is looked up in, so the same id with the opposite flag asks for a
        ''' different side. This is one of only two operations here, with
        ''' ChangeInvoiceArchiveStatus, that select the direction by a flag instead of by operation
        ''' name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IIntegration/GetInvoiceEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetInvoiceEnvelope(ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse
        
        ''' <summary>
        ''' Task form of GetInvoiceEnvelope. It sends the same id and isInbox flag and awaits an
        ''' EnvelopeResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IIntegration/GetInvoiceEnvelopeResponse")>  _
        Function GetInvoiceEnvelopeAsync(ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)
        
        ''' <summary>
        ''' Argument-free call that returns a FlagResponse. A misconfigured address or binding never
        ''' yields a FlagResponse at all. Instead, WCF raises a communication exception such as
        ''' EndpointNotFoundException, so callers must handle both outcomes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TestConnection", ReplyAction:="http://tempuri.org/IIntegration/TestConnectionResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function TestConnection() As FlagResponse
        
        ''' <summary>
        ''' Task form of TestConnection. A transport failure faults the Task, so checking only the
        ''' awaited FlagResponse misses unreachable endpoints.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TestConnection", ReplyAction:="http://tempuri.org/IIntegration/TestConnectionResponse")>  _
        Function TestConnectionAsync() As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends two Date values and a CustomerReportPeriodFormat, and returns a
        ''' SummaryReportResponse. XmlSerializer writes each Date according to its Kind: Utc gets a
        ''' Z suffix, Local gets the machine's offset such as +03:00, and Unspecified gets no zone.
        ''' The same wall-clock value can therefore mean different instants to the service. The
        ''' contract does not check that startDate precedes endDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IIntegration/GetSummaryReportResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function GetSummaryReport(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse
        
        ''' <summary>
        ''' Task form of GetSummaryReport. It has the same Date Kind behaviour, since both forms
        ''' write identical messages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IIntegration/GetSummaryReportResponse")>  _
        Function GetSummaryReportAsync(ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse)
        
        ''' <summary>
        ''' Argument-free call that returns a ResponseOfWhoAmIInfo. As with UserInfoWithNoCheck, the
        ''' empty body means any identity the answer reflects comes from the binding, the transport
        ''' or the headers, not from the request itself.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IIntegration/WhoAmIResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function WhoAmI() As ResponseOfWhoAmIInfo
        
        ''' <summary>
        ''' Task form of WhoAmI. It sends an empty body and awaits a ResponseOfWhoAmIInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IIntegration/WhoAmIResponse")>  _
        Function WhoAmIAsync() As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo)
        
        ''' <summary>
        ''' Takes an array of invoice ids and returns one FlagResponse, the same shape as SendDraft
        ''' and CancelDraft. Only the Action selects moving to draft status, so the compiler cannot
        ''' catch a swapped call among the three.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function MoveToDraftStatus(ByVal invoiceIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of MoveToDraftStatus. It sends the same id array and awaits one flag for the
        ''' batch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Moves received invoices by id to the branch named in targetBranchAlias. That one alias
        ''' applies to every id in the array, so sending to two branches takes two calls. The alias
        ''' string is passed through untrimmed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function TransferInboxInvoiceToAnotherBranch(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of TransferInboxInvoiceToAnotherBranch. It sends the same ids and single
        ''' target alias and awaits a FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IIntegration/TransferInboxInvoiceToAnotherBranchResponse")>  _
        Function TransferInboxInvoiceToAnotherBranchAsync(ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes one string named documentId, where most single-invoice calls here name theirs
        ''' invoiceId. The element name comes from the parameter, so it must stay documentId. Unlike
        ''' CancelEArchiveInvoice, it handles exactly one document per call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IIntegration/RecoverEArchiveCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function RecoverEArchiveCancel(ByVal documentId As String) As FlagResponse
        
        ''' <summary>
        ''' Task form of RecoverEArchiveCancel. It keeps the documentId element name and awaits a
        ''' FlagResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IIntegration/RecoverEArchiveCancelResponse")>  _
        Function RecoverEArchiveCancelAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Sends an array of document ids together with one InvoiceStatus value, which applies to
        ''' all of them. It returns a ResponseOfOutboxInvoiceListItem, whose name carries no ListOf
        ''' even though many ids go in. The Advanced variant below takes a request object and
        ''' returns ResponseOfListOfOutboxInvoiceListItem. InvoiceStatus is written by member name,
        ''' so an undefined numeric value fails serialization.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatches", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueueInvoiceFromDespatches(ByVal documentIds() As String, ByVal status As InvoiceStatus) As ResponseOfOutboxInvoiceListItem
        
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatches. It sends the same array and status and awaits
        ''' the same singular-named reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatches", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesResponse")>  _
        Function QueueInvoiceFromDespatchesAsync(ByVal documentIds() As String, ByVal status As InvoiceStatus) As System.Threading.Tasks.Task(Of ResponseOfOutboxInvoiceListItem)
        
        ''' <summary>
        ''' Takes a single DespatchToInvoiceConversionRequest instead of an id array plus status,
        ''' and returns a ResponseOfListOfOutboxInvoiceListItem. Any options this call offers beyond
        ''' the simpler variant must travel inside that request object's public read/write members.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvanced", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvancedResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function QueueInvoiceFromDespatchesAdvanced(ByVal request As DespatchToInvoiceConversionRequest) As ResponseOfListOfOutboxInvoiceListItem
        
        ''' <summary>
        ''' Task form of QueueInvoiceFromDespatchesAdvanced. It sends the same request object and
        ''' awaits the list-shaped reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvanced", ReplyAction:="http://tempuri.org/IIntegration/QueueInvoiceFromDespatchesAdvancedResponse")>  _
        Function QueueInvoiceFromDespatchesAdvancedAsync(ByVal request As DespatchToInvoiceConversionRequest) As System.Threading.Tasks.Task(Of ResponseOfListOfOutboxInvoiceListItem)
        
        ''' <summary>
        ''' Sends an array of InvoiceInfo objects with one InvoicesBatchSubmitType that applies to
        ''' the whole array, and returns an InvoiceBatchOperationResponse. The parameter named
        ''' action is just a body element and is unrelated to the WCF Action URI. The enum is
        ''' written by member name, so a value outside its members makes serialization throw before
        ''' sending.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SubmitInvoicesBatch", ReplyAction:="http://tempuri.org/IIntegration/SubmitInvoicesBatchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase))>  _
        Function SubmitInvoicesBatch(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As InvoiceBatchOperationResponse
        
        ''' <summary>
        ''' Task form of SubmitInvoicesBatch. It sends the whole batch in one message and awaits an
        ''' InvoiceBatchOperationResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IIntegration/SubmitInvoicesBatch", ReplyAction:="http://tempuri.org/IIntegration/SubmitInvoicesBatchResponse")>  _
        Function SubmitInvoicesBatchAsync(ByVal invoices() As InvoiceInfo, ByVal action As InvoicesBatchSubmitType) As System.Threading.Tasks.Task(Of InvoiceBatchOperationResponse)
        
    End Interface
    
End Namespace
