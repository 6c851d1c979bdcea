' Exposes each operation of the EArchiveInvoiceWS SOAP contract as callable .NET methods on top of
' WCF's ClientBase. Each operation comes as four methods: a hidden interface implementation that
' hands a complete request message to MyBase.Channel, a public overload that builds that message
' from plain arguments, and matching Task-based versions of both. The public overloads always go
' back through a cast to the interface, so all traffic passes through the single channel that
' ClientBase owns and opens on first use. Nothing here catches exceptions, so transport errors and
' SOAP faults reach the caller unchanged, and a faulted client has to be aborted and replaced
' before it can be used again.
Option Strict On
Option Explicit On


Namespace KolayEarsive
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over every method of this class, so stepping
    ''' into a call lands on the next line of the caller rather than inside these wrappers. The
    ''' class both inherits ClientBase for the channel plumbing and implements the contract
    ''' interface itself, which is what makes the CType(Me, ...) casts below valid.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class EArchiveInvoiceWSClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.KolayEarsive.EArchiveInvoiceWS)
        Implements P_POS.KolayEarsive.EArchiveInvoiceWS
        
        ''' <summary>
        ''' Reads the binding and address from the application configuration file. WCF throws an
        ''' InvalidOperationException here if the config has no client endpoint for this contract,
        ''' or has several of them, because it cannot choose one without a name.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the client endpoint element whose name attribute equals endpointConfigurationName.
        ''' This is the constructor to use when the config lists more than one endpoint for this
        ''' contract, such as separate test and live entries.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviors from the named config endpoint but replaces its address
        ''' with remoteAddress. This lets the service URL change at run time without editing the
        ''' config. A malformed URI string makes construction fail.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, but the EndpointAddress object can also carry identity and
        ''' address headers that a plain URI string cannot.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Uses no configuration at all. The binding's timeouts, message size limits and security
        ''' mode, together with the address, must all be set in code before this call, because
        ''' ClientBase builds its channel factory from them.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Explicit implementation of the contract's sendInvoiceWithoutId. It is named with a
        ''' prefix and hidden from IntelliSense by the Advanced EditorBrowsable state, so callers
        ''' normally use the array overload below. MyBase.Channel returns the ClientBase channel,
        ''' opening it on the first call, and the request message goes to the service unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoiceWithoutId(ByVal request As KolayEarsive.sendInvoiceWithoutIdRequest) As KolayEarsive.sendInvoiceWithoutIdResponse Implements KolayEarsive.EArchiveInvoiceWS.sendInvoiceWithoutId
            Return MyBase.Channel.sendInvoiceWithoutId(request)
        End Function
        
        ''' <summary>
        ''' Wraps the InputDocument array into a new request message, sends it and returns only the
        ''' EntResponse array from the reply. A Nothing array is not checked here and is placed in
        ''' the message as it is.
        ''' </summary>
        Public Function sendInvoiceWithoutId(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.sendInvoiceWithoutIdRequest = New KolayEarsive.sendInvoiceWithoutIdRequest()
            inValue.invoiceXMLList = invoiceXMLList
            ' The cast is required because the interface member is implemented under a different,
            ' prefixed name. Calling sendInvoiceWithoutId(inValue) on Me would resolve to this
            ' array overload and fail to compile. Going through the interface reaches the
            ' implementation above.
            Dim retVal As KolayEarsive.sendInvoiceWithoutIdResponse = CType(Me,KolayEarsive.EArchiveInvoiceWS).sendInvoiceWithoutId(inValue)
            ' The brackets escape Return, a VB keyword, so that the response member named return
            ' can be read.
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Task-based counterpart of the hidden synchronous implementation. It hands the request to
        ''' the channel's async operation and returns that task without awaiting it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoiceWithoutIdAsync(ByVal request As KolayEarsive.sendInvoiceWithoutIdRequest) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceWithoutIdResponse) Implements KolayEarsive.EArchiveInvoiceWS.sendInvoiceWithoutIdAsync
            Return MyBase.Channel.sendInvoiceWithoutIdAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same request as the synchronous overload but returns the task of the whole
        ''' response message rather than the unwrapped array. After awaiting, the caller has to read
        ''' .[return] itself, for example Dim r = (Await
        ''' client.sendInvoiceWithoutIdAsync(docs)).[return].
        ''' </summary>
        Public Function sendInvoiceWithoutIdAsync(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceWithoutIdResponse)
            Dim inValue As KolayEarsive.sendInvoiceWithoutIdRequest = New KolayEarsive.sendInvoiceWithoutIdRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Return CType(Me,KolayEarsive.EArchiveInvoiceWS).sendInvoiceWithoutIdAsync(inValue)
        End Function
    
        ''' <summary>
        ''' Passes a fully built sendAndApproveInvoice request straight to the channel. It is hidden
        ''' from IntelliSense so that the array overload is the normal entry point.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendAndApproveInvoice(ByVal request As KolayEarsive.sendAndApproveInvoiceRequest) As KolayEarsive.sendAndApproveInvoiceResponse Implements KolayEarsive.EArchiveInvoiceWS.sendAndApproveInvoice
            Return MyBase.Channel.sendAndApproveInvoice(request)
        End Function
        
        ''' <summary>
        ''' Same flow as sendInvoiceWithoutId, but with the sendAndApproveInvoice message types. The
        ''' result is the return member of the response, which is an EntResponse array.
        ''' </summary>
        Public Function sendAndApproveInvoice(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.sendAndApproveInvoiceRequest = New KolayEarsive.sendAndApproveInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            ' The interface cast is again needed to reach the prefixed implementation, since the
            ' public name sendAndApproveInvoice belongs to this array overload.
            Dim retVal As KolayEarsive.sendAndApproveInvoiceResponse = CType(Me,KolayEarsive.EArchiveInvoiceWS).sendAndApproveInvoice(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async implementation of sendAndApproveInvoice. It returns the channel's task directly,
        ''' so any fault is raised only when that task is awaited.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendAndApproveInvoiceAsync(ByVal request As KolayEarsive.sendAndApproveInvoiceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.sendAndApproveInvoiceResponse) Implements KolayEarsive.EArchiveInvoiceWS.sendAndApproveInvoiceAsync
            Return MyBase.Channel.sendAndApproveInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the task of the whole sendAndApproveInvoiceResponse. Unlike the synchronous
        ''' overload, it does not unwrap the return member.
        ''' </summary>
        Public Function sendAndApproveInvoiceAsync(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.sendAndApproveInvoiceResponse)
            Dim inValue As KolayEarsive.sendAndApproveInvoiceRequest = New KolayEarsive.sendAndApproveInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Return CType(Me,KolayEarsive.EArchiveInvoiceWS).sendAndApproveInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of QueryInvoiceWithLocalId that forwards an already populated
        ''' request to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoiceWithLocalId(ByVal request As KolayEarsive.QueryInvoiceWithLocalIdRequest) As KolayEarsive.QueryInvoiceWithLocalIdResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoiceWithLocalId
            Return MyBase.Channel.QueryInvoiceWithLocalId(request)
        End Function

        ''' <summary>
        ''' Puts localId into the request untouched. An empty string or Nothing is sent as it is,
        ''' and it is the service that decides whether that is acceptable.
        ''' </summary>
        Public Function QueryInvoiceWithLocalId(ByVal localId As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoiceWithLocalIdRequest = New KolayEarsive.QueryInvoiceWithLocalIdRequest()
            inValue.localId = localId
            ' Goes through the interface to reach the prefixed implementation, then keeps only the
            ' DocumentQueryResponse.
            Dim retVal As KolayEarsive.QueryInvoiceWithLocalIdResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoiceWithLocalId(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of QueryInvoiceWithLocalId. The returned task completes when the
        ''' channel's operation does.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoiceWithLocalIdAsync(ByVal request As KolayEarsive.QueryInvoiceWithLocalIdRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceWithLocalIdResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoiceWithLocalIdAsync
            Return MyBase.Channel.QueryInvoiceWithLocalIdAsync(request)
        End Function

        ''' <summary>
        ''' Builds the same localId request as the synchronous overload and hands back the channel
        ''' task for the full response.
        ''' </summary>
        Public Function QueryInvoiceWithLocalIdAsync(ByVal localId As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceWithLocalIdResponse)
            Dim inValue As KolayEarsive.QueryInvoiceWithLocalIdRequest = New KolayEarsive.QueryInvoiceWithLocalIdRequest()
            inValue.localId = localId
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoiceWithLocalIdAsync(inValue)
        End Function

        ''' <summary>
        ''' Unlike most implementations in this class, this one keeps the plain operation name and
        ''' is told apart from the public overload only by its parameter. A single
        ''' QueryInvoicesWithReceivedDateRequest argument selects this method, while three strings
        ''' select the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoicesWithReceivedDate(ByVal request As KolayEarsive.QueryInvoicesWithReceivedDateRequest) As KolayEarsive.QueryInvoicesWithReceivedDateResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithReceivedDate
            Return MyBase.Channel.QueryInvoicesWithReceivedDate(request)
        End Function

        ''' <summary>
        ''' All three values are strings and are copied into the request with no parsing or
        ''' validation. The date text format and the accepted values of withXML are decided by the
        ''' service, not by this client.
        ''' </summary>
        Public Function QueryInvoicesWithReceivedDate(ByVal startDate As String, ByVal endDate As String, ByVal withXML As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoicesWithReceivedDateRequest = New KolayEarsive.QueryInvoicesWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.withXML = withXML
            ' Even though the interface member has the same name here, the cast is what makes the
            ' call resolve to the request-taking overload instead of looping back into this
            ' three-string method.
            Dim retVal As KolayEarsive.QueryInvoicesWithReceivedDateResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithReceivedDate(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name. It is overloaded by parameter type with
        ''' the three-string version that follows.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoicesWithReceivedDateAsync(ByVal request As KolayEarsive.QueryInvoicesWithReceivedDateRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithReceivedDateResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithReceivedDateAsync
            Return MyBase.Channel.QueryInvoicesWithReceivedDateAsync(request)
        End Function

        ''' <summary>
        ''' Fills the same three fields as the synchronous overload and returns the task of the full
        ''' response, whose return member holds the DocumentQueryResponse.
        ''' </summary>
        Public Function QueryInvoicesWithReceivedDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithReceivedDateResponse)
            Dim inValue As KolayEarsive.QueryInvoicesWithReceivedDateRequest = New KolayEarsive.QueryInvoicesWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.withXML = withXML
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithReceivedDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Plain-named implementation of QueryInvoicesWithDocumentDate. Passing one request object
        ''' selects it, and passing four strings selects the convenience overload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoicesWithDocumentDate(ByVal request As KolayEarsive.QueryInvoicesWithDocumentDateRequest) As KolayEarsive.QueryInvoicesWithDocumentDateResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithDocumentDate
            Return MyBase.Channel.QueryInvoicesWithDocumentDate(request)
        End Function

        ''' <summary>
        ''' Takes one more field than the received-date query: minRecordId, also a string, is placed
        ''' in the request next to the date range and withXML flag. For example, ("a", "b", "c",
        ''' "d") sets startDate, endDate, withXML and minRecordId in that order.
        ''' </summary>
        Public Function QueryInvoicesWithDocumentDate(ByVal startDate As String, ByVal endDate As String, ByVal withXML As String, ByVal minRecordId As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoicesWithDocumentDateRequest = New KolayEarsive.QueryInvoicesWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.withXML = withXML
            inValue.minRecordId = minRecordId
            ' Sends the request through the interface and unwraps the DocumentQueryResponse from
            ' the reply.
            Dim retVal As KolayEarsive.QueryInvoicesWithDocumentDateResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithDocumentDate(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name. It returns the channel task without
        ''' awaiting it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoicesWithDocumentDateAsync(ByVal request As KolayEarsive.QueryInvoicesWithDocumentDateRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithDocumentDateResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithDocumentDateAsync
            Return MyBase.Channel.QueryInvoicesWithDocumentDateAsync(request)
        End Function

        ''' <summary>
        ''' Sets the same four fields as the synchronous overload, so both forms send identical
        ''' requests for identical arguments.
        ''' </summary>
        Public Function QueryInvoicesWithDocumentDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal withXML As String, ByVal minRecordId As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithDocumentDateResponse)
            Dim inValue As KolayEarsive.QueryInvoicesWithDocumentDateRequest = New KolayEarsive.QueryInvoicesWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.withXML = withXML
            inValue.minRecordId = minRecordId
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithDocumentDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation that forwards a QueryInvoicesWithGUIDList request to the channel
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoicesWithGUIDList(ByVal request As KolayEarsive.QueryInvoicesWithGUIDListRequest) As KolayEarsive.QueryInvoicesWithGUIDListResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithGUIDList
            Return MyBase.Channel.QueryInvoicesWithGUIDList(request)
        End Function

        ''' <summary>
        ''' The string array becomes the request's guidList. Neither the element count nor the
        ''' format of each entry is checked before sending.
        ''' </summary>
        Public Function QueryInvoicesWithGUIDList(ByVal guidList() As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoicesWithGUIDListRequest = New KolayEarsive.QueryInvoicesWithGUIDListRequest()
            inValue.guidList = guidList
            ' The interface cast routes the call to the prefixed implementation, and only the
            ' DocumentQueryResponse is kept.
            Dim retVal As KolayEarsive.QueryInvoicesWithGUIDListResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithGUIDList(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of the GUID list query, passing the request straight to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoicesWithGUIDListAsync(ByVal request As KolayEarsive.QueryInvoicesWithGUIDListRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithGUIDListResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoicesWithGUIDListAsync
            Return MyBase.Channel.QueryInvoicesWithGUIDListAsync(request)
        End Function

        ''' <summary>
        ''' Returns the task for the whole response. Callers unwrap .[return] after awaiting it.
        ''' </summary>
        Public Function QueryInvoicesWithGUIDListAsync(ByVal guidList() As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoicesWithGUIDListResponse)
            Dim inValue As KolayEarsive.QueryInvoicesWithGUIDListRequest = New KolayEarsive.QueryInvoicesWithGUIDListRequest()
            inValue.guidList = guidList
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoicesWithGUIDListAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of controlInvoiceXML that sends the request object as given.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_controlInvoiceXML(ByVal request As KolayEarsive.controlInvoiceXMLRequest) As KolayEarsive.controlInvoiceXMLResponse Implements KolayEarsive.EArchiveInvoiceWS.controlInvoiceXML
            Return MyBase.Channel.controlInvoiceXML(request)
        End Function

        ''' <summary>
        ''' Unlike the batch send operations, this one takes a single XML string and returns a
        ''' single EntResponse, not an array.
        ''' </summary>
        Public Function controlInvoiceXML(ByVal invoiceXML As String) As KolayEarsive.EntResponse
            Dim inValue As KolayEarsive.controlInvoiceXMLRequest = New KolayEarsive.controlInvoiceXMLRequest()
            inValue.invoiceXML = invoiceXML
            ' The cast reaches the prefixed implementation, because the public name
            ' controlInvoiceXML is taken by this string overload.
            Dim retVal As KolayEarsive.controlInvoiceXMLResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).controlInvoiceXML(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of controlInvoiceXML, returning the channel's task.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_controlInvoiceXMLAsync(ByVal request As KolayEarsive.controlInvoiceXMLRequest) As System.Threading.Tasks.Task(Of KolayEarsive.controlInvoiceXMLResponse) Implements KolayEarsive.EArchiveInvoiceWS.controlInvoiceXMLAsync
            Return MyBase.Channel.controlInvoiceXMLAsync(request)
        End Function

        ''' <summary>
        ''' Builds the same single-string request and returns the task of the full
        ''' controlInvoiceXMLResponse.
        ''' </summary>
        Public Function controlInvoiceXMLAsync(ByVal invoiceXML As String) As System.Threading.Tasks.Task(Of KolayEarsive.controlInvoiceXMLResponse)
            Dim inValue As KolayEarsive.controlInvoiceXMLRequest = New KolayEarsive.controlInvoiceXMLRequest()
            inValue.invoiceXML = invoiceXML
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).controlInvoiceXMLAsync(inValue)
        End Function

        ''' <summary>
        ''' Plain-named implementation of GetLastInvoiceIdAndDate. It is chosen when one request
        ''' object is passed, and the string plus string-array overload is chosen otherwise.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function GetLastInvoiceIdAndDate(ByVal request As KolayEarsive.GetLastInvoiceIdAndDateRequest) As KolayEarsive.GetLastInvoiceIdAndDateResponse Implements KolayEarsive.EArchiveInvoiceWS.GetLastInvoiceIdAndDate
            Return MyBase.Channel.GetLastInvoiceIdAndDate(request)
        End Function

        ''' <summary>
        ''' Copies source_id and the documentIdPrefix array into the request. The result comes back
        ''' as a DocumentQueryResponse, the same type the query operations use.
        ''' </summary>
        Public Function GetLastInvoiceIdAndDate(ByVal source_id As String, ByVal documentIdPrefix() As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.GetLastInvoiceIdAndDateRequest = New KolayEarsive.GetLastInvoiceIdAndDateRequest()
            inValue.source_id = source_id
            inValue.documentIdPrefix = documentIdPrefix
            ' The interface call is needed so that overload resolution does not land back on this
            ' two-argument method.
            Dim retVal As KolayEarsive.GetLastInvoiceIdAndDateResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).GetLastInvoiceIdAndDate(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name and forwards to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function GetLastInvoiceIdAndDateAsync(ByVal request As KolayEarsive.GetLastInvoiceIdAndDateRequest) As System.Threading.Tasks.Task(Of KolayEarsive.GetLastInvoiceIdAndDateResponse) Implements KolayEarsive.EArchiveInvoiceWS.GetLastInvoiceIdAndDateAsync
            Return MyBase.Channel.GetLastInvoiceIdAndDateAsync(request)
        End Function

        ''' <summary>
        ''' Sets source_id and documentIdPrefix exactly as the synchronous overload does, then
        ''' returns the task for the full response.
        ''' </summary>
        Public Function GetLastInvoiceIdAndDateAsync(ByVal source_id As String, ByVal documentIdPrefix() As String) As System.Threading.Tasks.Task(Of KolayEarsive.GetLastInvoiceIdAndDateResponse)
            Dim inValue As KolayEarsive.GetLastInvoiceIdAndDateRequest = New KolayEarsive.GetLastInvoiceIdAndDateRequest()
            inValue.source_id = source_id
            inValue.documentIdPrefix = documentIdPrefix
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).GetLastInvoiceIdAndDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation that forwards a QueryInvoiceWithReferenceCode request without
        ''' changing it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoiceWithReferenceCode(ByVal request As KolayEarsive.QueryInvoiceWithReferenceCodeRequest) As KolayEarsive.QueryInvoiceWithReferenceCodeResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoiceWithReferenceCode
            Return MyBase.Channel.QueryInvoiceWithReferenceCode(request)
        End Function

        ''' <summary>
        ''' The single referenceCode string is the only field this overload sets. The reply's return
        ''' member is handed back.
        ''' </summary>
        Public Function QueryInvoiceWithReferenceCode(ByVal referenceCode As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoiceWithReferenceCodeRequest = New KolayEarsive.QueryInvoiceWithReferenceCodeRequest()
            inValue.referenceCode = referenceCode
            Dim retVal As KolayEarsive.QueryInvoiceWithReferenceCodeResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoiceWithReferenceCode(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of the reference-code query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_QueryInvoiceWithReferenceCodeAsync(ByVal request As KolayEarsive.QueryInvoiceWithReferenceCodeRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceWithReferenceCodeResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoiceWithReferenceCodeAsync
            Return MyBase.Channel.QueryInvoiceWithReferenceCodeAsync(request)
        End Function

        ''' <summary>
        ''' Returns the channel task for the full response. No work happens after the call, so the
        ''' returned task is the channel's own.
        ''' </summary>
        Public Function QueryInvoiceWithReferenceCodeAsync(ByVal referenceCode As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceWithReferenceCodeResponse)
            Dim inValue As KolayEarsive.QueryInvoiceWithReferenceCodeRequest = New KolayEarsive.QueryInvoiceWithReferenceCodeRequest()
            inValue.referenceCode = referenceCode
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoiceWithReferenceCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of getCustomerCreditCount that passes the request to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCustomerCreditCount(ByVal request As KolayEarsive.getCustomerCreditCountRequest) As KolayEarsive.getCustomerCreditCountResponse Implements KolayEarsive.EArchiveInvoiceWS.getCustomerCreditCount
            Return MyBase.Channel.getCustomerCreditCount(request)
        End Function

        ''' <summary>
        ''' Puts vkn_tckn into the request and returns the CreditInfo object from the reply.
        ''' getCustomerCreditSpace below has the same shape and the same result type, and differs
        ''' only in the operation it calls.
        ''' </summary>
        Public Function getCustomerCreditCount(ByVal vkn_tckn As String) As KolayEarsive.CreditInfo
            Dim inValue As KolayEarsive.getCustomerCreditCountRequest = New KolayEarsive.getCustomerCreditCountRequest()
            inValue.vkn_tckn = vkn_tckn
            ' The cast reaches the prefixed implementation, whose name differs from this public
            ' overload.
            Dim retVal As KolayEarsive.getCustomerCreditCountResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).getCustomerCreditCount(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of getCustomerCreditCount.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCustomerCreditCountAsync(ByVal request As KolayEarsive.getCustomerCreditCountRequest) As System.Threading.Tasks.Task(Of KolayEarsive.getCustomerCreditCountResponse) Implements KolayEarsive.EArchiveInvoiceWS.getCustomerCreditCountAsync
            Return MyBase.Channel.getCustomerCreditCountAsync(request)
        End Function

        ''' <summary>
        ''' Builds the vkn_tckn request and returns the task for the full response. The CreditInfo
        ''' value sits in its return member.
        ''' </summary>
        Public Function getCustomerCreditCountAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of KolayEarsive.getCustomerCreditCountResponse)
            Dim inValue As KolayEarsive.getCustomerCreditCountRequest = New KolayEarsive.getCustomerCreditCountRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).getCustomerCreditCountAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of sendInvoiceWithoutIds. It is a separate operation from
        ''' sendInvoiceWithoutId near the top of the class, despite the names differing by one
        ''' letter.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoiceWithoutIds(ByVal request As KolayEarsive.sendInvoiceWithoutIdsRequest) As KolayEarsive.sendInvoiceWithoutIdsResponse Implements KolayEarsive.EArchiveInvoiceWS.sendInvoiceWithoutIds
            Return MyBase.Channel.sendInvoiceWithoutIds(request)
        End Function

        ''' <summary>
        ''' Same array-in, array-out wrapping as sendInvoiceWithoutId, but built from the
        ''' sendInvoiceWithoutIds message types. Picking the wrong one of the two calls a different
        ''' service operation.
        ''' </summary>
        Public Function sendInvoiceWithoutIds(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.sendInvoiceWithoutIdsRequest = New KolayEarsive.sendInvoiceWithoutIdsRequest()
            inValue.invoiceXMLList = invoiceXMLList
            ' Sends through the interface and keeps only the EntResponse array.
            Dim retVal As KolayEarsive.sendInvoiceWithoutIdsResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).sendInvoiceWithoutIds(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of sendInvoiceWithoutIds.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoiceWithoutIdsAsync(ByVal request As KolayEarsive.sendInvoiceWithoutIdsRequest) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceWithoutIdsResponse) Implements KolayEarsive.EArchiveInvoiceWS.sendInvoiceWithoutIdsAsync
            Return MyBase.Channel.sendInvoiceWithoutIdsAsync(request)
        End Function

        ''' <summary>
        ''' Returns the task of the whole sendInvoiceWithoutIdsResponse rather than the unwrapped
        ''' array.
        ''' </summary>
        Public Function sendInvoiceWithoutIdsAsync(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceWithoutIdsResponse)
            Dim inValue As KolayEarsive.sendInvoiceWithoutIdsRequest = New KolayEarsive.sendInvoiceWithoutIdsRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).sendInvoiceWithoutIdsAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of getCustomerCreditSpace that forwards the request to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCustomerCreditSpace(ByVal request As KolayEarsive.getCustomerCreditSpaceRequest) As KolayEarsive.getCustomerCreditSpaceResponse Implements KolayEarsive.EArchiveInvoiceWS.getCustomerCreditSpace
            Return MyBase.Channel.getCustomerCreditSpace(request)
        End Function

        ''' <summary>
        ''' Takes the same single vkn_tckn string as getCustomerCreditCount and also returns
        ''' CreditInfo, but calls the getCustomerCreditSpace operation.
        ''' </summary>
        Public Function getCustomerCreditSpace(ByVal vkn_tckn As String) As KolayEarsive.CreditInfo
            Dim inValue As KolayEarsive.getCustomerCreditSpaceRequest = New KolayEarsive.getCustomerCreditSpaceRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As KolayEarsive.getCustomerCreditSpaceResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).getCustomerCreditSpace(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of getCustomerCreditSpace.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCustomerCreditSpaceAsync(ByVal request As KolayEarsive.getCustomerCreditSpaceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.getCustomerCreditSpaceResponse) Implements KolayEarsive.EArchiveInvoiceWS.getCustomerCreditSpaceAsync
            Return MyBase.Channel.getCustomerCreditSpaceAsync(request)
        End Function

        ''' <summary>
        ''' Returns the channel task for the full getCustomerCreditSpaceResponse.
        ''' </summary>
        Public Function getCustomerCreditSpaceAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of KolayEarsive.getCustomerCreditSpaceResponse)
            Dim inValue As KolayEarsive.getCustomerCreditSpaceRequest = New KolayEarsive.getCustomerCreditSpaceRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).getCustomerCreditSpaceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of getCreditActionsforCustomer, passing the request through
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCreditActionsforCustomer(ByVal request As KolayEarsive.getCreditActionsforCustomerRequest) As KolayEarsive.getCreditActionsforCustomerResponse Implements KolayEarsive.EArchiveInvoiceWS.getCreditActionsforCustomer
            Return MyBase.Channel.getCreditActionsforCustomer(request)
        End Function

        ''' <summary>
        ''' Sends vkn_tckn and returns the CreditAction array from the reply's return member.
        ''' </summary>
        Public Function getCreditActionsforCustomer(ByVal vkn_tckn As String) As KolayEarsive.CreditAction()
            Dim inValue As KolayEarsive.getCreditActionsforCustomerRequest = New KolayEarsive.getCreditActionsforCustomerRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As KolayEarsive.getCreditActionsforCustomerResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).getCreditActionsforCustomer(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of getCreditActionsforCustomer.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_getCreditActionsforCustomerAsync(ByVal request As KolayEarsive.getCreditActionsforCustomerRequest) As System.Threading.Tasks.Task(Of KolayEarsive.getCreditActionsforCustomerResponse) Implements KolayEarsive.EArchiveInvoiceWS.getCreditActionsforCustomerAsync
            Return MyBase.Channel.getCreditActionsforCustomerAsync(request)
        End Function

        ''' <summary>
        ''' Returns the task for the whole response. After awaiting, the CreditAction array is its
        ''' return member.
        ''' </summary>
        Public Function getCreditActionsforCustomerAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of KolayEarsive.getCreditActionsforCustomerResponse)
            Dim inValue As KolayEarsive.getCreditActionsforCustomerRequest = New KolayEarsive.getCreditActionsforCustomerRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).getCreditActionsforCustomerAsync(inValue)
        End Function

        ''' <summary>
        ''' Plain-named implementation of cancelInvoice. One cancelInvoiceRequest argument selects
        ''' this method, and three strings select the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function cancelInvoice(ByVal request As KolayEarsive.cancelInvoiceRequest) As KolayEarsive.cancelInvoiceResponse Implements KolayEarsive.EArchiveInvoiceWS.cancelInvoice
            Return MyBase.Channel.cancelInvoice(request)
        End Function

        ''' <summary>
        ''' All three inputs, including cancelDate, are strings placed into the request as they are.
        ''' The client does no date conversion, so the text must already be in whatever form the
        ''' service accepts.
        ''' </summary>
        Public Function cancelInvoice(ByVal invoice_uuid As String, ByVal cancelReason As String, ByVal cancelDate As String) As KolayEarsive.EntResponse
            Dim inValue As KolayEarsive.cancelInvoiceRequest = New KolayEarsive.cancelInvoiceRequest()
            inValue.invoice_uuid = invoice_uuid
            inValue.cancelReason = cancelReason
            inValue.cancelDate = cancelDate
            ' The interface call keeps overload resolution from picking this three-string method
            ' again.
            Dim retVal As KolayEarsive.cancelInvoiceResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).cancelInvoice(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name and is overloaded with the three-string
        ''' version.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function cancelInvoiceAsync(ByVal request As KolayEarsive.cancelInvoiceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.cancelInvoiceResponse) Implements KolayEarsive.EArchiveInvoiceWS.cancelInvoiceAsync
            Return MyBase.Channel.cancelInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Sets invoice_uuid, cancelReason and cancelDate in the same order as the synchronous
        ''' overload and returns the channel task.
        ''' </summary>
        Public Function cancelInvoiceAsync(ByVal invoice_uuid As String, ByVal cancelReason As String, ByVal cancelDate As String) As System.Threading.Tasks.Task(Of KolayEarsive.cancelInvoiceResponse)
            Dim inValue As KolayEarsive.cancelInvoiceRequest = New KolayEarsive.cancelInvoiceRequest()
            inValue.invoice_uuid = invoice_uuid
            inValue.cancelReason = cancelReason
            inValue.cancelDate = cancelDate
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).cancelInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of sendInvoice, forwarding the request object to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoice(ByVal request As KolayEarsive.sendInvoiceRequest) As KolayEarsive.sendInvoiceResponse Implements KolayEarsive.EArchiveInvoiceWS.sendInvoice
            Return MyBase.Channel.sendInvoice(request)
        End Function

        ''' <summary>
        ''' Wraps the InputDocument array into a sendInvoiceRequest and returns the EntResponse
        ''' array from the reply.
        ''' </summary>
        Public Function sendInvoice(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.sendInvoiceRequest = New KolayEarsive.sendInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Dim retVal As KolayEarsive.sendInvoiceResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).sendInvoice(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of sendInvoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendInvoiceAsync(ByVal request As KolayEarsive.sendInvoiceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceResponse) Implements KolayEarsive.EArchiveInvoiceWS.sendInvoiceAsync
            Return MyBase.Channel.sendInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Returns the task of the full sendInvoiceResponse rather than the unwrapped array.
        ''' </summary>
        Public Function sendInvoiceAsync(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.sendInvoiceResponse)
            Dim inValue As KolayEarsive.sendInvoiceRequest = New KolayEarsive.sendInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).sendInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of sendZReport that passes the request straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendZReport(ByVal request As KolayEarsive.sendZReportRequest) As KolayEarsive.sendZReportResponse Implements KolayEarsive.EArchiveInvoiceWS.sendZReport
            Return MyBase.Channel.sendZReport(request)
        End Function

        ''' <summary>
        ''' Follows the batch send pattern, but the array goes into the request field
        ''' zReportXMLList, not invoiceXMLList.
        ''' </summary>
        Public Function sendZReport(ByVal zReportXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.sendZReportRequest = New KolayEarsive.sendZReportRequest()
            inValue.zReportXMLList = zReportXMLList
            Dim retVal As KolayEarsive.sendZReportResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).sendZReport(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of sendZReport.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_sendZReportAsync(ByVal request As KolayEarsive.sendZReportRequest) As System.Threading.Tasks.Task(Of KolayEarsive.sendZReportResponse) Implements KolayEarsive.EArchiveInvoiceWS.sendZReportAsync
            Return MyBase.Channel.sendZReportAsync(request)
        End Function

        ''' <summary>
        ''' Fills zReportXMLList and returns the task of the full response.
        ''' </summary>
        Public Function sendZReportAsync(ByVal zReportXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.sendZReportResponse)
            Dim inValue As KolayEarsive.sendZReportRequest = New KolayEarsive.sendZReportRequest()
            inValue.zReportXMLList = zReportXMLList
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).sendZReportAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of updateInvoice that forwards the request unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_updateInvoice(ByVal request As KolayEarsive.updateInvoiceRequest) As KolayEarsive.updateInvoiceResponse Implements KolayEarsive.EArchiveInvoiceWS.updateInvoice
            Return MyBase.Channel.updateInvoice(request)
        End Function

        ''' <summary>
        ''' Takes the same InputDocument array type as the send operations, but calls the
        ''' updateInvoice operation. The EntResponse array is unwrapped from the reply.
        ''' </summary>
        Public Function updateInvoice(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.updateInvoiceRequest = New KolayEarsive.updateInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Dim retVal As KolayEarsive.updateInvoiceResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).updateInvoice(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of updateInvoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_updateInvoiceAsync(ByVal request As KolayEarsive.updateInvoiceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.updateInvoiceResponse) Implements KolayEarsive.EArchiveInvoiceWS.updateInvoiceAsync
            Return MyBase.Channel.updateInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Returns the channel task for the whole updateInvoiceResponse.
        ''' </summary>
        Public Function updateInvoiceAsync(ByVal invoiceXMLList() As KolayEarsive.InputDocument) As System.Threading.Tasks.Task(Of KolayEarsive.updateInvoiceResponse)
            Dim inValue As KolayEarsive.updateInvoiceRequest = New KolayEarsive.updateInvoiceRequest()
            inValue.invoiceXMLList = invoiceXMLList
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).updateInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of setEmailSent, passing the request to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_setEmailSent(ByVal request As KolayEarsive.setEmailSentRequest) As KolayEarsive.setEmailSentResponse Implements KolayEarsive.EArchiveInvoiceWS.setEmailSent
            Return MyBase.Channel.setEmailSent(request)
        End Function

        ''' <summary>
        ''' The string array becomes invoice_uuid_list, and the reply's EntResponse array is
        ''' returned. An empty or Nothing array is not caught here.
        ''' </summary>
        Public Function setEmailSent(ByVal invoice_uuid_list() As String) As KolayEarsive.EntResponse()
            Dim inValue As KolayEarsive.setEmailSentRequest = New KolayEarsive.setEmailSentRequest()
            inValue.invoice_uuid_list = invoice_uuid_list
            Dim retVal As KolayEarsive.setEmailSentResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).setEmailSent(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of setEmailSent.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_setEmailSentAsync(ByVal request As KolayEarsive.setEmailSentRequest) As System.Threading.Tasks.Task(Of KolayEarsive.setEmailSentResponse) Implements KolayEarsive.EArchiveInvoiceWS.setEmailSentAsync
            Return MyBase.Channel.setEmailSentAsync(request)
        End Function

        ''' <summary>
        ''' Returns the task of the full setEmailSentResponse.
        ''' </summary>
        Public Function setEmailSentAsync(ByVal invoice_uuid_list() As String) As System.Threading.Tasks.Task(Of KolayEarsive.setEmailSentResponse)
            Dim inValue As KolayEarsive.setEmailSentRequest = New KolayEarsive.setEmailSentRequest()
            inValue.invoice_uuid_list = invoice_uuid_list
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).setEmailSentAsync(inValue)
        End Function

        ''' <summary>
        ''' Plain-named implementation of QueryInvoice. QueryInvoice(req) with a QueryInvoiceRequest
        ''' resolves here, and QueryInvoice with three strings resolves to the overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoice(ByVal request As KolayEarsive.QueryInvoiceRequest) As KolayEarsive.QueryInvoiceResponse Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoice
            Return MyBase.Channel.QueryInvoice(request)
        End Function

        ''' <summary>
        ''' paramType, parameter and withXML are copied into the request unchanged. Which paramType
        ''' values the service accepts is decided on the service side, not checked by this method.
        ''' </summary>
        Public Function QueryInvoice(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.QueryInvoiceRequest = New KolayEarsive.QueryInvoiceRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            ' Sending through the interface avoids resolving back to this three-string method,
            ' which has the same name.
            Dim retVal As KolayEarsive.QueryInvoiceResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoice(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name and forwards to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function QueryInvoiceAsync(ByVal request As KolayEarsive.QueryInvoiceRequest) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceResponse) Implements KolayEarsive.EArchiveInvoiceWS.QueryInvoiceAsync
            Return MyBase.Channel.QueryInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Builds the same three-field request as the synchronous overload and returns the task for
        ''' the full response.
        ''' </summary>
        Public Function QueryInvoiceAsync(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of KolayEarsive.QueryInvoiceResponse)
            Dim inValue As KolayEarsive.QueryInvoiceRequest = New KolayEarsive.QueryInvoiceRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).QueryInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of isEFaturaUser that sends the request as given.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_isEFaturaUser(ByVal request As KolayEarsive.isEFaturaUserRequest) As KolayEarsive.isEFaturaUserResponse Implements KolayEarsive.EArchiveInvoiceWS.isEFaturaUser
            Return MyBase.Channel.isEFaturaUser(request)
        End Function

        ''' <summary>
        ''' Unlike the other single-identifier operations here, which return CreditInfo or
        ''' CreditAction, this one returns a UserQueryResponse.
        ''' </summary>
        Public Function isEFaturaUser(ByVal vkn_tckn As String) As KolayEarsive.UserQueryResponse
            Dim inValue As KolayEarsive.isEFaturaUserRequest = New KolayEarsive.isEFaturaUserRequest()
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As KolayEarsive.isEFaturaUserResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).isEFaturaUser(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of isEFaturaUser.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_isEFaturaUserAsync(ByVal request As KolayEarsive.isEFaturaUserRequest) As System.Threading.Tasks.Task(Of KolayEarsive.isEFaturaUserResponse) Implements KolayEarsive.EArchiveInvoiceWS.isEFaturaUserAsync
            Return MyBase.Channel.isEFaturaUserAsync(request)
        End Function

        ''' <summary>
        ''' Returns the channel task for the full isEFaturaUserResponse.
        ''' </summary>
        Public Function isEFaturaUserAsync(ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of KolayEarsive.isEFaturaUserResponse)
            Dim inValue As KolayEarsive.isEFaturaUserRequest = New KolayEarsive.isEFaturaUserRequest()
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).isEFaturaUserAsync(inValue)
        End Function

        ''' <summary>
        ''' Plain-named implementation of getPrefixList. The request-taking form and the
        ''' parameterless overload below share the name.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function getPrefixList(ByVal request As KolayEarsive.getPrefixListRequest) As KolayEarsive.getPrefixListResponse Implements KolayEarsive.EArchiveInvoiceWS.getPrefixList
            Return MyBase.Channel.getPrefixList(request)
        End Function

        ''' <summary>
        ''' Takes no arguments and sends a freshly constructed request with no fields set by this
        ''' client. The reply's DocumentQueryResponse is returned.
        ''' </summary>
        Public Function getPrefixList() As KolayEarsive.DocumentQueryResponse
            Dim inValue As KolayEarsive.getPrefixListRequest = New KolayEarsive.getPrefixListRequest()
            Dim retVal As KolayEarsive.getPrefixListResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).getPrefixList(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation that keeps the plain name, returning the channel task.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function getPrefixListAsync(ByVal request As KolayEarsive.getPrefixListRequest) As System.Threading.Tasks.Task(Of KolayEarsive.getPrefixListResponse) Implements KolayEarsive.EArchiveInvoiceWS.getPrefixListAsync
            Return MyBase.Channel.getPrefixListAsync(request)
        End Function

        ''' <summary>
        ''' Sends an empty new request, exactly as the synchronous overload does, and returns the
        ''' task of the full response.
        ''' </summary>
        Public Function getPrefixListAsync() As System.Threading.Tasks.Task(Of KolayEarsive.getPrefixListResponse)
            Dim inValue As KolayEarsive.getPrefixListRequest = New KolayEarsive.getPrefixListRequest()
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).getPrefixListAsync(inValue)
        End Function

        ''' <summary>
        ''' Hidden implementation of setDocumentFlag that forwards the request to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_setDocumentFlag(ByVal request As KolayEarsive.setDocumentFlagRequest) As KolayEarsive.setDocumentFlagResponse Implements KolayEarsive.EArchiveInvoiceWS.setDocumentFlag
            Return MyBase.Channel.setDocumentFlag(request)
        End Function

        ''' <summary>
        ''' The flagSetter object passed in is placed into the request without inspection, so its
        ''' contents must be filled by the caller beforehand. A single EntResponse comes back.
        ''' </summary>
        Public Function setDocumentFlag(ByVal flagSetter As KolayEarsive.flagSetter) As KolayEarsive.EntResponse
            Dim inValue As KolayEarsive.setDocumentFlagRequest = New KolayEarsive.setDocumentFlagRequest()
            inValue.flagSetter = flagSetter
            Dim retVal As KolayEarsive.setDocumentFlagResponse = CType(Me, KolayEarsive.EArchiveInvoiceWS).setDocumentFlag(inValue)
            Return retVal.[return]
        End Function

        ''' <summary>
        ''' Async implementation of setDocumentFlag.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
        Public Function KolayEarsive_EArchiveInvoiceWS_setDocumentFlagAsync(ByVal request As KolayEarsive.setDocumentFlagRequest) As System.Threading.Tasks.Task(Of KolayEarsive.setDocumentFlagResponse) Implements KolayEarsive.EArchiveInvoiceWS.setDocumentFlagAsync
            Return MyBase.Channel.setDocumentFlagAsync(request)
        End Function

        ''' <summary>
        ''' Wraps flagSetter the same way as the synchronous overload and returns the task of the
        ''' full setDocumentFlagResponse.
        ''' </summary>
        Public Function setDocumentFlagAsync(ByVal flagSetter As KolayEarsive.flagSetter) As System.Threading.Tasks.Task(Of KolayEarsive.setDocumentFlagResponse)
            Dim inValue As KolayEarsive.setDocumentFlagRequest = New KolayEarsive.setDocumentFlagRequest()
            inValue.flagSetter = flagSetter
            Return CType(Me, KolayEarsive.EArchiveInvoiceWS).setDocumentFlagAsync(inValue)
        End Function
    End Class
End Namespace
