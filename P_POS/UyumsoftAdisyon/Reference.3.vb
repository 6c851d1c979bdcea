Namespace UyumsoftAdisyon
    
    ''' <summary>
    ''' Wraps the guest-check web service for the point-of-sale code: StringResponse carries a
    ''' single string result, and GuestCheckIntegrationClient forwards every contract operation
    ''' unchanged to a WCF channel. Each operation exists twice, as a blocking call and as a
    ''' Task-returning one. Both forms go through the same MyBase.Channel, so they share one
    ''' endpoint, binding and set of credentials. Per call, the caller builds the request object or
    ''' id array, WCF serializes and sends it, and the typed reply comes back as is. Nothing here
    ''' validates, caches or retries. If the channel enters the Faulted state, every later call on
    ''' that client fails, so callers replace the client instead of reusing it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StringResponse
        Inherits Response
        
        ''' <summary>
        ''' Backing store for Value. It stays Nothing when the reply element carries no Value
        ''' attribute, so check for Nothing before using it.
        ''' </summary>
        Private valueField As String
        
        ''' <summary>
        ''' Serialized as an XML attribute, not a child element. The attribute takes the property's
        ''' name, so renaming the property changes the name read from the service's replies.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                ' Passes the literal name, which must match the property name exactly for
                ' data-bound listeners. The event fires on every assignment, including while
                ' XmlSerializer fills the object and when the value is unchanged.
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A proxy over ClientBase that holds no state of its own. Every method below is a one-line
    ''' pass-through to the channel ClientBase builds from the endpoint chosen in the constructor.
    ''' ClientBase is IDisposable, so close an instance after use, and abort it instead if its
    ''' channel has faulted, because Close throws on a faulted channel.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GuestCheckIntegrationClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.UyumsoftAdisyon.IGuestCheckIntegration)
        Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration
        
        ''' <summary>
        ''' Uses the single endpoint in the application configuration whose contract is
        ''' IGuestCheckIntegration. ClientBase throws if there is no such endpoint, or more than
        ''' one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration and takes its binding, address and
        ''' behaviors together. The name must match the endpoint's name attribute exactly.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding and behaviors but replaces its address with
        ''' remoteAddress, which must be an absolute URI string. This lets one configuration entry
        ''' point at different hosts.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but accepts a prebuilt EndpointAddress, which can also
        ''' carry an identity or address headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code and reads no configuration. The binding must suit the
        ''' address; for example, an https address needs a binding with transport security, or the
        ''' channel rejects the scheme.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Blocking call. Like every synchronous method here, it waits up to the binding's
        ''' timeouts. When the transport fails it throws, for example TimeoutException or
        ''' CommunicationException, rather than returning a response object.
        ''' </summary>
        Public Function GetSystemDate() As P_POS.UyumsoftAdisyon.DateResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate()
        End Function
        
        ''' <summary>
        ''' Task-returning twin of GetSystemDate. It uses the same channel as the blocking form, and
        ''' transport errors surface through the returned task.
        ''' </summary>
        Public Function GetSystemDateAsync() As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.DateResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync()
        End Function
        
        ''' <summary>
        ''' The format string goes to the service untouched and the answer comes back in
        ''' StringResponse.Value. No date formatting is done on this side, so the local culture has
        ''' no effect on the result.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As P_POS.UyumsoftAdisyon.StringResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.StringResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        
        ''' <summary>
        ''' The DocumentAccessInfo object is sent whole and unchecked, so a half-filled object
        ''' reaches the service as is. The service's string answer is read from
        ''' StringResponse.Value.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal documentAccessInfo As P_POS.UyumsoftAdisyon.DocumentAccessInfo) As P_POS.UyumsoftAdisyon.StringResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(documentAccessInfo)
        End Function
        
        Public Function GenerateDocumentUrlAsync(ByVal documentAccessInfo As P_POS.UyumsoftAdisyon.DocumentAccessInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.StringResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(documentAccessInfo)
        End Function
        
        Public Function RequestProductInformation(ByVal request As P_POS.UyumsoftAdisyon.ProductInformationRequest) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(request)
        End Function
        
        Public Function RequestProductInformationAsync(ByVal request As P_POS.UyumsoftAdisyon.ProductInformationRequest) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(request)
        End Function
        
        ''' <summary>
        ''' GetAccessToken and RefreshAccessToken both return TokenResponse, so one handler can
        ''' process either reply. This class stores no token, and nothing here attaches a returned
        ''' token to later calls; the caller must keep and pass it.
        ''' </summary>
        Public Function GetAccessToken(ByVal request As P_POS.UyumsoftAdisyon.TokenRequest) As P_POS.UyumsoftAdisyon.TokenResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetAccessToken
            Return MyBase.Channel.GetAccessToken(request)
        End Function
        
        Public Function GetAccessTokenAsync(ByVal request As P_POS.UyumsoftAdisyon.TokenRequest) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.TokenResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetAccessTokenAsync
            Return MyBase.Channel.GetAccessTokenAsync(request)
        End Function
        
        ''' <summary>
        ''' The parameter is named refreshToken but is a whole TokenRefreshRequest object,
        ''' serialized exactly as the caller filled it.
        ''' </summary>
        Public Function RefreshAccessToken(ByVal refreshToken As P_POS.UyumsoftAdisyon.TokenRefreshRequest) As P_POS.UyumsoftAdisyon.TokenResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.RefreshAccessToken
            Return MyBase.Channel.RefreshAccessToken(refreshToken)
        End Function
        
        Public Function RefreshAccessTokenAsync(ByVal refreshToken As P_POS.UyumsoftAdisyon.TokenRefreshRequest) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.TokenResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.RefreshAccessTokenAsync
            Return MyBase.Channel.RefreshAccessTokenAsync(refreshToken)
        End Function
        
        Public Function UserInfoWithNoCheck() As P_POS.UyumsoftAdisyon.UserVerificationInfoResult Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.UserInfoWithNoCheck
            Return MyBase.Channel.UserInfoWithNoCheck()
        End Function
        
        Public Function UserInfoWithNoCheckAsync() As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.UserVerificationInfoResult) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.UserInfoWithNoCheckAsync
            Return MyBase.Channel.UserInfoWithNoCheckAsync()
        End Function
        
        ''' <summary>
        ''' Sends the number string and the QueryType value as two separate message parts. The
        ''' string is not trimmed or checked for length or digits before sending.
        ''' </summary>
        Public Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As P_POS.UyumsoftAdisyon.QueryType) As P_POS.UyumsoftAdisyon.ResponseOfTurmobResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.TryToGetAddressFromVknTckn
            Return MyBase.Channel.TryToGetAddressFromVknTckn(vknTckn, queryType)
        End Function
        
        Public Function TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As P_POS.UyumsoftAdisyon.QueryType) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfTurmobResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.TryToGetAddressFromVknTcknAsync
            Return MyBase.Channel.TryToGetAddressFromVknTcknAsync(vknTckn, queryType)
        End Function
        
        Public Function GetCustomerCreditInfo() As P_POS.UyumsoftAdisyon.ResponseOfListOfCustomerCreditInfo Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetCustomerCreditInfo
            Return MyBase.Channel.GetCustomerCreditInfo()
        End Function
        
        Public Function GetCustomerCreditInfoAsync() As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfListOfCustomerCreditInfo) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetCustomerCreditInfoAsync
            Return MyBase.Channel.GetCustomerCreditInfoAsync()
        End Function
        
        Public Function AppendApplicationUsage(ByVal model As P_POS.UyumsoftAdisyon.ApplicationUsageModel) As P_POS.UyumsoftAdisyon.Response Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.AppendApplicationUsage
            Return MyBase.Channel.AppendApplicationUsage(model)
        End Function
        
        Public Function AppendApplicationUsageAsync(ByVal model As P_POS.UyumsoftAdisyon.ApplicationUsageModel) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.Response) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.AppendApplicationUsageAsync
            Return MyBase.Channel.AppendApplicationUsageAsync(model)
        End Function
        
        ''' <summary>
        ''' SendGuestCheck and SaveAsDraft take the same GuestCheckInfo array and return the same
        ''' GuestCheckIdentityResponse. Only the operation name tells the service which one was
        ''' called, so the compiler cannot catch the two being swapped.
        ''' </summary>
        Public Function SendGuestCheck(ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SendGuestCheck
            Return MyBase.Channel.SendGuestCheck(guestChecks)
        End Function
        
        Public Function SendGuestCheckAsync(ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SendGuestCheckAsync
            Return MyBase.Channel.SendGuestCheckAsync(guestChecks)
        End Function
        
        ''' <summary>
        ''' Several checks can go in one call. The proxy passes a Nothing or empty array through
        ''' without complaint, and any rejection comes from the service's reply or a fault.
        ''' </summary>
        Public Function SaveAsDraft(ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(guestChecks)
        End Function
        
        Public Function SaveAsDraftAsync(ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(guestChecks)
        End Function
        
        ''' <summary>
        ''' SendDraft and CancelDraft take only id strings. This class keeps no record of earlier
        ''' responses, so the caller must hold on to the ids it wants to pass here.
        ''' </summary>
        Public Function SendDraft(ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SendDraft
            Return MyBase.Channel.SendDraft(documentIds)
        End Function
        
        Public Function SendDraftAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(documentIds)
        End Function
        
        Public Function CancelDraft(ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(documentIds)
        End Function
        
        Public Function CancelDraftAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(documentIds)
        End Function
        
        ''' <summary>
        ''' Each single-document method takes one documentId string. An unknown or empty id is
        ''' reported only by the service's reply or a fault, never by a local check.
        ''' </summary>
        Public Function GetHtmlView(ByVal documentId As String) As P_POS.UyumsoftAdisyon.ResponseOfHtmlViewResult Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetHtmlView
            Return MyBase.Channel.GetHtmlView(documentId)
        End Function
        
        Public Function GetHtmlViewAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfHtmlViewResult) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetHtmlViewAsync
            Return MyBase.Channel.GetHtmlViewAsync(documentId)
        End Function
        
        Public Function GetGuestCheck(ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckInfoResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetGuestCheck
            Return MyBase.Channel.GetGuestCheck(documentId)
        End Function
        
        Public Function GetGuestCheckAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckInfoResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetGuestCheckAsync
            Return MyBase.Channel.GetGuestCheckAsync(documentId)
        End Function
        
        ''' <summary>
        ''' GetPdfView and GetGuestCheckData return the same GuestCheckDataResponse type. A shared
        ''' handler cannot tell from the type alone which one it received and must track which call
        ''' it made.
        ''' </summary>
        Public Function GetPdfView(ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckDataResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetPdfView
            Return MyBase.Channel.GetPdfView(documentId)
        End Function
        
        Public Function GetPdfViewAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckDataResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetPdfViewAsync
            Return MyBase.Channel.GetPdfViewAsync(documentId)
        End Function
        
        Public Function GetGuestCheckData(ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckDataResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetGuestCheckData
            Return MyBase.Channel.GetGuestCheckData(documentId)
        End Function
        
        Public Function GetGuestCheckDataAsync(ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckDataResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.GetGuestCheckDataAsync
            Return MyBase.Channel.GetGuestCheckDataAsync(documentId)
        End Function
        
        ''' <summary>
        ''' Cancellation takes a GuestCheckCancellationContext object rather than a bare id, so
        ''' every field the caller sets on it travels with the request.
        ''' </summary>
        Public Function CancelGuestCheck(ByVal cancellationContext As P_POS.UyumsoftAdisyon.GuestCheckCancellationContext) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CancelGuestCheck
            Return MyBase.Channel.CancelGuestCheck(cancellationContext)
        End Function
        
        Public Function CancelGuestCheckAsync(ByVal cancellationContext As P_POS.UyumsoftAdisyon.GuestCheckCancellationContext) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CancelGuestCheckAsync
            Return MyBase.Channel.CancelGuestCheckAsync(cancellationContext)
        End Function
        
        ''' <summary>
        ''' Takes several ids at once and returns one list-wrapping response.
        ''' QueryGuestCheckStatusWithLogs takes the same array but returns a different result type.
        ''' </summary>
        Public Function QueryGuestCheckStatus(ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusInfo Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckStatus
            Return MyBase.Channel.QueryGuestCheckStatus(documentIds)
        End Function
        
        Public Function QueryGuestCheckStatusAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusInfo) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckStatusAsync
            Return MyBase.Channel.QueryGuestCheckStatusAsync(documentIds)
        End Function
        
        ''' <summary>
        ''' No paging happens in the proxy: one call sends one PagedGuestCheckFilterContext and
        ''' returns one ResponseOfPagedResponseOfGuestCheck. Reading further pages means calling
        ''' again with a changed context.
        ''' </summary>
        Public Function QueryGuestCheckList(ByVal context As P_POS.UyumsoftAdisyon.PagedGuestCheckFilterContext) As P_POS.UyumsoftAdisyon.ResponseOfPagedResponseOfGuestCheck Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckList
            Return MyBase.Channel.QueryGuestCheckList(context)
        End Function
        
        Public Function QueryGuestCheckListAsync(ByVal context As P_POS.UyumsoftAdisyon.PagedGuestCheckFilterContext) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfPagedResponseOfGuestCheck) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckListAsync
            Return MyBase.Channel.QueryGuestCheckListAsync(context)
        End Function
        
        Public Function QueryGuestCheckStatusWithLogs(ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusWithLogInfo Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckStatusWithLogs
            Return MyBase.Channel.QueryGuestCheckStatusWithLogs(documentIds)
        End Function
        
        Public Function QueryGuestCheckStatusWithLogsAsync(ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusWithLogInfo) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.QueryGuestCheckStatusWithLogsAsync
            Return MyBase.Channel.QueryGuestCheckStatusWithLogsAsync(documentIds)
        End Function
        
        ''' <summary>
        ''' The single isArchive flag applies to every id in documentIds, so archiving some
        ''' documents and unarchiving others takes two calls.
        ''' </summary>
        Public Function ChangeIsArchiveStatus(ByVal documentIds() As String, ByVal isArchive As Boolean) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.ChangeIsArchiveStatus
            Return MyBase.Channel.ChangeIsArchiveStatus(documentIds, isArchive)
        End Function
        
        Public Function ChangeIsArchiveStatusAsync(ByVal documentIds() As String, ByVal isArchive As Boolean) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.ChangeIsArchiveStatusAsync
            Return MyBase.Channel.ChangeIsArchiveStatusAsync(documentIds, isArchive)
        End Function
        
        ''' <summary>
        ''' createNewId is sent as given; the proxy picks no id itself. Any identity the clone
        ''' receives can only be read from the ResponseOfClonedGuestCheckInfo reply.
        ''' </summary>
        Public Function CloneGuestCheck(ByVal documentId As String, ByVal createNewId As Boolean) As P_POS.UyumsoftAdisyon.ResponseOfClonedGuestCheckInfo Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CloneGuestCheck
            Return MyBase.Channel.CloneGuestCheck(documentId, createNewId)
        End Function
        
        ''' <summary>
        ''' Like the other async methods, it returns the channel's Task directly, without wrapping
        ''' or ConfigureAwait. When awaited from UI code, the continuation therefore resumes on the
        ''' caller's context.
        ''' </summary>
        Public Function CloneGuestCheckAsync(ByVal documentId As String, ByVal createNewId As Boolean) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfClonedGuestCheckInfo) Implements P_POS.UyumsoftAdisyon.IGuestCheckIntegration.CloneGuestCheckAsync
            Return MyBase.Channel.CloneGuestCheckAsync(documentId, createNewId)
        End Function
    End Class
    
End Namespace
