Option Strict On
Option Explicit On


Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' Exposes every operation of the expense receipt service three ways: a blocking call and a
    ''' Begin/End pair that both forward straight to MyBase.Channel, and an event-based XxxAsync
    ''' method that reports through an XxxCompleted event. The event-based path runs through
    ''' ClientBase.InvokeAsync: XxxAsync packs its arguments into an Object array, OnBeginXxx
    ''' unpacks them by position and calls BeginXxx, OnEndXxx calls EndXxx and wraps the typed reply
    ''' in a one-element array, and OnXxxCompleted turns the outcome into typed event args and
    ''' raises the event. The three adapter delegates per operation live in private fields that stay
    ''' Nothing until that operation's first XxxAsync call and are reused afterwards. All calls on
    ''' one instance share the single channel ClientBase owns, so once that channel faults every
    ''' later call on the instance fails, and a new client has to be constructed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ExpenseReceiptIntegrationClient
        Inherits System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration)
        Implements IExpenseReceiptIntegration
        
        ''' <summary>
        ''' Every operation owns a trio like this one: the begin adapter InvokeAsync calls to start
        ''' the request, the end adapter it calls to collect the reply, and the callback it posts
        ''' once the call is over. The fields stay Nothing until GetSystemDateAsync first runs and
        ''' are then reused, so repeated async calls on one instance allocate no new delegates.
        ''' </summary>
        Private onBeginGetSystemDateDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' InvokeAsync calls this with the finished IAsyncResult and keeps the Object array it
        ''' returns as the Results of the completion.
        ''' </summary>
        Private onEndGetSystemDateDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' A SendOrPostCallback rather than a plain delegate because InvokeAsync posts the
        ''' completion through the SynchronizationContext captured when GetSystemDateAsync was
        ''' called; when that call came from a UI thread, the completion handler runs back on that
        ''' UI thread.
        ''' </summary>
        Private onGetSystemDateCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetSystemDateWithFormatDelegate As BeginOperationDelegate
        
        Private onEndGetSystemDateWithFormatDelegate As EndOperationDelegate
        
        Private onGetSystemDateWithFormatCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGenerateDocumentUrlDelegate As BeginOperationDelegate
        
        Private onEndGenerateDocumentUrlDelegate As EndOperationDelegate
        
        Private onGenerateDocumentUrlCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginRequestProductInformationDelegate As BeginOperationDelegate
        
        Private onEndRequestProductInformationDelegate As EndOperationDelegate
        
        Private onRequestProductInformationCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetAccessTokenDelegate As BeginOperationDelegate
        
        Private onEndGetAccessTokenDelegate As EndOperationDelegate
        
        Private onGetAccessTokenCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginRefreshAccessTokenDelegate As BeginOperationDelegate
        
        Private onEndRefreshAccessTokenDelegate As EndOperationDelegate
        
        Private onRefreshAccessTokenCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginUserInfoWithNoCheckDelegate As BeginOperationDelegate
        
        Private onEndUserInfoWithNoCheckDelegate As EndOperationDelegate
        
        Private onUserInfoWithNoCheckCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This operation is one of the few with two inputs, so its begin adapter reads two slots
        ''' of the argument array rather than one.
        ''' </summary>
        Private onBeginTryToGetAddressFromVknTcknDelegate As BeginOperationDelegate
        
        Private onEndTryToGetAddressFromVknTcknDelegate As EndOperationDelegate
        
        Private onTryToGetAddressFromVknTcknCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetCustomerCreditInfoDelegate As BeginOperationDelegate
        
        Private onEndGetCustomerCreditInfoDelegate As EndOperationDelegate
        
        Private onGetCustomerCreditInfoCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginAppendApplicationUsageDelegate As BeginOperationDelegate
        
        Private onEndAppendApplicationUsageDelegate As EndOperationDelegate
        
        Private onAppendApplicationUsageCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSendExpenseReceiptDelegate As BeginOperationDelegate
        
        Private onEndSendExpenseReceiptDelegate As EndOperationDelegate
        
        Private onSendExpenseReceiptCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSaveAsDraftDelegate As BeginOperationDelegate
        
        Private onEndSaveAsDraftDelegate As EndOperationDelegate
        
        Private onSaveAsDraftCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSendDraftDelegate As BeginOperationDelegate
        
        Private onEndSendDraftDelegate As EndOperationDelegate
        
        Private onSendDraftCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCancelDraftDelegate As BeginOperationDelegate
        
        Private onEndCancelDraftDelegate As EndOperationDelegate
        
        Private onCancelDraftCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetHtmlViewDelegate As BeginOperationDelegate
        
        Private onEndGetHtmlViewDelegate As EndOperationDelegate
        
        Private onGetHtmlViewCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetExpenseReceiptDelegate As BeginOperationDelegate
        
        Private onEndGetExpenseReceiptDelegate As EndOperationDelegate
        
        Private onGetExpenseReceiptCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetPdfViewDelegate As BeginOperationDelegate
        
        Private onEndGetPdfViewDelegate As EndOperationDelegate
        
        Private onGetPdfViewCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginGetExpenseReceiptDataDelegate As BeginOperationDelegate
        
        Private onEndGetExpenseReceiptDataDelegate As EndOperationDelegate
        
        Private onGetExpenseReceiptDataCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCancelExpenseReceiptDelegate As BeginOperationDelegate
        
        Private onEndCancelExpenseReceiptDelegate As EndOperationDelegate
        
        Private onCancelExpenseReceiptCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginQueryExpenseReceiptStatusDelegate As BeginOperationDelegate
        
        Private onEndQueryExpenseReceiptStatusDelegate As EndOperationDelegate
        
        Private onQueryExpenseReceiptStatusCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginQueryExpenseReceiptListDelegate As BeginOperationDelegate
        
        Private onEndQueryExpenseReceiptListDelegate As EndOperationDelegate
        
        Private onQueryExpenseReceiptListCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginQueryExpenseReceiptStatusWithLogsDelegate As BeginOperationDelegate
        
        Private onEndQueryExpenseReceiptStatusWithLogsDelegate As EndOperationDelegate
        
        Private onQueryExpenseReceiptStatusWithLogsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The queue operation also carries two inputs, an array of ids and a status, which its
        ''' adapter unpacks from slots 0 and 1.
        ''' </summary>
        Private onBeginQueueExpenseReceiptFromEArchiveInvoicesDelegate As BeginOperationDelegate
        
        Private onEndQueueExpenseReceiptFromEArchiveInvoicesDelegate As EndOperationDelegate
        
        Private onQueueExpenseReceiptFromEArchiveInvoicesCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginSendVerificationCodeDelegate As BeginOperationDelegate
        
        Private onEndSendVerificationCodeDelegate As EndOperationDelegate
        
        Private onSendVerificationCodeCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginVerifyVerificationCodeDelegate As BeginOperationDelegate
        
        Private onEndVerifyVerificationCodeDelegate As EndOperationDelegate
        
        Private onVerifyVerificationCodeCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Reads the single client endpoint configured for IExpenseReceiptIntegration from the
        ''' application configuration; if the configuration holds none, or more than one, for this
        ''' contract, ClientBase throws InvalidOperationException here rather than at the first
        ''' call.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the endpoint by its configuration name, which is required when the configuration
        ''' lists more than one endpoint for this contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviours from the named configuration endpoint but sends to
        ''' remoteAddress instead of the configured address; the string must be an absolute URI or
        ''' building the EndpointAddress fails.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload with the address already built, which lets the caller attach
        ''' identity or headers to the EndpointAddress before the client exists.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client without any configuration file, so timeouts, message size limits and
        ''' security come only from the Binding object the caller supplies.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Raised once per GetSystemDateAsync call, and only if a handler is attached at the moment
        ''' the reply is processed; with no handler the result and any error are discarded without
        ''' trace. Attach handlers before starting the call so a quick reply is not missed.
        ''' </summary>
        Public Event GetSystemDateCompleted As System.EventHandler(Of GetSystemDateCompletedEventArgs)
        
        Public Event GetSystemDateWithFormatCompleted As System.EventHandler(Of GetSystemDateWithFormatCompletedEventArgs)
        
        Public Event GenerateDocumentUrlCompleted As System.EventHandler(Of GenerateDocumentUrlCompletedEventArgs)
        
        Public Event RequestProductInformationCompleted As System.EventHandler(Of RequestProductInformationCompletedEventArgs)
        
        ''' <summary>
        ''' Handlers get the outcome of GetAccessTokenAsync here; a failed exchange still raises the
        ''' event, with the exception in Error, so handlers should check Error before using the
        ''' token reply.
        ''' </summary>
        Public Event GetAccessTokenCompleted As System.EventHandler(Of GetAccessTokenCompletedEventArgs)
        
        Public Event RefreshAccessTokenCompleted As System.EventHandler(Of RefreshAccessTokenCompletedEventArgs)
        
        Public Event UserInfoWithNoCheckCompleted As System.EventHandler(Of UserInfoWithNoCheckCompletedEventArgs)
        
        Public Event TryToGetAddressFromVknTcknCompleted As System.EventHandler(Of TryToGetAddressFromVknTcknCompletedEventArgs)
        
        Public Event GetCustomerCreditInfoCompleted As System.EventHandler(Of GetCustomerCreditInfoCompletedEventArgs)
        
        Public Event AppendApplicationUsageCompleted As System.EventHandler(Of AppendApplicationUsageCompletedEventArgs)
        
        ''' <summary>
        ''' The args carry no list of which receipts were sent, so callers with overlapping sends
        ''' should pass the batch or their own key as userState and read it back from UserState to
        ''' correlate replies.
        ''' </summary>
        Public Event SendExpenseReceiptCompleted As System.EventHandler(Of SendExpenseReceiptCompletedEventArgs)
        
        Public Event SaveAsDraftCompleted As System.EventHandler(Of SaveAsDraftCompletedEventArgs)
        
        Public Event SendDraftCompleted As System.EventHandler(Of SendDraftCompletedEventArgs)
        
        Public Event CancelDraftCompleted As System.EventHandler(Of CancelDraftCompletedEventArgs)
        
        Public Event GetHtmlViewCompleted As System.EventHandler(Of GetHtmlViewCompletedEventArgs)
        
        Public Event GetExpenseReceiptCompleted As System.EventHandler(Of GetExpenseReceiptCompletedEventArgs)
        
        Public Event GetPdfViewCompleted As System.EventHandler(Of GetPdfViewCompletedEventArgs)
        
        Public Event GetExpenseReceiptDataCompleted As System.EventHandler(Of GetExpenseReceiptDataCompletedEventArgs)
        
        Public Event CancelExpenseReceiptCompleted As System.EventHandler(Of CancelExpenseReceiptCompletedEventArgs)
        
        Public Event QueryExpenseReceiptStatusCompleted As System.EventHandler(Of QueryExpenseReceiptStatusCompletedEventArgs)
        
        Public Event QueryExpenseReceiptListCompleted As System.EventHandler(Of QueryExpenseReceiptListCompletedEventArgs)
        
        Public Event QueryExpenseReceiptStatusWithLogsCompleted As System.EventHandler(Of QueryExpenseReceiptStatusWithLogsCompletedEventArgs)
        
        Public Event QueueExpenseReceiptFromEArchiveInvoicesCompleted As System.EventHandler(Of QueueExpenseReceiptFromEArchiveInvoicesCompletedEventArgs)
        
        Public Event SendVerificationCodeCompleted As System.EventHandler(Of SendVerificationCodeCompletedEventArgs)
        
        ''' <summary>
        ''' Raised for VerifyVerificationCodeAsync; because SendVerificationCode and
        ''' VerifyVerificationCode may both be pending for the same document, UserState is the only
        ''' way to tell replies for different attempts apart.
        ''' </summary>
        Public Event VerifyVerificationCodeCompleted As System.EventHandler(Of VerifyVerificationCodeCompletedEventArgs)
        
        ''' <summary>
        ''' Blocks the calling thread until the DateResponse arrives or the binding's send timeout
        ''' elapses; a service fault or transport failure surfaces here as an exception rather than
        ''' as a returned value.
        ''' </summary>
        Public Function GetSystemDate() As DateResponse Implements IExpenseReceiptIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate
        End Function
        
        ''' <summary>
        ''' Returns at once and invokes callback when the reply is in; the returned IAsyncResult
        ''' must later be handed to EndGetSystemDate, which is the only place the DateResponse or
        ''' any failure becomes visible.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetSystemDate(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetSystemDate
            Return MyBase.Channel.BeginGetSystemDate(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Needs the IAsyncResult from BeginGetSystemDate on this same client; it waits if the
        ''' exchange has not finished yet, and rethrows any exception raised during it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetSystemDate(ByVal result As System.IAsyncResult) As DateResponse Implements IExpenseReceiptIntegration.EndGetSystemDate
            Return MyBase.Channel.EndGetSystemDate(result)
        End Function
        
        ''' <summary>
        ''' Shaped to fit BeginOperationDelegate; GetSystemDate takes no inputs, so inValues is
        ''' ignored and arrives as Nothing from GetSystemDateAsync.
        ''' </summary>
        Private Function OnBeginGetSystemDate(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginGetSystemDate(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Converts the typed DateResponse into the Object array InvokeAsync expects, so Results
        ''' holds exactly one element, the response at index 0. If EndGetSystemDate throws,
        ''' InvokeAsync catches it and reports it through Error instead of returning results.
        ''' </summary>
        Private Function OnEndGetSystemDate(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As DateResponse = Me.EndGetSystemDate(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Posted by InvokeAsync with its InvokeAsyncCompletedEventArgs as state, after the end
        ''' adapter has run or failed.
        ''' </summary>
        Private Sub OnGetSystemDateCompleted(ByVal state As Object)
            ' GetSystemDateCompletedEvent is the hidden backing field Visual Basic creates for the
            ' event; testing it for Nothing skips the cast and the args allocation when nobody is
            ' listening.
            If (Not (Me.GetSystemDateCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                ' Rewraps the generic completion data as typed args; Results, Error, Cancelled and
                ' UserState pass through unchanged, so UserState is the same object given to
                ' GetSystemDateAsync.
                RaiseEvent GetSystemDateCompleted(Me, New GetSystemDateCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState, so handlers cannot distinguish concurrent requests
        ''' made through this overload.
        ''' </summary>
        Public Overloads Sub GetSystemDateAsync()
            Me.GetSystemDateAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns immediately; the reply comes back only through
        ''' GetSystemDateCompleted. userState is carried untouched to the event args, letting a
        ''' handler match each reply to the request that caused it.
        ''' </summary>
        Public Overloads Sub GetSystemDateAsync(ByVal userState As Object)
            ' Each adapter is bound on first use only; later calls find the fields filled and
            ' reuse the same delegates.
            If (Me.onBeginGetSystemDateDelegate Is Nothing) Then
                Me.onBeginGetSystemDateDelegate = AddressOf Me.OnBeginGetSystemDate
            End If
            If (Me.onEndGetSystemDateDelegate Is Nothing) Then
                Me.onEndGetSystemDateDelegate = AddressOf Me.OnEndGetSystemDate
            End If
            If (Me.onGetSystemDateCompletedDelegate Is Nothing) Then
                Me.onGetSystemDateCompletedDelegate = AddressOf Me.OnGetSystemDateCompleted
            End If
            ' Nothing for the argument array fits OnBeginGetSystemDate, which reads no inputs.
            ' InvokeAsync calls the begin adapter now, the end adapter when the reply arrives, and
            ' then posts the completed callback.
            MyBase.InvokeAsync(Me.onBeginGetSystemDateDelegate, Nothing, Me.onEndGetSystemDateDelegate, Me.onGetSystemDateCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends format to the service and returns its reply text in a StringResponse; this client
        ''' neither checks nor applies the pattern, so an unsupported format is only reported by the
        ''' service.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As StringResponse Implements IExpenseReceiptIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        
        ''' <summary>
        ''' Begin form carrying format alongside the callback and state; the matching reply is taken
        ''' with EndGetSystemDateWithFormat.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetSystemDateWithFormat(ByVal format As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetSystemDateWithFormat
            Return MyBase.Channel.BeginGetSystemDateWithFormat(format, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields a StringResponse, the same reply type GenerateDocumentUrl returns, so callers can
        ''' share the handling of text replies.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetSystemDateWithFormat(ByVal result As System.IAsyncResult) As StringResponse Implements IExpenseReceiptIntegration.EndGetSystemDateWithFormat
            Return MyBase.Channel.EndGetSystemDateWithFormat(result)
        End Function
        
        ''' <summary>
        ''' inValues holds one slot here: index 0 is the format string put there by
        ''' GetSystemDateWithFormatAsync. Option Strict On makes the explicit CType from Object
        ''' necessary.
        ''' </summary>
        Private Function OnBeginGetSystemDateWithFormat(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim format As String = CType(inValues(0),String)
            Return Me.BeginGetSystemDateWithFormat(format, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Results(0) becomes the StringResponse; a thrown end call leaves the work to Error
        ''' instead.
        ''' </summary>
        Private Function OnEndGetSystemDateWithFormat(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As StringResponse = Me.EndGetSystemDateWithFormat(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Runs on the context captured when GetSystemDateWithFormatAsync was called, so a handler
        ''' started from a UI thread may touch controls without marshalling.
        ''' </summary>
        Private Sub OnGetSystemDateWithFormatCompleted(ByVal state As Object)
            If (Not (Me.GetSystemDateWithFormatCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetSystemDateWithFormatCompleted(Me, New GetSystemDateWithFormatCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetSystemDateWithFormatAsync(ByVal format As String)
            Me.GetSystemDateWithFormatAsync(format, Nothing)
        End Sub
        
        ''' <summary>
        ''' format goes into slot 0 of the argument array, the slot OnBeginGetSystemDateWithFormat
        ''' reads; adding an input means extending both this array and the unpacking in the same
        ''' order.
        ''' </summary>
        Public Overloads Sub GetSystemDateWithFormatAsync(ByVal format As String, ByVal userState As Object)
            If (Me.onBeginGetSystemDateWithFormatDelegate Is Nothing) Then
                Me.onBeginGetSystemDateWithFormatDelegate = AddressOf Me.OnBeginGetSystemDateWithFormat
            End If
            If (Me.onEndGetSystemDateWithFormatDelegate Is Nothing) Then
                Me.onEndGetSystemDateWithFormatDelegate = AddressOf Me.OnEndGetSystemDateWithFormat
            End If
            If (Me.onGetSystemDateWithFormatCompletedDelegate Is Nothing) Then
                Me.onGetSystemDateWithFormatCompletedDelegate = AddressOf Me.OnGetSystemDateWithFormatCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetSystemDateWithFormatDelegate, New Object() {format}, Me.onEndGetSystemDateWithFormatDelegate, Me.onGetSystemDateWithFormatCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends a DocumentAccessInfo and receives the produced address as text in a
        ''' StringResponse; the object is passed through without inspection.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse Implements IExpenseReceiptIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(documentAccessInfo)
        End Function
        
        ''' <summary>
        ''' Starts the URL request; the reply is read with EndGenerateDocumentUrl using the
        ''' IAsyncResult returned here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGenerateDocumentUrl(ByVal documentAccessInfo As DocumentAccessInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGenerateDocumentUrl
            Return MyBase.Channel.BeginGenerateDocumentUrl(documentAccessInfo, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Rethrows any fault from the exchange, so callers of the Begin/End pair need their own
        ''' error handling around this call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGenerateDocumentUrl(ByVal result As System.IAsyncResult) As StringResponse Implements IExpenseReceiptIntegration.EndGenerateDocumentUrl
            Return MyBase.Channel.EndGenerateDocumentUrl(result)
        End Function
        
        ''' <summary>
        ''' The DocumentAccessInfo travels as Object in slot 0 and is cast back here; a Nothing
        ''' argument stays Nothing, since CType of Nothing to a class type yields Nothing.
        ''' </summary>
        Private Function OnBeginGenerateDocumentUrl(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentAccessInfo As DocumentAccessInfo = CType(inValues(0),DocumentAccessInfo)
            Return Me.BeginGenerateDocumentUrl(documentAccessInfo, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the StringResponse as the sole element of the results array read by the
        ''' completion.
        ''' </summary>
        Private Function OnEndGenerateDocumentUrl(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As StringResponse = Me.EndGenerateDocumentUrl(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Posted either after OnEndGenerateDocumentUrl succeeded or after it threw; in the second
        ''' case Error holds the exception and the args carry no usable URL.
        ''' </summary>
        Private Sub OnGenerateDocumentUrlCompleted(ByVal state As Object)
            If (Not (Me.GenerateDocumentUrlCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GenerateDocumentUrlCompleted(Me, New GenerateDocumentUrlCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Shorthand with no userState for callers with a single pending URL request.
        ''' </summary>
        Public Overloads Sub GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo)
            Me.GenerateDocumentUrlAsync(documentAccessInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request object is placed alone in a one-element argument array, matching the single
        ''' slot OnBeginGenerateDocumentUrl reads.
        ''' </summary>
        Public Overloads Sub GenerateDocumentUrlAsync(ByVal documentAccessInfo As DocumentAccessInfo, ByVal userState As Object)
            If (Me.onBeginGenerateDocumentUrlDelegate Is Nothing) Then
                Me.onBeginGenerateDocumentUrlDelegate = AddressOf Me.OnBeginGenerateDocumentUrl
            End If
            If (Me.onEndGenerateDocumentUrlDelegate Is Nothing) Then
                Me.onEndGenerateDocumentUrlDelegate = AddressOf Me.OnEndGenerateDocumentUrl
            End If
            If (Me.onGenerateDocumentUrlCompletedDelegate Is Nothing) Then
                Me.onGenerateDocumentUrlCompletedDelegate = AddressOf Me.OnGenerateDocumentUrlCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGenerateDocumentUrlDelegate, New Object() {documentAccessInfo}, Me.onEndGenerateDocumentUrlDelegate, Me.onGenerateDocumentUrlCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Returns a FlagResponse, the reply type also used by SendDraft, CancelDraft and
        ''' CancelExpenseReceipt, so one outcome check can serve all four.
        ''' </summary>
        Public Function RequestProductInformation(ByVal request As ProductInformationRequest) As FlagResponse Implements IExpenseReceiptIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(request)
        End Function
        
        ''' <summary>
        ''' Begin form of the product information request; end it with EndRequestProductInformation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginRequestProductInformation(ByVal request As ProductInformationRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginRequestProductInformation
            Return MyBase.Channel.BeginRequestProductInformation(request, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndRequestProductInformation(ByVal result As System.IAsyncResult) As FlagResponse Implements IExpenseReceiptIntegration.EndRequestProductInformation
            Return MyBase.Channel.EndRequestProductInformation(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 must hold a ProductInformationRequest; any other object type there makes this
        ''' CType throw InvalidCastException.
        ''' </summary>
        Private Function OnBeginRequestProductInformation(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim request As ProductInformationRequest = CType(inValues(0),ProductInformationRequest)
            Return Me.BeginRequestProductInformation(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Packs the FlagResponse into Results(0) for RequestProductInformationCompletedEventArgs.
        ''' </summary>
        Private Function OnEndRequestProductInformation(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As FlagResponse = Me.EndRequestProductInformation(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Skips building the args when RequestProductInformationCompleted has no handlers, so the
        ''' reply is dropped in that case.
        ''' </summary>
        Private Sub OnRequestProductInformationCompleted(ByVal state As Object)
            If (Not (Me.RequestProductInformationCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent RequestProductInformationCompleted(Me, New RequestProductInformationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RequestProductInformationAsync(ByVal request As ProductInformationRequest)
            Me.RequestProductInformationAsync(request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the three adapters once, then hands the request to InvokeAsync as the only
        ''' argument slot.
        ''' </summary>
        Public Overloads Sub RequestProductInformationAsync(ByVal request As ProductInformationRequest, ByVal userState As Object)
            If (Me.onBeginRequestProductInformationDelegate Is Nothing) Then
                Me.onBeginRequestProductInformationDelegate = AddressOf Me.OnBeginRequestProductInformation
            End If
            If (Me.onEndRequestProductInformationDelegate Is Nothing) Then
                Me.onEndRequestProductInformationDelegate = AddressOf Me.OnEndRequestProductInformation
            End If
            If (Me.onRequestProductInformationCompletedDelegate Is Nothing) Then
                Me.onRequestProductInformationCompletedDelegate = AddressOf Me.OnRequestProductInformationCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginRequestProductInformationDelegate, New Object() {request}, Me.onEndRequestProductInformationDelegate, Me.onRequestProductInformationCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Exchanges a TokenRequest for a TokenResponse; RefreshAccessToken returns the same type,
        ''' so token storage can treat fresh and refreshed results alike.
        ''' </summary>
        Public Function GetAccessToken(ByVal request As TokenRequest) As TokenResponse Implements IExpenseReceiptIntegration.GetAccessToken
            Return MyBase.Channel.GetAccessToken(request)
        End Function
        
        ''' <summary>
        ''' Starts the token request on the channel; EndGetAccessToken collects the TokenResponse.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetAccessToken(ByVal request As TokenRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetAccessToken
            Return MyBase.Channel.BeginGetAccessToken(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Any authentication fault from the service appears as an exception thrown from this End
        ''' call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetAccessToken(ByVal result As System.IAsyncResult) As TokenResponse Implements IExpenseReceiptIntegration.EndGetAccessToken
            Return MyBase.Channel.EndGetAccessToken(result)
        End Function
        
        ''' <summary>
        ''' Reads the TokenRequest from slot 0, where GetAccessTokenAsync put it; the two places
        ''' must agree on position and type.
        ''' </summary>
        Private Function OnBeginGetAccessToken(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim request As TokenRequest = CType(inValues(0),TokenRequest)
            Return Me.BeginGetAccessToken(request, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the TokenResponse so GetAccessTokenCompleted handlers find it as the first and
        ''' only result.
        ''' </summary>
        Private Function OnEndGetAccessToken(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As TokenResponse = Me.EndGetAccessToken(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetAccessTokenCompleted only when handlers exist; otherwise the token reply is
        ''' lost, which leaves nothing stored for later calls.
        ''' </summary>
        Private Sub OnGetAccessTokenCompleted(ByVal state As Object)
            If (Not (Me.GetAccessTokenCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetAccessTokenCompleted(Me, New GetAccessTokenCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAccessTokenAsync(ByVal request As TokenRequest)
            Me.GetAccessTokenAsync(request, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the token request without blocking; the TokenResponse is delivered only through
        ''' GetAccessTokenCompleted.
        ''' </summary>
        Public Overloads Sub GetAccessTokenAsync(ByVal request As TokenRequest, ByVal userState As Object)
            If (Me.onBeginGetAccessTokenDelegate Is Nothing) Then
                Me.onBeginGetAccessTokenDelegate = AddressOf Me.OnBeginGetAccessToken
            End If
            If (Me.onEndGetAccessTokenDelegate Is Nothing) Then
                Me.onEndGetAccessTokenDelegate = AddressOf Me.OnEndGetAccessToken
            End If
            If (Me.onGetAccessTokenCompletedDelegate Is Nothing) Then
                Me.onGetAccessTokenCompletedDelegate = AddressOf Me.OnGetAccessTokenCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetAccessTokenDelegate, New Object() {request}, Me.onEndGetAccessTokenDelegate, Me.onGetAccessTokenCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' The argument is a TokenRefreshRequest object, not a raw token string, whatever its name
        ''' suggests; the reply is a TokenResponse like GetAccessToken's.
        ''' </summary>
        Public Function RefreshAccessToken(ByVal refreshToken As TokenRefreshRequest) As TokenResponse Implements IExpenseReceiptIntegration.RefreshAccessToken
            Return MyBase.Channel.RefreshAccessToken(refreshToken)
        End Function
        
        ''' <summary>
        ''' Begin form of the refresh; pair with EndRefreshAccessToken on the same client.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginRefreshAccessToken(ByVal refreshToken As TokenRefreshRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginRefreshAccessToken
            Return MyBase.Channel.BeginRefreshAccessToken(refreshToken, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndRefreshAccessToken(ByVal result As System.IAsyncResult) As TokenResponse Implements IExpenseReceiptIntegration.EndRefreshAccessToken
            Return MyBase.Channel.EndRefreshAccessToken(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the TokenRefreshRequest from slot 0 of the array built by
        ''' RefreshAccessTokenAsync.
        ''' </summary>
        Private Function OnBeginRefreshAccessToken(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim refreshToken As TokenRefreshRequest = CType(inValues(0),TokenRefreshRequest)
            Return Me.BeginRefreshAccessToken(refreshToken, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The TokenResponse becomes Results(0), the same position GetAccessToken uses for its
        ''' reply.
        ''' </summary>
        Private Function OnEndRefreshAccessToken(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As TokenResponse = Me.EndRefreshAccessToken(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Turns the generic completion into RefreshAccessTokenCompletedEventArgs for any attached
        ''' handlers.
        ''' </summary>
        Private Sub OnRefreshAccessTokenCompleted(ByVal state As Object)
            If (Not (Me.RefreshAccessTokenCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent RefreshAccessTokenCompleted(Me, New RefreshAccessTokenCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest)
            Me.RefreshAccessTokenAsync(refreshToken, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes the refresh request as the single argument slot to InvokeAsync after binding the
        ''' adapters once.
        ''' </summary>
        Public Overloads Sub RefreshAccessTokenAsync(ByVal refreshToken As TokenRefreshRequest, ByVal userState As Object)
            If (Me.onBeginRefreshAccessTokenDelegate Is Nothing) Then
                Me.onBeginRefreshAccessTokenDelegate = AddressOf Me.OnBeginRefreshAccessToken
            End If
            If (Me.onEndRefreshAccessTokenDelegate Is Nothing) Then
                Me.onEndRefreshAccessTokenDelegate = AddressOf Me.OnEndRefreshAccessToken
            End If
            If (Me.onRefreshAccessTokenCompletedDelegate Is Nothing) Then
                Me.onRefreshAccessTokenCompletedDelegate = AddressOf Me.OnRefreshAccessTokenCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginRefreshAccessTokenDelegate, New Object() {refreshToken}, Me.onEndRefreshAccessTokenDelegate, Me.onRefreshAccessTokenCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes no inputs and returns a UserVerificationInfoResult; whatever identifies the user
        ''' must therefore already be part of the channel, for example its binding or headers,
        ''' rather than this call.
        ''' </summary>
        Public Function UserInfoWithNoCheck() As UserVerificationInfoResult Implements IExpenseReceiptIntegration.UserInfoWithNoCheck
            Return MyBase.Channel.UserInfoWithNoCheck
        End Function
        
        ''' <summary>
        ''' Begin form with only callback and state, since the operation has no request body.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginUserInfoWithNoCheck(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginUserInfoWithNoCheck
            Return MyBase.Channel.BeginUserInfoWithNoCheck(callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndUserInfoWithNoCheck(ByVal result As System.IAsyncResult) As UserVerificationInfoResult Implements IExpenseReceiptIntegration.EndUserInfoWithNoCheck
            Return MyBase.Channel.EndUserInfoWithNoCheck(result)
        End Function
        
        ''' <summary>
        ''' inValues is ignored because the operation has no inputs; UserInfoWithNoCheckAsync passes
        ''' Nothing for it.
        ''' </summary>
        Private Function OnBeginUserInfoWithNoCheck(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginUserInfoWithNoCheck(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the UserVerificationInfoResult as the sole result element.
        ''' </summary>
        Private Function OnEndUserInfoWithNoCheck(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As UserVerificationInfoResult = Me.EndUserInfoWithNoCheck(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Only raises UserInfoWithNoCheckCompleted when a handler is attached at completion time.
        ''' </summary>
        Private Sub OnUserInfoWithNoCheckCompleted(ByVal state As Object)
            If (Not (Me.UserInfoWithNoCheckCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent UserInfoWithNoCheckCompleted(Me, New UserInfoWithNoCheckCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub UserInfoWithNoCheckAsync()
            Me.UserInfoWithNoCheckAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Like GetSystemDateAsync, sends Nothing as the argument array since there are no inputs
        ''' to pack.
        ''' </summary>
        Public Overloads Sub UserInfoWithNoCheckAsync(ByVal userState As Object)
            If (Me.onBeginUserInfoWithNoCheckDelegate Is Nothing) Then
                Me.onBeginUserInfoWithNoCheckDelegate = AddressOf Me.OnBeginUserInfoWithNoCheck
            End If
            If (Me.onEndUserInfoWithNoCheckDelegate Is Nothing) Then
                Me.onEndUserInfoWithNoCheckDelegate = AddressOf Me.OnEndUserInfoWithNoCheck
            End If
            If (Me.onUserInfoWithNoCheckCompletedDelegate Is Nothing) Then
                Me.onUserInfoWithNoCheckCompletedDelegate = AddressOf Me.OnUserInfoWithNoCheckCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginUserInfoWithNoCheckDelegate, Nothing, Me.onEndUserInfoWithNoCheckDelegate, Me.onUserInfoWithNoCheckCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends vknTckn and queryType unchanged and returns a ResponseOfTurmobResponse; the client
        ''' does no format check on vknTckn.
        ''' </summary>
        Public Function TryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType) As ResponseOfTurmobResponse Implements IExpenseReceiptIntegration.TryToGetAddressFromVknTckn
            Return MyBase.Channel.TryToGetAddressFromVknTckn(vknTckn, queryType)
        End Function
        
        ''' <summary>
        ''' Begin form carrying both inputs before the callback and state.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginTryToGetAddressFromVknTckn(ByVal vknTckn As String, ByVal queryType As QueryType, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginTryToGetAddressFromVknTckn
            Return MyBase.Channel.BeginTryToGetAddressFromVknTckn(vknTckn, queryType, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields the ResponseOfTurmobResponse or rethrows the exchange's failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndTryToGetAddressFromVknTckn(ByVal result As System.IAsyncResult) As ResponseOfTurmobResponse Implements IExpenseReceiptIntegration.EndTryToGetAddressFromVknTckn
            Return MyBase.Channel.EndTryToGetAddressFromVknTckn(result)
        End Function
        
        ''' <summary>
        ''' The two inputs arrive by position: slot 0 is vknTckn, slot 1 is queryType. A call made
        ''' with {vknTckn, queryType} reaches the service in that order; swapping the slots in
        ''' either place would make the CType on one of them fail.
        ''' </summary>
        Private Function OnBeginTryToGetAddressFromVknTckn(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim vknTckn As String = CType(inValues(0),String)
            Dim queryType As QueryType = CType(inValues(1),QueryType)
            Return Me.BeginTryToGetAddressFromVknTckn(vknTckn, queryType, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Only one result comes back, so the array still has a single element despite the two
        ''' inputs.
        ''' </summary>
        Private Function OnEndTryToGetAddressFromVknTckn(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfTurmobResponse = Me.EndTryToGetAddressFromVknTckn(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds TryToGetAddressFromVknTcknCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnTryToGetAddressFromVknTcknCompleted(ByVal state As Object)
            If (Not (Me.TryToGetAddressFromVknTcknCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent TryToGetAddressFromVknTcknCompleted(Me, New TryToGetAddressFromVknTcknCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards both inputs with Nothing as userState.
        ''' </summary>
        Public Overloads Sub TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType)
            Me.TryToGetAddressFromVknTcknAsync(vknTckn, queryType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs vknTckn then queryType into a two-element array, the order
        ''' OnBeginTryToGetAddressFromVknTckn expects.
        ''' </summary>
        Public Overloads Sub TryToGetAddressFromVknTcknAsync(ByVal vknTckn As String, ByVal queryType As QueryType, ByVal userState As Object)
            If (Me.onBeginTryToGetAddressFromVknTcknDelegate Is Nothing) Then
                Me.onBeginTryToGetAddressFromVknTcknDelegate = AddressOf Me.OnBeginTryToGetAddressFromVknTckn
            End If
            If (Me.onEndTryToGetAddressFromVknTcknDelegate Is Nothing) Then
                Me.onEndTryToGetAddressFromVknTcknDelegate = AddressOf Me.OnEndTryToGetAddressFromVknTckn
            End If
            If (Me.onTryToGetAddressFromVknTcknCompletedDelegate Is Nothing) Then
                Me.onTryToGetAddressFromVknTcknCompletedDelegate = AddressOf Me.OnTryToGetAddressFromVknTcknCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginTryToGetAddressFromVknTcknDelegate, New Object() {vknTckn, queryType}, Me.onEndTryToGetAddressFromVknTcknDelegate, Me.onTryToGetAddressFromVknTcknCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes no inputs and returns a ResponseOfListOfCustomerCreditInfo, a list rather than a
        ''' single record, so callers should handle an empty list.
        ''' </summary>
        Public Function GetCustomerCreditInfo() As ResponseOfListOfCustomerCreditInfo Implements IExpenseReceiptIntegration.GetCustomerCreditInfo
            Return MyBase.Channel.GetCustomerCreditInfo
        End Function
        
        ''' <summary>
        ''' Begin form with no request payload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetCustomerCreditInfo(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetCustomerCreditInfo
            Return MyBase.Channel.BeginGetCustomerCreditInfo(callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetCustomerCreditInfo(ByVal result As System.IAsyncResult) As ResponseOfListOfCustomerCreditInfo Implements IExpenseReceiptIntegration.EndGetCustomerCreditInfo
            Return MyBase.Channel.EndGetCustomerCreditInfo(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues, which GetCustomerCreditInfoAsync sends as Nothing.
        ''' </summary>
        Private Function OnBeginGetCustomerCreditInfo(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginGetCustomerCreditInfo(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the credit list response as the sole result element.
        ''' </summary>
        Private Function OnEndGetCustomerCreditInfo(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfListOfCustomerCreditInfo = Me.EndGetCustomerCreditInfo(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetCustomerCreditInfoCompleted only when handlers are attached at completion.
        ''' </summary>
        Private Sub OnGetCustomerCreditInfoCompleted(ByVal state As Object)
            If (Not (Me.GetCustomerCreditInfoCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetCustomerCreditInfoCompleted(Me, New GetCustomerCreditInfoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCustomerCreditInfoAsync()
            Me.GetCustomerCreditInfoAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the argument array because the operation has no inputs.
        ''' </summary>
        Public Overloads Sub GetCustomerCreditInfoAsync(ByVal userState As Object)
            If (Me.onBeginGetCustomerCreditInfoDelegate Is Nothing) Then
                Me.onBeginGetCustomerCreditInfoDelegate = AddressOf Me.OnBeginGetCustomerCreditInfo
            End If
            If (Me.onEndGetCustomerCreditInfoDelegate Is Nothing) Then
                Me.onEndGetCustomerCreditInfoDelegate = AddressOf Me.OnEndGetCustomerCreditInfo
            End If
            If (Me.onGetCustomerCreditInfoCompletedDelegate Is Nothing) Then
                Me.onGetCustomerCreditInfoCompletedDelegate = AddressOf Me.OnGetCustomerCreditInfoCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetCustomerCreditInfoDelegate, Nothing, Me.onEndGetCustomerCreditInfoDelegate, Me.onGetCustomerCreditInfoCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends an ApplicationUsageModel and returns the plain Response type, unlike the more
        ''' specific reply types of the other operations.
        ''' </summary>
        Public Function AppendApplicationUsage(ByVal model As ApplicationUsageModel) As Response Implements IExpenseReceiptIntegration.AppendApplicationUsage
            Return MyBase.Channel.AppendApplicationUsage(model)
        End Function
        
        ''' <summary>
        ''' Begin form for recording usage; end it with EndAppendApplicationUsage.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginAppendApplicationUsage(ByVal model As ApplicationUsageModel, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginAppendApplicationUsage
            Return MyBase.Channel.BeginAppendApplicationUsage(model, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndAppendApplicationUsage(ByVal result As System.IAsyncResult) As Response Implements IExpenseReceiptIntegration.EndAppendApplicationUsage
            Return MyBase.Channel.EndAppendApplicationUsage(result)
        End Function
        
        ''' <summary>
        ''' Reads the ApplicationUsageModel from slot 0.
        ''' </summary>
        Private Function OnBeginAppendApplicationUsage(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim model As ApplicationUsageModel = CType(inValues(0),ApplicationUsageModel)
            Return Me.BeginAppendApplicationUsage(model, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the Response as the single result.
        ''' </summary>
        Private Function OnEndAppendApplicationUsage(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Response = Me.EndAppendApplicationUsage(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' With no handler attached, a failure of the usage report goes unnoticed, since the
        ''' exception is only carried in the event args.
        ''' </summary>
        Private Sub OnAppendApplicationUsageCompleted(ByVal state As Object)
            If (Not (Me.AppendApplicationUsageCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent AppendApplicationUsageCompleted(Me, New AppendApplicationUsageCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel)
            Me.AppendApplicationUsageAsync(model, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the adapters once and sends the model as the one argument slot.
        ''' </summary>
        Public Overloads Sub AppendApplicationUsageAsync(ByVal model As ApplicationUsageModel, ByVal userState As Object)
            If (Me.onBeginAppendApplicationUsageDelegate Is Nothing) Then
                Me.onBeginAppendApplicationUsageDelegate = AddressOf Me.OnBeginAppendApplicationUsage
            End If
            If (Me.onEndAppendApplicationUsageDelegate Is Nothing) Then
                Me.onEndAppendApplicationUsageDelegate = AddressOf Me.OnEndAppendApplicationUsage
            End If
            If (Me.onAppendApplicationUsageCompletedDelegate Is Nothing) Then
                Me.onAppendApplicationUsageCompletedDelegate = AddressOf Me.OnAppendApplicationUsageCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginAppendApplicationUsageDelegate, New Object() {model}, Me.onEndAppendApplicationUsageDelegate, Me.onAppendApplicationUsageCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends a whole batch of ExpenseReceiptInfo in one request and returns one
        ''' ExpenseReceiptIdentityResponse for the batch, not one per receipt.
        ''' </summary>
        Public Function SendExpenseReceipt(ByVal expenseReceipts() As ExpenseReceiptInfo) As ExpenseReceiptIdentityResponse Implements IExpenseReceiptIntegration.SendExpenseReceipt
            Return MyBase.Channel.SendExpenseReceipt(expenseReceipts)
        End Function
        
        ''' <summary>
        ''' Begin form of the batch send; the array is passed as one argument.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSendExpenseReceipt(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginSendExpenseReceipt
            Return MyBase.Channel.BeginSendExpenseReceipt(expenseReceipts, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields the ExpenseReceiptIdentityResponse for the batch or rethrows a failure of the
        ''' exchange.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSendExpenseReceipt(ByVal result As System.IAsyncResult) As ExpenseReceiptIdentityResponse Implements IExpenseReceiptIntegration.EndSendExpenseReceipt
            Return MyBase.Channel.EndSendExpenseReceipt(result)
        End Function
        
        ''' <summary>
        ''' The whole receipt array is a single element of inValues. For a batch of three receipts,
        ''' inValues has length 1 and inValues(0) is the three-element array, which is why the cast
        ''' is to ExpenseReceiptInfo() rather than to ExpenseReceiptInfo.
        ''' </summary>
        Private Function OnBeginSendExpenseReceipt(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim expenseReceipts() As ExpenseReceiptInfo = CType(inValues(0),ExpenseReceiptInfo())
            Return Me.BeginSendExpenseReceipt(expenseReceipts, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the batch response as the only result element.
        ''' </summary>
        Private Function OnEndSendExpenseReceipt(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ExpenseReceiptIdentityResponse = Me.EndSendExpenseReceipt(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds SendExpenseReceiptCompletedEventArgs; UserState is the object the caller passed,
        ''' the only link back to the batch that was sent.
        ''' </summary>
        Private Sub OnSendExpenseReceiptCompleted(ByVal state As Object)
            If (Not (Me.SendExpenseReceiptCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent SendExpenseReceiptCompleted(Me, New SendExpenseReceiptCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the batch with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendExpenseReceiptAsync(ByVal expenseReceipts() As ExpenseReceiptInfo)
            Me.SendExpenseReceiptAsync(expenseReceipts, Nothing)
        End Sub
        
        ''' <summary>
        ''' New Object() {expenseReceipts} nests the array inside a one-element Object array;
        ''' passing it without wrapping would make each receipt its own slot and break the cast in
        ''' OnBeginSendExpenseReceipt.
        ''' </summary>
        Public Overloads Sub SendExpenseReceiptAsync(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal userState As Object)
            If (Me.onBeginSendExpenseReceiptDelegate Is Nothing) Then
                Me.onBeginSendExpenseReceiptDelegate = AddressOf Me.OnBeginSendExpenseReceipt
            End If
            If (Me.onEndSendExpenseReceiptDelegate Is Nothing) Then
                Me.onEndSendExpenseReceiptDelegate = AddressOf Me.OnEndSendExpenseReceipt
            End If
            If (Me.onSendExpenseReceiptCompletedDelegate Is Nothing) Then
                Me.onSendExpenseReceiptCompletedDelegate = AddressOf Me.OnSendExpenseReceiptCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSendExpenseReceiptDelegate, New Object() {expenseReceipts}, Me.onEndSendExpenseReceiptDelegate, Me.onSendExpenseReceiptCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes the same receipt array and returns the same ExpenseReceiptIdentityResponse as
        ''' SendExpenseReceipt; on this side only the operation invoked differs.
        ''' </summary>
        Public Function SaveAsDraft(ByVal expenseReceipts() As ExpenseReceiptInfo) As ExpenseReceiptIdentityResponse Implements IExpenseReceiptIntegration.SaveAsDraft
            Return MyBase.Channel.SaveAsDraft(expenseReceipts)
        End Function
        
        ''' <summary>
        ''' Begin form of saving drafts; the receipt array travels as one argument.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSaveAsDraft(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginSaveAsDraft
            Return MyBase.Channel.BeginSaveAsDraft(expenseReceipts, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields the identity response for the saved batch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSaveAsDraft(ByVal result As System.IAsyncResult) As ExpenseReceiptIdentityResponse Implements IExpenseReceiptIntegration.EndSaveAsDraft
            Return MyBase.Channel.EndSaveAsDraft(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 holds the entire receipt array, cast back to ExpenseReceiptInfo() as in
        ''' OnBeginSendExpenseReceipt.
        ''' </summary>
        Private Function OnBeginSaveAsDraft(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim expenseReceipts() As ExpenseReceiptInfo = CType(inValues(0),ExpenseReceiptInfo())
            Return Me.BeginSaveAsDraft(expenseReceipts, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the identity response as the sole result element.
        ''' </summary>
        Private Function OnEndSaveAsDraft(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ExpenseReceiptIdentityResponse = Me.EndSaveAsDraft(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises SaveAsDraftCompleted only when handlers exist at completion.
        ''' </summary>
        Private Sub OnSaveAsDraftCompleted(ByVal state As Object)
            If (Not (Me.SaveAsDraftCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent SaveAsDraftCompleted(Me, New SaveAsDraftCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the batch with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveAsDraftAsync(ByVal expenseReceipts() As ExpenseReceiptInfo)
            Me.SaveAsDraftAsync(expenseReceipts, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wraps the receipt array as one slot, the same packing SendExpenseReceiptAsync uses.
        ''' </summary>
        Public Overloads Sub SaveAsDraftAsync(ByVal expenseReceipts() As ExpenseReceiptInfo, ByVal userState As Object)
            If (Me.onBeginSaveAsDraftDelegate Is Nothing) Then
                Me.onBeginSaveAsDraftDelegate = AddressOf Me.OnBeginSaveAsDraft
            End If
            If (Me.onEndSaveAsDraftDelegate Is Nothing) Then
                Me.onEndSaveAsDraftDelegate = AddressOf Me.OnEndSaveAsDraft
            End If
            If (Me.onSaveAsDraftCompletedDelegate Is Nothing) Then
                Me.onSaveAsDraftCompletedDelegate = AddressOf Me.OnSaveAsDraftCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSaveAsDraftDelegate, New Object() {expenseReceipts}, Me.onEndSaveAsDraftDelegate, Me.onSaveAsDraftCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends drafts by document id as strings and returns a FlagResponse for the whole request
        ''' rather than per id.
        ''' </summary>
        Public Function SendDraft(ByVal documentIds() As String) As FlagResponse Implements IExpenseReceiptIntegration.SendDraft
            Return MyBase.Channel.SendDraft(documentIds)
        End Function
        
        ''' <summary>
        ''' Begin form; the id array is a single argument.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSendDraft(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginSendDraft
            Return MyBase.Channel.BeginSendDraft(documentIds, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Yields the FlagResponse or rethrows the exchange's failure.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSendDraft(ByVal result As System.IAsyncResult) As FlagResponse Implements IExpenseReceiptIntegration.EndSendDraft
            Return MyBase.Channel.EndSendDraft(result)
        End Function
        
        ''' <summary>
        ''' The id array is slot 0 and is cast back to String(); for ids {"A","B"} inValues has
        ''' length 1, not 2.
        ''' </summary>
        Private Function OnBeginSendDraft(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentIds() As String = CType(inValues(0),String())
            Return Me.BeginSendDraft(documentIds, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the FlagResponse as Results(0).
        ''' </summary>
        Private Function OnEndSendDraft(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As FlagResponse = Me.EndSendDraft(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises SendDraftCompleted when handlers are attached.
        ''' </summary>
        Private Sub OnSendDraftCompleted(ByVal state As Object)
            If (Not (Me.SendDraftCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent SendDraftCompleted(Me, New SendDraftCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the ids with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendDraftAsync(ByVal documentIds() As String)
            Me.SendDraftAsync(documentIds, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wraps the id array as one slot so OnBeginSendDraft can cast it back whole.
        ''' </summary>
        Public Overloads Sub SendDraftAsync(ByVal documentIds() As String, ByVal userState As Object)
            If (Me.onBeginSendDraftDelegate Is Nothing) Then
                Me.onBeginSendDraftDelegate = AddressOf Me.OnBeginSendDraft
            End If
            If (Me.onEndSendDraftDelegate Is Nothing) Then
                Me.onEndSendDraftDelegate = AddressOf Me.OnEndSendDraft
            End If
            If (Me.onSendDraftCompletedDelegate Is Nothing) Then
                Me.onSendDraftCompletedDelegate = AddressOf Me.OnSendDraftCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSendDraftDelegate, New Object() {documentIds}, Me.onEndSendDraftDelegate, Me.onSendDraftCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes the same string id array as SendDraft and also returns a single FlagResponse for
        ''' the request.
        ''' </summary>
        Public Function CancelDraft(ByVal documentIds() As String) As FlagResponse Implements IExpenseReceiptIntegration.CancelDraft
            Return MyBase.Channel.CancelDraft(documentIds)
        End Function
        
        ''' <summary>
        ''' Begin form of draft cancellation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCancelDraft(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginCancelDraft
            Return MyBase.Channel.BeginCancelDraft(documentIds, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCancelDraft(ByVal result As System.IAsyncResult) As FlagResponse Implements IExpenseReceiptIntegration.EndCancelDraft
            Return MyBase.Channel.EndCancelDraft(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the id array from slot 0, the same shape as OnBeginSendDraft.
        ''' </summary>
        Private Function OnBeginCancelDraft(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentIds() As String = CType(inValues(0),String())
            Return Me.BeginCancelDraft(documentIds, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the FlagResponse as the sole result element.
        ''' </summary>
        Private Function OnEndCancelDraft(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As FlagResponse = Me.EndCancelDraft(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds CancelDraftCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnCancelDraftCompleted(ByVal state As Object)
            If (Not (Me.CancelDraftCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent CancelDraftCompleted(Me, New CancelDraftCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the ids with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CancelDraftAsync(ByVal documentIds() As String)
            Me.CancelDraftAsync(documentIds, Nothing)
        End Sub
        
        ''' <summary>
        ''' The id array is nested as one slot, the packing OnBeginCancelDraft expects.
        ''' </summary>
        Public Overloads Sub CancelDraftAsync(ByVal documentIds() As String, ByVal userState As Object)
            If (Me.onBeginCancelDraftDelegate Is Nothing) Then
                Me.onBeginCancelDraftDelegate = AddressOf Me.OnBeginCancelDraft
            End If
            If (Me.onEndCancelDraftDelegate Is Nothing) Then
                Me.onEndCancelDraftDelegate = AddressOf Me.OnEndCancelDraft
            End If
            If (Me.onCancelDraftCompletedDelegate Is Nothing) Then
                Me.onCancelDraftCompletedDelegate = AddressOf Me.OnCancelDraftCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginCancelDraftDelegate, New Object() {documentIds}, Me.onEndCancelDraftDelegate, Me.onCancelDraftCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Fetches a document's HTML view by a single id string, returned inside
        ''' ResponseOfHtmlViewResult.
        ''' </summary>
        Public Function GetHtmlView(ByVal documentId As String) As ResponseOfHtmlViewResult Implements IExpenseReceiptIntegration.GetHtmlView
            Return MyBase.Channel.GetHtmlView(documentId)
        End Function
        
        ''' <summary>
        ''' Begin form of the HTML view request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetHtmlView(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetHtmlView
            Return MyBase.Channel.BeginGetHtmlView(documentId, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetHtmlView(ByVal result As System.IAsyncResult) As ResponseOfHtmlViewResult Implements IExpenseReceiptIntegration.EndGetHtmlView
            Return MyBase.Channel.EndGetHtmlView(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the document id string.
        ''' </summary>
        Private Function OnBeginGetHtmlView(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentId As String = CType(inValues(0),String)
            Return Me.BeginGetHtmlView(documentId, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the HTML view response as the only result.
        ''' </summary>
        Private Function OnEndGetHtmlView(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfHtmlViewResult = Me.EndGetHtmlView(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetHtmlViewCompleted only if a handler is attached.
        ''' </summary>
        Private Sub OnGetHtmlViewCompleted(ByVal state As Object)
            If (Not (Me.GetHtmlViewCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetHtmlViewCompleted(Me, New GetHtmlViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the id with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetHtmlViewAsync(ByVal documentId As String)
            Me.GetHtmlViewAsync(documentId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the id as the one argument slot.
        ''' </summary>
        Public Overloads Sub GetHtmlViewAsync(ByVal documentId As String, ByVal userState As Object)
            If (Me.onBeginGetHtmlViewDelegate Is Nothing) Then
                Me.onBeginGetHtmlViewDelegate = AddressOf Me.OnBeginGetHtmlView
            End If
            If (Me.onEndGetHtmlViewDelegate Is Nothing) Then
                Me.onEndGetHtmlViewDelegate = AddressOf Me.OnEndGetHtmlView
            End If
            If (Me.onGetHtmlViewCompletedDelegate Is Nothing) Then
                Me.onGetHtmlViewCompletedDelegate = AddressOf Me.OnGetHtmlViewCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetHtmlViewDelegate, New Object() {documentId}, Me.onEndGetHtmlViewDelegate, Me.onGetHtmlViewCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Fetches one receipt's details by id as an ExpenseReceiptInfoResponse.
        ''' </summary>
        Public Function GetExpenseReceipt(ByVal documentId As String) As ExpenseReceiptInfoResponse Implements IExpenseReceiptIntegration.GetExpenseReceipt
            Return MyBase.Channel.GetExpenseReceipt(documentId)
        End Function
        
        ''' <summary>
        ''' Begin form of the receipt lookup.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetExpenseReceipt(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetExpenseReceipt
            Return MyBase.Channel.BeginGetExpenseReceipt(documentId, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetExpenseReceipt(ByVal result As System.IAsyncResult) As ExpenseReceiptInfoResponse Implements IExpenseReceiptIntegration.EndGetExpenseReceipt
            Return MyBase.Channel.EndGetExpenseReceipt(result)
        End Function
        
        ''' <summary>
        ''' Unpacks the id string from slot 0.
        ''' </summary>
        Private Function OnBeginGetExpenseReceipt(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentId As String = CType(inValues(0),String)
            Return Me.BeginGetExpenseReceipt(documentId, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the ExpenseReceiptInfoResponse as Results(0).
        ''' </summary>
        Private Function OnEndGetExpenseReceipt(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ExpenseReceiptInfoResponse = Me.EndGetExpenseReceipt(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds GetExpenseReceiptCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnGetExpenseReceiptCompleted(ByVal state As Object)
            If (Not (Me.GetExpenseReceiptCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetExpenseReceiptCompleted(Me, New GetExpenseReceiptCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the id with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetExpenseReceiptAsync(ByVal documentId As String)
            Me.GetExpenseReceiptAsync(documentId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the id as the single slot read by OnBeginGetExpenseReceipt.
        ''' </summary>
        Public Overloads Sub GetExpenseReceiptAsync(ByVal documentId As String, ByVal userState As Object)
            If (Me.onBeginGetExpenseReceiptDelegate Is Nothing) Then
                Me.onBeginGetExpenseReceiptDelegate = AddressOf Me.OnBeginGetExpenseReceipt
            End If
            If (Me.onEndGetExpenseReceiptDelegate Is Nothing) Then
                Me.onEndGetExpenseReceiptDelegate = AddressOf Me.OnEndGetExpenseReceipt
            End If
            If (Me.onGetExpenseReceiptCompletedDelegate Is Nothing) Then
                Me.onGetExpenseReceiptCompletedDelegate = AddressOf Me.OnGetExpenseReceiptCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetExpenseReceiptDelegate, New Object() {documentId}, Me.onEndGetExpenseReceiptDelegate, Me.onGetExpenseReceiptCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Returns an ExpenseReceiptDataResponse, the same type GetExpenseReceiptData returns, so
        ''' code reading the returned data can serve both calls.
        ''' </summary>
        Public Function GetPdfView(ByVal documentId As String) As ExpenseReceiptDataResponse Implements IExpenseReceiptIntegration.GetPdfView
            Return MyBase.Channel.GetPdfView(documentId)
        End Function
        
        ''' <summary>
        ''' Begin form of the PDF view request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetPdfView(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetPdfView
            Return MyBase.Channel.BeginGetPdfView(documentId, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetPdfView(ByVal result As System.IAsyncResult) As ExpenseReceiptDataResponse Implements IExpenseReceiptIntegration.EndGetPdfView
            Return MyBase.Channel.EndGetPdfView(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the document id string.
        ''' </summary>
        Private Function OnBeginGetPdfView(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentId As String = CType(inValues(0),String)
            Return Me.BeginGetPdfView(documentId, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the data response as the sole result element.
        ''' </summary>
        Private Function OnEndGetPdfView(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ExpenseReceiptDataResponse = Me.EndGetPdfView(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises GetPdfViewCompleted only when handlers are attached.
        ''' </summary>
        Private Sub OnGetPdfViewCompleted(ByVal state As Object)
            If (Not (Me.GetPdfViewCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetPdfViewCompleted(Me, New GetPdfViewCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the id with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetPdfViewAsync(ByVal documentId As String)
            Me.GetPdfViewAsync(documentId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the id as the one argument slot.
        ''' </summary>
        Public Overloads Sub GetPdfViewAsync(ByVal documentId As String, ByVal userState As Object)
            If (Me.onBeginGetPdfViewDelegate Is Nothing) Then
                Me.onBeginGetPdfViewDelegate = AddressOf Me.OnBeginGetPdfView
            End If
            If (Me.onEndGetPdfViewDelegate Is Nothing) Then
                Me.onEndGetPdfViewDelegate = AddressOf Me.OnEndGetPdfView
            End If
            If (Me.onGetPdfViewCompletedDelegate Is Nothing) Then
                Me.onGetPdfViewCompletedDelegate = AddressOf Me.OnGetPdfViewCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetPdfViewDelegate, New Object() {documentId}, Me.onEndGetPdfViewDelegate, Me.onGetPdfViewCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes one id and returns an ExpenseReceiptDataResponse, sharing its reply type with
        ''' GetPdfView.
        ''' </summary>
        Public Function GetExpenseReceiptData(ByVal documentId As String) As ExpenseReceiptDataResponse Implements IExpenseReceiptIntegration.GetExpenseReceiptData
            Return MyBase.Channel.GetExpenseReceiptData(documentId)
        End Function
        
        ''' <summary>
        ''' Begin form of the data request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginGetExpenseReceiptData(ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginGetExpenseReceiptData
            Return MyBase.Channel.BeginGetExpenseReceiptData(documentId, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndGetExpenseReceiptData(ByVal result As System.IAsyncResult) As ExpenseReceiptDataResponse Implements IExpenseReceiptIntegration.EndGetExpenseReceiptData
            Return MyBase.Channel.EndGetExpenseReceiptData(result)
        End Function
        
        ''' <summary>
        ''' Reads the id from slot 0.
        ''' </summary>
        Private Function OnBeginGetExpenseReceiptData(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentId As String = CType(inValues(0),String)
            Return Me.BeginGetExpenseReceiptData(documentId, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the data response as Results(0).
        ''' </summary>
        Private Function OnEndGetExpenseReceiptData(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ExpenseReceiptDataResponse = Me.EndGetExpenseReceiptData(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds GetExpenseReceiptDataCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnGetExpenseReceiptDataCompleted(ByVal state As Object)
            If (Not (Me.GetExpenseReceiptDataCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent GetExpenseReceiptDataCompleted(Me, New GetExpenseReceiptDataCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the id with Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetExpenseReceiptDataAsync(ByVal documentId As String)
            Me.GetExpenseReceiptDataAsync(documentId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the id as the single slot.
        ''' </summary>
        Public Overloads Sub GetExpenseReceiptDataAsync(ByVal documentId As String, ByVal userState As Object)
            If (Me.onBeginGetExpenseReceiptDataDelegate Is Nothing) Then
                Me.onBeginGetExpenseReceiptDataDelegate = AddressOf Me.OnBeginGetExpenseReceiptData
            End If
            If (Me.onEndGetExpenseReceiptDataDelegate Is Nothing) Then
                Me.onEndGetExpenseReceiptDataDelegate = AddressOf Me.OnEndGetExpenseReceiptData
            End If
            If (Me.onGetExpenseReceiptDataCompletedDelegate Is Nothing) Then
                Me.onGetExpenseReceiptDataCompletedDelegate = AddressOf Me.OnGetExpenseReceiptDataCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginGetExpenseReceiptDataDelegate, New Object() {documentId}, Me.onEndGetExpenseReceiptDataDelegate, Me.onGetExpenseReceiptDataCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Cancels through an ExpenseReceiptCancellationContext object rather than a bare id list
        ''' as CancelDraft does, and returns a FlagResponse.
        ''' </summary>
        Public Function CancelExpenseReceipt(ByVal cancellationContext As ExpenseReceiptCancellationContext) As FlagResponse Implements IExpenseReceiptIntegration.CancelExpenseReceipt
            Return MyBase.Channel.CancelExpenseReceipt(cancellationContext)
        End Function
        
        ''' <summary>
        ''' Begin form of the cancellation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCancelExpenseReceipt(ByVal cancellationContext As ExpenseReceiptCancellationContext, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginCancelExpenseReceipt
            Return MyBase.Channel.BeginCancelExpenseReceipt(cancellationContext, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCancelExpenseReceipt(ByVal result As System.IAsyncResult) As FlagResponse Implements IExpenseReceiptIntegration.EndCancelExpenseReceipt
            Return MyBase.Channel.EndCancelExpenseReceipt(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 must hold the ExpenseReceiptCancellationContext.
        ''' </summary>
        Private Function OnBeginCancelExpenseReceipt(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim cancellationContext As ExpenseReceiptCancellationContext = CType(inValues(0),ExpenseReceiptCancellationContext)
            Return Me.BeginCancelExpenseReceipt(cancellationContext, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the FlagResponse as the only result.
        ''' </summary>
        Private Function OnEndCancelExpenseReceipt(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As FlagResponse = Me.EndCancelExpenseReceipt(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises CancelExpenseReceiptCompleted only if handlers are attached, so an unobserved
        ''' failed cancellation leaves no trace.
        ''' </summary>
        Private Sub OnCancelExpenseReceiptCompleted(ByVal state As Object)
            If (Not (Me.CancelExpenseReceiptCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent CancelExpenseReceiptCompleted(Me, New CancelExpenseReceiptCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the context with Nothing as userState.
        ''' </summary>
        Public Overloads Sub CancelExpenseReceiptAsync(ByVal cancellationContext As ExpenseReceiptCancellationContext)
            Me.CancelExpenseReceiptAsync(cancellationContext, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the context as the one argument slot.
        ''' </summary>
        Public Overloads Sub CancelExpenseReceiptAsync(ByVal cancellationContext As ExpenseReceiptCancellationContext, ByVal userState As Object)
            If (Me.onBeginCancelExpenseReceiptDelegate Is Nothing) Then
                Me.onBeginCancelExpenseReceiptDelegate = AddressOf Me.OnBeginCancelExpenseReceipt
            End If
            If (Me.onEndCancelExpenseReceiptDelegate Is Nothing) Then
                Me.onEndCancelExpenseReceiptDelegate = AddressOf Me.OnEndCancelExpenseReceipt
            End If
            If (Me.onCancelExpenseReceiptCompletedDelegate Is Nothing) Then
                Me.onCancelExpenseReceiptCompletedDelegate = AddressOf Me.OnCancelExpenseReceiptCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginCancelExpenseReceiptDelegate, New Object() {cancellationContext}, Me.onEndCancelExpenseReceiptDelegate, Me.onCancelExpenseReceiptCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Queries statuses for several ids in one request; the reply is a list, so its length need
        ''' not match the number of ids sent.
        ''' </summary>
        Public Function QueryExpenseReceiptStatus(ByVal documentIds() As String) As ResponseOfListOfExpenseReceiptStatusInfo Implements IExpenseReceiptIntegration.QueryExpenseReceiptStatus
            Return MyBase.Channel.QueryExpenseReceiptStatus(documentIds)
        End Function
        
        ''' <summary>
        ''' Begin form of the status query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginQueryExpenseReceiptStatus(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginQueryExpenseReceiptStatus
            Return MyBase.Channel.BeginQueryExpenseReceiptStatus(documentIds, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndQueryExpenseReceiptStatus(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceiptStatusInfo Implements IExpenseReceiptIntegration.EndQueryExpenseReceiptStatus
            Return MyBase.Channel.EndQueryExpenseReceiptStatus(result)
        End Function
        
        ''' <summary>
        ''' Casts slot 0 back to the id array.
        ''' </summary>
        Private Function OnBeginQueryExpenseReceiptStatus(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentIds() As String = CType(inValues(0),String())
            Return Me.BeginQueryExpenseReceiptStatus(documentIds, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the status list response as Results(0).
        ''' </summary>
        Private Function OnEndQueryExpenseReceiptStatus(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfListOfExpenseReceiptStatusInfo = Me.EndQueryExpenseReceiptStatus(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds QueryExpenseReceiptStatusCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnQueryExpenseReceiptStatusCompleted(ByVal state As Object)
            If (Not (Me.QueryExpenseReceiptStatusCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent QueryExpenseReceiptStatusCompleted(Me, New QueryExpenseReceiptStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the ids with Nothing as userState.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptStatusAsync(ByVal documentIds() As String)
            Me.QueryExpenseReceiptStatusAsync(documentIds, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wraps the id array as one slot.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptStatusAsync(ByVal documentIds() As String, ByVal userState As Object)
            If (Me.onBeginQueryExpenseReceiptStatusDelegate Is Nothing) Then
                Me.onBeginQueryExpenseReceiptStatusDelegate = AddressOf Me.OnBeginQueryExpenseReceiptStatus
            End If
            If (Me.onEndQueryExpenseReceiptStatusDelegate Is Nothing) Then
                Me.onEndQueryExpenseReceiptStatusDelegate = AddressOf Me.OnEndQueryExpenseReceiptStatus
            End If
            If (Me.onQueryExpenseReceiptStatusCompletedDelegate Is Nothing) Then
                Me.onQueryExpenseReceiptStatusCompletedDelegate = AddressOf Me.OnQueryExpenseReceiptStatusCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginQueryExpenseReceiptStatusDelegate, New Object() {documentIds}, Me.onEndQueryExpenseReceiptStatusDelegate, Me.onQueryExpenseReceiptStatusCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes a PagedExpenseReceiptFilterContext and returns one page of receipts inside
        ''' ResponseOfPagedResponseOfExpenseReceipt; further pages need further calls with an
        ''' adjusted context.
        ''' </summary>
        Public Function QueryExpenseReceiptList(ByVal context As PagedExpenseReceiptFilterContext) As ResponseOfPagedResponseOfExpenseReceipt Implements IExpenseReceiptIntegration.QueryExpenseReceiptList
            Return MyBase.Channel.QueryExpenseReceiptList(context)
        End Function
        
        ''' <summary>
        ''' Begin form of the paged list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginQueryExpenseReceiptList(ByVal context As PagedExpenseReceiptFilterContext, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginQueryExpenseReceiptList
            Return MyBase.Channel.BeginQueryExpenseReceiptList(context, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndQueryExpenseReceiptList(ByVal result As System.IAsyncResult) As ResponseOfPagedResponseOfExpenseReceipt Implements IExpenseReceiptIntegration.EndQueryExpenseReceiptList
            Return MyBase.Channel.EndQueryExpenseReceiptList(result)
        End Function
        
        ''' <summary>
        ''' Reads the filter context from slot 0.
        ''' </summary>
        Private Function OnBeginQueryExpenseReceiptList(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim context As PagedExpenseReceiptFilterContext = CType(inValues(0),PagedExpenseReceiptFilterContext)
            Return Me.BeginQueryExpenseReceiptList(context, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the paged response as the sole result.
        ''' </summary>
        Private Function OnEndQueryExpenseReceiptList(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfPagedResponseOfExpenseReceipt = Me.EndQueryExpenseReceiptList(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises QueryExpenseReceiptListCompleted only if handlers exist.
        ''' </summary>
        Private Sub OnQueryExpenseReceiptListCompleted(ByVal state As Object)
            If (Not (Me.QueryExpenseReceiptListCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent QueryExpenseReceiptListCompleted(Me, New QueryExpenseReceiptListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the context with Nothing as userState.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptListAsync(ByVal context As PagedExpenseReceiptFilterContext)
            Me.QueryExpenseReceiptListAsync(context, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs the filter context as the one argument slot.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptListAsync(ByVal context As PagedExpenseReceiptFilterContext, ByVal userState As Object)
            If (Me.onBeginQueryExpenseReceiptListDelegate Is Nothing) Then
                Me.onBeginQueryExpenseReceiptListDelegate = AddressOf Me.OnBeginQueryExpenseReceiptList
            End If
            If (Me.onEndQueryExpenseReceiptListDelegate Is Nothing) Then
                Me.onEndQueryExpenseReceiptListDelegate = AddressOf Me.OnEndQueryExpenseReceiptList
            End If
            If (Me.onQueryExpenseReceiptListCompletedDelegate Is Nothing) Then
                Me.onQueryExpenseReceiptListCompletedDelegate = AddressOf Me.OnQueryExpenseReceiptListCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginQueryExpenseReceiptListDelegate, New Object() {context}, Me.onEndQueryExpenseReceiptListDelegate, Me.onQueryExpenseReceiptListCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Same id-array input as QueryExpenseReceiptStatus, but the reply type is the with-log
        ''' variant of the status list.
        ''' </summary>
        Public Function QueryExpenseReceiptStatusWithLogs(ByVal documentIds() As String) As ResponseOfListOfExpenseReceiptStatusWithLogInfo Implements IExpenseReceiptIntegration.QueryExpenseReceiptStatusWithLogs
            Return MyBase.Channel.QueryExpenseReceiptStatusWithLogs(documentIds)
        End Function
        
        ''' <summary>
        ''' Begin form of the status-with-logs query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginQueryExpenseReceiptStatusWithLogs(ByVal documentIds() As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginQueryExpenseReceiptStatusWithLogs
            Return MyBase.Channel.BeginQueryExpenseReceiptStatusWithLogs(documentIds, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndQueryExpenseReceiptStatusWithLogs(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceiptStatusWithLogInfo Implements IExpenseReceiptIntegration.EndQueryExpenseReceiptStatusWithLogs
            Return MyBase.Channel.EndQueryExpenseReceiptStatusWithLogs(result)
        End Function
        
        ''' <summary>
        ''' Casts slot 0 back to the id array.
        ''' </summary>
        Private Function OnBeginQueryExpenseReceiptStatusWithLogs(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentIds() As String = CType(inValues(0),String())
            Return Me.BeginQueryExpenseReceiptStatusWithLogs(documentIds, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the status-with-logs response as Results(0).
        ''' </summary>
        Private Function OnEndQueryExpenseReceiptStatusWithLogs(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfListOfExpenseReceiptStatusWithLogInfo = Me.EndQueryExpenseReceiptStatusWithLogs(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds QueryExpenseReceiptStatusWithLogsCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnQueryExpenseReceiptStatusWithLogsCompleted(ByVal state As Object)
            If (Not (Me.QueryExpenseReceiptStatusWithLogsCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent QueryExpenseReceiptStatusWithLogsCompleted(Me, New QueryExpenseReceiptStatusWithLogsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the ids with Nothing as userState.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptStatusWithLogsAsync(ByVal documentIds() As String)
            Me.QueryExpenseReceiptStatusWithLogsAsync(documentIds, Nothing)
        End Sub
        
        ''' <summary>
        ''' Wraps the id array as one slot.
        ''' </summary>
        Public Overloads Sub QueryExpenseReceiptStatusWithLogsAsync(ByVal documentIds() As String, ByVal userState As Object)
            If (Me.onBeginQueryExpenseReceiptStatusWithLogsDelegate Is Nothing) Then
                Me.onBeginQueryExpenseReceiptStatusWithLogsDelegate = AddressOf Me.OnBeginQueryExpenseReceiptStatusWithLogs
            End If
            If (Me.onEndQueryExpenseReceiptStatusWithLogsDelegate Is Nothing) Then
                Me.onEndQueryExpenseReceiptStatusWithLogsDelegate = AddressOf Me.OnEndQueryExpenseReceiptStatusWithLogs
            End If
            If (Me.onQueryExpenseReceiptStatusWithLogsCompletedDelegate Is Nothing) Then
                Me.onQueryExpenseReceiptStatusWithLogsCompletedDelegate = AddressOf Me.OnQueryExpenseReceiptStatusWithLogsCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginQueryExpenseReceiptStatusWithLogsDelegate, New Object() {documentIds}, Me.onEndQueryExpenseReceiptStatusWithLogsDelegate, Me.onQueryExpenseReceiptStatusWithLogsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends an id array plus an ExpenseReceiptStatus and returns the affected receipts as a
        ''' ResponseOfListOfExpenseReceipt.
        ''' </summary>
        Public Function QueueExpenseReceiptFromEArchiveInvoices(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus) As ResponseOfListOfExpenseReceipt Implements IExpenseReceiptIntegration.QueueExpenseReceiptFromEArchiveInvoices
            Return MyBase.Channel.QueueExpenseReceiptFromEArchiveInvoices(documentIds, status)
        End Function
        
        ''' <summary>
        ''' Begin form; ids come before status, matching the synchronous signature.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginQueueExpenseReceiptFromEArchiveInvoices(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginQueueExpenseReceiptFromEArchiveInvoices
            Return MyBase.Channel.BeginQueueExpenseReceiptFromEArchiveInvoices(documentIds, status, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndQueueExpenseReceiptFromEArchiveInvoices(ByVal result As System.IAsyncResult) As ResponseOfListOfExpenseReceipt Implements IExpenseReceiptIntegration.EndQueueExpenseReceiptFromEArchiveInvoices
            Return MyBase.Channel.EndQueueExpenseReceiptFromEArchiveInvoices(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the id array and slot 1 the status; for ids {"A","B"} inValues has length 2,
        ''' with the whole id array in slot 0.
        ''' </summary>
        Private Function OnBeginQueueExpenseReceiptFromEArchiveInvoices(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentIds() As String = CType(inValues(0),String())
            Dim status As ExpenseReceiptStatus = CType(inValues(1),ExpenseReceiptStatus)
            Return Me.BeginQueueExpenseReceiptFromEArchiveInvoices(documentIds, status, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' One result element despite two inputs.
        ''' </summary>
        Private Function OnEndQueueExpenseReceiptFromEArchiveInvoices(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfListOfExpenseReceipt = Me.EndQueueExpenseReceiptFromEArchiveInvoices(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises QueueExpenseReceiptFromEArchiveInvoicesCompleted only if handlers are attached.
        ''' </summary>
        Private Sub OnQueueExpenseReceiptFromEArchiveInvoicesCompleted(ByVal state As Object)
            If (Not (Me.QueueExpenseReceiptFromEArchiveInvoicesCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent QueueExpenseReceiptFromEArchiveInvoicesCompleted(Me, New QueueExpenseReceiptFromEArchiveInvoicesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards both inputs with Nothing as userState.
        ''' </summary>
        Public Overloads Sub QueueExpenseReceiptFromEArchiveInvoicesAsync(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus)
            Me.QueueExpenseReceiptFromEArchiveInvoicesAsync(documentIds, status, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs ids then status, the order OnBeginQueueExpenseReceiptFromEArchiveInvoices reads
        ''' them in.
        ''' </summary>
        Public Overloads Sub QueueExpenseReceiptFromEArchiveInvoicesAsync(ByVal documentIds() As String, ByVal status As ExpenseReceiptStatus, ByVal userState As Object)
            If (Me.onBeginQueueExpenseReceiptFromEArchiveInvoicesDelegate Is Nothing) Then
                Me.onBeginQueueExpenseReceiptFromEArchiveInvoicesDelegate = AddressOf Me.OnBeginQueueExpenseReceiptFromEArchiveInvoices
            End If
            If (Me.onEndQueueExpenseReceiptFromEArchiveInvoicesDelegate Is Nothing) Then
                Me.onEndQueueExpenseReceiptFromEArchiveInvoicesDelegate = AddressOf Me.OnEndQueueExpenseReceiptFromEArchiveInvoices
            End If
            If (Me.onQueueExpenseReceiptFromEArchiveInvoicesCompletedDelegate Is Nothing) Then
                Me.onQueueExpenseReceiptFromEArchiveInvoicesCompletedDelegate = AddressOf Me.OnQueueExpenseReceiptFromEArchiveInvoicesCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginQueueExpenseReceiptFromEArchiveInvoicesDelegate, New Object() {documentIds, status}, Me.onEndQueueExpenseReceiptFromEArchiveInvoicesDelegate, Me.onQueueExpenseReceiptFromEArchiveInvoicesCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends documentId first and phoneNumber second, and returns a
        ''' ResponseOfSmsProviderInfoAttribute.
        ''' </summary>
        Public Function SendVerificationCode(ByVal documentId As String, ByVal phoneNumber As String) As ResponseOfSmsProviderInfoAttribute Implements IExpenseReceiptIntegration.SendVerificationCode
            Return MyBase.Channel.SendVerificationCode(documentId, phoneNumber)
        End Function
        
        ''' <summary>
        ''' Begin form carrying the document id and phone number.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSendVerificationCode(ByVal documentId As String, ByVal phoneNumber As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginSendVerificationCode
            Return MyBase.Channel.BeginSendVerificationCode(documentId, phoneNumber, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndSendVerificationCode(ByVal result As System.IAsyncResult) As ResponseOfSmsProviderInfoAttribute Implements IExpenseReceiptIntegration.EndSendVerificationCode
            Return MyBase.Channel.EndSendVerificationCode(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is documentId and slot 1 is phoneNumber; both are strings, so a swapped order
        ''' would still cast and would reach the service silently.
        ''' </summary>
        Private Function OnBeginSendVerificationCode(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim documentId As String = CType(inValues(0),String)
            Dim phoneNumber As String = CType(inValues(1),String)
            Return Me.BeginSendVerificationCode(documentId, phoneNumber, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the response as Results(0).
        ''' </summary>
        Private Function OnEndSendVerificationCode(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfSmsProviderInfoAttribute = Me.EndSendVerificationCode(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Builds SendVerificationCodeCompletedEventArgs for attached handlers.
        ''' </summary>
        Private Sub OnSendVerificationCodeCompleted(ByVal state As Object)
            If (Not (Me.SendVerificationCodeCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent SendVerificationCodeCompleted(Me, New SendVerificationCodeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards both strings with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendVerificationCodeAsync(ByVal documentId As String, ByVal phoneNumber As String)
            Me.SendVerificationCodeAsync(documentId, phoneNumber, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs documentId then phoneNumber in the order the begin adapter reads.
        ''' </summary>
        Public Overloads Sub SendVerificationCodeAsync(ByVal documentId As String, ByVal phoneNumber As String, ByVal userState As Object)
            If (Me.onBeginSendVerificationCodeDelegate Is Nothing) Then
                Me.onBeginSendVerificationCodeDelegate = AddressOf Me.OnBeginSendVerificationCode
            End If
            If (Me.onEndSendVerificationCodeDelegate Is Nothing) Then
                Me.onEndSendVerificationCodeDelegate = AddressOf Me.OnEndSendVerificationCode
            End If
            If (Me.onSendVerificationCodeCompletedDelegate Is Nothing) Then
                Me.onSendVerificationCodeCompletedDelegate = AddressOf Me.OnSendVerificationCodeCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginSendVerificationCodeDelegate, New Object() {documentId, phoneNumber}, Me.onEndSendVerificationCodeDelegate, Me.onSendVerificationCodeCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes code first and documentId second, the reverse of SendVerificationCode, where
        ''' documentId comes first; both are strings, so the compiler cannot catch arguments passed
        ''' in the wrong order. Returns a ResponseOfExpenseReceipt.
        ''' </summary>
        Public Function VerifyVerificationCode(ByVal code As String, ByVal documentId As String) As ResponseOfExpenseReceipt Implements IExpenseReceiptIntegration.VerifyVerificationCode
            Return MyBase.Channel.VerifyVerificationCode(code, documentId)
        End Function
        
        ''' <summary>
        ''' Begin form; the argument order is code then documentId.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginVerifyVerificationCode(ByVal code As String, ByVal documentId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements IExpenseReceiptIntegration.BeginVerifyVerificationCode
            Return MyBase.Channel.BeginVerifyVerificationCode(code, documentId, callback, asyncState)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndVerifyVerificationCode(ByVal result As System.IAsyncResult) As ResponseOfExpenseReceipt Implements IExpenseReceiptIntegration.EndVerifyVerificationCode
            Return MyBase.Channel.EndVerifyVerificationCode(result)
        End Function
        
        ''' <summary>
        ''' Slot 0 is the code and slot 1 the documentId, the reverse of the slot order in
        ''' OnBeginSendVerificationCode.
        ''' </summary>
        Private Function OnBeginVerifyVerificationCode(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Dim code As String = CType(inValues(0),String)
            Dim documentId As String = CType(inValues(1),String)
            Return Me.BeginVerifyVerificationCode(code, documentId, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Wraps the response as the single result element.
        ''' </summary>
        Private Function OnEndVerifyVerificationCode(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As ResponseOfExpenseReceipt = Me.EndVerifyVerificationCode(result)
            Return New Object() {retVal}
        End Function
        
        ''' <summary>
        ''' Raises VerifyVerificationCodeCompleted only when handlers are attached at completion
        ''' time.
        ''' </summary>
        Private Sub OnVerifyVerificationCodeCompleted(ByVal state As Object)
            If (Not (Me.VerifyVerificationCodeCompletedEvent) Is Nothing) Then
                Dim e As System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of IExpenseReceiptIntegration).InvokeAsyncCompletedEventArgs)
                RaiseEvent VerifyVerificationCodeCompleted(Me, New VerifyVerificationCodeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards code and documentId with Nothing as userState.
        ''' </summary>
        Public Overloads Sub VerifyVerificationCodeAsync(ByVal code As String, ByVal documentId As String)
            Me.VerifyVerificationCodeAsync(code, documentId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Packs code then documentId; this order must match OnBeginVerifyVerificationCode, which
        ''' reads the code from slot 0.
        ''' </summary>
        Public Overloads Sub VerifyVerificationCodeAsync(ByVal code As String, ByVal documentId As String, ByVal userState As Object)
            If (Me.onBeginVerifyVerificationCodeDelegate Is Nothing) Then
                Me.onBeginVerifyVerificationCodeDelegate = AddressOf Me.OnBeginVerifyVerificationCode
            End If
            If (Me.onEndVerifyVerificationCodeDelegate Is Nothing) Then
                Me.onEndVerifyVerificationCodeDelegate = AddressOf Me.OnEndVerifyVerificationCode
            End If
            If (Me.onVerifyVerificationCodeCompletedDelegate Is Nothing) Then
                Me.onVerifyVerificationCodeCompletedDelegate = AddressOf Me.OnVerifyVerificationCodeCompleted
            End If
            MyBase.InvokeAsync(Me.onBeginVerifyVerificationCodeDelegate, New Object() {code, documentId}, Me.onEndVerifyVerificationCodeDelegate, Me.onVerifyVerificationCodeCompletedDelegate, userState)
        End Sub
    End Class
    
End Namespace
