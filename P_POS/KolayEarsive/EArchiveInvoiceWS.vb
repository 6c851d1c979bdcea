' Declares the client-side WCF service contract for a remote SOAP service, with a synchronous
' method and a Task-returning method for each operation. Callers build a request object, call one
' of these methods through a channel or client that implements this interface, and receive the
' matching response object. The interface holds no state, and nothing here requires the operations
' to be called in any order. Each pair shares the same Action and ReplyAction strings, so both
' variants put the same SOAP message on the wire and WCF treats them as one operation. Only the
' synchronous member of each pair carries XmlSerializerFormat, which selects XmlSerializer for
' that operation's message bodies and faults.
Imports System.Xml.Serialization

Namespace KolayEarsive
    
    ''' <summary>
    ''' A client endpoint's contract setting in configuration must match ConfigurationName exactly,
    ''' so editing this string breaks existing endpoint configuration even if the interface name is
    ''' unchanged. The contract Namespace, including its trailing slash, is the prefix of every
    ''' Action below. Each Action is that namespace plus "EArchiveInvoiceWS/", the operation name
    ''' and "Request", and each ReplyAction ends in "Response" instead. Changing the namespace or
    ''' interface segment therefore means updating all 44 attribute strings consistently.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", ConfigurationName:="KolayEarsive.EArchiveInvoiceWS")>  _
    Public Interface EArchiveInvoiceWS
        
        ''' <summary>
        ''' Worked example of the Action rule: this request goes out with an Action ending in
        ''' "EArchiveInvoiceWS/sendInvoiceWithoutIdRequest", and the reply is described as ending in
        ''' "...Response". SupportFaults:=True makes XmlSerializer, not DataContractSerializer,
        ''' handle SOAP fault details as well as bodies. MessageParameter names the result part
        ''' "return".
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendInvoiceWithoutId(ByVal request As sendInvoiceWithoutIdRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendInvoiceWithoutIdResponse
        
        ''' <summary>
        ''' Task-based twin of the method above, with the same request type, response type and
        ''' Action strings, so awaiting it yields the same response object without blocking the
        ''' calling thread. Keep both signatures identical apart from the Task wrapper, or WCF can
        ''' no longer match the two as a single operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdResponse")>  _
        Function sendInvoiceWithoutIdAsync(ByVal request As sendInvoiceWithoutIdRequest) As System.Threading.Tasks.Task(Of sendInvoiceWithoutIdResponse)
        
        ''' <summary>
        ''' Has its own Action pair, distinct from sendInvoice and sendInvoiceWithoutId. The service
        ''' dispatches on this Action string, so copying another operation's string here would route
        ''' the message to the wrong handler even though the request type is correct.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendAndApproveInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendAndApproveInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendAndApproveInvoice(ByVal request As sendAndApproveInvoiceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendAndApproveInvoiceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendAndApproveInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendAndApproveInvoiceResponse")>  _
        Function sendAndApproveInvoiceAsync(ByVal request As sendAndApproveInvoiceRequest) As System.Threading.Tasks.Task(Of sendAndApproveInvoiceResponse)
        
        ''' <summary>
        ''' Action strings are compared character for character, so the capital Q in
        ''' "QueryInvoiceWithLocalId" must stay as written, even though neighbouring operations such
        ''' as controlInvoiceXML start in lower case.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithLocalIdRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithLocalIdResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoiceWithLocalId(ByVal request As QueryInvoiceWithLocalIdRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoiceWithLocalIdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithLocalIdRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithLocalIdResponse")>  _
        Function QueryInvoiceWithLocalIdAsync(ByVal request As QueryInvoiceWithLocalIdRequest) As System.Threading.Tasks.Task(Of QueryInvoiceWithLocalIdResponse)
        
        ''' <summary>
        ''' The singular "QueryInvoiceWith..." operations and the plural "QueryInvoicesWith..." ones
        ''' are separate operations with separate request types. Only the Action text tells the
        ''' service which one has arrived.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithReceivedDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithReceivedDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoicesWithReceivedDate(ByVal request As QueryInvoicesWithReceivedDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoicesWithReceivedDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithReceivedDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithReceivedDateResponse")>  _
        Function QueryInvoicesWithReceivedDateAsync(ByVal request As QueryInvoicesWithReceivedDateRequest) As System.Threading.Tasks.Task(Of QueryInvoicesWithReceivedDateResponse)
        
        ''' <summary>
        ''' Shares the plural prefix with the received-date query but has a different Action and
        ''' request type. Turning one query into the other takes a call to the other method, not
        ''' just different values in the request object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithDocumentDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithDocumentDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoicesWithDocumentDate(ByVal request As QueryInvoicesWithDocumentDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoicesWithDocumentDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithDocumentDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithDocumentDateResponse")>  _
        Function QueryInvoicesWithDocumentDateAsync(ByVal request As QueryInvoicesWithDocumentDateRequest) As System.Threading.Tasks.Task(Of QueryInvoicesWithDocumentDateResponse)
        
        ''' <summary>
        ''' "GUIDList" is written in capitals in the method name and in both Action strings. The
        ''' capitalization must be kept as written because it is part of the dispatched Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithGUIDListRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithGUIDListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoicesWithGUIDList(ByVal request As QueryInvoicesWithGUIDListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoicesWithGUIDListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithGUIDListRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoicesWithGUIDListResponse")>  _
        Function QueryInvoicesWithGUIDListAsync(ByVal request As QueryInvoicesWithGUIDListRequest) As System.Threading.Tasks.Task(Of QueryInvoicesWithGUIDListResponse)
        
        ''' <summary>
        ''' The lower-case "control" in both Action strings must match what the service expects.
        ''' Like every synchronous method here, this one returns its result through the part named
        ''' "return".
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/controlInvoiceXMLRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/controlInvoiceXMLResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function controlInvoiceXML(ByVal request As controlInvoiceXMLRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> controlInvoiceXMLResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/controlInvoiceXMLRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/controlInvoiceXMLResponse")>  _
        Function controlInvoiceXMLAsync(ByVal request As controlInvoiceXMLRequest) As System.Threading.Tasks.Task(Of controlInvoiceXMLResponse)
        
        ''' <summary>
        ''' The capital G here differs from the lower-case "get..." operations further down. Each
        ''' string keeps its own casing, since a case change produces an Action the service does not
        ''' recognise.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/GetLastInvoiceIdAndDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/GetLastInvoiceIdAndDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetLastInvoiceIdAndDate(ByVal request As GetLastInvoiceIdAndDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GetLastInvoiceIdAndDateResponse
        
        ''' <summary>
        ''' Async counterpart with identical Action strings. Changing one of the two attributes
        ''' without the other splits the pair.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/GetLastInvoiceIdAndDateRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/GetLastInvoiceIdAndDateResponse")>  _
        Function GetLastInvoiceIdAndDateAsync(ByVal request As GetLastInvoiceIdAndDateRequest) As System.Threading.Tasks.Task(Of GetLastInvoiceIdAndDateResponse)
        
        ''' <summary>
        ''' A singular query with its own request type. The request and response classes are fixed
        ''' per operation, so a reference-code lookup cannot be sent through the local-id method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithReferenceCodeRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithReferenceCodeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoiceWithReferenceCode(ByVal request As QueryInvoiceWithReferenceCodeRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoiceWithReferenceCodeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithReferenceCodeRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceWithReferenceCodeResponse")>  _
        Function QueryInvoiceWithReferenceCodeAsync(ByVal request As QueryInvoiceWithReferenceCodeRequest) As System.Threading.Tasks.Task(Of QueryInvoiceWithReferenceCodeResponse)
        
        ''' <summary>
        ''' getCustomerCreditCount and getCustomerCreditSpace below are different operations with
        ''' different Action strings and request and response types. Their results come back as
        ''' separate response classes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditCountRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditCountResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerCreditCount(ByVal request As getCustomerCreditCountRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getCustomerCreditCountResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditCountRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditCountResponse")>  _
        Function getCustomerCreditCountAsync(ByVal request As getCustomerCreditCountRequest) As System.Threading.Tasks.Task(Of getCustomerCreditCountResponse)
        
        ''' <summary>
        ''' The plural of sendInvoiceWithoutId at the top, one letter apart in both the method name
        ''' and the Action. A typo that drops or adds the trailing "s" in either string targets the
        ''' other operation rather than failing to compile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdsRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendInvoiceWithoutIds(ByVal request As sendInvoiceWithoutIdsRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendInvoiceWithoutIdsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdsRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceWithoutIdsResponse")>  _
        Function sendInvoiceWithoutIdsAsync(ByVal request As sendInvoiceWithoutIdsRequest) As System.Threading.Tasks.Task(Of sendInvoiceWithoutIdsResponse)
        
        ''' <summary>
        ''' Separate from getCustomerCreditCount above. Each of the two takes only its own request
        ''' class, so the compiler prevents sending one operation's request through the other's
        ''' method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditSpaceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditSpaceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerCreditSpace(ByVal request As getCustomerCreditSpaceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getCustomerCreditSpaceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditSpaceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCustomerCreditSpaceResponse")>  _
        Function getCustomerCreditSpaceAsync(ByVal request As getCustomerCreditSpaceRequest) As System.Threading.Tasks.Task(Of getCustomerCreditSpaceResponse)
        
        ''' <summary>
        ''' The lower-case "f" in "forCustomer" appears in the method name and in both Action
        ''' strings. It is part of the dispatched text and must be preserved exactly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCreditActionsforCustomerRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCreditActionsforCustomerResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCreditActionsforCustomer(ByVal request As getCreditActionsforCustomerRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getCreditActionsforCustomerResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCreditActionsforCustomerRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getCreditActionsforCustomerResponse")>  _
        Function getCreditActionsforCustomerAsync(ByVal request As getCreditActionsforCustomerRequest) As System.Threading.Tasks.Task(Of getCreditActionsforCustomerResponse)
        
        ''' <summary>
        ''' Follows the same pattern: namespace plus "EArchiveInvoiceWS/cancelInvoiceRequest" as the
        ''' Action, and the "Response" form as the ReplyAction, with XmlSerializer handling the body
        ''' and any fault detail.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/cancelInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/cancelInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function cancelInvoice(ByVal request As cancelInvoiceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> cancelInvoiceResponse
        
        ''' <summary>
        ''' The Task form lets callers await this operation. Any exception or SOAP fault from the
        ''' call surfaces when the returned task is awaited rather than at the call site.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/cancelInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/cancelInvoiceResponse")>  _
        Function cancelInvoiceAsync(ByVal request As cancelInvoiceRequest) As System.Threading.Tasks.Task(Of cancelInvoiceResponse)
        
        ''' <summary>
        ''' Has the shortest of the send names. sendInvoiceWithoutId, sendInvoiceWithoutIds and
        ''' sendAndApproveInvoice each have their own Action strings and request classes, so
        ''' choosing among them also decides which request type must be built.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendInvoice(ByVal request As sendInvoiceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendInvoiceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendInvoiceResponse")>  _
        Function sendInvoiceAsync(ByVal request As sendInvoiceRequest) As System.Threading.Tasks.Task(Of sendInvoiceResponse)
        
        ''' <summary>
        ''' A separate operation with its own request and response classes. Its Action differs from
        ''' every invoice-sending operation, so it is dispatched independently of them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendZReportRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendZReportResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendZReport(ByVal request As sendZReportRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> sendZReportResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendZReportRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/sendZReportResponse")>  _
        Function sendZReportAsync(ByVal request As sendZReportRequest) As System.Threading.Tasks.Task(Of sendZReportResponse)
        
        ''' <summary>
        ''' Uses the same Request/Response suffix convention. Only the operation segment
        ''' "updateInvoice" distinguishes its Action from the other operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/updateInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/updateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function updateInvoice(ByVal request As updateInvoiceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> updateInvoiceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/updateInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/updateInvoiceResponse")>  _
        Function updateInvoiceAsync(ByVal request As updateInvoiceRequest) As System.Threading.Tasks.Task(Of updateInvoiceResponse)
        
        ''' <summary>
        ''' The lower-case "set" prefix is kept in both strings and in the method name, matching
        ''' setDocumentFlag further down.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setEmailSentRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setEmailSentResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function setEmailSent(ByVal request As setEmailSentRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> setEmailSentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setEmailSentRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setEmailSentResponse")>  _
        Function setEmailSentAsync(ByVal request As setEmailSentRequest) As System.Threading.Tasks.Task(Of setEmailSentResponse)
        
        ''' <summary>
        ''' Its Action ends in "QueryInvoiceRequest", which is a prefix of strings such as
        ''' "QueryInvoiceWithLocalIdRequest". Action matching uses the whole string, so the
        ''' operations do not collide.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoice(ByVal request As QueryInvoiceRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInvoiceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/QueryInvoiceResponse")>  _
        Function QueryInvoiceAsync(ByVal request As QueryInvoiceRequest) As System.Threading.Tasks.Task(Of QueryInvoiceResponse)
        
        ''' <summary>
        ''' The mixed-case "isEFaturaUser" is reproduced exactly in the method name and in both
        ''' Action strings. Altering any letter yields an Action the service does not dispatch.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/isEFaturaUserRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/isEFaturaUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function isEFaturaUser(ByVal request As isEFaturaUserRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> isEFaturaUserResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/isEFaturaUserRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/isEFaturaUserResponse")>  _
        Function isEFaturaUserAsync(ByVal request As isEFaturaUserRequest) As System.Threading.Tasks.Task(Of isEFaturaUserResponse)
        
        ''' <summary>
        ''' Follows the Request/Response pairing like the rest. The synchronous form carries
        ''' XmlSerializerFormat, and the async form below relies on being paired with it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getPrefixListRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getPrefixListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getPrefixList(ByVal request As getPrefixListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> getPrefixListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getPrefixListRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/getPrefixListResponse")>  _
        Function getPrefixListAsync(ByVal request As getPrefixListRequest) As System.Threading.Tasks.Task(Of getPrefixListResponse)
        
        ''' <summary>
        ''' Last synchronous operation in the contract. Its result part is named "return", like
        ''' every other synchronous method's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setDocumentFlagRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setDocumentFlagResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function setDocumentFlag(ByVal request As setDocumentFlagRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> setDocumentFlagResponse
        
        ''' <summary>
        ''' Last Task-returning variant. A new operation follows the same shape: two members with
        ''' identical Action and ReplyAction strings, with XmlSerializerFormat and the "return"
        ''' result name on the synchronous one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setDocumentFlagRequest", ReplyAction:="http://earchiveinvoiceservice.entegrator.com/EArchiveInvoiceWS/setDocumentFlagResponse")>  _
        Function setDocumentFlagAsync(ByVal request As setDocumentFlagRequest) As System.Threading.Tasks.Task(Of setDocumentFlagResponse)
        
    End Interface
    
End Namespace
