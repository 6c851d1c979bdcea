' Provides a typed client for the IBasicIntegration service contract. Each operation comes as a
' blocking method and a Task-returning method, and both hand their arguments unchanged to the
' channel that ClientBase supplies, then return the service's reply object without inspecting it.
' The constructors only decide where that channel's binding and address come from: a configured
' endpoint, an overriding address, or an explicit binding object. Every method reads the same
' base-class channel, which is created on first use, so one instance carries all calls until it is
' closed or aborted. No method validates, retries, converts or caches anything.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel

Namespace BienService
    
    ''' <summary>
    ''' Each instance wraps one channel that all members below share. Once the base class reports
    ''' State as Faulted, further calls on the instance throw, so callers must Abort it and build a
    ''' new one instead of retrying on the same object. DebuggerStepThrough makes the debugger step
    ''' over these one-line bodies, so stepping into a call lands past it unless a breakpoint is
    ''' placed inside.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class BasicIntegrationClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.BienService.IBasicIntegration)
        Implements P_POS.BienService.IBasicIntegration
        
        ''' <summary>
        ''' Takes the endpoint for IBasicIntegration from application configuration without naming
        ''' it. The base class throws when configuration holds no endpoint for that contract, or
        ''' more than one, so this overload works only with exactly one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured endpoint element whose name equals endpointConfigurationName. A
        ''' misspelled or absent name makes construction throw, before any service call is
        ''' attempted.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named endpoint but replaces its address with
        ''' remoteAddress. The string must be a valid absolute URI, or construction fails.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but takes a prebuilt EndpointAddress. That object can also
        ''' carry identity and headers, which a bare URI string cannot express.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Consults no configuration at all. Timeouts, message size limits and security must
        ''' already be set on the binding object the caller passes, together with the address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocks the calling thread until the reply arrives or the binding's send timeout expires,
        ''' then returns the DateResponse as deserialized. The server's date is not compared with or
        ''' converted to the local clock here. Like every blocking member, the first call opens the
        ''' shared channel.
        ''' </summary>
        Public Function GetSystemDate(ByVal userInfo As P_POS.BienService.UserInformation) As P_POS.BienService.DateResponse Implements P_POS.BienService.IBasicIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate(userInfo)
        End Function
        
        ''' <summary>
        ''' Returns the Task at once. Transport errors and service faults surface only when the Task
        ''' is awaited or its Result is read, not at this call. Every Async member below behaves
        ''' this way and shares the channel with its blocking twin.
        ''' </summary>
        Public Function GetSystemDateAsync(ByVal userInfo As P_POS.BienService.UserInformation) As System.Threading.Tasks.Task(Of P_POS.BienService.DateResponse) Implements P_POS.BienService.IBasicIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' Unlike GetSystemDate, it sends no UserInformation, only the format string, which goes
        ''' out exactly as given. Any pattern in that string is applied by the service, and the
        ''' formatted text comes back wrapped in a StringResponse.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As P_POS.BienService.StringResponse Implements P_POS.BienService.IBasicIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of P_POS.BienService.StringResponse) Implements P_POS.BienService.IBasicIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        
        ''' <summary>
        ''' Both objects go into the request message as they are. The link is produced by the
        ''' service and arrives inside the StringResponse, so nothing here builds, encodes or checks
        ''' a URL.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal userInfo As P_POS.BienService.UserInformation, ByVal documentAccessInfo As P_POS.BienService.DocumentAccessInfo) As P_POS.BienService.StringResponse Implements P_POS.BienService.IBasicIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(userInfo, documentAccessInfo)
        End Function
        
        Public Function GenerateDocumentUrlAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal documentAccessInfo As P_POS.BienService.DocumentAccessInfo) As System.Threading.Tasks.Task(Of P_POS.BienService.StringResponse) Implements P_POS.BienService.IBasicIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(userInfo, documentAccessInfo)
        End Function
        
        ''' <summary>
        ''' The outcome comes back as a FlagResponse, the reply type shared by many state-changing
        ''' calls in this class. The caller reads success from that object, since the method itself
        ''' has no other result.
        ''' </summary>
        Public Function RequestProductInformation(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.ProductInformationRequest) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(userInfo, request)
        End Function
        
        ''' <summary>
        ''' The same ProductInformationRequest instance may be passed to several calls, because this
        ''' method only hands the reference to the channel and stores nothing.
        ''' </summary>
        Public Function RequestProductInformationAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.ProductInformationRequest) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' The last parameter is written [alias] because Alias is a reserved word in Visual Basic;
        ''' the brackets are not part of the name. vknTckn and the alias are sent as given,
        ''' including Nothing, with no local format check.
        ''' </summary>
        Public Function IsEInvoiceUser(ByVal userInfo As P_POS.BienService.UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.IsEInvoiceUser
            Return MyBase.Channel.IsEInvoiceUser(userInfo, vknTckn, [alias])
        End Function
        
        Public Function IsEInvoiceUserAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.IsEInvoiceUserAsync
            Return MyBase.Channel.IsEInvoiceUserAsync(userInfo, vknTckn, [alias])
        End Function
        
        ''' <summary>
        ''' Paging is described entirely by the PagedQueryContext. Each call makes exactly one
        ''' request, so a list spread over several pages needs repeated calls, each with its own
        ''' context.
        ''' </summary>
        Public Function GetEInvoiceUsers(ByVal userInfo As P_POS.BienService.UserInformation, ByVal pagination As P_POS.BienService.PagedQueryContext) As P_POS.BienService.SystemUsersResponse Implements P_POS.BienService.IBasicIntegration.GetEInvoiceUsers
            Return MyBase.Channel.GetEInvoiceUsers(userInfo, pagination)
        End Function
        
        Public Function GetEInvoiceUsersAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal pagination As P_POS.BienService.PagedQueryContext) As System.Threading.Tasks.Task(Of P_POS.BienService.SystemUsersResponse) Implements P_POS.BienService.IBasicIntegration.GetEInvoiceUsersAsync
            Return MyBase.Channel.GetEInvoiceUsersAsync(userInfo, pagination)
        End Function
        
        ''' <summary>
        ''' Returns the same SystemUsersResponse type as GetEInvoiceUsers, so code that consumes
        ''' either result can be shared. The two differ only in taking a SystemUserFilterContext
        ''' instead of a PagedQueryContext.
        ''' </summary>
        Public Function FilterEInvoiceUsers(ByVal userInfo As P_POS.BienService.UserInformation, ByVal context As P_POS.BienService.SystemUserFilterContext) As P_POS.BienService.SystemUsersResponse Implements P_POS.BienService.IBasicIntegration.FilterEInvoiceUsers
            Return MyBase.Channel.FilterEInvoiceUsers(userInfo, context)
        End Function
        
        Public Function FilterEInvoiceUsersAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal context As P_POS.BienService.SystemUserFilterContext) As System.Threading.Tasks.Task(Of P_POS.BienService.SystemUsersResponse) Implements P_POS.BienService.IBasicIntegration.FilterEInvoiceUsersAsync
            Return MyBase.Channel.FilterEInvoiceUsersAsync(userInfo, context)
        End Function
        
        ''' <summary>
        ''' Takes the same vknTckn string as IsEInvoiceUser but no alias. The member name, spelled
        ''' Aliasses, must match IBasicIntegration, so renaming it here alone breaks the Implements
        ''' clause.
        ''' </summary>
        Public Function GetUserAliasses(ByVal userInfo As P_POS.BienService.UserInformation, ByVal vknTckn As String) As P_POS.BienService.UserAliassesResponse Implements P_POS.BienService.IBasicIntegration.GetUserAliasses
            Return MyBase.Channel.GetUserAliasses(userInfo, vknTckn)
        End Function
        
        Public Function GetUserAliassesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal vknTckn As String) As System.Threading.Tasks.Task(Of P_POS.BienService.UserAliassesResponse) Implements P_POS.BienService.IBasicIntegration.GetUserAliassesAsync
            Return MyBase.Channel.GetUserAliassesAsync(userInfo, vknTckn)
        End Function
        
        ''' <summary>
        ''' fileContent is a String, so XSLT held in a file must be read into text before this call.
        ''' The XsltViewType value and the text are both forwarded untouched, and the outcome is a
        ''' FlagResponse.
        ''' </summary>
        Public Function SetXsltView(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.XsltViewType, ByVal fileContent As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.SetXsltView
            Return MyBase.Channel.SetXsltView(userInfo, type, fileContent)
        End Function
        
        Public Function SetXsltViewAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.SetXsltViewAsync
            Return MyBase.Channel.SetXsltViewAsync(userInfo, type, fileContent)
        End Function
        
        ''' <summary>
        ''' Counterpart of SetXsltView, keyed by the same XsltViewType argument. It returns a
        ''' StringElementResponse, not the StringResponse of GenerateDocumentUrl, so the two string
        ''' replies are distinct types and cannot be assigned to each other.
        ''' </summary>
        Public Function GetXsltView(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.XsltViewType) As P_POS.BienService.StringElementResponse Implements P_POS.BienService.IBasicIntegration.GetXsltView
            Return MyBase.Channel.GetXsltView(userInfo, type)
        End Function
        
        Public Function GetXsltViewAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.XsltViewType) As System.Threading.Tasks.Task(Of P_POS.BienService.StringElementResponse) Implements P_POS.BienService.IBasicIntegration.GetXsltViewAsync
            Return MyBase.Channel.GetXsltViewAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Sends the whole InvoiceType object graph in one message and receives only a
        ''' FlagResponse. The invoice object the caller passed is not altered by this method.
        ''' </summary>
        Public Function ValidateInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoice As P_POS.BienService.InvoiceType) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.ValidateInvoice
            Return MyBase.Channel.ValidateInvoice(userInfo, invoice)
        End Function
        
        Public Function ValidateInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoice As P_POS.BienService.InvoiceType) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.ValidateInvoiceAsync
            Return MyBase.Channel.ValidateInvoiceAsync(userInfo, invoice)
        End Function
        
        ''' <summary>
        ''' Requires an InboxInvoiceQueryModel, which is a different type from the InvoiceQueryModel
        ''' taken by GetOutboxInvoices. A query object therefore cannot be reused across the inbox
        ''' and outbox calls.
        ''' </summary>
        Public Function GetInboxInvoices(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceQueryModel) As P_POS.BienService.InvoicesResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoices
            Return MyBase.Channel.GetInboxInvoices(userInfo, query)
        End Function
        
        Public Function GetInboxInvoicesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoicesResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoicesAsync
            Return MyBase.Channel.GetInboxInvoicesAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Separate from GetInboxInvoices: it needs its own InboxInvoiceListQueryModel and returns
        ''' an InboxInvoiceListResponse rather than an InvoicesResponse.
        ''' </summary>
        Public Function GetInboxInvoiceList(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceListQueryModel) As P_POS.BienService.InboxInvoiceListResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceList
            Return MyBase.Channel.GetInboxInvoiceList(userInfo, query)
        End Function
        
        Public Function GetInboxInvoiceListAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.InboxInvoiceListResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceListAsync
            Return MyBase.Channel.GetInboxInvoiceListAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Reads one inbox invoice by its string id. The id is not checked locally, so Nothing or
        ''' an unknown id is sent as is, and the service's answer is either returned or raised as a
        ''' fault.
        ''' </summary>
        Public Function GetInboxInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoice
            Return MyBase.Channel.GetInboxInvoice(userInfo, invoiceId)
        End Function
        
        Public Function GetInboxInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceAsync
            Return MyBase.Channel.GetInboxInvoiceAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Many ids travel in one array and one round trip. For example, three ids produce a single
        ''' request and a single InvoiceStatusResponse, not three calls; an empty array is still
        ''' sent as one request.
        ''' </summary>
        Public Function QueryInboxInvoiceStatus(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.InvoiceStatusResponse Implements P_POS.BienService.IBasicIntegration.QueryInboxInvoiceStatus
            Return MyBase.Channel.QueryInboxInvoiceStatus(userInfo, invoiceIds)
        End Function
        
        Public Function QueryInboxInvoiceStatusAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceStatusResponse) Implements P_POS.BienService.IBasicIntegration.QueryInboxInvoiceStatusAsync
            Return MyBase.Channel.QueryInboxInvoiceStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' The array is named invoices but holds strings, the same element type as the invoiceIds
        ''' arrays elsewhere. The array reference goes to the channel without being inspected.
        ''' </summary>
        Public Function SetInvoicesTaken(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.SetInvoicesTaken
            Return MyBase.Channel.SetInvoicesTaken(userInfo, invoices)
        End Function
        
        Public Function SetInvoicesTakenAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.SetInvoicesTakenAsync
            Return MyBase.Channel.SetInvoicesTakenAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Takes DocumentResponseInfo objects rather than plain ids, so each entry carries its own
        ''' data. The reply is only a FlagResponse covering the whole array.
        ''' </summary>
        Public Function SendDocumentResponse(ByVal userInfo As P_POS.BienService.UserInformation, ByVal responses() As P_POS.BienService.DocumentResponseInfo) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.SendDocumentResponse
            Return MyBase.Channel.SendDocumentResponse(userInfo, responses)
        End Function
        
        Public Function SendDocumentResponseAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal responses() As P_POS.BienService.DocumentResponseInfo) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.SendDocumentResponseAsync
            Return MyBase.Channel.SendDocumentResponseAsync(userInfo, responses)
        End Function
        
        ''' <summary>
        ''' Takes plain id strings and returns a DocumentResponseStatusResponse. That type differs
        ''' from the InvoiceStatusResponse of QueryInboxInvoiceStatus, even though both methods
        ''' accept the same array shape.
        ''' </summary>
        Public Function QueryDocumentResponseStatus(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.DocumentResponseStatusResponse Implements P_POS.BienService.IBasicIntegration.QueryDocumentResponseStatus
            Return MyBase.Channel.QueryDocumentResponseStatus(userInfo, invoiceIds)
        End Function
        
        Public Function QueryDocumentResponseStatusAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.DocumentResponseStatusResponse) Implements P_POS.BienService.IBasicIntegration.QueryDocumentResponseStatusAsync
            Return MyBase.Channel.QueryDocumentResponseStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Outbox counterpart of GetInboxInvoices. It returns the same InvoicesResponse type, but
        ''' its InvoiceQueryModel is also the argument type of GetOutboxInvoicesData, not of the
        ''' inbox calls.
        ''' </summary>
        Public Function GetOutboxInvoices(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InvoiceQueryModel) As P_POS.BienService.InvoicesResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoices
            Return MyBase.Channel.GetOutboxInvoices(userInfo, query)
        End Function
        
        Public Function GetOutboxInvoicesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InvoiceQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoicesResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoicesAsync
            Return MyBase.Channel.GetOutboxInvoicesAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Needs an OutboxInvoiceListQueryModel and returns an OutboxInvoiceListResponse. Neither
        ''' type is shared with the inbox list call, so inbox and outbox list handling cannot reuse
        ''' the same objects.
        ''' </summary>
        Public Function GetOutboxInvoiceList(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.OutboxInvoiceListQueryModel) As P_POS.BienService.OutboxInvoiceListResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceList
            Return MyBase.Channel.GetOutboxInvoiceList(userInfo, query)
        End Function
        
        Public Function GetOutboxInvoiceListAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.OutboxInvoiceListResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceListAsync
            Return MyBase.Channel.GetOutboxInvoiceListAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Returns the same InvoiceResponse type as GetInboxInvoice. Handling code can be shared,
        ''' with inbox or outbox chosen only by which method is called.
        ''' </summary>
        Public Function GetOutboxInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoice
            Return MyBase.Channel.GetOutboxInvoice(userInfo, invoiceId)
        End Function
        
        Public Function GetOutboxInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceAsync
            Return MyBase.Channel.GetOutboxInvoiceAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Shares its InvoiceQueryModel argument with GetOutboxInvoices but returns an
        ''' InvoicesDataResponse. One query object can drive both calls.
        ''' </summary>
        Public Function GetOutboxInvoicesData(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InvoiceQueryModel) As P_POS.BienService.InvoicesDataResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoicesData
            Return MyBase.Channel.GetOutboxInvoicesData(userInfo, query)
        End Function
        
        Public Function GetOutboxInvoicesDataAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InvoiceQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoicesDataResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoicesDataAsync
            Return MyBase.Channel.GetOutboxInvoicesDataAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Single-id form of GetOutboxInvoicesData. Its InvoiceDataResponse is also the return type
        ''' of both PDF methods, so the result type alone does not show which call produced it.
        ''' </summary>
        Public Function GetOutboxInvoiceData(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceDataResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceData
            Return MyBase.Channel.GetOutboxInvoiceData(userInfo, invoiceId)
        End Function
        
        Public Function GetOutboxInvoiceDataAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceDataResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceDataAsync
            Return MyBase.Channel.GetOutboxInvoiceDataAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Takes an InboxInvoiceQueryModel, like GetInboxInvoices, so the same inbox query object
        ''' can be reused here to fetch data instead of the invoice list.
        ''' </summary>
        Public Function GetInboxInvoicesData(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceQueryModel) As P_POS.BienService.InvoicesDataResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoicesData
            Return MyBase.Channel.GetInboxInvoicesData(userInfo, query)
        End Function
        
        Public Function GetInboxInvoicesDataAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal query As P_POS.BienService.InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoicesDataResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoicesDataAsync
            Return MyBase.Channel.GetInboxInvoicesDataAsync(userInfo, query)
        End Function
        
        ''' <summary>
        ''' Inbox mirror of GetOutboxInvoiceData, with identical parameter and return types.
        ''' </summary>
        Public Function GetInboxInvoiceData(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceDataResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceData
            Return MyBase.Channel.GetInboxInvoiceData(userInfo, invoiceId)
        End Function
        
        Public Function GetInboxInvoiceDataAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceDataResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceDataAsync
            Return MyBase.Channel.GetInboxInvoiceDataAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Has the same shape as QueryInboxInvoiceStatus. Passing inbox ids here, or outbox ids
        ''' there, still compiles because both take String arrays, so only the choice of method
        ''' selects the side.
        ''' </summary>
        Public Function QueryOutboxInvoiceStatus(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.InvoiceStatusResponse Implements P_POS.BienService.IBasicIntegration.QueryOutboxInvoiceStatus
            Return MyBase.Channel.QueryOutboxInvoiceStatus(userInfo, invoiceIds)
        End Function
        
        Public Function QueryOutboxInvoiceStatusAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceStatusResponse) Implements P_POS.BienService.IBasicIntegration.QueryOutboxInvoiceStatusAsync
            Return MyBase.Channel.QueryOutboxInvoiceStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Batched like the other id-array calls: the whole array goes out in one request and comes
        ''' back as one InvoiceGtbInfoResponse.
        ''' </summary>
        Public Function QueryInvoiceGtbResponses(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.InvoiceGtbInfoResponse Implements P_POS.BienService.IBasicIntegration.QueryInvoiceGtbResponses
            Return MyBase.Channel.QueryInvoiceGtbResponses(userInfo, invoiceIds)
        End Function
        
        Public Function QueryInvoiceGtbResponsesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceGtbInfoResponse) Implements P_POS.BienService.IBasicIntegration.QueryInvoiceGtbResponsesAsync
            Return MyBase.Channel.QueryInvoiceGtbResponsesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Takes InvoiceInfo objects and returns an InvoiceIdentitiesResponse. That reply type is
        ''' shared with SendInvoice and both Compressed methods, so the results of all four can be
        ''' read by the same code.
        ''' </summary>
        Public Function SaveAsDraft(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As P_POS.BienService.InvoiceInfo) As P_POS.BienService.InvoiceIdentitiesResponse Implements P_POS.BienService.IBasicIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(userInfo, invoices)
        End Function
        
        Public Function SaveAsDraftAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As P_POS.BienService.InvoiceInfo) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceIdentitiesResponse) Implements P_POS.BienService.IBasicIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' Has exactly the same parameter and return types as SaveAsDraft; only the operation name
        ''' differs. Swapping the two calls compiles without any warning, yet asks the service for a
        ''' different action.
        ''' </summary>
        Public Function SendInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As P_POS.BienService.InvoiceInfo) As P_POS.BienService.InvoiceIdentitiesResponse Implements P_POS.BienService.IBasicIntegration.SendInvoice
            Return MyBase.Channel.SendInvoice(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' A Task that is never awaited hides any fault it ends with. Callers must observe it to
        ''' learn whether the send failed.
        ''' </summary>
        Public Function SendInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoices() As P_POS.BienService.InvoiceInfo) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceIdentitiesResponse) Implements P_POS.BienService.IBasicIntegration.SendInvoiceAsync
            Return MyBase.Channel.SendInvoiceAsync(userInfo, invoices)
        End Function
        
        ''' <summary>
        ''' No compression happens in this class. The caller must already have packed the invoices
        ''' into the BinaryRequestData, which is forwarded exactly as built.
        ''' </summary>
        Public Function CompressedSaveAsDraft(ByVal userInfo As P_POS.BienService.UserInformation, ByVal data As P_POS.BienService.BinaryRequestData) As P_POS.BienService.InvoiceIdentitiesResponse Implements P_POS.BienService.IBasicIntegration.CompressedSaveAsDraft
            Return MyBase.Channel.CompressedSaveAsDraft(userInfo, data)
        End Function
        
        Public Function CompressedSaveAsDraftAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal data As P_POS.BienService.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceIdentitiesResponse) Implements P_POS.BienService.IBasicIntegration.CompressedSaveAsDraftAsync
            Return MyBase.Channel.CompressedSaveAsDraftAsync(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Binary counterpart of SendInvoice, with the same InvoiceIdentitiesResponse reply. As
        ''' with CompressedSaveAsDraft, the payload is sent as the caller prepared it.
        ''' </summary>
        Public Function CompressedSendInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal data As P_POS.BienService.BinaryRequestData) As P_POS.BienService.InvoiceIdentitiesResponse Implements P_POS.BienService.IBasicIntegration.CompressedSendInvoice
            Return MyBase.Channel.CompressedSendInvoice(userInfo, data)
        End Function
        
        Public Function CompressedSendInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal data As P_POS.BienService.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceIdentitiesResponse) Implements P_POS.BienService.IBasicIntegration.CompressedSendInvoiceAsync
            Return MyBase.Channel.CompressedSendInvoiceAsync(userInfo, data)
        End Function
        
        ''' <summary>
        ''' Works on id strings, not InvoiceInfo objects, and returns a FlagResponse instead of
        ''' identities.
        ''' </summary>
        Public Function SendDraft(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.SendDraft
            Return MyBase.Channel.SendDraft(userInfo, invoiceIds)
        End Function
        
        Public Function SendDraftAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Same String-array input and FlagResponse reply as SendDraft. The two differ only in
        ''' operation name, so calling the wrong one is not caught at compile time.
        ''' </summary>
        Public Function CancelDraft(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(userInfo, invoiceIds)
        End Function
        
        Public Function CancelDraftAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Returns an InvoiceViewResponse, the type also returned by GetOutboxInvoiceView and
        ''' GetOutboxInvoiceResponseView.
        ''' </summary>
        Public Function GetInboxInvoiceView(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceViewResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceView
            Return MyBase.Channel.GetInboxInvoiceView(userInfo, invoiceId)
        End Function
        
        Public Function GetInboxInvoiceViewAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceViewResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceViewAsync
            Return MyBase.Channel.GetInboxInvoiceViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Outbox mirror of GetInboxInvoiceView, with the same id parameter and reply type.
        ''' </summary>
        Public Function GetOutboxInvoiceView(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceViewResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceView
            Return MyBase.Channel.GetOutboxInvoiceView(userInfo, invoiceId)
        End Function
        
        Public Function GetOutboxInvoiceViewAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceViewResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceViewAsync
            Return MyBase.Channel.GetOutboxInvoiceViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Shares its signature with GetOutboxInvoiceView. Both take one id and return an
        ''' InvoiceViewResponse, so the method name alone decides which operation is invoked.
        ''' </summary>
        Public Function GetOutboxInvoiceResponseView(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceViewResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceResponseView
            Return MyBase.Channel.GetOutboxInvoiceResponseView(userInfo, invoiceId)
        End Function
        
        Public Function GetOutboxInvoiceResponseViewAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceViewResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceResponseViewAsync
            Return MyBase.Channel.GetOutboxInvoiceResponseViewAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Takes the same String array as QueryInboxInvoiceStatus but returns an
        ''' InvoiceStatusWithLogResponse instead of an InvoiceStatusResponse.
        ''' </summary>
        Public Function GetInboxInvoiceStatusWithLogs(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.InvoiceStatusWithLogResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogs(userInfo, invoiceIds)
        End Function
        
        Public Function GetInboxInvoiceStatusWithLogsAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceStatusWithLogResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetInboxInvoiceStatusWithLogsAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Outbox mirror of GetInboxInvoiceStatusWithLogs, with the same batched array input and
        ''' reply type.
        ''' </summary>
        Public Function GetOutboxInvoiceStatusWithLogs(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.InvoiceStatusWithLogResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceStatusWithLogs
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogs(userInfo, invoiceIds)
        End Function
        
        Public Function GetOutboxInvoiceStatusWithLogsAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceStatusWithLogResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoiceStatusWithLogsAsync
            Return MyBase.Channel.GetOutboxInvoiceStatusWithLogsAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' The only operation here that returns the plain Response type rather than a more specific
        ''' reply. Its result offers no flag or identities through its declared type.
        ''' </summary>
        Public Function RetrySendInvoices(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.Response Implements P_POS.BienService.IBasicIntegration.RetrySendInvoices
            Return MyBase.Channel.RetrySendInvoices(userInfo, invoiceIds)
        End Function
        
        Public Function RetrySendInvoicesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.Response) Implements P_POS.BienService.IBasicIntegration.RetrySendInvoicesAsync
            Return MyBase.Channel.RetrySendInvoicesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Returns a CloneInvoiceServiceResponse. The ids array is sent as one request, however
        ''' many entries it holds.
        ''' </summary>
        Public Function CloneInvoices(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.CloneInvoiceServiceResponse Implements P_POS.BienService.IBasicIntegration.CloneInvoices
            Return MyBase.Channel.CloneInvoices(userInfo, invoiceIds)
        End Function
        
        Public Function CloneInvoicesAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.CloneInvoiceServiceResponse) Implements P_POS.BienService.IBasicIntegration.CloneInvoicesAsync
            Return MyBase.Channel.CloneInvoicesAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' Takes a single EArchiveCancelInvoiceContext rather than an id array.
        ''' RecoverEArchiveCancel, at the end of the class, instead takes a documentId string.
        ''' </summary>
        Public Function CancelEArchiveInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.EArchiveCancelInvoiceContext) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.CancelEArchiveInvoice
            Return MyBase.Channel.CancelEArchiveInvoice(userInfo, request)
        End Function
        
        Public Function CancelEArchiveInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.CancelEArchiveInvoiceAsync
            Return MyBase.Channel.CancelEArchiveInvoiceAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Returns an InvoiceDataResponse, the same type as GetInboxInvoiceData, so the PDF and
        ''' data calls are told apart only by name, not by result type.
        ''' </summary>
        Public Function GetInboxInvoicePdf(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceDataResponse Implements P_POS.BienService.IBasicIntegration.GetInboxInvoicePdf
            Return MyBase.Channel.GetInboxInvoicePdf(userInfo, invoiceId)
        End Function
        
        Public Function GetInboxInvoicePdfAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceDataResponse) Implements P_POS.BienService.IBasicIntegration.GetInboxInvoicePdfAsync
            Return MyBase.Channel.GetInboxInvoicePdfAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' Outbox mirror of GetInboxInvoicePdf, with the same id parameter and reply type.
        ''' </summary>
        Public Function GetOutboxInvoicePdf(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As P_POS.BienService.InvoiceDataResponse Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoicePdf
            Return MyBase.Channel.GetOutboxInvoicePdf(userInfo, invoiceId)
        End Function
        
        Public Function GetOutboxInvoicePdfAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.InvoiceDataResponse) Implements P_POS.BienService.IBasicIntegration.GetOutboxInvoicePdfAsync
            Return MyBase.Channel.GetOutboxInvoicePdfAsync(userInfo, invoiceId)
        End Function
        
        ''' <summary>
        ''' isInbox and isArchived are both Boolean and positional, so swapping them compiles. For
        ''' example, (u, ids, True, False) sends isInbox True and isArchived False, while (u, ids,
        ''' False, True) sends the reverse. Named arguments avoid the mix-up.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatus(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.ChangeInvoiceArchiveStatus
            Return MyBase.Channel.ChangeInvoiceArchiveStatus(userInfo, invoiceIds, isInbox, isArchived)
        End Function
        
        ''' <summary>
        ''' Takes the flags in the same order as the blocking form, so the positional mix-up
        ''' described there applies equally to this Task-returning call.
        ''' </summary>
        Public Function ChangeInvoiceArchiveStatusAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.ChangeInvoiceArchiveStatusAsync
            Return MyBase.Channel.ChangeInvoiceArchiveStatusAsync(userInfo, invoiceIds, isInbox, isArchived)
        End Function
        
        ''' <summary>
        ''' The bytes come back inside a ByteArrayResponse without being expanded. Any decompression
        ''' is left to the caller.
        ''' </summary>
        Public Function GetSystemUsersCompressedList(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.AliasType) As P_POS.BienService.ByteArrayResponse Implements P_POS.BienService.IBasicIntegration.GetSystemUsersCompressedList
            Return MyBase.Channel.GetSystemUsersCompressedList(userInfo, type)
        End Function
        
        Public Function GetSystemUsersCompressedListAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.AliasType) As System.Threading.Tasks.Task(Of P_POS.BienService.ByteArrayResponse) Implements P_POS.BienService.IBasicIntegration.GetSystemUsersCompressedListAsync
            Return MyBase.Channel.GetSystemUsersCompressedListAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' Has the same signature as GetSystemUsersCompressedList, so the compiler cannot catch a
        ''' call to one that was meant for the other. Only the operation name sent differs.
        ''' </summary>
        Public Function GetSystemUsersCompressedListOld(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.AliasType) As P_POS.BienService.ByteArrayResponse Implements P_POS.BienService.IBasicIntegration.GetSystemUsersCompressedListOld
            Return MyBase.Channel.GetSystemUsersCompressedListOld(userInfo, type)
        End Function
        
        Public Function GetSystemUsersCompressedListOldAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal type As P_POS.BienService.AliasType) As System.Threading.Tasks.Task(Of P_POS.BienService.ByteArrayResponse) Implements P_POS.BienService.IBasicIntegration.GetSystemUsersCompressedListOldAsync
            Return MyBase.Channel.GetSystemUsersCompressedListOldAsync(userInfo, type)
        End Function
        
        ''' <summary>
        ''' The FileUploadRequest goes out whole in a single message. The reply is a
        ''' StringElementResponse, the same type GetXsltView returns.
        ''' </summary>
        Public Function ImportExistingInvoice(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.FileUploadRequest) As P_POS.BienService.StringElementResponse Implements P_POS.BienService.IBasicIntegration.ImportExistingInvoice
            Return MyBase.Channel.ImportExistingInvoice(userInfo, request)
        End Function
        
        Public Function ImportExistingInvoiceAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.FileUploadRequest) As System.Threading.Tasks.Task(Of P_POS.BienService.StringElementResponse) Implements P_POS.BienService.IBasicIntegration.ImportExistingInvoiceAsync
            Return MyBase.Channel.ImportExistingInvoiceAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Forwards the QueueInvoiceNotificationRequest unchanged and reports the outcome only as a
        ''' FlagResponse.
        ''' </summary>
        Public Function QueueInvoiceNotification(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.QueueInvoiceNotificationRequest) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.QueueInvoiceNotification
            Return MyBase.Channel.QueueInvoiceNotification(userInfo, request)
        End Function
        
        Public Function QueueInvoiceNotificationAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal request As P_POS.BienService.QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.QueueInvoiceNotificationAsync
            Return MyBase.Channel.QueueInvoiceNotificationAsync(userInfo, request)
        End Function
        
        ''' <summary>
        ''' Takes an isInbox flag next to the id, whereas most other single-invoice reads in this
        ''' class come as separate Inbox and Outbox methods.
        ''' </summary>
        Public Function GetInvoiceEnvelope(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As P_POS.BienService.EnvelopeResponse Implements P_POS.BienService.IBasicIntegration.GetInvoiceEnvelope
            Return MyBase.Channel.GetInvoiceEnvelope(userInfo, invoiceId, isInbox)
        End Function
        
        Public Function GetInvoiceEnvelopeAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of P_POS.BienService.EnvelopeResponse) Implements P_POS.BienService.IBasicIntegration.GetInvoiceEnvelopeAsync
            Return MyBase.Channel.GetInvoiceEnvelopeAsync(userInfo, invoiceId, isInbox)
        End Function
        
        ''' <summary>
        ''' Sends only the UserInformation and returns a FlagResponse. It goes through the same
        ''' channel as every other call, so a successful reply also shows that the binding and
        ''' address chosen at construction work.
        ''' </summary>
        Public Function TestConnection(ByVal userInfo As P_POS.BienService.UserInformation) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.TestConnection
            Return MyBase.Channel.TestConnection(userInfo)
        End Function
        
        Public Function TestConnectionAsync(ByVal userInfo As P_POS.BienService.UserInformation) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.TestConnectionAsync
            Return MyBase.Channel.TestConnectionAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' startDate and endDate are sent as given. There is no check that startDate comes first
        ''' and no time-zone adjustment. The serializer writes each Date according to its Kind, so
        ''' Local and Utc values showing the same clock time reach the service as different
        ''' instants.
        ''' </summary>
        Public Function GetSummaryReport(ByVal userInfo As P_POS.BienService.UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As P_POS.BienService.CustomerReportPeriodFormat) As P_POS.BienService.SummaryReportResponse Implements P_POS.BienService.IBasicIntegration.GetSummaryReport
            Return MyBase.Channel.GetSummaryReport(userInfo, startDate, endDate, periodFormat)
        End Function
        
        ''' <summary>
        ''' The same Kind rule applies to the dates here. Normalising them before the call keeps the
        ''' blocking and Task forms consistent.
        ''' </summary>
        Public Function GetSummaryReportAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As P_POS.BienService.CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of P_POS.BienService.SummaryReportResponse) Implements P_POS.BienService.IBasicIntegration.GetSummaryReportAsync
            Return MyBase.Channel.GetSummaryReportAsync(userInfo, startDate, endDate, periodFormat)
        End Function
        
        ''' <summary>
        ''' Like TestConnection, it needs only the UserInformation, but it returns a
        ''' ResponseOfWhoAmIInfo instead of a flag.
        ''' </summary>
        Public Function WhoAmI(ByVal userInfo As P_POS.BienService.UserInformation) As P_POS.BienService.ResponseOfWhoAmIInfo Implements P_POS.BienService.IBasicIntegration.WhoAmI
            Return MyBase.Channel.WhoAmI(userInfo)
        End Function
        
        Public Function WhoAmIAsync(ByVal userInfo As P_POS.BienService.UserInformation) As System.Threading.Tasks.Task(Of P_POS.BienService.ResponseOfWhoAmIInfo) Implements P_POS.BienService.IBasicIntegration.WhoAmIAsync
            Return MyBase.Channel.WhoAmIAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' Takes id strings and returns a FlagResponse, the same shape as SendDraft and
        ''' CancelDraft. Only the operation name separates the three calls.
        ''' </summary>
        Public Function MoveToDraftStatus(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.MoveToDraftStatus
            Return MyBase.Channel.MoveToDraftStatus(userInfo, invoiceIds)
        End Function
        
        Public Function MoveToDraftStatusAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.MoveToDraftStatusAsync
            Return MyBase.Channel.MoveToDraftStatusAsync(userInfo, invoiceIds)
        End Function
        
        ''' <summary>
        ''' targetBranchAlias is a plain string sent unchanged. Nothing here checks it against the
        ''' aliases that GetUserAliasses returns.
        ''' </summary>
        Public Function TransferInboxInvoiceToAnotherBranch(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.TransferInboxInvoiceToAnotherBranch
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranch(userInfo, invoiceIds, targetBranchAlias)
        End Function
        
        Public Function TransferInboxInvoiceToAnotherBranchAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal invoiceIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.TransferInboxInvoiceToAnotherBranchAsync
            Return MyBase.Channel.TransferInboxInvoiceToAnotherBranchAsync(userInfo, invoiceIds, targetBranchAlias)
        End Function
        
        ''' <summary>
        ''' Takes a single documentId string, not the EArchiveCancelInvoiceContext that
        ''' CancelEArchiveInvoice uses. Its outcome is reported as a FlagResponse.
        ''' </summary>
        Public Function RecoverEArchiveCancel(ByVal userInfo As P_POS.BienService.UserInformation, ByVal documentId As String) As P_POS.BienService.FlagResponse Implements P_POS.BienService.IBasicIntegration.RecoverEArchiveCancel
            Return MyBase.Channel.RecoverEArchiveCancel(userInfo, documentId)
        End Function
        
        Public Function RecoverEArchiveCancelAsync(ByVal userInfo As P_POS.BienService.UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.BienService.FlagResponse) Implements P_POS.BienService.IBasicIntegration.RecoverEArchiveCancelAsync
            Return MyBase.Channel.RecoverEArchiveCancelAsync(userInfo, documentId)
        End Function
    End Class
End Namespace
