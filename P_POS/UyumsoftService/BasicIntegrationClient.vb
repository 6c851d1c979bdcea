' Acts as a typed client proxy for a remote e-invoicing and e-archive web service contract,
' IBasicIntegration, and passes every operation unchanged through the WCF channel that ClientBase
' manages, in both a blocking form and a Task-returning form. The constructors decide where the
' binding and address come from: the application configuration, a named endpoint section, or
' explicit objects. The base class builds a channel factory from them. The channel is created on
' first use of Channel and then shared by all operations of the instance, so the instance's
' communication state (Created, Opened, Faulted, Closed) governs every call. All operations but
' GetSystemDateWithFormat take a UserInformation as the first argument, and it must be supplied on
' each call because the proxy stores none between calls. No member here inspects responses,
' retries or catches exceptions, so service faults, timeouts and transport errors all reach the
' caller.
Imports System.ServiceModel

Namespace UyumsoftService
    
    ''' <summary>
    ''' The debugger attribute makes the debugger step over these one-line forwarders and into the
    ''' caller. The class keeps no fields of its own; all connection state lives in ClientBase, so
    ''' one instance per logical conversation is the unit to create, use and then Close or Abort.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class BasicIntegrationClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.UyumsoftService.IBasicIntegration)
        Implements P_POS.UyumsoftService.IBasicIntegration
        
        ''' <summary>
        ''' Takes binding and address from the application configuration for this contract;
        ''' ClientBase looks up the endpoint element whose contract matches IBasicIntegration and
        ''' throws if it finds none, or more than one unless a wildcard name resolves it.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects one endpoint element by its name attribute, for use when the configuration holds
        ''' several endpoints for this contract, for example a test one and a live one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the binding from the named endpoint section but replaces its address with this
        ''' string, which must be a well-formed absolute URI or the EndpointAddress construction in
        ''' the base class throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the caller can build the EndpointAddress with identity
        ''' or headers instead of a bare URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file at all; the caller supplies both the binding (for example
        ''' security mode, message size limits, timeouts) and the address. This is the overload to
        ''' use when endpoint settings are computed at run time.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The first access to MyBase.Channel opens the channel factory, so client credentials and
        ''' endpoint behaviors must be set before this or any other first call. The call blocks
        ''' until a reply arrives or the binding's send timeout elapses, which raises
        ''' TimeoutException.
        ''' </summary>
        Public Function GetSystemDate(ByVal userInfo As UserInformation) As DateResponse Implements IBasicIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate(userInfo)
        End Function
        
        ''' <summary>
        ''' Returns the channel's task without awaiting it, so no continuation context is captured
        ''' here; faults and communication errors normally appear when the caller awaits the task,
        ''' not when this method returns.
        ''' </summary>
        Public Function GetSystemDateAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of DateResponse) Implements IBasicIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' The only operation that sends no UserInformation; the format string goes over the wire
        ''' as-is and the service, not this client, interprets it and reports an unknown pattern
        ''' through the StringResponse.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As StringResponse Implements IBasicIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        
        ''' <summary>
        ''' Task-returning twin of GetSystemDateWithFormat; format is captured at call time, so
        ''' changing the caller's variable afterwards has no effect on the request.
        ''' </summary>
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse) Implements IBasicIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        
        ''' <summary>
        ''' Sends the credentials together with a DocumentAccessInfo; the returned StringResponse
        ''' carries the URL text produced by the service, and this client neither builds nor checks
        ''' it.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse Implements IBasicIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(userInfo, documentAccessInfo)
        End Function
        
        ''' <summary>
        ''' Awaitable form of GenerateDocumentUrl; both arguments are serialized when the request is
        ''' sent, so the DocumentAccessInfo should not be mutated until the task completes.
        ''' </summary>
        Public Function GenerateDocumentUrlAsync(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse) Implements IBasicIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(userInfo, documentAccessInfo)
        End Function
        
        ''' <summary>
        ''' Returns only a FlagResponse, so any product data the request triggers is not delivered
        ''' through this call's return value.
        ''' </summary>
        Public Function RequestProductInformation(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As FlagResponse Implements IBasicIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of RequestProductInformation with the same argument order and
        ''' response type.
        ''' </summary>
        Public Function RequestProductInformationAsync(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' The alias parameter is bracketed because Alias is a Visual Basic keyword; vknTckn and
        ''' alias are both sent verbatim, so trimming or padding has to be done by the caller before
        ''' the lookup.
        ''' </summary>
        Public Function IsEInvoiceUser(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse Implements IBasicIntegration.IsEInvoiceUser
            Return MyBase.Channel.IsEInvoiceUser(userInfo, vknTckn, [alias])
        End Function
        
        ''' <summary>
        ''' Same lookup as IsEInvoiceUser without blocking; a caller that checks many identifiers
        ''' can start several tasks, but each one uses the same shared channel and its state.
        ''' </summary>
        Public Function IsEInvoiceUserAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.IsEInvoiceUserAsync
            Return MyBase.Channel.IsEInvoiceUserAsync(userInfo, vknTckn, [alias])
        End Function
        
        ''' <summary>
        ''' Paging is described entirely by PagedQueryContext; to read every page the caller repeats
        ''' this call with an advanced page context, because the proxy keeps no cursor between
        ''' calls.
        ''' </summary>
        Public Function GetEInvoiceUsers(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As SystemUsersResponse Implements IBasicIntegration.GetEInvoiceUsers
            Return MyBase.Channel.GetEInvoiceUsers(userInfo, pagination)
        End Function
        
        ''' <summary>
        ''' Task form of GetEInvoiceUsers; pages requested in parallel may come back in any order,
        ''' so the caller must reassemble them by the page values it sent.
        ''' </summary>
        Public Function GetEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IBasicIntegration.GetEInvoiceUsersAsync
            Return MyBase.Channel.GetEInvoiceUsersAsync(userInfo, pagination)
        End Function
        
        ''' <summary>
        ''' Filtering criteria travel in SystemUserFilterContext and are evaluated by the service;
        ''' the response type matches GetEInvoiceUsers, so both results can be handled by the same
        ''' code.
        ''' </summary>
        Public Function FilterEInvoiceUsers(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As SystemUsersResponse Implements IBasicIntegration.FilterEInvoiceUsers
            Return MyBase.Channel.FilterEInvoiceUsers(userInfo, context)
        End Function
        
        ''' <summary>
        ''' Non-blocking variant of FilterEInvoiceUsers returning the same SystemUsersResponse.
        ''' </summary>
        Public Function FilterEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse) Implements IBasicIntegration.FilterEInvoiceUsersAsync
            Return MyBase.Channel.FilterEInvoiceUsersAsync(userInfo, context)
        End Function
        
        ''' <summary>
        ''' Takes only the identifier, not an alias, and returns every alias the service reports for
        ''' it in a UserAliassesResponse; the name keeps its double s and must stay that way to
        ''' match the contract interface.
        ''' </summary>
        Public Function GetUserAliasses(ByVal userInfo As UserInformation, ByVal vknTckn As String) As UserAliassesResponse Implements IBasicIntegration.GetUserAliasses
            Return MyBase.Channel.GetUserAliasses(userInfo, vknTckn)
        End Function
        
        ''' <summary>
        ''' Awaitable form of GetUserAliasses.
        ''' </summary>
        Public Function GetUserAliassesAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse) Implements IBasicIntegration.GetUserAliassesAsync
            Return MyBase.Channel.GetUserAliassesAsync(userInfo, vknTckn)
        End Function
        
        ''' <summary>
        ''' fileContent is sent as one string, so the whole stylesheet is held in memory and must
        ''' fit within the binding's maximum received message size on the service side; XsltViewType
        ''' selects which stored view is replaced.
        ''' </summary>
        Public Function SetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse Implements IBasicIntegration.SetXsltView
            Return MyBase.Channel.SetXsltView(userInfo, type, fileContent)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of SetXsltView; a large fileContent makes this the preferable
        ''' form on a UI thread.
        ''' </summary>
        Public Function SetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.SetXsltViewAsync
            Return MyBase.Channel.SetXsltViewAsync(userInfo, type, fileContent)
        End Function
        
        ''' <summary>
        ''' Reads back the stylesheet for one XsltViewType as a StringElementResponse; pairing it
        ''' with SetXsltView makes a read-modify-write, and the proxy gives no protection against
        ''' another writer between the two calls.
        ''' </summary>
        Public Function GetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As StringElementResponse Implements IBasicIntegration.GetXsltView
            Return MyBase.Channel.GetXsltView(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Task form of GetXsltView.
        ''' </summary>
        Public Function GetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IBasicIntegration.GetXsltViewAsync
            Return MyBase.Channel.GetXsltViewAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Sends a full InvoiceType for checking only and returns a flag; nothing in this call
        ''' stores or sends the invoice, so a positive result still has to be followed by
        ''' SaveAsDraft or SendInvoice.
        ''' </summary>
        Public Function ValidateInvoice(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As FlagResponse Implements IBasicIntegration.ValidateInvoice
            Return MyBase.Channel.ValidateInvoice(userInfo, invoice)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of ValidateInvoice.
        ''' </summary>
        Public Function ValidateInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.ValidateInvoiceAsync
            Return MyBase.Channel.ValidateInvoiceAsync(userInfo, invoice)
        End Function
        
        ''' <summary>
        ''' Query criteria for received invoices come from InboxInvoiceQueryModel; the result is an
        ''' InvoicesResponse, the same type GetOutboxInvoices returns, so one handler can process
        ''' both directions.
        ''' </summary>
        Public Function GetInboxInvoices(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesResponse Implements IBasicIntegration.GetInboxInvoices
            Return MyBase.Channel.GetInboxInvoices(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Task form of GetInboxInvoices.
        ''' </summary>
        Public Function GetInboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IBasicIntegration.GetInboxInvoicesAsync
            Return MyBase.Channel.GetInboxInvoicesAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Uses a separate list-oriented query model and response type from GetInboxInvoices, so
        ''' the two are not interchangeable even though both read the inbox.
        ''' </summary>
        Public Function GetInboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse Implements IBasicIntegration.GetInboxInvoiceList
            Return MyBase.Channel.GetInboxInvoiceList(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetInboxInvoiceList.
        ''' </summary>
        Public Function GetInboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse) Implements IBasicIntegration.GetInboxInvoiceListAsync
            Return MyBase.Channel.GetInboxInvoiceListAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Fetches one received invoice by its identifier; invoiceId is not checked here, so an
        ''' unknown or empty id is reported by the service inside the InvoiceResponse or as a fault.
        ''' </summary>
        Public Function GetInboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse Implements IBasicIntegration.GetInboxInvoice
            Return MyBase.Channel.GetInboxInvoice(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Awaitable form of GetInboxInvoice.
        ''' </summary>
        Public Function GetInboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IBasicIntegration.GetInboxInvoiceAsync
            Return MyBase.Channel.GetInboxInvoiceAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Batches several identifiers into one request; the array is serialized when the call is
        ''' made, so the caller can reuse it afterwards. The result is an InvoiceStatusResponse
        ''' covering the batch.
        ''' </summary>
        Public Function QueryInboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IBasicIntegration.QueryInboxInvoiceStatus
            Return MyBase.Channel.QueryInboxInvoiceStatus(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of QueryInboxInvoiceStatus.
        ''' </summary>
        Public Function QueryInboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IBasicIntegration.QueryInboxInvoiceStatusAsync
            Return MyBase.Channel.QueryInboxInvoiceStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Marks the listed received invoices as taken in one round trip; a single FlagResponse
        ''' comes back for the whole array, not one result per id.
        ''' </summary>
        Public Function SetInvoicesTaken(ByVal userInfo As UserInformation, ByVal invoices() As String) As FlagResponse Implements IBasicIntegration.SetInvoicesTaken
            Return MyBase.Channel.SetInvoicesTaken(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of SetInvoicesTaken.
        ''' </summary>
        Public Function SetInvoicesTakenAsync(ByVal userInfo As UserInformation, ByVal invoices() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.SetInvoicesTakenAsync
            Return MyBase.Channel.SetInvoicesTakenAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Sends one or more DocumentResponseInfo entries together; as with SetInvoicesTaken, only
        ''' one FlagResponse returns, and the per-document outcome can be read later through
        ''' QueryDocumentResponseStatus.
        ''' </summary>
        Public Function SendDocumentResponse(ByVal userInfo As UserInformation, ByVal responses() As DocumentResponseInfo) As FlagResponse Implements IBasicIntegration.SendDocumentResponse
            Return MyBase.Channel.SendDocumentResponse(userInfo, responses)
        End Function
        
        ''' <summary>
        ''' Task form of SendDocumentResponse.
        ''' </summary>
        Public Function SendDocumentResponseAsync(ByVal userInfo As UserInformation, ByVal responses() As DocumentResponseInfo) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.SendDocumentResponseAsync
            Return MyBase.Channel.SendDocumentResponseAsync(userInfo, responses)
        End Function
        
        ''' <summary>
        ''' Takes invoice ids, not the DocumentResponseInfo objects sent earlier, so the caller has
        ''' to keep the ids to ask about the responses it submitted.
        ''' </summary>
        Public Function QueryDocumentResponseStatus(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As DocumentResponseStatusResponse Implements IBasicIntegration.QueryDocumentResponseStatus
            Return MyBase.Channel.QueryDocumentResponseStatus(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of QueryDocumentResponseStatus.
        ''' </summary>
        Public Function QueryDocumentResponseStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse) Implements IBasicIntegration.QueryDocumentResponseStatusAsync
            Return MyBase.Channel.QueryDocumentResponseStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Sent-side counterpart of GetInboxInvoices, but it takes InvoiceQueryModel rather than
        ''' the inbox query model, so inbox queries cannot be reused here.
        ''' </summary>
        Public Function GetOutboxInvoices(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesResponse Implements IBasicIntegration.GetOutboxInvoices
            Return MyBase.Channel.GetOutboxInvoices(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Task form of GetOutboxInvoices.
        ''' </summary>
        Public Function GetOutboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse) Implements IBasicIntegration.GetOutboxInvoicesAsync
            Return MyBase.Channel.GetOutboxInvoicesAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' List-shaped outbox query with its own OutboxInvoiceListQueryModel and
        ''' OutboxInvoiceListResponse.
        ''' </summary>
        Public Function GetOutboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse Implements IBasicIntegration.GetOutboxInvoiceList
            Return MyBase.Channel.GetOutboxInvoiceList(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetOutboxInvoiceList.
        ''' </summary>
        Public Function GetOutboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse) Implements IBasicIntegration.GetOutboxInvoiceListAsync
            Return MyBase.Channel.GetOutboxInvoiceListAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Retrieves one sent invoice by id and returns the same InvoiceResponse type as
        ''' GetInboxInvoice.
        ''' </summary>
        Public Function GetOutboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse Implements IBasicIntegration.GetOutboxInvoice
            Return MyBase.Channel.GetOutboxInvoice(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Awaitable form of GetOutboxInvoice.
        ''' </summary>
        Public Function GetOutboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse) Implements IBasicIntegration.GetOutboxInvoiceAsync
            Return MyBase.Channel.GetOutboxInvoiceAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Shares its query type with GetOutboxInvoices but returns InvoicesDataResponse instead,
        ''' so the caller picks the response shape by choosing between the two methods, not by a
        ''' parameter.
        ''' </summary>
        Public Function GetOutboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesDataResponse Implements IBasicIntegration.GetOutboxInvoicesData
            Return MyBase.Channel.GetOutboxInvoicesData(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicesData.
        ''' </summary>
        Public Function GetOutboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IBasicIntegration.GetOutboxInvoicesDataAsync
            Return MyBase.Channel.GetOutboxInvoicesDataAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Single-invoice form of GetOutboxInvoicesData; its InvoiceDataResponse type is also used
        ''' by the PDF operations further down.
        ''' </summary>
        Public Function GetOutboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse Implements IBasicIntegration.GetOutboxInvoiceData
            Return MyBase.Channel.GetOutboxInvoiceData(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetOutboxInvoiceData.
        ''' </summary>
        Public Function GetOutboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IBasicIntegration.GetOutboxInvoiceDataAsync
            Return MyBase.Channel.GetOutboxInvoiceDataAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Inbox version of GetOutboxInvoicesData, taking the same InboxInvoiceQueryModel as
        ''' GetInboxInvoices.
        ''' </summary>
        Public Function GetInboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse Implements IBasicIntegration.GetInboxInvoicesData
            Return MyBase.Channel.GetInboxInvoicesData(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Task form of GetInboxInvoicesData.
        ''' </summary>
        Public Function GetInboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse) Implements IBasicIntegration.GetInboxInvoicesDataAsync
            Return MyBase.Channel.GetInboxInvoicesDataAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Single received invoice as an InvoiceDataResponse.
        ''' </summary>
        Public Function GetInboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse Implements IBasicIntegration.GetInboxInvoiceData
            Return MyBase.Channel.GetInboxInvoiceData(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetInboxInvoiceData.
        ''' </summary>
        Public Function GetInboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IBasicIntegration.GetInboxInvoiceDataAsync
            Return MyBase.Channel.GetInboxInvoiceDataAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Batched status query for sent invoices; it mirrors QueryInboxInvoiceStatus and returns
        ''' the same InvoiceStatusResponse type.
        ''' </summary>
        Public Function QueryOutboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As InvoiceStatusResponse Implements IBasicIntegration.QueryOutboxInvoiceStatus
            Return MyBase.Channel.QueryOutboxInvoiceStatus(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of QueryOutboxInvoiceStatus.
        ''' </summary>
        Public Function QueryOutboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusResponse) Implements IBasicIntegration.QueryOutboxInvoiceStatusAsync
            Return MyBase.Channel.QueryOutboxInvoiceStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Batched query that returns an InvoiceGtbInfoResponse for the given ids; the proxy does
        ''' not say whether inbox or outbox ids are expected, so the service decides how they are
        ''' matched.
        ''' </summary>
        Public Function QueryInvoiceGtbResponses(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As InvoiceGtbInfoResponse Implements IBasicIntegration.QueryInvoiceGtbResponses
            Return MyBase.Channel.QueryInvoiceGtbResponses(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of QueryInvoiceGtbResponses.
        ''' </summary>
        Public Function QueryInvoiceGtbResponsesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse) Implements IBasicIntegration.QueryInvoiceGtbResponsesAsync
            Return MyBase.Channel.QueryInvoiceGtbResponsesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Uploads full InvoiceInfo objects without sending them and returns the identities the
        ''' service assigned. Those ids feed SendDraft, CancelDraft and the other id-based
        ''' operations, so the caller should keep them.
        ''' </summary>
        Public Function SaveAsDraft(ByVal userInfo As UserInformation, ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IBasicIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Task form of SaveAsDraft; a large invoice array makes this the better choice on a UI
        ''' thread.
        ''' </summary>
        Public Function SaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IBasicIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Same argument and response types as SaveAsDraft, but it asks the service to send instead
        ''' of store, so choosing between the two methods is what decides the outcome.
        ''' </summary>
        Public Function SendInvoice(ByVal userInfo As UserInformation, ByVal invoices() As InvoiceInfo) As InvoiceIdentitiesResponse Implements IBasicIntegration.SendInvoice
            Return MyBase.Channel.SendInvoice(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of SendInvoice.
        ''' </summary>
        Public Function SendInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoices() As InvoiceInfo) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IBasicIntegration.SendInvoiceAsync
            Return MyBase.Channel.SendInvoiceAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Takes the invoices as BinaryRequestData instead of InvoiceInfo objects; packing and
        ''' compressing that data is the caller's job, because this method forwards it untouched.
        ''' </summary>
        Public Function CompressedSaveAsDraft(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IBasicIntegration.CompressedSaveAsDraft
            Return MyBase.Channel.CompressedSaveAsDraft(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Task form of CompressedSaveAsDraft.
        ''' </summary>
        Public Function CompressedSaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IBasicIntegration.CompressedSaveAsDraftAsync
            Return MyBase.Channel.CompressedSaveAsDraftAsync(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Compressed-payload counterpart of SendInvoice with the same InvoiceIdentitiesResponse
        ''' result.
        ''' </summary>
        Public Function CompressedSendInvoice(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse Implements IBasicIntegration.CompressedSendInvoice
            Return MyBase.Channel.CompressedSendInvoice(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of CompressedSendInvoice.
        ''' </summary>
        Public Function CompressedSendInvoiceAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse) Implements IBasicIntegration.CompressedSendInvoiceAsync
            Return MyBase.Channel.CompressedSendInvoiceAsync(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Sends drafts that already exist, addressed by the ids SaveAsDraft returned; one
        ''' FlagResponse covers the whole batch.
        ''' </summary>
        Public Function SendDraft(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As FlagResponse Implements IBasicIntegration.SendDraft
            Return MyBase.Channel.SendDraft(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of SendDraft.
        ''' </summary>
        Public Function SendDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Cancels drafts by id; call order matters, since a draft already sent with SendDraft is
        ''' no longer a draft by the time this runs.
        ''' </summary>
        Public Function CancelDraft(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As FlagResponse Implements IBasicIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of CancelDraft.
        ''' </summary>
        Public Function CancelDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Returns an InvoiceViewResponse for one received invoice; the view is rendered by the
        ''' service, which may use the stylesheet stored through SetXsltView.
        ''' </summary>
        Public Function GetInboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse Implements IBasicIntegration.GetInboxInvoiceView
            Return MyBase.Channel.GetInboxInvoiceView(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Awaitable form of GetInboxInvoiceView.
        ''' </summary>
        Public Function GetInboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IBasicIntegration.GetInboxInvoiceViewAsync
            Return MyBase.Channel.GetInboxInvoiceViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoiceView with the same response type.
        ''' </summary>
        Public Function GetOutboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse Implements IBasicIntegration.GetOutboxInvoiceView
            Return MyBase.Channel.GetOutboxInvoiceView(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Task form of GetOutboxInvoiceView.
        ''' </summary>
        Public Function GetOutboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IBasicIntegration.GetOutboxInvoiceViewAsync
            Return MyBase.Channel.GetOutboxInvoiceViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Same signature and response type as GetOutboxInvoiceView, so a wrong choice between them
        ''' still compiles; only the operation name separates the two.
        ''' </summary>
        Public Function GetOutboxInvoiceResponseView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse Implements IBasicIntegration.GetOutboxInvoiceResponseView
            Return MyBase.Channel.GetOutboxInvoiceResponseView(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetOutboxInvoiceResponseView.
        ''' </summary>
        Public Function GetOutboxInvoiceResponseViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse) Implements IBasicIntegration.GetOutboxInvoiceResponseViewAsync
            Return MyBase.Channel.GetOutboxInvoiceResponseViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Like QueryInboxInvoiceStatus but returns InvoiceStatusWithLogResponse, which has a
        ''' log-bearing response shape, for the same array of ids.
        ''' </summary>
        Public Function GetInboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IBasicIntegration.GetInboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogs(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of GetInboxInvoiceStatusWithLogs.
        ''' </summary>
        Public Function GetInboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IBasicIntegration.GetInboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogsAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Outbox version of the status-with-logs query.
        ''' </summary>
        Public Function GetOutboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As InvoiceStatusWithLogResponse Implements IBasicIntegration.GetOutboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogs(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetOutboxInvoiceStatusWithLogs.
        ''' </summary>
        Public Function GetOutboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse) Implements IBasicIntegration.GetOutboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogsAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Returns the plain Response type rather than FlagResponse, so callers written for the
        ''' flag-based operations cannot read this result the same way.
        ''' </summary>
        Public Function RetrySendInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As Response Implements IBasicIntegration.RetrySendInvoices
            Return MyBase.Channel.RetrySendInvoices(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of RetrySendInvoices.
        ''' </summary>
        Public Function RetrySendInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of Response) Implements IBasicIntegration.RetrySendInvoicesAsync
            Return MyBase.Channel.RetrySendInvoicesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asks the service to copy the listed invoices; the new identities come back inside
        ''' CloneInvoiceServiceResponse and, if used later, must be read from there.
        ''' </summary>
        Public Function CloneInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As CloneInvoiceServiceResponse Implements IBasicIntegration.CloneInvoices
            Return MyBase.Channel.CloneInvoices(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of CloneInvoices.
        ''' </summary>
        Public Function CloneInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse) Implements IBasicIntegration.CloneInvoicesAsync
            Return MyBase.Channel.CloneInvoicesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Cancellation details travel in EArchiveCancelInvoiceContext; RecoverEArchiveCancel at
        ''' the end of the class takes a single documentId for the matching recovery operation.
        ''' </summary>
        Public Function CancelEArchiveInvoice(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As FlagResponse Implements IBasicIntegration.CancelEArchiveInvoice
            Return MyBase.Channel.CancelEArchiveInvoice(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Task form of CancelEArchiveInvoice.
        ''' </summary>
        Public Function CancelEArchiveInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.CancelEArchiveInvoiceAsync
            Return MyBase.Channel.CancelEArchiveInvoiceAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' PDF of a received invoice returned as InvoiceDataResponse, the same type
        ''' GetInboxInvoiceData uses, so code that reads the payload must know which operation
        ''' produced it.
        ''' </summary>
        Public Function GetInboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse Implements IBasicIntegration.GetInboxInvoicePdf
            Return MyBase.Channel.GetInboxInvoicePdf(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetInboxInvoicePdf; binary replies can be large, so the
        ''' binding's receive limits apply here.
        ''' </summary>
        Public Function GetInboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IBasicIntegration.GetInboxInvoicePdfAsync
            Return MyBase.Channel.GetInboxInvoicePdfAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoicePdf.
        ''' </summary>
        Public Function GetOutboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse Implements IBasicIntegration.GetOutboxInvoicePdf
            Return MyBase.Channel.GetOutboxInvoicePdf(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Task form of GetOutboxInvoicePdf.
        ''' </summary>
        Public Function GetOutboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse) Implements IBasicIntegration.GetOutboxInvoicePdfAsync
            Return MyBase.Channel.GetOutboxInvoicePdfAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' isInbox chooses which mailbox the ids belong to and isArchived gives the target state;
        ''' with isInbox True and isArchived False, the request names received invoices and a
        ''' non-archived target. Mismatched ids and flags are not detected here.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatus(ByVal userInfo As UserInformation, ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse Implements IBasicIntegration.ChangeInvoiceArchiveStatus
            Return MyBase.Channel.ChangeInvoiceArchiveStatus(userInfo, invoiceIds, isInbox, isArchived)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of ChangeInvoiceArchiveStatus with the same flag semantics.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.ChangeInvoiceArchiveStatusAsync
            Return MyBase.Channel.ChangeInvoiceArchiveStatusAsync(userInfo, invoiceIds, isInbox, isArchived)
        End Function
        
        ''' <summary>
        ''' Returns the user list as raw bytes in ByteArrayResponse for the chosen AliasType;
        ''' decompressing and parsing them is left to the caller.
        ''' </summary>
        Public Function GetSystemUsersCompressedList(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse Implements IBasicIntegration.GetSystemUsersCompressedList
            Return MyBase.Channel.GetSystemUsersCompressedList(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Task form of GetSystemUsersCompressedList, useful because this reply is a bulk download.
        ''' </summary>
        Public Function GetSystemUsersCompressedListAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IBasicIntegration.GetSystemUsersCompressedListAsync
            Return MyBase.Channel.GetSystemUsersCompressedListAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Same signature and response type as GetSystemUsersCompressedList; it is a separate
        ''' operation on the contract, so the bytes it returns need not follow the same layout.
        ''' </summary>
        Public Function GetSystemUsersCompressedListOld(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse Implements IBasicIntegration.GetSystemUsersCompressedListOld
            Return MyBase.Channel.GetSystemUsersCompressedListOld(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of GetSystemUsersCompressedListOld.
        ''' </summary>
        Public Function GetSystemUsersCompressedListOldAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse) Implements IBasicIntegration.GetSystemUsersCompressedListOldAsync
            Return MyBase.Channel.GetSystemUsersCompressedListOldAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Uploads a FileUploadRequest and returns a StringElementResponse, the same shape
        ''' GetXsltView uses.
        ''' </summary>
        Public Function ImportExistingInvoice(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As StringElementResponse Implements IBasicIntegration.ImportExistingInvoice
            Return MyBase.Channel.ImportExistingInvoice(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Task form of ImportExistingInvoice.
        ''' </summary>
        Public Function ImportExistingInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse) Implements IBasicIntegration.ImportExistingInvoiceAsync
            Return MyBase.Channel.ImportExistingInvoiceAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Queues a notification described by QueueInvoiceNotificationRequest; the FlagResponse
        ''' reports acceptance of the request, and this client waits for nothing beyond that reply.
        ''' </summary>
        Public Function QueueInvoiceNotification(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As FlagResponse Implements IBasicIntegration.QueueInvoiceNotification
            Return MyBase.Channel.QueueInvoiceNotification(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of QueueInvoiceNotification.
        ''' </summary>
        Public Function QueueInvoiceNotificationAsync(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.QueueInvoiceNotificationAsync
            Return MyBase.Channel.QueueInvoiceNotificationAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Reads the envelope of one invoice; unlike most single-id operations it takes an isInbox
        ''' flag instead of coming as an inbox and an outbox pair.
        ''' </summary>
        Public Function GetInvoiceEnvelope(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse Implements IBasicIntegration.GetInvoiceEnvelope
            Return MyBase.Channel.GetInvoiceEnvelope(userInfo, invoiceId, isInbox)
        End Function
        
        ''' <summary>
        ''' Task form of GetInvoiceEnvelope.
        ''' </summary>
        Public Function GetInvoiceEnvelopeAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse) Implements IBasicIntegration.GetInvoiceEnvelopeAsync
            Return MyBase.Channel.GetInvoiceEnvelopeAsync(userInfo, invoiceId, isInbox)
        End Function
        
        ''' <summary>
        ''' Cheap round trip that exercises binding, address and credentials together; because it
        ''' goes through the same shared channel, a transport failure here faults that channel and
        ''' the instance must then be aborted and replaced.
        ''' </summary>
        Public Function TestConnection(ByVal userInfo As UserInformation) As FlagResponse Implements IBasicIntegration.TestConnection
            Return MyBase.Channel.TestConnection(userInfo)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of TestConnection.
        ''' </summary>
        Public Function TestConnectionAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.TestConnectionAsync
            Return MyBase.Channel.TestConnectionAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' Both dates are serialized as given, including their time part and Kind, so a caller
        ''' wanting whole days should normalize them first; CustomerReportPeriodFormat picks the
        ''' grouping period.
        ''' </summary>
        Public Function GetSummaryReport(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse Implements IBasicIntegration.GetSummaryReport
            Return MyBase.Channel.GetSummaryReport(userInfo, startDate, endDate, periodFormat)
        End Function
        
        ''' <summary>
        ''' Task form of GetSummaryReport.
        ''' </summary>
        Public Function GetSummaryReportAsync(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse) Implements IBasicIntegration.GetSummaryReportAsync
            Return MyBase.Channel.GetSummaryReportAsync(userInfo, startDate, endDate, periodFormat)
        End Function
        
        ''' <summary>
        ''' Takes only the credentials and returns a ResponseOfWhoAmIInfo describing the account the
        ''' service resolved them to.
        ''' </summary>
        Public Function WhoAmI(ByVal userInfo As UserInformation) As ResponseOfWhoAmIInfo Implements IBasicIntegration.WhoAmI
            Return MyBase.Channel.WhoAmI(userInfo)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of WhoAmI.
        ''' </summary>
        Public Function WhoAmIAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo) Implements IBasicIntegration.WhoAmIAsync
            Return MyBase.Channel.WhoAmIAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' Batch operation over existing invoice ids with one FlagResponse for the whole array, the
        ''' same shape as SendDraft and CancelDraft.
        ''' </summary>
        Public Function MoveToDraftStatus(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As FlagResponse Implements IBasicIntegration.MoveToDraftStatus
            Return MyBase.Channel.MoveToDraftStatus(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Task form of MoveToDraftStatus.
        ''' </summary>
        Public Function MoveToDraftStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.MoveToDraftStatusAsync
            Return MyBase.Channel.MoveToDraftStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' targetBranchAlias is sent verbatim; the aliases GetUserAliasses returns are one place a
        ''' caller can obtain valid targets.
        ''' </summary>
        Public Function TransferInboxInvoiceToAnotherBranch(ByVal userInfo As UserInformation, ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As FlagResponse Implements IBasicIntegration.TransferInboxInvoiceToAnotherBranch
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranch(userInfo, invoiceIds, targetBranchAlias)
        End Function
        
        ''' <summary>
        ''' Asynchronous counterpart of TransferInboxInvoiceToAnotherBranch.
        ''' </summary>
        Public Function TransferInboxInvoiceToAnotherBranchAsync(ByVal userInfo As UserInformation, ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.TransferInboxInvoiceToAnotherBranchAsync
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranchAsync(userInfo, invoiceIds, targetBranchAlias)
        End Function
        
        ''' <summary>
        ''' Takes a single documentId rather than the EArchiveCancelInvoiceContext used by
        ''' CancelEArchiveInvoice.
        ''' </summary>
        Public Function RecoverEArchiveCancel(ByVal userInfo As UserInformation, ByVal documentId As String) As FlagResponse Implements IBasicIntegration.RecoverEArchiveCancel
            Return MyBase.Channel.RecoverEArchiveCancel(userInfo, documentId)
        End Function
        
        ''' <summary>
        ''' Task form of RecoverEArchiveCancel; like every async member here it hands back the
        ''' channel's task unawaited.
        ''' </summary>
        Public Function RecoverEArchiveCancelAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse) Implements IBasicIntegration.RecoverEArchiveCancelAsync
            Return MyBase.Channel.RecoverEArchiveCancelAsync(userInfo, documentId)
        End Function
    End Class
End Namespace
