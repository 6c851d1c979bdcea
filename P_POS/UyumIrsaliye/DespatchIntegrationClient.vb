Imports System.CodeDom.Compiler
Imports System.ServiceModel

Namespace UyumIrsaliye
''' <summary>
''' Typed WCF proxy for IDespatchIntegration. Every member passes its arguments unchanged to
''' MyBase.Channel and returns whatever the channel returns. That channel is the one ClientBase
''' builds from the endpoint chosen in the constructor. No member checks arguments, retries, caches
''' or converts results. Transport failures, timeouts and service faults reach the caller as
''' exceptions. Outcomes the service reports inside a normal reply arrive only in the returned
''' response objects. DebuggerStepThrough makes the debugger step over these one-line members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class DespatchIntegrationClient
    Inherits ClientBase(Of P_POS.UyumIrsaliye.IDespatchIntegration)
    Implements P_POS.UyumIrsaliye.IDespatchIntegration

    ''' <summary>
    ''' Uses the one endpoint configured for the IDespatchIntegration contract in the application
    ''' configuration. WCF throws InvalidOperationException when no such endpoint, or more than one,
    ''' is configured, so this overload only suits a configuration with exactly one matching
    ''' endpoint.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Selects a named endpoint element from configuration. Binding, address and endpoint behaviors
    ''' all come from that element, so changing the service target means editing configuration, not
    ''' code.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Keeps the binding and behaviors of the named configured endpoint but replaces its address
    ''' with this string. One binding configuration can then serve several hosts. A malformed
    ''' address string makes the construction fail.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Same as the string overload, but the EndpointAddress object can also carry an identity and
    ''' headers along with the URI. The binding still comes from the named configuration element.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Bypasses configuration entirely: binding and address both come from code. Anything a
    ''' configuration file would have added, such as endpoint behaviors, is absent unless it is
    ''' added to Endpoint before the first call.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' The first access to Channel opens the client; from then on its endpoint and credentials can
    ''' no longer be changed. Any ClientCredentials or Endpoint settings must therefore be made
    ''' before this or any other first call. A call that times out or faults the channel leaves the
    ''' client Faulted. Later calls through the same instance then fail, and a new client must be
    ''' created.
    ''' </summary>
    Public Function GetSystemDate() As P_POS.UyumIrsaliye.DateResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetSystemDate
        Return MyBase.Channel.GetSystemDate
    End Function

    ''' <summary>
    ''' Returns the channel's Task without awaiting it, so this method captures no synchronization
    ''' context. Failures of the remote call appear when the Task is awaited or its Result is read,
    ''' not when this method returns. Every Async member below follows the same pattern.
    ''' </summary>
    Public Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DateResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetSystemDateAsync
        Return MyBase.Channel.GetSystemDateAsync
    End Function

    ''' <summary>
    ''' The format string goes to the service as is, and the service formats the date. The result
    ''' comes back as a StringResponse, so no local culture or clock is involved.
    ''' </summary>
    Public Function GetSystemDateWithFormat(ByVal format As String) As P_POS.UyumIrsaliye.StringResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetSystemDateWithFormat
        Return MyBase.Channel.GetSystemDateWithFormat(format)
    End Function

    ''' <summary>
    ''' Sync and async forms share one channel, so a client can mix them. A fault raised by either
    ''' form still faults the client for both.
    ''' </summary>
    Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.StringResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetSystemDateWithFormatAsync
        Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
    End Function

    ''' <summary>
    ''' One DocumentAccessInfo goes in and one StringResponse comes out. The returned string is
    ''' produced by the service; this client only relays it and does not check its form.
    ''' </summary>
    Public Function GenerateDocumentUrl(ByVal documentAccessInfo As P_POS.UyumIrsaliye.DocumentAccessInfo) As P_POS.UyumIrsaliye.StringResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GenerateDocumentUrl
        Return MyBase.Channel.GenerateDocumentUrl(documentAccessInfo)
    End Function

    Public Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As P_POS.UyumIrsaliye.DocumentAccessInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.StringResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GenerateDocumentUrlAsync
        Return MyBase.Channel.GenerateDocumentUrlAsync(documentAccessInfo)
    End Function

    ''' <summary>
    ''' Nothing here throws when the FlagResponse reports a negative outcome. Callers must inspect
    ''' the response rather than treat the absence of an exception as success.
    ''' </summary>
    Public Function RequestProductInformation(ByVal request As P_POS.UyumIrsaliye.ProductInformationRequest) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.RequestProductInformation
        Return MyBase.Channel.RequestProductInformation(request)
    End Function

    Public Function RequestProductInformationAsync(ByVal request As P_POS.UyumIrsaliye.ProductInformationRequest) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.RequestProductInformationAsync
        Return MyBase.Channel.RequestProductInformationAsync(request)
    End Function

    ''' <summary>
    ''' The token request and response pass straight through. This client stores no returned token
    ''' in any field, so a caller that needs the token for later requests must keep it itself.
    ''' </summary>
    Public Function GetAccessToken(ByVal request As P_POS.UyumIrsaliye.TokenRequest) As P_POS.UyumIrsaliye.TokenResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetAccessToken
        Return MyBase.Channel.GetAccessToken(request)
    End Function

    Public Function GetAccessTokenAsync(ByVal request As P_POS.UyumIrsaliye.TokenRequest) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.TokenResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetAccessTokenAsync
        Return MyBase.Channel.GetAccessTokenAsync(request)
    End Function

    ''' <summary>
    ''' Takes no arguments, so any user context for this call can only travel in what the client
    ''' itself is configured with, such as credentials or binding settings.
    ''' </summary>
    Public Function UserInfoWithNoCheck() As P_POS.UyumIrsaliye.UserVerificationInfoResult Implements P_POS.UyumIrsaliye.IDespatchIntegration.UserInfoWithNoCheck
        Return MyBase.Channel.UserInfoWithNoCheck
    End Function

    ''' <summary>
    ''' Returns the same UserVerificationInfoResult type as the blocking form, wrapped in a Task.
    ''' </summary>
    Public Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.UserVerificationInfoResult) Implements P_POS.UyumIrsaliye.IDespatchIntegration.UserInfoWithNoCheckAsync
        Return MyBase.Channel.UserInfoWithNoCheckAsync
    End Function

    ''' <summary>
    ''' vknTckn is forwarded untouched, with no length, digit or null check on this side. Any
    ''' validation of the value happens in the service.
    ''' </summary>
    Public Function TryToGetAddressFromVknTckn(ByVal vknTckn As String) As P_POS.UyumIrsaliye.ResponseOfMerkezBilgiSorguSonuc Implements P_POS.UyumIrsaliye.IDespatchIntegration.TryToGetAddressFromVknTckn
        Return MyBase.Channel.TryToGetAddressFromVknTckn(vknTckn)
    End Function

    Public Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ResponseOfMerkezBilgiSorguSonuc) Implements P_POS.UyumIrsaliye.IDespatchIntegration.TryToGetAddressFromVknTcknAsync
        Return MyBase.Channel.TryToGetAddressFromVknTcknAsync(vknTckn)
    End Function

    ''' <summary>
    ''' Parameterless like UserInfoWithNoCheck. The list arrives wrapped in a response type rather
    ''' than as a bare array or List.
    ''' </summary>
    Public Function GetCustomerCreditInfo() As P_POS.UyumIrsaliye.ResponseOfListOfCustomerCreditInfo Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetCustomerCreditInfo
        Return MyBase.Channel.GetCustomerCreditInfo
    End Function

    Public Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ResponseOfListOfCustomerCreditInfo) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetCustomerCreditInfoAsync
        Return MyBase.Channel.GetCustomerCreditInfoAsync
    End Function

    ''' <summary>
    ''' alias is written in brackets because Alias is a Visual Basic keyword. The brackets only
    ''' escape the identifier; they do not change the value sent. Both strings go in one request,
    ''' and one FlagResponse answers for the pair.
    ''' </summary>
    Public Function IsEDespatchUser(ByVal vknTckn As String, ByVal [alias] As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.IsEDespatchUser
        Return MyBase.Channel.IsEDespatchUser(vknTckn, [alias])
    End Function

    Public Function IsEDespatchUserAsync(ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.IsEDespatchUserAsync
        Return MyBase.Channel.IsEDespatchUserAsync(vknTckn, [alias])
    End Function

    ''' <summary>
    ''' Paging state lives only in the PagedQueryContext argument. This client keeps no cursor
    ''' between calls, so every page needs its own call with its own context.
    ''' </summary>
    Public Function GetEDespatchUsers(ByVal pagination As P_POS.UyumIrsaliye.PagedQueryContext) As P_POS.UyumIrsaliye.SystemUsersResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetEDespatchUsers
        Return MyBase.Channel.GetEDespatchUsers(pagination)
    End Function

    Public Function GetEDespatchUsersAsync(ByVal pagination As P_POS.UyumIrsaliye.PagedQueryContext) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.SystemUsersResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetEDespatchUsersAsync
        Return MyBase.Channel.GetEDespatchUsersAsync(pagination)
    End Function

    ''' <summary>
    ''' Returns the same SystemUsersResponse as GetEDespatchUsers, so one piece of result-handling
    ''' code can serve both. Only the query object differs.
    ''' </summary>
    Public Function FilterEDespatchUsers(ByVal context As P_POS.UyumIrsaliye.SystemUserFilterContext) As P_POS.UyumIrsaliye.SystemUsersResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.FilterEDespatchUsers
        Return MyBase.Channel.FilterEDespatchUsers(context)
    End Function

    Public Function FilterEDespatchUsersAsync(ByVal context As P_POS.UyumIrsaliye.SystemUserFilterContext) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.SystemUsersResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.FilterEDespatchUsersAsync
        Return MyBase.Channel.FilterEDespatchUsersAsync(context)
    End Function

    ''' <summary>
    ''' Takes a single vknTckn, so looking up aliases for several identities costs one round trip
    ''' each.
    ''' </summary>
    Public Function GetUserAliasses(ByVal vknTckn As String) As P_POS.UyumIrsaliye.UserAliassesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetUserAliasses
        Return MyBase.Channel.GetUserAliasses(vknTckn)
    End Function

    Public Function GetUserAliassesAsync(ByVal vknTckn As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.UserAliassesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetUserAliassesAsync
        Return MyBase.Channel.GetUserAliassesAsync(vknTckn)
    End Function

    ''' <summary>
    ''' The whole DespatchInfo array goes in one request and comes back in one
    ''' DespatchIdentitiesResponse. For example, five documents cost one round trip, not five. An
    ''' empty array is still sent to the service.
    ''' </summary>
    Public Function SaveAsDraft(ByVal despatches() As P_POS.UyumIrsaliye.DespatchInfo) As P_POS.UyumIrsaliye.DespatchIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveAsDraft
        Return MyBase.Channel.SaveAsDraft(despatches)
    End Function

    ''' <summary>
    ''' The array reference is handed to the channel as is, not copied by this method.
    ''' </summary>
    Public Function SaveAsDraftAsync(ByVal despatches() As P_POS.UyumIrsaliye.DespatchInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveAsDraftAsync
        Return MyBase.Channel.SaveAsDraftAsync(despatches)
    End Function

    ''' <summary>
    ''' Same response type as SaveAsDraft, but the documents arrive already packed in
    ''' BinaryRequestData. This client does no packing or unpacking, so the caller must build the
    ''' data in whatever form the service expects.
    ''' </summary>
    Public Function CompressedSaveAsDraft(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.DespatchIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveAsDraft
        Return MyBase.Channel.CompressedSaveAsDraft(data)
    End Function

    Public Function CompressedSaveAsDraftAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveAsDraftAsync
        Return MyBase.Channel.CompressedSaveAsDraftAsync(data)
    End Function

    ''' <summary>
    ''' Works from identifier strings only. The service creates the clones, and their details come
    ''' back in ClonedDespatchServiceResponse.
    ''' </summary>
    Public Function CloneDespatches(ByVal despatchesIds() As String) As P_POS.UyumIrsaliye.ClonedDespatchServiceResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CloneDespatches
        Return MyBase.Channel.CloneDespatches(despatchesIds)
    End Function

    Public Function CloneDespatchesAsync(ByVal despatchesIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ClonedDespatchServiceResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CloneDespatchesAsync
        Return MyBase.Channel.CloneDespatchesAsync(despatchesIds)
    End Function

    ''' <summary>
    ''' Takes ids, not document objects. All ids travel in one request, and the return type is a
    ''' single FlagResponse for the whole array rather than one result per id.
    ''' </summary>
    Public Function SendDraft(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendDraft
        Return MyBase.Channel.SendDraft(despatchIds)
    End Function

    Public Function SendDraftAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendDraftAsync
        Return MyBase.Channel.SendDraftAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Same shape as SendDraft: an id array in, one FlagResponse out, one round trip for the batch.
    ''' </summary>
    Public Function CancelDraft(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CancelDraft
        Return MyBase.Channel.CancelDraft(despatchIds)
    End Function

    Public Function CancelDraftAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CancelDraftAsync
        Return MyBase.Channel.CancelDraftAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Same parameter and response types as SaveAsDraft. A caller can switch between drafting and
    ''' sending by choosing the method alone, with no change to the data it builds.
    ''' </summary>
    Public Function SendDespatch(ByVal despatches() As P_POS.UyumIrsaliye.DespatchInfo) As P_POS.UyumIrsaliye.DespatchIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendDespatch
        Return MyBase.Channel.SendDespatch(despatches)
    End Function

    Public Function SendDespatchAsync(ByVal despatches() As P_POS.UyumIrsaliye.DespatchInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendDespatchAsync
        Return MyBase.Channel.SendDespatchAsync(despatches)
    End Function

    ''' <summary>
    ''' Compressed counterpart of SendDespatch. It takes BinaryRequestData but returns the same
    ''' DespatchIdentitiesResponse, so the result handling is shared.
    ''' </summary>
    Public Function CompressedSendDespatch(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.DespatchIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendDespatch
        Return MyBase.Channel.CompressedSendDespatch(data)
    End Function

    Public Function CompressedSendDespatchAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendDespatchAsync
        Return MyBase.Channel.CompressedSendDespatchAsync(data)
    End Function

    ''' <summary>
    ''' Returns the base Response type rather than FlagResponse, so its result cannot be read with
    ''' the same code as SendDraft or CancelDraft.
    ''' </summary>
    Public Function RetrySendDespatches(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.Response Implements P_POS.UyumIrsaliye.IDespatchIntegration.RetrySendDespatches
        Return MyBase.Channel.RetrySendDespatches(despatchIds)
    End Function

    Public Function RetrySendDespatchesAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.Response) Implements P_POS.UyumIrsaliye.IDespatchIntegration.RetrySendDespatchesAsync
        Return MyBase.Channel.RetrySendDespatchesAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Outbox reads come in three shapes that differ only in query and response type. This one uses
    ''' OutboxDespatchListQueryModel with OutboxDespatchListResponse. GetOutboxDespatches and
    ''' GetOutboxDespatchesData below share OutboxDespatchQueryModel.
    ''' </summary>
    Public Function GetOutboxDespatchList(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchListQueryModel) As P_POS.UyumIrsaliye.OutboxDespatchListResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchList
        Return MyBase.Channel.GetOutboxDespatchList(query)
    End Function

    Public Function GetOutboxDespatchListAsync(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.OutboxDespatchListResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchListAsync
        Return MyBase.Channel.GetOutboxDespatchListAsync(query)
    End Function

    ''' <summary>
    ''' Single-id lookup. It returns the same DespatchResponse type as GetInboxDespatch, so one
    ''' handler can serve both directions.
    ''' </summary>
    Public Function GetOutboxDespatch(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatch
        Return MyBase.Channel.GetOutboxDespatch(despatchId)
    End Function

    Public Function GetOutboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchAsync
        Return MyBase.Channel.GetOutboxDespatchAsync(despatchId)
    End Function

    ''' <summary>
    ''' Takes the same OutboxDespatchQueryModel as GetOutboxDespatchesData, so one query object can
    ''' drive both calls.
    ''' </summary>
    Public Function GetOutboxDespatches(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchQueryModel) As P_POS.UyumIrsaliye.DespatchesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatches
        Return MyBase.Channel.GetOutboxDespatches(query)
    End Function

    Public Function GetOutboxDespatchesAsync(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchesAsync
        Return MyBase.Channel.GetOutboxDespatchesAsync(query)
    End Function

    ''' <summary>
    ''' Returns DespatchesDataResponse, the type GetOutboxDespatchPdf also returns for a single id.
    ''' Both results can therefore be handled alike.
    ''' </summary>
    Public Function GetOutboxDespatchesData(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchQueryModel) As P_POS.UyumIrsaliye.DespatchesDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchesData
        Return MyBase.Channel.GetOutboxDespatchesData(query)
    End Function

    Public Function GetOutboxDespatchesDataAsync(ByVal query As P_POS.UyumIrsaliye.OutboxDespatchQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchesDataAsync
        Return MyBase.Channel.GetOutboxDespatchesDataAsync(query)
    End Function

    ''' <summary>
    ''' One call covers every id in the array. The result type carries logs, unlike
    ''' QueryOutboxDespatchStatus below, which takes the same array shape.
    ''' </summary>
    Public Function GetOutboxDespatchStatusWithLogs(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.DespatchStatusWithLogResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchStatusWithLogs
        Return MyBase.Channel.GetOutboxDespatchStatusWithLogs(despatchIds)
    End Function

    Public Function GetOutboxDespatchStatusWithLogsAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchStatusWithLogResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchStatusWithLogsAsync
        Return MyBase.Channel.GetOutboxDespatchStatusWithLogsAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Same id-array input as GetOutboxDespatchStatusWithLogs, but answered with
    ''' DespatchStatusResponse. Code written for one status call cannot read the other's result
    ''' unchanged.
    ''' </summary>
    Public Function QueryOutboxDespatchStatus(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.DespatchStatusResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryOutboxDespatchStatus
        Return MyBase.Channel.QueryOutboxDespatchStatus(despatchIds)
    End Function

    Public Function QueryOutboxDespatchStatusAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchStatusResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryOutboxDespatchStatusAsync
        Return MyBase.Channel.QueryOutboxDespatchStatusAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Single-id view request. It returns DespatchViewResponse, the same type used by
    ''' GetInboxDespatchView and GetReceiptAdviceView.
    ''' </summary>
    Public Function GetOutboxDespatchView(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchViewResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchView
        Return MyBase.Channel.GetOutboxDespatchView(despatchId)
    End Function

    Public Function GetOutboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchViewResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchViewAsync
        Return MyBase.Channel.GetOutboxDespatchViewAsync(despatchId)
    End Function

    ''' <summary>
    ''' Takes one id, yet the response type is the plural DespatchesDataResponse shared with the
    ''' outbox data query.
    ''' </summary>
    Public Function GetOutboxDespatchPdf(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchesDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchPdf
        Return MyBase.Channel.GetOutboxDespatchPdf(despatchId)
    End Function

    Public Function GetOutboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetOutboxDespatchPdfAsync
        Return MyBase.Channel.GetOutboxDespatchPdfAsync(despatchId)
    End Function

    ''' <summary>
    ''' Batch flag update on outbox ids. One FlagResponse answers for the whole array.
    ''' </summary>
    Public Function SetDespatchReceiptAdvicesTaken(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetDespatchReceiptAdvicesTaken
        Return MyBase.Channel.SetDespatchReceiptAdvicesTaken(despatchIds)
    End Function

    Public Function SetDespatchReceiptAdvicesTakenAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetDespatchReceiptAdvicesTakenAsync
        Return MyBase.Channel.SetDespatchReceiptAdvicesTakenAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Inbox mirror of GetOutboxDespatch, with the same id input and the same DespatchResponse
    ''' output.
    ''' </summary>
    Public Function GetInboxDespatch(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatch
        Return MyBase.Channel.GetInboxDespatch(despatchId)
    End Function

    Public Function GetInboxDespatchAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchAsync
        Return MyBase.Channel.GetInboxDespatchAsync(despatchId)
    End Function

    ''' <summary>
    ''' Inbox reads mirror the outbox trio but use InboxDespatchQueryModel. An outbox query object
    ''' cannot be passed here.
    ''' </summary>
    Public Function GetInboxDespatches(ByVal query As P_POS.UyumIrsaliye.InboxDespatchQueryModel) As P_POS.UyumIrsaliye.DespatchesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatches
        Return MyBase.Channel.GetInboxDespatches(query)
    End Function

    Public Function GetInboxDespatchesAsync(ByVal query As P_POS.UyumIrsaliye.InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchesAsync
        Return MyBase.Channel.GetInboxDespatchesAsync(query)
    End Function

    ''' <summary>
    ''' Uses InboxDespatchListQueryModel and returns InboxDespatchListResponse, the inbox
    ''' counterpart of GetOutboxDespatchList.
    ''' </summary>
    Public Function GetInboxDespatchList(ByVal query As P_POS.UyumIrsaliye.InboxDespatchListQueryModel) As P_POS.UyumIrsaliye.InboxDespatchListResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchList
        Return MyBase.Channel.GetInboxDespatchList(query)
    End Function

    Public Function GetInboxDespatchListAsync(ByVal query As P_POS.UyumIrsaliye.InboxDespatchListQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.InboxDespatchListResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchListAsync
        Return MyBase.Channel.GetInboxDespatchListAsync(query)
    End Function

    ''' <summary>
    ''' Shares InboxDespatchQueryModel with GetInboxDespatches and returns DespatchesDataResponse,
    ''' the same type as the outbox data call.
    ''' </summary>
    Public Function GetInboxDespatchesData(ByVal query As P_POS.UyumIrsaliye.InboxDespatchQueryModel) As P_POS.UyumIrsaliye.DespatchesDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchesData
        Return MyBase.Channel.GetInboxDespatchesData(query)
    End Function

    Public Function GetInboxDespatchesDataAsync(ByVal query As P_POS.UyumIrsaliye.InboxDespatchQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchesDataAsync
        Return MyBase.Channel.GetInboxDespatchesDataAsync(query)
    End Function

    ''' <summary>
    ''' Inbox counterpart of GetOutboxDespatchStatusWithLogs, with the same id array and the same
    ''' DespatchStatusWithLogResponse.
    ''' </summary>
    Public Function GetInboxDespatchStatusWithLogs(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.DespatchStatusWithLogResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchStatusWithLogs
        Return MyBase.Channel.GetInboxDespatchStatusWithLogs(despatchIds)
    End Function

    Public Function GetInboxDespatchStatusWithLogsAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchStatusWithLogResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchStatusWithLogsAsync
        Return MyBase.Channel.GetInboxDespatchStatusWithLogsAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Inbox counterpart of QueryOutboxDespatchStatus, returning DespatchStatusResponse for the
    ''' whole id array.
    ''' </summary>
    Public Function QueryInboxDespatchStatus(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.DespatchStatusResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryInboxDespatchStatus
        Return MyBase.Channel.QueryInboxDespatchStatus(despatchIds)
    End Function

    Public Function QueryInboxDespatchStatusAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchStatusResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryInboxDespatchStatusAsync
        Return MyBase.Channel.QueryInboxDespatchStatusAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Marks a batch of inbox ids in one call. Nothing here records locally which ids were marked,
    ''' so only the service holds that state.
    ''' </summary>
    Public Function SetDespatchesTaken(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetDespatchesTaken
        Return MyBase.Channel.SetDespatchesTaken(despatchIds)
    End Function

    Public Function SetDespatchesTakenAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetDespatchesTakenAsync
        Return MyBase.Channel.SetDespatchesTakenAsync(despatchIds)
    End Function

    ''' <summary>
    ''' The ReceiptAdviceInfo methods answer with FlagResponse. The Ubl methods below take
    ''' ReceiptAdviceTypeInfo and answer with ReceiptAdviceIdentitiesResponse, so the input type
    ''' decides which response a caller must handle.
    ''' </summary>
    Public Function SendReceiptAdvice(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceInfo) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendReceiptAdvice
        Return MyBase.Channel.SendReceiptAdvice(receiptAdvices)
    End Function

    Public Function SendReceiptAdviceAsync(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendReceiptAdviceAsync
        Return MyBase.Channel.SendReceiptAdviceAsync(receiptAdvices)
    End Function

    ''' <summary>
    ''' Compressed form of SendReceiptAdvice, taking BinaryRequestData and keeping the FlagResponse
    ''' result. Packing the data is the caller's job.
    ''' </summary>
    Public Function CompressedSendReceiptAdvice(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendReceiptAdvice
        Return MyBase.Channel.CompressedSendReceiptAdvice(data)
    End Function

    Public Function CompressedSendReceiptAdviceAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendReceiptAdviceAsync
        Return MyBase.Channel.CompressedSendReceiptAdviceAsync(data)
    End Function

    ''' <summary>
    ''' Same input and response types as SendReceiptAdvice. Only the operation invoked on the
    ''' service differs.
    ''' </summary>
    Public Function SaveReceiptAdviceAsDraft(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceInfo) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveReceiptAdviceAsDraft
        Return MyBase.Channel.SaveReceiptAdviceAsDraft(receiptAdvices)
    End Function

    Public Function SaveReceiptAdviceAsDraftAsync(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveReceiptAdviceAsDraftAsync
        Return MyBase.Channel.SaveReceiptAdviceAsDraftAsync(receiptAdvices)
    End Function

    ''' <summary>
    ''' Compressed form of SaveReceiptAdviceAsDraft, with the same FlagResponse result.
    ''' </summary>
    Public Function CompressedSaveReceiptAdviceAsDraft(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveReceiptAdviceAsDraft
        Return MyBase.Channel.CompressedSaveReceiptAdviceAsDraft(data)
    End Function

    Public Function CompressedSaveReceiptAdviceAsDraftAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveReceiptAdviceAsDraftAsync
        Return MyBase.Channel.CompressedSaveReceiptAdviceAsDraftAsync(data)
    End Function

    ''' <summary>
    ''' Takes ReceiptAdviceTypeInfo items and returns ReceiptAdviceIdentitiesResponse, unlike
    ''' SendReceiptAdvice's FlagResponse.
    ''' </summary>
    Public Function SendReceiptAdviceUbl(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceTypeInfo) As P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendReceiptAdviceUbl
        Return MyBase.Channel.SendReceiptAdviceUbl(receiptAdvices)
    End Function

    Public Function SendReceiptAdviceUblAsync(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceTypeInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SendReceiptAdviceUblAsync
        Return MyBase.Channel.SendReceiptAdviceUblAsync(receiptAdvices)
    End Function

    ''' <summary>
    ''' Compressed form of SendReceiptAdviceUbl, returning the same ReceiptAdviceIdentitiesResponse.
    ''' </summary>
    Public Function CompressedSendReceiptAdviceUbl(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendReceiptAdviceUbl
        Return MyBase.Channel.CompressedSendReceiptAdviceUbl(data)
    End Function

    Public Function CompressedSendReceiptAdviceUblAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSendReceiptAdviceUblAsync
        Return MyBase.Channel.CompressedSendReceiptAdviceUblAsync(data)
    End Function

    ''' <summary>
    ''' Draft counterpart of SendReceiptAdviceUbl, with identical parameter and response types.
    ''' </summary>
    Public Function SaveReceiptAdviceUblAsDraft(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceTypeInfo) As P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveReceiptAdviceUblAsDraft
        Return MyBase.Channel.SaveReceiptAdviceUblAsDraft(receiptAdvices)
    End Function

    Public Function SaveReceiptAdviceUblAsDraftAsync(ByVal receiptAdvices() As P_POS.UyumIrsaliye.ReceiptAdviceTypeInfo) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SaveReceiptAdviceUblAsDraftAsync
        Return MyBase.Channel.SaveReceiptAdviceUblAsDraftAsync(receiptAdvices)
    End Function

    ''' <summary>
    ''' Compressed form of SaveReceiptAdviceUblAsDraft.
    ''' </summary>
    Public Function CompressedSaveReceiptAdviceUblAsDraft(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveReceiptAdviceUblAsDraft
        Return MyBase.Channel.CompressedSaveReceiptAdviceUblAsDraft(data)
    End Function

    Public Function CompressedSaveReceiptAdviceUblAsDraftAsync(ByVal data As P_POS.UyumIrsaliye.BinaryRequestData) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ReceiptAdviceIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.CompressedSaveReceiptAdviceUblAsDraftAsync
        Return MyBase.Channel.CompressedSaveReceiptAdviceUblAsDraftAsync(data)
    End Function

    ''' <summary>
    ''' The parameter is named despatchId but is a String array, so several ids are queried in one
    ''' call. The answer is a ReceiptAdviceStatusResponse.
    ''' </summary>
    Public Function QueryReceiptAdviceStatus(ByVal despatchId() As String) As P_POS.UyumIrsaliye.ReceiptAdviceStatusResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryReceiptAdviceStatus
        Return MyBase.Channel.QueryReceiptAdviceStatus(despatchId)
    End Function

    Public Function QueryReceiptAdviceStatusAsync(ByVal despatchId() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.ReceiptAdviceStatusResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.QueryReceiptAdviceStatusAsync
        Return MyBase.Channel.QueryReceiptAdviceStatusAsync(despatchId)
    End Function

    ''' <summary>
    ''' Inbox mirror of GetOutboxDespatchView, returning the shared DespatchViewResponse.
    ''' </summary>
    Public Function GetInboxDespatchView(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchViewResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchView
        Return MyBase.Channel.GetInboxDespatchView(despatchId)
    End Function

    Public Function GetInboxDespatchViewAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchViewResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchViewAsync
        Return MyBase.Channel.GetInboxDespatchViewAsync(despatchId)
    End Function

    ''' <summary>
    ''' Inbox mirror of GetOutboxDespatchPdf, again returning DespatchesDataResponse for a single
    ''' id.
    ''' </summary>
    Public Function GetInboxDespatchPdf(ByVal despatchId As String) As P_POS.UyumIrsaliye.DespatchesDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchPdf
        Return MyBase.Channel.GetInboxDespatchPdf(despatchId)
    End Function

    Public Function GetInboxDespatchPdfAsync(ByVal despatchId As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchesDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxDespatchPdfAsync
        Return MyBase.Channel.GetInboxDespatchPdfAsync(despatchId)
    End Function

    ''' <summary>
    ''' Receipt advice view and PDF both take ReceiptAdviceViewContext instead of an id string. The
    ''' view comes back as DespatchViewResponse, the same type as despatch views.
    ''' </summary>
    Public Function GetReceiptAdviceView(ByVal receiptAdviceViewContext As P_POS.UyumIrsaliye.ReceiptAdviceViewContext) As P_POS.UyumIrsaliye.DespatchViewResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetReceiptAdviceView
        Return MyBase.Channel.GetReceiptAdviceView(receiptAdviceViewContext)
    End Function

    Public Function GetReceiptAdviceViewAsync(ByVal receiptAdviceViewContext As P_POS.UyumIrsaliye.ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchViewResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetReceiptAdviceViewAsync
        Return MyBase.Channel.GetReceiptAdviceViewAsync(receiptAdviceViewContext)
    End Function

    ''' <summary>
    ''' Unlike the despatch PDF calls, which return DespatchesDataResponse, this returns
    ''' PdfDataResponse. Code that reads despatch PDFs cannot read this result unchanged.
    ''' </summary>
    Public Function GetReceiptAdvicePdf(ByVal receiptAdviceViewContext As P_POS.UyumIrsaliye.ReceiptAdviceViewContext) As P_POS.UyumIrsaliye.PdfDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetReceiptAdvicePdf
        Return MyBase.Channel.GetReceiptAdvicePdf(receiptAdviceViewContext)
    End Function

    Public Function GetReceiptAdvicePdfAsync(ByVal receiptAdviceViewContext As P_POS.UyumIrsaliye.ReceiptAdviceViewContext) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.PdfDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetReceiptAdvicePdfAsync
        Return MyBase.Channel.GetReceiptAdvicePdfAsync(receiptAdviceViewContext)
    End Function

    ''' <summary>
    ''' isInbox and isArchived each go once per call, so every id in the array gets the same pair.
    ''' For example, archiving two inbox ids and one outbox id takes two calls: (True, True) for the
    ''' inbox pair and (False, True) for the outbox id.
    ''' </summary>
    Public Function ChangeDespatchArchiveStatus(ByVal despatchesId() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.ChangeDespatchArchiveStatus
        Return MyBase.Channel.ChangeDespatchArchiveStatus(despatchesId, isInbox, isArchived)
    End Function

    Public Function ChangeDespatchArchiveStatusAsync(ByVal despatchesId() As String, ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.ChangeDespatchArchiveStatusAsync
        Return MyBase.Channel.ChangeDespatchArchiveStatusAsync(despatchesId, isInbox, isArchived)
    End Function

    ''' <summary>
    ''' Takes InboxReceiptAdviceListQueryModel and returns InboxReceiptAdviceListResponse, the
    ''' list-shaped receipt advice read.
    ''' </summary>
    Public Function GetInboxReceiptAdvicesList(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceListQueryModel) As P_POS.UyumIrsaliye.InboxReceiptAdviceListResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvicesList
        Return MyBase.Channel.GetInboxReceiptAdvicesList(query)
    End Function

    Public Function GetInboxReceiptAdvicesListAsync(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceListQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.InboxReceiptAdviceListResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvicesListAsync
        Return MyBase.Channel.GetInboxReceiptAdvicesListAsync(query)
    End Function

    ''' <summary>
    ''' Takes receipt advice document ids rather than despatch ids. SetDespatchReceiptAdvicesTaken
    ''' above takes despatch ids, so the two id kinds must not be mixed between these calls.
    ''' </summary>
    Public Function SetReceiptAdvicesTaken(ByVal receiptAdviceDocumentIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetReceiptAdvicesTaken
        Return MyBase.Channel.SetReceiptAdvicesTaken(receiptAdviceDocumentIds)
    End Function

    Public Function SetReceiptAdvicesTakenAsync(ByVal receiptAdviceDocumentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.SetReceiptAdvicesTakenAsync
        Return MyBase.Channel.SetReceiptAdvicesTakenAsync(receiptAdviceDocumentIds)
    End Function

    ''' <summary>
    ''' Shares InboxReceiptAdviceQueryModel with GetInboxReceiptAdvicesData, so one query object can
    ''' drive both reads.
    ''' </summary>
    Public Function GetInboxReceiptAdvices(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceQueryModel) As P_POS.UyumIrsaliye.InboxReceiptAdvicesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvices
        Return MyBase.Channel.GetInboxReceiptAdvices(query)
    End Function

    Public Function GetInboxReceiptAdvicesAsync(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.InboxReceiptAdvicesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvicesAsync
        Return MyBase.Channel.GetInboxReceiptAdvicesAsync(query)
    End Function

    ''' <summary>
    ''' Same query type as GetInboxReceiptAdvices but returns InboxReceiptAdviceDataResponse.
    ''' </summary>
    Public Function GetInboxReceiptAdvicesData(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceQueryModel) As P_POS.UyumIrsaliye.InboxReceiptAdviceDataResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvicesData
        Return MyBase.Channel.GetInboxReceiptAdvicesData(query)
    End Function

    Public Function GetInboxReceiptAdvicesDataAsync(ByVal query As P_POS.UyumIrsaliye.InboxReceiptAdviceQueryModel) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.InboxReceiptAdviceDataResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetInboxReceiptAdvicesDataAsync
        Return MyBase.Channel.GetInboxReceiptAdvicesDataAsync(query)
    End Function

    ''' <summary>
    ''' Batch call on an id array with one FlagResponse for all ids, the same shape as SendDraft and
    ''' CancelDraft.
    ''' </summary>
    Public Function MoveToDraftStatus(ByVal despatchIds() As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.MoveToDraftStatus
        Return MyBase.Channel.MoveToDraftStatus(despatchIds)
    End Function

    Public Function MoveToDraftStatusAsync(ByVal despatchIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.MoveToDraftStatusAsync
        Return MyBase.Channel.MoveToDraftStatusAsync(despatchIds)
    End Function

    ''' <summary>
    ''' Takes UblTransformationRequest items and returns DespatchIdentitiesResponse, the same result
    ''' type as SendDespatch. Callers can reuse the same result handling.
    ''' </summary>
    Public Function TransformAndSend(ByVal requests() As P_POS.UyumIrsaliye.UblTransformationRequest) As P_POS.UyumIrsaliye.DespatchIdentitiesResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransformAndSend
        Return MyBase.Channel.TransformAndSend(requests)
    End Function

    Public Function TransformAndSendAsync(ByVal requests() As P_POS.UyumIrsaliye.UblTransformationRequest) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.DespatchIdentitiesResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransformAndSendAsync
        Return MyBase.Channel.TransformAndSendAsync(requests)
    End Function

    ''' <summary>
    ''' A single targetBranchAlias applies to every id in the array. Moving ids to different
    ''' branches takes one call per branch.
    ''' </summary>
    Public Function TransferInboxDespatchToAnotherBranch(ByVal despatchIds() As String, ByVal targetBranchAlias As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransferInboxDespatchToAnotherBranch
        Return MyBase.Channel.TransferInboxDespatchToAnotherBranch(despatchIds, targetBranchAlias)
    End Function

    Public Function TransferInboxDespatchToAnotherBranchAsync(ByVal despatchIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransferInboxDespatchToAnotherBranchAsync
        Return MyBase.Channel.TransferInboxDespatchToAnotherBranchAsync(despatchIds, targetBranchAlias)
    End Function

    ''' <summary>
    ''' Outbox counterpart of the inbox transfer, with the same rule: one target alias per call for
    ''' all listed ids.
    ''' </summary>
    Public Function TransferOutboxDespatchToAnotherBranch(ByVal despatchIds() As String, ByVal targetBranchAlias As String) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransferOutboxDespatchToAnotherBranch
        Return MyBase.Channel.TransferOutboxDespatchToAnotherBranch(despatchIds, targetBranchAlias)
    End Function

    Public Function TransferOutboxDespatchToAnotherBranchAsync(ByVal despatchIds() As String, ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.TransferOutboxDespatchToAnotherBranchAsync
        Return MyBase.Channel.TransferOutboxDespatchToAnotherBranchAsync(despatchIds, targetBranchAlias)
    End Function

    ''' <summary>
    ''' Sends a full DespatchAdviceType, not a DespatchInfo or an id, and answers with FlagResponse.
    ''' The result comes from the service, not from any local check.
    ''' </summary>
    Public Function ValidateDespath(ByVal despatch As P_POS.UyumIrsaliye.DespatchAdviceType) As P_POS.UyumIrsaliye.FlagResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.ValidateDespath
        Return MyBase.Channel.ValidateDespath(despatch)
    End Function

    Public Function ValidateDespathAsync(ByVal despatch As P_POS.UyumIrsaliye.DespatchAdviceType) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.FlagResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.ValidateDespathAsync
        Return MyBase.Channel.ValidateDespathAsync(despatch)
    End Function

    ''' <summary>
    ''' The same id must be paired with the matching isInbox value. Only the flag distinguishes an
    ''' inbox request from an outbox one in this call.
    ''' </summary>
    Public Function GetDespatchEnvelope(ByVal despatchId As String, ByVal isInbox As Boolean) As P_POS.UyumIrsaliye.EnvelopeResponse Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetDespatchEnvelope
        Return MyBase.Channel.GetDespatchEnvelope(despatchId, isInbox)
    End Function

    Public Function GetDespatchEnvelopeAsync(ByVal despatchId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of P_POS.UyumIrsaliye.EnvelopeResponse) Implements P_POS.UyumIrsaliye.IDespatchIntegration.GetDespatchEnvelopeAsync
        Return MyBase.Channel.GetDespatchEnvelopeAsync(despatchId, isInbox)
    End Function
End Class
End Namespace
