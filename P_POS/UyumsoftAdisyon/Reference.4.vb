' Declares the client-side WCF contract for a remote guest-check document service, plus two enums
' for element choices inside XML Signature data. Each remote operation appears twice: once as a
' blocking method and once as a Task-returning twin. Both members of a pair carry the same SOAP
' Action, so they are one wire operation and callers may use either style. Messages are written
' with XmlSerializer. Every blocking method declares the same known-type list, so a listed subtype
' can travel where its base type is declared. The enums have no behaviour; their member names, or
' XmlEnum overrides, are the XML element names they stand for.
Namespace UyumsoftAdisyon
    
    ''' <summary>
    ''' ConfigurationName is the value a client endpoint in the application configuration must give
    ''' as its contract. Renaming the interface does not change that lookup, but editing this string
    ''' does. SessionMode NotAllowed makes WCF reject any binding that needs a session, so each call
    ''' stands alone and nothing may rely on state kept between calls. All operations except
    ''' GetSystemDateWithFormat carry the caller's UserInformation on every call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftAdisyon.IBasicGuestCheckIntegration", SessionMode:=System.ServiceModel.SessionMode.NotAllowed)>  _
    Public Interface IBasicGuestCheckIntegration
        
        ''' <summary>
        ''' The Actions of this operation and the next three use the base-service contract name
        ''' rather than this interface's name. The server dispatches on the exact Action string, so
        ''' it must stay as written even though the method is declared here. XmlSerializerFormat
        ''' switches both request and reply to XmlSerializer, and SupportFaults extends that to SOAP
        ''' fault details. Each ServiceKnownType lets the serializer accept that exact type wherever
        ''' one of its base types is the declared type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetSystemDate(ByVal userInfo As UserInformation) As DateResponse
        
        ''' <summary>
        ''' Task twin of GetSystemDate, with the same Action and ReplyAction, so the runtime pairs
        ''' it with the blocking method as one operation. Only the blocking declaration carries the
        ''' serializer and known-type attributes, so changes to the message shape belong there. When
        ''' an Action changes, both members of the pair must change together. The task's result is
        ''' the same DateResponse the blocking call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDate", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateResponse")>  _
        Function GetSystemDateAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of DateResponse)
        
        ''' <summary>
        ''' This is the only operation in the contract that sends no UserInformation. Its request
        ''' holds only the format string, and it returns a StringResponse wrapper rather than a bare
        ''' string. How the format is read, and what a null or empty value yields, is decided by the
        ''' service, not by this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse
        
        ''' <summary>
        ''' Awaitable form of GetSystemDateWithFormat. It shares the blocking method's Action
        ''' strings, so it reaches the same server operation and yields the same StringResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' Sends the user details and a DocumentAccessInfo, and gets the result wrapped in a
        ''' StringResponse. Under XmlSerializer the parameter names become element names in the
        ''' request body. Renaming userInfo or documentAccessInfo therefore changes the XML the
        ''' server receives, even though callers compile unchanged.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GenerateDocumentUrl(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse
        
        ''' <summary>
        ''' Task-based form of GenerateDocumentUrl. Its Action strings must remain identical to the
        ''' blocking declaration above for the pairing to hold.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)
        
        ''' <summary>
        ''' This is the last operation whose Action uses the base-service name. The request details
        ''' travel in ProductInformationRequest. The reply type, FlagResponse, is the same one
        ''' SendDraft, CancelDraft and CancelGuestCheck return.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function RequestProductInformation(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As FlagResponse
        
        ''' <summary>
        ''' Awaitable form of RequestProductInformation, with the same Action and the same
        ''' FlagResponse result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ICustomerBasicServiceBase/RequestProductInformation", ReplyAction:="http://tempuri.org/ICustomerBasicServiceBase/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' From this operation onward, every Action uses this interface's own name. The parameter
        ''' is an array, so one call can carry several GuestCheckInfo items, and the whole batch
        ''' gets back a single GuestCheckIdentityResponse. The same known-type list as the earlier
        ''' operations is declared here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SendGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SendGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function SendGuestCheck(ByVal userInfo As UserInformation, ByVal guestChecks() As GuestCheckInfo) As GuestCheckIdentityResponse
        
        ''' <summary>
        ''' Task twin of SendGuestCheck. It sends the same GuestCheckInfo array under the same
        ''' Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SendGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SendGuestCheckResponse")>  _
        Function SendGuestCheckAsync(ByVal userInfo As UserInformation, ByVal guestChecks() As GuestCheckInfo) As System.Threading.Tasks.Task(Of GuestCheckIdentityResponse)
        
        ''' <summary>
        ''' Has exactly the same parameter and reply types as SendGuestCheck. On the wire, only the
        ''' Action string tells the two apart. If the two Actions were swapped, a draft save would
        ''' go to the send operation, or the reverse, with no compile-time error.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function SaveAsDraft(ByVal userInfo As UserInformation, ByVal guestChecks() As GuestCheckInfo) As GuestCheckIdentityResponse
        
        ''' <summary>
        ''' Awaitable form of SaveAsDraft. Its Action must match the blocking declaration, not
        ''' SendGuestCheck's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal guestChecks() As GuestCheckInfo) As System.Threading.Tasks.Task(Of GuestCheckIdentityResponse)
        
        ''' <summary>
        ''' Unlike the two operations above, this one identifies documents by an array of string ids
        ''' rather than by GuestCheckInfo objects. The single FlagResponse it returns covers the
        ''' whole array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function SendDraft(ByVal userInfo As UserInformation, ByVal documentIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Task twin of SendDraft, sharing its Action and its string-id array parameter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal userInfo As UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Same signature as SendDraft: user details plus an array of document ids, returning a
        ''' FlagResponse. Only the Action selects cancel instead of send, so the two Action strings
        ''' must not be confused when editing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function CancelDraft(ByVal userInfo As UserInformation, ByVal documentIds() As String) As FlagResponse
        
        ''' <summary>
        ''' Awaitable form of CancelDraft, kept on the same Action as the blocking method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal userInfo As UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Works on a single document id rather than an array. It returns a
        ''' ResponseOfHtmlViewResult, which differs from the StringResponse used elsewhere, so
        ''' callers read the view through that wrapper's own members.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetHtmlViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetHtmlView(ByVal userInfo As UserInformation, ByVal documentId As String) As ResponseOfHtmlViewResult
        
        ''' <summary>
        ''' Task twin of GetHtmlView, with the same Action and result type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetHtmlView", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetHtmlViewResponse")>  _
        Function GetHtmlViewAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of ResponseOfHtmlViewResult)
        
        ''' <summary>
        ''' Looks up one document by its id string and returns a GuestCheckInfoResponse, a different
        ''' reply type from the HTML and PDF view operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetGuestCheck(ByVal userInfo As UserInformation, ByVal documentId As String) As GuestCheckInfoResponse
        
        ''' <summary>
        ''' Awaitable form of GetGuestCheck, sharing its Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckResponse")>  _
        Function GetGuestCheckAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckInfoResponse)
        
        ''' <summary>
        ''' This operation and GetGuestCheckData below have identical parameters and the same
        ''' GuestCheckDataResponse reply type. Which server operation runs depends only on the
        ''' Action, so the two declarations are interchangeable at compile time but not at runtime.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetPdfViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetPdfView(ByVal userInfo As UserInformation, ByVal documentId As String) As GuestCheckDataResponse
        
        ''' <summary>
        ''' Task twin of GetPdfView. Its Action must stay distinct from GetGuestCheckData's, since
        ''' the signatures match.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetPdfView", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetPdfViewResponse")>  _
        Function GetPdfViewAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckDataResponse)
        
        ''' <summary>
        ''' Same shape as GetPdfView: one document id in, one GuestCheckDataResponse out, routed
        ''' only by its own Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckData", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function GetGuestCheckData(ByVal userInfo As UserInformation, ByVal documentId As String) As GuestCheckDataResponse
        
        ''' <summary>
        ''' Awaitable form of GetGuestCheckData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckData", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/GetGuestCheckDataResponse")>  _
        Function GetGuestCheckDataAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of GuestCheckDataResponse)
        
        ''' <summary>
        ''' Unlike CancelDraft, which takes a plain id array, this operation takes a
        ''' GuestCheckCancellationContext object. It returns a FlagResponse like the other cancel
        ''' and send-draft calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/CancelGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/CancelGuestCheckResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function CancelGuestCheck(ByVal userInfo As UserInformation, ByVal cancellationContext As GuestCheckCancellationContext) As FlagResponse
        
        ''' <summary>
        ''' Task twin of CancelGuestCheck, sharing its Action and its cancellation-context
        ''' parameter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/CancelGuestCheck", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/CancelGuestCheckResponse")>  _
        Function CancelGuestCheckAsync(ByVal userInfo As UserInformation, ByVal cancellationContext As GuestCheckCancellationContext) As System.Threading.Tasks.Task(Of FlagResponse)
        
        ''' <summary>
        ''' Takes an array of document ids and returns a ResponseOfListOfGuestCheckStatusInfo. The
        ''' reply is a single response object for the whole request, not one response per id.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatus", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function QueryGuestCheckStatus(ByVal userInfo As UserInformation, ByVal documentIds() As String) As ResponseOfListOfGuestCheckStatusInfo
        
        ''' <summary>
        ''' Awaitable form of QueryGuestCheckStatus, with the same Action and result type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatus", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusResponse")>  _
        Function QueryGuestCheckStatusAsync(ByVal userInfo As UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of ResponseOfListOfGuestCheckStatusInfo)
        
        ''' <summary>
        ''' Instead of ids, the request is a PagedGuestCheckFilterContext, and the reply is a
        ''' ResponseOfPagedResponseOfGuestCheck. Any paging or filtering is therefore described by
        ''' that context object and interpreted by the service.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckList", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function QueryGuestCheckList(ByVal userInfo As UserInformation, ByVal context As PagedGuestCheckFilterContext) As ResponseOfPagedResponseOfGuestCheck
        
        ''' <summary>
        ''' Task twin of QueryGuestCheckList, sharing its Action and its paged filter context.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckList", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckListResponse")>  _
        Function QueryGuestCheckListAsync(ByVal userInfo As UserInformation, ByVal context As PagedGuestCheckFilterContext) As System.Threading.Tasks.Task(Of ResponseOfPagedResponseOfGuestCheck)
        
        ''' <summary>
        ''' Takes the same inputs as QueryGuestCheckStatus, but returns a different reply type,
        ''' ResponseOfListOfGuestCheckStatusWithLogInfo. Callers that switch between the two must
        ''' also switch how they read the result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(PagedQueryContext)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(EntityBase)),  _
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
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(Response))>  _
        Function QueryGuestCheckStatusWithLogs(ByVal userInfo As UserInformation, ByVal documentIds() As String) As ResponseOfListOfGuestCheckStatusWithLogInfo
        
        ''' <summary>
        ''' Awaitable form of QueryGuestCheckStatusWithLogs and the last operation pair in the
        ''' contract. Its Action matches the blocking declaration.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicGuestCheckIntegration/QueryGuestCheckStatusWithLogsResponse")>  _
        Function QueryGuestCheckStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of ResponseOfListOfGuestCheckStatusWithLogInfo)
        
    End Interface
    
    ''' <summary>
    ''' Serializable enum in the XML Signature namespace. IncludeInSchema false keeps it out of any
    ''' exported schema, because it stands for element names rather than a schema type.
    ''' XmlSerializer writes a member by its name unless XmlEnum supplies another value, so renaming
    ''' a member without XmlEnum changes the XML it matches.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType
        
        ''' <summary>
        ''' The value "##any:" is XmlSerializer's marker for a wildcard element. Item therefore
        ''' stands for an element that none of the named members covers.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("##any:")>  _
        Item
        
        ''' <summary>
        ''' Matches the PGP key identifier element of XML Signature PGP data. No XmlEnum is set, so
        ''' the member name itself is the element name.
        ''' </summary>
        PGPKeyID
        
        ''' <summary>
        ''' Matches the PGP key packet element. The underlying values follow declaration order, 0, 1
        ''' and 2. XmlSerializer writes names, not numbers, but any code comparing numeric values
        ''' would shift if members were reordered.
        ''' </summary>
        PGPKeyPacket
    End Enum
    
    ''' <summary>
    ''' Same pattern as ItemsChoiceType, but for the child elements of XML Signature X509 data. It
    ''' also sits in the signature namespace and is kept out of exported schemas.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType1
        
        ''' <summary>
        ''' The "##any:" marker again: Item stands for any X509 data child that is not one of the
        ''' named elements below.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("##any:")>  _
        Item
        
        ''' <summary>
        ''' Matches the certificate revocation list element. Its spelling must stay exactly as the
        ''' standard element name, because it is serialized by member name.
        ''' </summary>
        X509CRL
        
        ''' <summary>
        ''' Matches the element carrying an encoded X509 certificate.
        ''' </summary>
        X509Certificate
        
        ''' <summary>
        ''' Matches the issuer-and-serial-number element.
        ''' </summary>
        X509IssuerSerial
        
        ''' <summary>
        ''' Matches the subject key identifier element.
        ''' </summary>
        X509SKI
        
        ''' <summary>
        ''' Matches the subject name element. It is the last member, so adding a member after it
        ''' leaves the existing numeric values unchanged.
        ''' </summary>
        X509SubjectName
    End Enum
    
End Namespace
