' Declares the client-side WCF service contract for a remote document query service; it has no
' implementation or state of its own. A caller builds a request object and passes it through a
' channel or client proxy created for this interface, and gets back the matching response object.
' Each operation comes in two forms: a blocking call and a Task-returning call. Both forms carry
' the same SOAP Action and ReplyAction, so they send the same request and read the same reply.
' Nothing in the contract enforces an order of calls. Endpoint address and binding come from
' configuration under the contract's ConfigurationName.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Threading.Tasks

Namespace KolayQuery
    
    ''' <summary>
    ''' The Namespace value is the XML namespace of every message in this contract, and it must
    ''' match what the service publishes. Every explicit Action string below repeats it as a prefix
    ''' followed by "QueryDocumentWS/". ConfigurationName is the key that a client endpoint element
    ''' in the application configuration must use to bind this contract to an address and binding.
    ''' Renaming either value breaks the link only at run time, not at compile time.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://queryinvoiceservice.entegrator.com/", ConfigurationName:="KolayQuery.QueryDocumentWS")>  _
    Public Interface QueryDocumentWS
        
        ''' <summary>
        ''' Every Action in this interface is the contract namespace plus "QueryDocumentWS/", the
        ''' method name and "Request", and every ReplyAction ends in "Response" instead. For this
        ''' one the request is ".../QueryInboxDocumentRequest". The &amp; _ splits fall mid-word but
        ''' still form one literal, so an edit must keep the joined text exact, or the service will
        ''' not recognise the message. XmlSerializerFormat with SupportFaults makes XmlSerializer
        ''' handle both the body and the detail of declared SOAP faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocumentResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDocument(ByVal request As QueryInboxDocumentRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInboxDocumentResponse
        
        ''' <summary>
        ''' This is the Task-returning twin of QueryInboxDocument. Because its Action and
        ''' ReplyAction are identical, WCF treats the two methods as one operation, and the response
        ''' arrives when the task completes. Any edit to one Action string must be mirrored in the
        ''' other, or the pair stops matching.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocumentResponse")>  _
        Function QueryInboxDocumentAsync(ByVal request As QueryInboxDocumentRequest) As System.Threading.Tasks.Task(Of QueryInboxDocumentResponse)
        
        ''' <summary>
        ''' QueryOutboxDocumentsWithReceivedDate and the seven declarations after it follow the same
        ''' pattern as the pair above. They make up four operations, each in blocking and Task form,
        ''' and they differ only in their request types, response types and Action strings.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithReceivedDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDoc"& _ 
            "umentsWithReceivedDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDocumentsWithReceivedDate(ByVal request As QueryOutboxDocumentsWithReceivedDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryOutboxDocumentsWithReceivedDateResponse
        
        ''' <summary>
        ''' The async form repeats the ReplyAction with the same mid-word split, "...QueryOutboxDoc"
        ''' plus "umentsWithReceivedDateResponse". What must match is the joined text.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithReceivedDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDoc"& _ 
            "umentsWithReceivedDateResponse")>  _
        Function QueryOutboxDocumentsWithReceivedDateAsync(ByVal request As QueryOutboxDocumentsWithReceivedDateRequest) As System.Threading.Tasks.Task(Of QueryOutboxDocumentsWithReceivedDateResponse)
        
        ''' <summary>
        ''' Here the request Action and the ReplyAction are split at different characters. Only the
        ''' concatenated strings reach the wire, so the split points themselves carry no meaning.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithReceivedDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithReceivedDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDocumentsWithReceivedDate(ByVal request As QueryInboxDocumentsWithReceivedDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInboxDocumentsWithReceivedDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithReceivedDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithReceivedDateResponse")>  _
        Function QueryInboxDocumentsWithReceivedDateAsync(ByVal request As QueryInboxDocumentsWithReceivedDateRequest) As System.Threading.Tasks.Task(Of QueryInboxDocumentsWithReceivedDateResponse)
        
        ''' <summary>
        ''' The document-date outbox query has its own Action and types. It cannot be swapped for
        ''' the received-date query above: the service chooses the operation by the Action header,
        ''' not by the shape of the request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithDocumentDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDoc"& _ 
            "umentsWithDocumentDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDocumentsWithDocumentDate(ByVal request As QueryOutboxDocumentsWithDocumentDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryOutboxDocumentsWithDocumentDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithDocumentDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDoc"& _ 
            "umentsWithDocumentDateResponse")>  _
        Function QueryOutboxDocumentsWithDocumentDateAsync(ByVal request As QueryOutboxDocumentsWithDocumentDateRequest) As System.Threading.Tasks.Task(Of QueryOutboxDocumentsWithDocumentDateResponse)
        
        ''' <summary>
        ''' This is the inbox document-date query. It pairs with the outbox one above in name only;
        ''' the two operations share no request or response type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithDocumentDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithDocumentDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDocumentsWithDocumentDate(ByVal request As QueryInboxDocumentsWithDocumentDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInboxDocumentsWithDocumentDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithDocumentDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithDocumentDateResponse")>  _
        Function QueryInboxDocumentsWithDocumentDateAsync(ByVal request As QueryInboxDocumentsWithDocumentDateRequest) As System.Threading.Tasks.Task(Of QueryInboxDocumentsWithDocumentDateResponse)
        
        ''' <summary>
        ''' SetTakenFromEntegrator is the only operation here named as a setter rather than a query
        ''' or getter. It is still a request/reply operation, not one-way, so the call returns only
        ''' after the service answers, and a declared fault surfaces to the caller as an exception.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/SetTakenFromEntegr"& _ 
            "atorRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/SetTakenFromEntegratorRespons"& _ 
            "e"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetTakenFromEntegrator(ByVal request As SetTakenFromEntegratorRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> SetTakenFromEntegratorResponse
        
        ''' <summary>
        ''' The Task form of SetTakenFromEntegrator completes only when the service's reply arrives.
        ''' Awaiting it gives the same ordering guarantee as the blocking call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/SetTakenFromEntegr"& _ 
            "atorRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/SetTakenFromEntegratorRespons"& _ 
            "e")>  _
        Function SetTakenFromEntegratorAsync(ByVal request As SetTakenFromEntegratorRequest) As System.Threading.Tasks.Task(Of SetTakenFromEntegratorResponse)
        
        ''' <summary>
        ''' QueryAppResponseOfInboxDocument has an outbox counterpart further down with the same
        ''' name pattern. Each has its own Action, and their request types differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOf"& _ 
            "InboxDocumentRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOfInb"& _ 
            "oxDocumentResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryAppResponseOfInboxDocument(ByVal request As QueryAppResponseOfInboxDocumentRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryAppResponseOfInboxDocumentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOf"& _ 
            "InboxDocumentRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOfInb"& _ 
            "oxDocumentResponse")>  _
        Function QueryAppResponseOfInboxDocumentAsync(ByVal request As QueryAppResponseOfInboxDocumentRequest) As System.Threading.Tasks.Task(Of QueryAppResponseOfInboxDocumentResponse)
        
        ''' <summary>
        ''' QueryOutboxDocument is the single-document outbox query. Its Action ends in
        ''' "QueryOutboxDocumentRequest", which differs from the plural "...Documents..." operations
        ''' only by the missing "s".
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocumentResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDocument(ByVal request As QueryOutboxDocumentRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryOutboxDocumentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocumentResponse")>  _
        Function QueryOutboxDocumentAsync(ByVal request As QueryOutboxDocumentRequest) As System.Threading.Tasks.Task(Of QueryOutboxDocumentResponse)
        
        ''' <summary>
        ''' The doubled "WithWith" appears in the method name, in both Action strings and in the
        ''' request and response type names. All of them must stay identical to what the service
        ''' publishes for the call to be routed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntsWithWithGUIDListRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithWithGUIDListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDocumentsWithWithGUIDList(ByVal request As QueryOutboxDocumentsWithWithGUIDListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryOutboxDocumentsWithWithGUIDListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntsWithWithGUIDListRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocum"& _ 
            "entsWithWithGUIDListResponse")>  _
        Function QueryOutboxDocumentsWithWithGUIDListAsync(ByVal request As QueryOutboxDocumentsWithWithGUIDListRequest) As System.Threading.Tasks.Task(Of QueryOutboxDocumentsWithWithGUIDListResponse)
        
        ''' <summary>
        ''' GetUserPKListInfo and GetUserPKList, declared later, are separate operations with
        ''' distinct Actions and types. Their similar names do not make them interchangeable.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListInfo"& _ 
            "Request", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListInfoResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserPKListInfo(ByVal request As GetUserPKListInfoRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GetUserPKListInfoResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListInfo"& _ 
            "Request", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListInfoResponse")>  _
        Function GetUserPKListInfoAsync(ByVal request As GetUserPKListInfoRequest) As System.Threading.Tasks.Task(Of GetUserPKListInfoResponse)
        
        ''' <summary>
        ''' The inbox GUID-list query has a single "With" in its name, unlike the outbox one above.
        ''' The two names are not symmetric, so code that builds one name from the other would
        ''' break.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithGUIDListRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithGUIDListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxDocumentsWithGUIDList(ByVal request As QueryInboxDocumentsWithGUIDListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryInboxDocumentsWithGUIDListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocume"& _ 
            "ntsWithGUIDListRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryInboxDocum"& _ 
            "entsWithGUIDListResponse")>  _
        Function QueryInboxDocumentsWithGUIDListAsync(ByVal request As QueryInboxDocumentsWithGUIDListRequest) As System.Threading.Tasks.Task(Of QueryInboxDocumentsWithGUIDListResponse)
        
        ''' <summary>
        ''' QueryAppResponseOfOutboxDocument has a ReplyAction split inside "Outbox" ("...OfOu" plus
        ''' "tboxDocumentResponse"). Only the joined text counts.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOf"& _ 
            "OutboxDocumentRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOfOu"& _ 
            "tboxDocumentResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryAppResponseOfOutboxDocument(ByVal request As QueryAppResponseOfOutboxDocumentRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryAppResponseOfOutboxDocumentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOf"& _ 
            "OutboxDocumentRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryAppResponseOfOu"& _ 
            "tboxDocumentResponse")>  _
        Function QueryAppResponseOfOutboxDocumentAsync(ByVal request As QueryAppResponseOfOutboxDocumentRequest) As System.Threading.Tasks.Task(Of QueryAppResponseOfOutboxDocumentResponse)
        
        ''' <summary>
        ''' QueryOutboxDocumentWithLocalId takes its own request type, which is separate from the
        ''' GUID-list and date-based outbox queries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntWithLocalIdRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocumentW"& _ 
            "ithLocalIdResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxDocumentWithLocalId(ByVal request As QueryOutboxDocumentWithLocalIdRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryOutboxDocumentWithLocalIdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocume"& _ 
            "ntWithLocalIdRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryOutboxDocumentW"& _ 
            "ithLocalIdResponse")>  _
        Function QueryOutboxDocumentWithLocalIdAsync(ByVal request As QueryOutboxDocumentWithLocalIdRequest) As System.Threading.Tasks.Task(Of QueryOutboxDocumentWithLocalIdResponse)
        
        ''' <summary>
        ''' In GetLastInvoiceIdAndDate the ReplyAction is split after "Resp" and ends in "onse". It
        ''' still follows the name-plus-"Response" rule.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetLastInvoiceIdA"& _ 
            "ndDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetLastInvoiceIdAndDateResp"& _ 
            "onse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetLastInvoiceIdAndDate(ByVal request As GetLastInvoiceIdAndDateRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GetLastInvoiceIdAndDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetLastInvoiceIdA"& _ 
            "ndDateRequest", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetLastInvoiceIdAndDateResp"& _ 
            "onse")>  _
        Function GetLastInvoiceIdAndDateAsync(ByVal request As GetLastInvoiceIdAndDateRequest) As System.Threading.Tasks.Task(Of GetLastInvoiceIdAndDateResponse)
        
        ''' <summary>
        ''' QueryUsers follows the same Action rule. Its request is ".../QueryUsersRequest".
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryUsersReques"& _ 
            "t", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryUsers(ByVal request As QueryUsersRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryUsersResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryUsersReques"& _ 
            "t", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryUsersResponse")>  _
        Function QueryUsersAsync(ByVal request As QueryUsersRequest) As System.Threading.Tasks.Task(Of QueryUsersResponse)
        
        ''' <summary>
        ''' GetUserGBList has its own Action and types and is distinct from both PK list operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserGBListRequ"& _ 
            "est", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserGBListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserGBList(ByVal request As GetUserGBListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GetUserGBListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserGBListRequ"& _ 
            "est", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserGBListResponse")>  _
        Function GetUserGBListAsync(ByVal request As GetUserGBListRequest) As System.Threading.Tasks.Task(Of GetUserGBListResponse)
        
        ''' <summary>
        ''' QueryEnvelope uses the same request/reply form, with "return" as the reply part name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryEnvelopeRequ"& _ 
            "est", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryEnvelope(ByVal request As QueryEnvelopeRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> QueryEnvelopeResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryEnvelopeRequ"& _ 
            "est", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/QueryEnvelopeResponse")>  _
        Function QueryEnvelopeAsync(ByVal request As QueryEnvelopeRequest) As System.Threading.Tasks.Task(Of QueryEnvelopeResponse)
        
        ''' <summary>
        ''' GetUserPKList is the last operation in the contract. It is separate from
        ''' GetUserPKListInfo even though the names share a prefix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListReque"& _ 
            "st", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserPKList(ByVal request As GetUserPKListRequest) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> GetUserPKListResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListReque"& _ 
            "st", ReplyAction:="http://queryinvoiceservice.entegrator.com/QueryDocumentWS/GetUserPKListResponse")>  _
        Function GetUserPKListAsync(ByVal request As GetUserPKListRequest) As System.Threading.Tasks.Task(Of GetUserPKListResponse)
        
    End Interface
    
End Namespace
