' Exposes the InvoiceWS service contract as a WCF client that sends, updates, checks, cancels and
' flags invoice documents and queries customer credit, alias, list and prefix data. Every
' operation has four members: an interface implementation that takes the request message and hands
' it to ClientBase's Channel, a public overload that builds that request from plain arguments, and
' an Async version of each. Control always runs from the plain-argument overload, through a cast
' to InvoiceWS, into the interface member, and from there to Channel, so the channel proxy owned
' by ClientBase is the only place a remote call is made. The client holds ClientBase's channel
' state, so one instance carries its open, faulted or closed status across all of these calls
' until the caller closes or aborts it.
Option Strict On
Option Explicit On


Namespace KolayEfatura
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, so stepping into a call
    ''' lands in the caller's next line rather than in this one-line forwarding code.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class InvoiceWSClient
        Inherits System.ServiceModel.ClientBase(Of KolayEfatura.InvoiceWS)
        Implements KolayEfatura.InvoiceWS
        
        ''' <summary>
        ''' With no arguments ClientBase looks up the endpoint for the InvoiceWS contract in
        ''' application configuration, so the configuration must define exactly one such endpoint or
        ''' the constructor throws InvalidOperationException.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Chooses the endpoint element by its configured name, so binding and address both come
        ''' from that element; this is the overload to use when configuration holds several
        ''' endpoints for the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The binding and its settings still come from the named configuration element, but the
        ''' string replaces the configured address, letting one configuration serve several service
        ''' hosts.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but an EndpointAddress can also carry an identity and
        ''' address headers along with the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Skips configuration entirely: the caller supplies both binding and address in code, so
        ''' this works even when the application has no service model section at all.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Implements the contract member under a different public name and is hidden from
        ''' IntelliSense by EditorBrowsable Advanced; callers normally reach it only through the
        ''' InvoiceWS cast in the plain-argument overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendInvoice(ByVal request As sendInvoiceRequest) As sendInvoiceResponse Implements KolayEfatura.InvoiceWS.sendInvoice
            ' Channel is created by ClientBase and, if Open was not called, the first call opens
            ' the client. Service faults surface here as FaultException and transport problems as
            ' CommunicationException or TimeoutException; after such a failure the client can be
            ' in the Faulted state and must be aborted rather than closed.
            Return MyBase.Channel.sendInvoice(request)
        End Function
        
        ''' <summary>
        ''' Callers pass just the document array; the method wraps it in a request message, makes a
        ''' blocking call and unwraps the reply, so the caller sees only the EntResponse array.
        ''' </summary>
        Public Function sendInvoice(ByVal inputDocumentList() As KolayEfatura.InputDocument) As KolayEfatura.EntResponse()
            Dim inValue As sendInvoiceRequest = New sendInvoiceRequest()
            inValue.inputDocumentList = inputDocumentList
            ' Casting to InvoiceWS sends the call to the interface implementation, the prefixed
            ' member above, instead of resolving among this class's own public overloads; every
            ' wrapper uses the same cast so the pattern holds even where the interface member and
            ' the wrapper share a name.
            Dim retVal As sendInvoiceResponse = CType(Me,KolayEfatura.InvoiceWS).sendInvoice(inValue)
            ' Brackets escape the VB keyword Return used as a field name. If the reply body had no
            ' value the field keeps its default and Nothing is returned, so callers should check
            ' the result before indexing it.
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendInvoiceAsync(ByVal request As sendInvoiceRequest) As System.Threading.Tasks.Task(Of sendInvoiceResponse) Implements KolayEfatura.InvoiceWS.sendInvoiceAsync
            ' Returns a Task that completes when the reply arrives; exceptions from the channel
            ' are carried in the Task and surface when it is awaited or its Result is read, not at
            ' this call.
            Return MyBase.Channel.sendInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the blocking wrapper, this returns the whole response message, not its return
        ''' field, so after awaiting, the caller must read the return member to get the EntResponse
        ''' array.
        ''' </summary>
        Public Function sendInvoiceAsync(ByVal inputDocumentList() As KolayEfatura.InputDocument) As System.Threading.Tasks.Task(Of sendInvoiceResponse)
            Dim inValue As sendInvoiceRequest = New sendInvoiceRequest()
            inValue.inputDocumentList = inputDocumentList
            ' No Await is used, so the request is built synchronously and the method returns at
            ' once with the pending Task from the channel.
            Return CType(Me,KolayEfatura.InvoiceWS).sendInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Same shape as sendInvoice, but a distinct request type so the message is routed to its
        ''' own service operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendInvoiceWithoutDocumentId(ByVal request As sendInvoiceWithoutDocumentIdRequest) As sendInvoiceWithoutDocumentIdResponse Implements KolayEfatura.InvoiceWS.sendInvoiceWithoutDocumentId
            Return MyBase.Channel.sendInvoiceWithoutDocumentId(request)
        End Function
        
        ''' <summary>
        ''' Builds a sendInvoiceWithoutDocumentIdRequest from the array and, like sendInvoice,
        ''' unwraps the reply into an EntResponse array.
        ''' </summary>
        Public Function sendInvoiceWithoutDocumentId(ByVal inputDocumentList() As KolayEfatura.InputDocument) As KolayEfatura.EntResponse()
            Dim inValue As sendInvoiceWithoutDocumentIdRequest = New sendInvoiceWithoutDocumentIdRequest()
            inValue.inputDocumentList = inputDocumentList
            ' The cast routes through the interface member above, which forwards the message to
            ' Channel.
            Dim retVal As sendInvoiceWithoutDocumentIdResponse = CType(Me,KolayEfatura.InvoiceWS).sendInvoiceWithoutDocumentId(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendInvoiceWithoutDocumentIdAsync(ByVal request As sendInvoiceWithoutDocumentIdRequest) As System.Threading.Tasks.Task(Of sendInvoiceWithoutDocumentIdResponse) Implements KolayEfatura.InvoiceWS.sendInvoiceWithoutDocumentIdAsync
            ' Any failure is captured in the returned Task rather than thrown here.
            Return MyBase.Channel.sendInvoiceWithoutDocumentIdAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the full response message; read its return field after the Task completes.
        ''' </summary>
        Public Function sendInvoiceWithoutDocumentIdAsync(ByVal inputDocumentList() As KolayEfatura.InputDocument) As System.Threading.Tasks.Task(Of sendInvoiceWithoutDocumentIdResponse)
            Dim inValue As sendInvoiceWithoutDocumentIdRequest = New sendInvoiceWithoutDocumentIdRequest()
            inValue.inputDocumentList = inputDocumentList
            Return CType(Me,KolayEfatura.InvoiceWS).sendInvoiceWithoutDocumentIdAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards an updateInvoiceRequest unchanged to the channel; the document array inside it
        ''' is set by the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_updateInvoice(ByVal request As updateInvoiceRequest) As updateInvoiceResponse Implements KolayEfatura.InvoiceWS.updateInvoice
            Return MyBase.Channel.updateInvoice(request)
        End Function
        
        ''' <summary>
        ''' Same wrapping pattern as sendInvoice: one request message carries the whole document
        ''' array, so all documents go in a single remote call.
        ''' </summary>
        Public Function updateInvoice(ByVal inputDocumentList() As KolayEfatura.InputDocument) As KolayEfatura.EntResponse()
            Dim inValue As updateInvoiceRequest = New updateInvoiceRequest()
            inValue.inputDocumentList = inputDocumentList
            ' A fault here propagates to the caller as an exception; nothing in this method
            ' catches it.
            Dim retVal As updateInvoiceResponse = CType(Me,KolayEfatura.InvoiceWS).updateInvoice(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_updateInvoiceAsync(ByVal request As updateInvoiceRequest) As System.Threading.Tasks.Task(Of updateInvoiceResponse) Implements KolayEfatura.InvoiceWS.updateInvoiceAsync
            ' The Task wraps the channel's asynchronous operation; cancellation or timeout
            ' behaviour is whatever the binding defines.
            Return MyBase.Channel.updateInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Callers get updateInvoiceResponse and must unwrap its return field themselves.
        ''' </summary>
        Public Function updateInvoiceAsync(ByVal inputDocumentList() As KolayEfatura.InputDocument) As System.Threading.Tasks.Task(Of updateInvoiceResponse)
            Dim inValue As updateInvoiceRequest = New updateInvoiceRequest()
            inValue.inputDocumentList = inputDocumentList
            Return CType(Me,KolayEfatura.InvoiceWS).updateInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Carries a document list, unlike sendAppResponse further down, which sends a single UUID
        ''' with a response code and explanation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendApplicationResponse(ByVal request As sendApplicationResponseRequest) As sendApplicationResponseResponse Implements KolayEfatura.InvoiceWS.sendApplicationResponse
            Return MyBase.Channel.sendApplicationResponse(request)
        End Function
        
        ''' <summary>
        ''' Wraps the document array into sendApplicationResponseRequest and returns the unwrapped
        ''' EntResponse array.
        ''' </summary>
        Public Function sendApplicationResponse(ByVal inputDocumentList() As KolayEfatura.InputDocument) As KolayEfatura.EntResponse()
            Dim inValue As sendApplicationResponseRequest = New sendApplicationResponseRequest()
            inValue.inputDocumentList = inputDocumentList
            Dim retVal As sendApplicationResponseResponse = CType(Me,KolayEfatura.InvoiceWS).sendApplicationResponse(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_sendApplicationResponseAsync(ByVal request As sendApplicationResponseRequest) As System.Threading.Tasks.Task(Of sendApplicationResponseResponse) Implements KolayEfatura.InvoiceWS.sendApplicationResponseAsync
            ' Forwards the request message as is to the asynchronous channel operation.
            Return MyBase.Channel.sendApplicationResponseAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the Task of the full response message, not the array inside it.
        ''' </summary>
        Public Function sendApplicationResponseAsync(ByVal inputDocumentList() As KolayEfatura.InputDocument) As System.Threading.Tasks.Task(Of sendApplicationResponseResponse)
            Dim inValue As sendApplicationResponseRequest = New sendApplicationResponseRequest()
            inValue.inputDocumentList = inputDocumentList
            Return CType(Me,KolayEfatura.InvoiceWS).sendApplicationResponseAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_controlInvoiceXML(ByVal request As controlInvoiceXMLRequest) As controlInvoiceXMLResponse Implements KolayEfatura.InvoiceWS.controlInvoiceXML
            ' Passes a request holding one XML string to the channel.
            Return MyBase.Channel.controlInvoiceXML(request)
        End Function
        
        ''' <summary>
        ''' Takes a single XML string and returns a single EntResponse, not an array. The string is
        ''' sent as is, so any parsing or validation of it happens only on the service side.
        ''' </summary>
        Public Function controlInvoiceXML(ByVal invoiceXML As String) As KolayEfatura.EntResponse
            Dim inValue As controlInvoiceXMLRequest = New controlInvoiceXMLRequest()
            inValue.invoiceXML = invoiceXML
            Dim retVal As controlInvoiceXMLResponse = CType(Me,KolayEfatura.InvoiceWS).controlInvoiceXML(inValue)
            ' Unwraps the single EntResponse from the reply message; it is Nothing if the reply
            ' carried none.
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_controlInvoiceXMLAsync(ByVal request As controlInvoiceXMLRequest) As System.Threading.Tasks.Task(Of controlInvoiceXMLResponse) Implements KolayEfatura.InvoiceWS.controlInvoiceXMLAsync
            ' Asynchronous form of the XML check; errors appear when the Task is awaited.
            Return MyBase.Channel.controlInvoiceXMLAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns controlInvoiceXMLResponse; read its return field for the EntResponse.
        ''' </summary>
        Public Function controlInvoiceXMLAsync(ByVal invoiceXML As String) As System.Threading.Tasks.Task(Of controlInvoiceXMLResponse)
            Dim inValue As controlInvoiceXMLRequest = New controlInvoiceXMLRequest()
            inValue.invoiceXML = invoiceXML
            Return CType(Me,KolayEfatura.InvoiceWS).controlInvoiceXMLAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_saveToTaslak(ByVal request As saveToTaslakRequest) As saveToTaslakResponse Implements KolayEfatura.InvoiceWS.saveToTaslak
            ' Forwards a saveToTaslakRequest to the channel unchanged.
            Return MyBase.Channel.saveToTaslak(request)
        End Function
        
        ''' <summary>
        ''' Same document-array shape as sendInvoice but a distinct request type, so the service
        ''' receives it as its own operation.
        ''' </summary>
        Public Function saveToTaslak(ByVal inputDocumentList() As KolayEfatura.InputDocument) As KolayEfatura.EntResponse()
            Dim inValue As saveToTaslakRequest = New saveToTaslakRequest()
            inValue.inputDocumentList = inputDocumentList
            ' Blocks until the reply arrives or the binding's send timeout expires.
            Dim retVal As saveToTaslakResponse = CType(Me,KolayEfatura.InvoiceWS).saveToTaslak(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_saveToTaslakAsync(ByVal request As saveToTaslakRequest) As System.Threading.Tasks.Task(Of saveToTaslakResponse) Implements KolayEfatura.InvoiceWS.saveToTaslakAsync
            ' Task-based form of saveToTaslak.
            Return MyBase.Channel.saveToTaslakAsync(request)
        End Function
        
        ''' <summary>
        ''' Caller unwraps saveToTaslakResponse.return after the Task finishes.
        ''' </summary>
        Public Function saveToTaslakAsync(ByVal inputDocumentList() As KolayEfatura.InputDocument) As System.Threading.Tasks.Task(Of saveToTaslakResponse)
            Dim inValue As saveToTaslakRequest = New saveToTaslakRequest()
            inValue.inputDocumentList = inputDocumentList
            Return CType(Me,KolayEfatura.InvoiceWS).saveToTaslakAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_controlApplicationResponseXML(ByVal request As controlApplicationResponseXMLRequest) As controlApplicationResponseXMLResponse Implements KolayEfatura.InvoiceWS.controlApplicationResponseXML
            ' Passes a request holding one application-response XML string to the channel.
            Return MyBase.Channel.controlApplicationResponseXML(request)
        End Function
        
        ''' <summary>
        ''' Like controlInvoiceXML, takes one XML string and yields one EntResponse; the string goes
        ''' unchanged into the appResponseXML field.
        ''' </summary>
        Public Function controlApplicationResponseXML(ByVal appResponseXML As String) As KolayEfatura.EntResponse
            Dim inValue As controlApplicationResponseXMLRequest = New controlApplicationResponseXMLRequest()
            inValue.appResponseXML = appResponseXML
            Dim retVal As controlApplicationResponseXMLResponse = CType(Me,KolayEfatura.InvoiceWS).controlApplicationResponseXML(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_controlApplicationResponseXMLAsync(ByVal request As controlApplicationResponseXMLRequest) As System.Threading.Tasks.Task(Of controlApplicationResponseXMLResponse) Implements KolayEfatura.InvoiceWS.controlApplicationResponseXMLAsync
            ' Asynchronous form of the application-response XML check.
            Return MyBase.Channel.controlApplicationResponseXMLAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the full response message rather than the EntResponse inside it.
        ''' </summary>
        Public Function controlApplicationResponseXMLAsync(ByVal appResponseXML As String) As System.Threading.Tasks.Task(Of controlApplicationResponseXMLResponse)
            Dim inValue As controlApplicationResponseXMLRequest = New controlApplicationResponseXMLRequest()
            inValue.appResponseXML = appResponseXML
            Return CType(Me,KolayEfatura.InvoiceWS).controlApplicationResponseXMLAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Here the interface member keeps the plain name, so the class has two public
        ''' getCustomerGBList overloads: this one taking the request message and the one below
        ''' taking nothing; the argument count decides which is called.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getCustomerGBList(ByVal request As getCustomerGBListRequest) As getCustomerGBListResponse Implements KolayEfatura.InvoiceWS.getCustomerGBList
            Return MyBase.Channel.getCustomerGBList(request)
        End Function
        
        ''' <summary>
        ''' The request message has no fields set, so this overload needs no arguments; it still
        ''' goes through the interface cast so the call reaches the request-taking overload rather
        ''' than recursing into itself.
        ''' </summary>
        Public Function getCustomerGBList() As KolayEfatura.UserQueryResponse
            Dim inValue As getCustomerGBListRequest = New getCustomerGBListRequest()
            Dim retVal As getCustomerGBListResponse = CType(Me,KolayEfatura.InvoiceWS).getCustomerGBList(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Also named without a prefix, so it overloads the parameterless Async wrapper below by
        ''' argument count.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getCustomerGBListAsync(ByVal request As getCustomerGBListRequest) As System.Threading.Tasks.Task(Of getCustomerGBListResponse) Implements KolayEfatura.InvoiceWS.getCustomerGBListAsync
            Return MyBase.Channel.getCustomerGBListAsync(request)
        End Function
        
        ''' <summary>
        ''' Sends an empty request and returns the pending Task of the full response message.
        ''' </summary>
        Public Function getCustomerGBListAsync() As System.Threading.Tasks.Task(Of getCustomerGBListResponse)
            Dim inValue As getCustomerGBListRequest = New getCustomerGBListRequest()
            Return CType(Me,KolayEfatura.InvoiceWS).getCustomerGBListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Same overloading as getCustomerGBList: the interface member and the wrapper share one
        ''' name and differ only by parameters.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getCustomerPKList(ByVal request As getCustomerPKListRequest) As getCustomerPKListResponse Implements KolayEfatura.InvoiceWS.getCustomerPKList
            Return MyBase.Channel.getCustomerPKList(request)
        End Function
        
        ''' <summary>
        ''' Sends an empty request message and unwraps the UserQueryResponse from the reply.
        ''' </summary>
        Public Function getCustomerPKList() As KolayEfatura.UserQueryResponse
            Dim inValue As getCustomerPKListRequest = New getCustomerPKListRequest()
            Dim retVal As getCustomerPKListResponse = CType(Me,KolayEfatura.InvoiceWS).getCustomerPKList(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getCustomerPKListAsync(ByVal request As getCustomerPKListRequest) As System.Threading.Tasks.Task(Of getCustomerPKListResponse) Implements KolayEfatura.InvoiceWS.getCustomerPKListAsync
            ' Asynchronous channel call for the request-taking overload.
            Return MyBase.Channel.getCustomerPKListAsync(request)
        End Function
        
        ''' <summary>
        ''' Parameterless Async overload; callers read the return field of the completed response
        ''' themselves.
        ''' </summary>
        Public Function getCustomerPKListAsync() As System.Threading.Tasks.Task(Of getCustomerPKListResponse)
            Dim inValue As getCustomerPKListRequest = New getCustomerPKListRequest()
            Return CType(Me,KolayEfatura.InvoiceWS).getCustomerPKListAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_cancelInvoice(ByVal request As cancelInvoiceRequest) As cancelInvoiceResponse Implements KolayEfatura.InvoiceWS.cancelInvoice
            ' Forwards a cancelInvoiceRequest to the channel.
            Return MyBase.Channel.cancelInvoice(request)
        End Function
        
        ''' <summary>
        ''' Each call carries exactly one UUID string; it is placed into the request without any
        ''' format check, so a malformed or Nothing value reaches the service as given.
        ''' </summary>
        Public Function cancelInvoice(ByVal invoiceUUID As String) As KolayEfatura.EntResponse
            Dim inValue As cancelInvoiceRequest = New cancelInvoiceRequest()
            inValue.invoiceUUID = invoiceUUID
            Dim retVal As cancelInvoiceResponse = CType(Me,KolayEfatura.InvoiceWS).cancelInvoice(inValue)
            ' Returns the single EntResponse from the reply message.
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_cancelInvoiceAsync(ByVal request As cancelInvoiceRequest) As System.Threading.Tasks.Task(Of cancelInvoiceResponse) Implements KolayEfatura.InvoiceWS.cancelInvoiceAsync
            Return MyBase.Channel.cancelInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same one-UUID request and returns the pending Task of the full response
        ''' message.
        ''' </summary>
        Public Function cancelInvoiceAsync(ByVal invoiceUUID As String) As System.Threading.Tasks.Task(Of cancelInvoiceResponse)
            Dim inValue As cancelInvoiceRequest = New cancelInvoiceRequest()
            inValue.invoiceUUID = invoiceUUID
            Return CType(Me,KolayEfatura.InvoiceWS).cancelInvoiceAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCustomerCreditCount(ByVal request As getCustomerCreditCountRequest) As getCustomerCreditCountResponse Implements KolayEfatura.InvoiceWS.getCustomerCreditCount
            ' Forwards the credit-count request to the channel.
            Return MyBase.Channel.getCustomerCreditCount(request)
        End Function
        
        ''' <summary>
        ''' The vkn_tckn string is copied into the request unchanged and the reply is unwrapped to a
        ''' CreditInfo.
        ''' </summary>
        Public Function getCustomerCreditCount(ByVal vkn_tckn As String) As KolayEfatura.CreditInfo
            Dim inValue As getCustomerCreditCountRequest = New getCustomerCreditCountRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As getCustomerCreditCountResponse = CType(Me,KolayEfatura.InvoiceWS).getCustomerCreditCount(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCustomerCreditCountAsync(ByVal request As getCustomerCreditCountRequest) As System.Threading.Tasks.Task(Of getCustomerCreditCountResponse) Implements KolayEfatura.InvoiceWS.getCustomerCreditCountAsync
            ' Asynchronous channel call for the credit-count request.
            Return MyBase.Channel.getCustomerCreditCountAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns getCustomerCreditCountResponse; its return field holds the CreditInfo.
        ''' </summary>
        Public Function getCustomerCreditCountAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of getCustomerCreditCountResponse)
            Dim inValue As getCustomerCreditCountRequest = New getCustomerCreditCountRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me,KolayEfatura.InvoiceWS).getCustomerCreditCountAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCustomerCreditSpace(ByVal request As getCustomerCreditSpaceRequest) As getCustomerCreditSpaceResponse Implements KolayEfatura.InvoiceWS.getCustomerCreditSpace
            ' Forwards the credit-space request to the channel.
            Return MyBase.Channel.getCustomerCreditSpace(request)
        End Function
        
        ''' <summary>
        ''' Same shape as getCustomerCreditCount, taking one vkn_tckn and returning one CreditInfo,
        ''' but a separate service operation.
        ''' </summary>
        Public Function getCustomerCreditSpace(ByVal vkn_tckn As String) As KolayEfatura.CreditInfo
            Dim inValue As getCustomerCreditSpaceRequest = New getCustomerCreditSpaceRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As getCustomerCreditSpaceResponse = CType(Me,KolayEfatura.InvoiceWS).getCustomerCreditSpace(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCustomerCreditSpaceAsync(ByVal request As getCustomerCreditSpaceRequest) As System.Threading.Tasks.Task(Of getCustomerCreditSpaceResponse) Implements KolayEfatura.InvoiceWS.getCustomerCreditSpaceAsync
            ' Asynchronous channel call for the credit-space request.
            Return MyBase.Channel.getCustomerCreditSpaceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the full response message; unwrap its return field after the Task completes.
        ''' </summary>
        Public Function getCustomerCreditSpaceAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of getCustomerCreditSpaceResponse)
            Dim inValue As getCustomerCreditSpaceRequest = New getCustomerCreditSpaceRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me,KolayEfatura.InvoiceWS).getCustomerCreditSpaceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Another operation whose interface member keeps the plain name, so it overloads the
        ''' four-string wrapper below; passing a single uploadInvoiceListRequest selects this one.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function uploadInvoiceList(ByVal request As uploadInvoiceListRequest) As uploadInvoiceListResponse Implements KolayEfatura.InvoiceWS.uploadInvoiceList
            Return MyBase.Channel.uploadInvoiceList(request)
        End Function
        
        ''' <summary>
        ''' All four strings are copied into the request as given and none is checked, so a Nothing
        ''' argument leaves that field at Nothing in the outgoing message.
        ''' </summary>
        Public Function uploadInvoiceList(ByVal invoiceListXML As String, ByVal sourceUrn As String, ByVal documentPrefix As String, ByVal xsltPath As String) As KolayEfatura.EntResponse
            Dim inValue As uploadInvoiceListRequest = New uploadInvoiceListRequest()
            inValue.invoiceListXML = invoiceListXML
            inValue.sourceUrn = sourceUrn
            inValue.documentPrefix = documentPrefix
            inValue.xsltPath = xsltPath
            ' One remote call carries the whole list XML together with its three companion
            ' settings.
            Dim retVal As uploadInvoiceListResponse = CType(Me,KolayEfatura.InvoiceWS).uploadInvoiceList(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function uploadInvoiceListAsync(ByVal request As uploadInvoiceListRequest) As System.Threading.Tasks.Task(Of uploadInvoiceListResponse) Implements KolayEfatura.InvoiceWS.uploadInvoiceListAsync
            Return MyBase.Channel.uploadInvoiceListAsync(request)
        End Function
        
        ''' <summary>
        ''' Same four-field request as the blocking form, but the Task of the full response is
        ''' returned without unwrapping.
        ''' </summary>
        Public Function uploadInvoiceListAsync(ByVal invoiceListXML As String, ByVal sourceUrn As String, ByVal documentPrefix As String, ByVal xsltPath As String) As System.Threading.Tasks.Task(Of uploadInvoiceListResponse)
            Dim inValue As uploadInvoiceListRequest = New uploadInvoiceListRequest()
            inValue.invoiceListXML = invoiceListXML
            inValue.sourceUrn = sourceUrn
            inValue.documentPrefix = documentPrefix
            inValue.xsltPath = xsltPath
            Return CType(Me,KolayEfatura.InvoiceWS).uploadInvoiceListAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_setDocumentFlag(ByVal request As setDocumentFlagRequest) As setDocumentFlagResponse Implements KolayEfatura.InvoiceWS.setDocumentFlag
            ' Forwards a setDocumentFlagRequest to the channel.
            Return MyBase.Channel.setDocumentFlag(request)
        End Function
        
        ''' <summary>
        ''' Takes one flagSetter object, puts it into the request and returns the single EntResponse
        ''' from the reply.
        ''' </summary>
        Public Function setDocumentFlag(ByVal flagSetter As KolayEfatura.flagSetter) As KolayEfatura.EntResponse
            Dim inValue As setDocumentFlagRequest = New setDocumentFlagRequest()
            inValue.flagSetter = flagSetter
            Dim retVal As setDocumentFlagResponse = CType(Me,KolayEfatura.InvoiceWS).setDocumentFlag(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_setDocumentFlagAsync(ByVal request As setDocumentFlagRequest) As System.Threading.Tasks.Task(Of setDocumentFlagResponse) Implements KolayEfatura.InvoiceWS.setDocumentFlagAsync
            ' Asynchronous channel call for setDocumentFlag.
            Return MyBase.Channel.setDocumentFlagAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns setDocumentFlagResponse; the caller reads its return field.
        ''' </summary>
        Public Function setDocumentFlagAsync(ByVal flagSetter As KolayEfatura.flagSetter) As System.Threading.Tasks.Task(Of setDocumentFlagResponse)
            Dim inValue As setDocumentFlagRequest = New setDocumentFlagRequest()
            inValue.flagSetter = flagSetter
            Return CType(Me,KolayEfatura.InvoiceWS).setDocumentFlagAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCreditActionsforCustomer(ByVal request As getCreditActionsforCustomerRequest) As getCreditActionsforCustomerResponse Implements KolayEfatura.InvoiceWS.getCreditActionsforCustomer
            ' Forwards the credit-actions request to the channel.
            Return MyBase.Channel.getCreditActionsforCustomer(request)
        End Function
        
        ''' <summary>
        ''' Returns an array of CreditAction for one vkn_tckn, unlike the credit count and space
        ''' calls, which return a single CreditInfo.
        ''' </summary>
        Public Function getCreditActionsforCustomer(ByVal vkn_tckn As String) As KolayEfatura.CreditAction()
            Dim inValue As getCreditActionsforCustomerRequest = New getCreditActionsforCustomerRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As getCreditActionsforCustomerResponse = CType(Me,KolayEfatura.InvoiceWS).getCreditActionsforCustomer(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getCreditActionsforCustomerAsync(ByVal request As getCreditActionsforCustomerRequest) As System.Threading.Tasks.Task(Of getCreditActionsforCustomerResponse) Implements KolayEfatura.InvoiceWS.getCreditActionsforCustomerAsync
            ' Asynchronous channel call for the credit-actions request.
            Return MyBase.Channel.getCreditActionsforCustomerAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the full response message; its return field holds the CreditAction array.
        ''' </summary>
        Public Function getCreditActionsforCustomerAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of getCreditActionsforCustomerResponse)
            Dim inValue As getCreditActionsforCustomerRequest = New getCreditActionsforCustomerRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me,KolayEfatura.InvoiceWS).getCreditActionsforCustomerAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Interface member with the plain name, overloaded by the parameterless wrapper below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getPrefixList(ByVal request As getPrefixListRequest) As getPrefixListResponse Implements KolayEfatura.InvoiceWS.getPrefixList
            Return MyBase.Channel.getPrefixList(request)
        End Function
        
        ''' <summary>
        ''' Sends an empty request and unwraps a DocumentQueryResponse from the reply.
        ''' </summary>
        Public Function getPrefixList() As KolayEfatura.DocumentQueryResponse
            Dim inValue As getPrefixListRequest = New getPrefixListRequest()
            Dim retVal As getPrefixListResponse = CType(Me,KolayEfatura.InvoiceWS).getPrefixList(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function getPrefixListAsync(ByVal request As getPrefixListRequest) As System.Threading.Tasks.Task(Of getPrefixListResponse) Implements KolayEfatura.InvoiceWS.getPrefixListAsync
            ' Asynchronous channel call for the prefix-list request.
            Return MyBase.Channel.getPrefixListAsync(request)
        End Function
        
        ''' <summary>
        ''' Parameterless Async overload returning the Task of the full response message.
        ''' </summary>
        Public Function getPrefixListAsync() As System.Threading.Tasks.Task(Of getPrefixListResponse)
            Dim inValue As getPrefixListRequest = New getPrefixListRequest()
            Return CType(Me,KolayEfatura.InvoiceWS).getPrefixListAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getUserAliases(ByVal request As getUserAliasesRequest) As getUserAliasesResponse Implements KolayEfatura.InvoiceWS.getUserAliases
            ' Forwards the alias request to the channel.
            Return MyBase.Channel.getUserAliases(request)
        End Function
        
        ''' <summary>
        ''' Sends the whole identifier array in one request and returns a UserAddresInfo array; an
        ''' empty or Nothing array is passed through as is.
        ''' </summary>
        Public Function getUserAliases(ByVal vknTcknList() As String) As KolayEfatura.UserAddresInfo()
            Dim inValue As getUserAliasesRequest = New getUserAliasesRequest()
            inValue.vknTcknList = vknTcknList
            Dim retVal As getUserAliasesResponse = CType(Me,KolayEfatura.InvoiceWS).getUserAliases(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEfatura_InvoiceWS_getUserAliasesAsync(ByVal request As getUserAliasesRequest) As System.Threading.Tasks.Task(Of getUserAliasesResponse) Implements KolayEfatura.InvoiceWS.getUserAliasesAsync
            ' Asynchronous channel call for the alias request.
            Return MyBase.Channel.getUserAliasesAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns getUserAliasesResponse; unwrap its return field after awaiting.
        ''' </summary>
        Public Function getUserAliasesAsync(ByVal vknTcknList() As String) As System.Threading.Tasks.Task(Of getUserAliasesResponse)
            Dim inValue As getUserAliasesRequest = New getUserAliasesRequest()
            inValue.vknTcknList = vknTcknList
            Return CType(Me,KolayEfatura.InvoiceWS).getUserAliasesAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Interface member with the plain name, so it overloads the three-string wrapper below;
        ''' passing a sendAppResponseRequest selects this one.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function sendAppResponse(ByVal request As sendAppResponseRequest) As sendAppResponseResponse Implements KolayEfatura.InvoiceWS.sendAppResponse
            Return MyBase.Channel.sendAppResponse(request)
        End Function
        
        ''' <summary>
        ''' Sends one invoice UUID with a response code and explanation instead of a document list;
        ''' the three strings are placed into the request unchecked.
        ''' </summary>
        Public Function sendAppResponse(ByVal invoiceUUID As String, ByVal responseCode As String, ByVal responseExplanation As String) As KolayEfatura.EntResponse
            Dim inValue As sendAppResponseRequest = New sendAppResponseRequest()
            inValue.invoiceUUID = invoiceUUID
            inValue.responseCode = responseCode
            inValue.responseExplanation = responseExplanation
            Dim retVal As sendAppResponseResponse = CType(Me,KolayEfatura.InvoiceWS).sendAppResponse(inValue)
            Return retVal.[return]
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function sendAppResponseAsync(ByVal request As sendAppResponseRequest) As System.Threading.Tasks.Task(Of sendAppResponseResponse) Implements KolayEfatura.InvoiceWS.sendAppResponseAsync
            ' Asynchronous channel call for sendAppResponse.
            Return MyBase.Channel.sendAppResponseAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same three-field request and returns the pending Task of the full response
        ''' message, whose return field holds the EntResponse.
        ''' </summary>
        Public Function sendAppResponseAsync(ByVal invoiceUUID As String, ByVal responseCode As String, ByVal responseExplanation As String) As System.Threading.Tasks.Task(Of sendAppResponseResponse)
            Dim inValue As sendAppResponseRequest = New sendAppResponseRequest()
            inValue.invoiceUUID = invoiceUUID
            inValue.responseCode = responseCode
            inValue.responseExplanation = responseExplanation
            Return CType(Me,KolayEfatura.InvoiceWS).sendAppResponseAsync(inValue)
        End Function
    End Class
End Namespace
