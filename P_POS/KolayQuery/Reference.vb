' Client side of a WCF (System.ServiceModel) document query service. QueryDocumentWSClient passes
' each operation of the QueryDocumentWS contract to the channel that ClientBase holds, and
' GetUserPKListResponse defines the shape of one reply message. Each operation comes in four
' forms: synchronous or task-based, and each of those takes either a finished request message or
' plain arguments. The argument forms build a request object and call back through the
' QueryDocumentWS interface, which lands on the implementing member and from there reaches
' MyBase.Channel. Synchronous forms return the reply's return field, while task forms hand back
' the whole reply message. The only state is the channel owned by ClientBase, so one instance
' serves every operation until it is closed or faults.
Imports System.ComponentModel
Imports System.ServiceModel

Namespace KolayQuery
    
    ''' <summary>
    ''' Reply message for GetUserPKList. IsWrapped makes the body a single GetUserPKListResponse
    ''' element in the service namespace, with the return member nested inside it. Renaming the
    ''' wrapper or changing its namespace stops incoming replies from matching this type.
    ''' DebuggerStepThrough makes the debugger step over its members, and EditorBrowsable Advanced
    ''' hides the type from default IntelliSense lists.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserPKListResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Public Class GetUserPKListResponse
        
        ''' <summary>
        ''' The only body part, placed first (Order 0). Because it uses XmlElementAttribute, the
        ''' message goes through XmlSerializer. The Unqualified form means the service's reply must
        ''' carry a return element with no namespace inside the wrapper. If the reply has no such
        ''' element, the field stays Nothing, and that Nothing is what GetUserPKList passes on to
        ''' its caller.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://queryinvoiceservice.entegrator.com/", Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserListDocument
        
        ''' <summary>
        ''' Parameterless constructor that the serializer calls before it fills the return field
        ''' from the incoming XML. Removing it would break deserialization of this reply.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Builds a reply that already holds the given list document. The square brackets escape
        ''' the keyword Return so it can serve as a name, and Me.[return] is needed to tell the
        ''' field apart from the parameter of the same name.
        ''' </summary>
        Public Sub New(ByVal [return] As UserListDocument)
            MyBase.New
            Me.[return] = [return]
        End Sub
    End Class
    
    ''' <summary>
    ''' Proxy over the QueryDocumentWS contract. ClientBase owns the channel factory and the
    ''' channel. Every interface member here forwards to MyBase.Channel, and the extra public
    ''' overloads only package their arguments into request messages. After a communication fault
    ''' the instance cannot be reused, so it must be aborted and replaced. A healthy instance should
    ''' be closed when the caller is done with it.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class QueryDocumentWSClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.KolayQuery.QueryDocumentWS)
        Implements P_POS.KolayQuery.QueryDocumentWS
        
        ''' <summary>
        ''' Reads the endpoint for the QueryDocumentWS contract from the application configuration.
        ''' ClientBase throws if the configuration has no endpoint for this contract or has more
        ''' than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks one named endpoint element from configuration. Use this constructor when the
        ''' config lists several endpoints for this contract and the default constructor would
        ''' refuse to choose.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviours from the named config entry but replaces its address
        ''' with the given URI text. This lets one config entry point at different hosts.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the overload above, except the address comes as an EndpointAddress object
        ''' instead of text.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code from a binding and an address. No endpoint entry is
        ''' needed in configuration for this path.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Request-message form of the single inbox document query. It implements the interface
        ''' member, so the string overload below reaches it through a cast. It forwards the prepared
        ''' request to the channel unchanged and returns the reply message. EditorBrowsable Advanced
        ''' keeps it out of default IntelliSense so the simpler overload shows first.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocument(ByVal request As P_POS.KolayQuery.QueryInboxDocumentRequest) As P_POS.KolayQuery.QueryInboxDocumentResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocument
            Return MyBase.Channel.QueryInboxDocument(request)
        End Function
        
        ''' <summary>
        ''' Copies paramType, parameter and withXML into a new request, sends it and unwraps the
        ''' reply. All three are plain strings passed on as given. Nothing here checks or converts
        ''' them, so even withXML must already be in the text form the service expects.
        ''' </summary>
        Public Function QueryInboxDocument(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentRequest = New P_POS.KolayQuery.QueryInboxDocumentRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            ' Casting Me to the interface binds the call to the Implements member above instead of
            ' to this string overload. That way convenience calls and direct request-message calls
            ' share one path to the channel.
            Dim retVal As P_POS.KolayQuery.QueryInboxDocumentResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocument(inValue)
            ' The caller gets the DocumentQueryResponse held in the reply's return field, not the
            ' message wrapper around it.
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Task-based twin of the request-message form. It returns the channel's task for the reply
        ''' message, and the caller awaits it or reads its Result to get that message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentAsync(ByVal request As P_POS.KolayQuery.QueryInboxDocumentRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentAsync
            Return MyBase.Channel.QueryInboxDocumentAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same request as the synchronous overload but returns a task of the whole
        ''' reply message, not the unwrapped DocumentQueryResponse. After awaiting, callers must
        ''' read return themselves, so switching a call from sync to async changes the type the
        ''' caller handles.
        ''' </summary>
        Public Function QueryInboxDocumentAsync(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentResponse)
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentRequest = New P_POS.KolayQuery.QueryInboxDocumentRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            ' Goes through the interface, like the synchronous form, so the async Implements
            ' member is the one that reaches the channel.
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the outbox query by received date. It is a straight pass-through
        ''' to the channel with no changes to the request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithReceivedDate(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest) As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithReceivedDate
            Return MyBase.Channel.QueryOutboxDocumentsWithReceivedDate(request)
        End Function
        
        ''' <summary>
        ''' Copies five strings one for one into the request fields of the same names. Dates travel
        ''' as text in whatever format the caller writes. The client never parses them, so only the
        ''' service can reject a malformed value.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithReceivedDate(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            ' Dispatches through the interface so the request reaches the channel by way of the
            ' Implements member above.
            Dim retVal As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithReceivedDate(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form for the outbox received-date query. The task it returns
        ''' yields the full reply message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithReceivedDateAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithReceivedDateAsync
            Return MyBase.Channel.QueryOutboxDocumentsWithReceivedDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same five-field request as the synchronous overload. The task it returns
        ''' yields the reply message, so callers read return once it completes.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithReceivedDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateResponse)
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithReceivedDateAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the inbox query by received date, forwarded to the channel
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithReceivedDate(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest) As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithReceivedDate
            Return MyBase.Channel.QueryInboxDocumentsWithReceivedDate(request)
        End Function
        
        ''' <summary>
        ''' Inbox version of the received-date query. It takes two more strings than the outbox
        ''' version, takenFromEntegrator and minRecordId, for seven in all. Each argument fills the
        ''' request field of the same name in order. All seven are String, so swapping two of them
        ''' still compiles, and call sites must keep the positional order exactly.
        ''' </summary>
        Public Function QueryInboxDocumentsWithReceivedDate(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal takenFromEntegrator As String, ByVal minRecordId As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.takenFromEntegrator = takenFromEntegrator
            inValue.minRecordId = minRecordId
            ' Same dispatch pattern: the cast to the interface sends the filled request through
            ' the Implements member to the channel.
            Dim retVal As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithReceivedDate(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the inbox received-date query. It is a direct pass-through
        ''' to the channel's task-based operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithReceivedDateAsync(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithReceivedDateAsync
            Return MyBase.Channel.QueryInboxDocumentsWithReceivedDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills all seven request fields exactly as the synchronous overload does. It returns the
        ''' reply-message task instead of the unwrapped DocumentQueryResponse.
        ''' </summary>
        Public Function QueryInboxDocumentsWithReceivedDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal takenFromEntegrator As String, ByVal minRecordId As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateResponse)
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithReceivedDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.takenFromEntegrator = takenFromEntegrator
            inValue.minRecordId = minRecordId
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithReceivedDateAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the outbox query by document date, handed to the channel
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithDocumentDate(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest) As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithDocumentDate
            Return MyBase.Channel.QueryOutboxDocumentsWithDocumentDate(request)
        End Function
        
        ''' <summary>
        ''' Takes six strings. Unlike the inbox document-date query it has no takenFromEntegrator,
        ''' so one argument list cannot be reused for both directions. For example, minRecordId is
        ''' the sixth argument here but the seventh in the inbox version.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithDocumentDate(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal minRecordId As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.minRecordId = minRecordId
            Dim retVal As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithDocumentDate(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the outbox document-date query. It forwards to the
        ''' channel's task-based operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithDocumentDateAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithDocumentDateAsync
            Return MyBase.Channel.QueryOutboxDocumentsWithDocumentDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Same six-field request as the synchronous overload. The task yields the reply message,
        ''' whose return field the caller must read.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithDocumentDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal minRecordId As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateResponse)
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.minRecordId = minRecordId
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithDocumentDateAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the inbox query by document date, forwarded to the channel
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithDocumentDate(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest) As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithDocumentDate
            Return MyBase.Channel.QueryInboxDocumentsWithDocumentDate(request)
        End Function
        
        ''' <summary>
        ''' Takes the same seven strings in the same order as QueryInboxDocumentsWithReceivedDate. A
        ''' caller can switch between the two by method name alone, and only the service operation
        ''' invoked differs.
        ''' </summary>
        Public Function QueryInboxDocumentsWithDocumentDate(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal takenFromEntegrator As String, ByVal minRecordId As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.takenFromEntegrator = takenFromEntegrator
            inValue.minRecordId = minRecordId
            Dim retVal As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithDocumentDate(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the inbox document-date query. It is a pass-through to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithDocumentDateAsync(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithDocumentDateAsync
            Return MyBase.Channel.QueryInboxDocumentsWithDocumentDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same seven-field request as its synchronous twin and returns the
        ''' reply-message task without unwrapping it.
        ''' </summary>
        Public Function QueryInboxDocumentsWithDocumentDateAsync(ByVal startDate As String, ByVal endDate As String, ByVal documentType As String, ByVal queried As String, ByVal withXML As String, ByVal takenFromEntegrator As String, ByVal minRecordId As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateResponse)
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithDocumentDateRequest()
            inValue.startDate = startDate
            inValue.endDate = endDate
            inValue.documentType = documentType
            inValue.queried = queried
            inValue.withXML = withXML
            inValue.takenFromEntegrator = takenFromEntegrator
            inValue.minRecordId = minRecordId
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithDocumentDateAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Public request-message form of SetTakenFromEntegrator. Here the interface member is
        ''' bound to the private method below, which forwards to this one. So this is the method
        ''' that finally reaches MyBase.Channel, for direct callers and for the convenience overload
        ''' alike.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_SetTakenFromEntegrator(ByVal request As P_POS.KolayQuery.SetTakenFromEntegratorRequest) As P_POS.KolayQuery.SetTakenFromEntegratorResponse
            Return MyBase.Channel.SetTakenFromEntegrator(request)
        End Function
        
        ''' <summary>
        ''' Private implementation of QueryDocumentWS.SetTakenFromEntegrator. It can only be reached
        ''' through an interface reference, such as the cast in the convenience overload, and it
        ''' just calls the public prefixed method. Renaming that method means updating this call
        ''' too.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_SetTakenFromEntegrator(ByVal request As P_POS.KolayQuery.SetTakenFromEntegratorRequest) As P_POS.KolayQuery.SetTakenFromEntegratorResponse Implements P_POS.KolayQuery.QueryDocumentWS.SetTakenFromEntegrator
            Return Me.KolayQuery_QueryDocumentWS_SetTakenFromEntegrator(request)
        End Function
        
        ''' <summary>
        ''' Sends a whole array of document UUIDs in one request. For example, three UUIDs cost one
        ''' round trip, not three. The path runs from the interface cast to the private
        ''' implementation, then to the prefixed public method, then to the channel.
        ''' </summary>
        Public Function SetTakenFromEntegrator(ByVal documentUuid() As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.SetTakenFromEntegratorRequest = New P_POS.KolayQuery.SetTakenFromEntegratorRequest()
            inValue.documentUuid = documentUuid
            ' The reply's return field is what the caller gets, the same DocumentQueryResponse
            ' type the query operations return.
            Dim retVal As P_POS.KolayQuery.SetTakenFromEntegratorResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).SetTakenFromEntegrator(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async counterpart of the prefixed request-message method. It goes straight to the
        ''' channel's task-based SetTakenFromEntegratorAsync.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_SetTakenFromEntegratorAsync(ByVal request As P_POS.KolayQuery.SetTakenFromEntegratorRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.SetTakenFromEntegratorResponse)
            Return MyBase.Channel.SetTakenFromEntegratorAsync(request)
        End Function
        
        ''' <summary>
        ''' Private async implementation of the interface member. Like its synchronous partner, it
        ''' only forwards to the public prefixed method above.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_SetTakenFromEntegratorAsync(ByVal request As P_POS.KolayQuery.SetTakenFromEntegratorRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.SetTakenFromEntegratorResponse) Implements P_POS.KolayQuery.QueryDocumentWS.SetTakenFromEntegratorAsync
            Return Me.KolayQuery_QueryDocumentWS_SetTakenFromEntegratorAsync(request)
        End Function
        
        ''' <summary>
        ''' Wraps the UUID array in a request and returns the reply-message task. The interface cast
        ''' routes through the private implementation before reaching the channel.
        ''' </summary>
        Public Function SetTakenFromEntegratorAsync(ByVal documentUuid() As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.SetTakenFromEntegratorResponse)
            Dim inValue As P_POS.KolayQuery.SetTakenFromEntegratorRequest = New P_POS.KolayQuery.SetTakenFromEntegratorRequest()
            inValue.documentUuid = documentUuid
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).SetTakenFromEntegratorAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form for querying the application response of an inbox document,
        ''' forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryAppResponseOfInboxDocument(ByVal request As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest) As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryAppResponseOfInboxDocument
            Return MyBase.Channel.QueryAppResponseOfInboxDocument(request)
        End Function
        
        ''' <summary>
        ''' Two strings, the document's UUID and withXML, fill the request. The reply's return field
        ''' comes back as a DocumentQueryResponse, the same type the document queries return.
        ''' </summary>
        Public Function QueryAppResponseOfInboxDocument(ByVal document_UUID As String, ByVal withXML As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest = New P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest()
            inValue.document_UUID = document_UUID
            inValue.withXML = withXML
            Dim retVal As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryAppResponseOfInboxDocument(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the inbox application-response query, passed straight to
        ''' the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryAppResponseOfInboxDocumentAsync(ByVal request As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryAppResponseOfInboxDocumentResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryAppResponseOfInboxDocumentAsync
            Return MyBase.Channel.QueryAppResponseOfInboxDocumentAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills the same two fields as the synchronous overload and returns the reply-message task
        ''' undigested.
        ''' </summary>
        Public Function QueryAppResponseOfInboxDocumentAsync(ByVal document_UUID As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryAppResponseOfInboxDocumentResponse)
            Dim inValue As P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest = New P_POS.KolayQuery.QueryAppResponseOfInboxDocumentRequest()
            inValue.document_UUID = document_UUID
            inValue.withXML = withXML
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryAppResponseOfInboxDocumentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the single outbox document query, the mirror of
        ''' QueryInboxDocument, forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocument(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentRequest) As P_POS.KolayQuery.QueryOutboxDocumentResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocument
            Return MyBase.Channel.QueryOutboxDocument(request)
        End Function
        
        ''' <summary>
        ''' Same three-string shape as QueryInboxDocument, so the same argument values can be sent
        ''' to either direction. Only the operation on the service differs.
        ''' </summary>
        Public Function QueryOutboxDocument(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentRequest = New P_POS.KolayQuery.QueryOutboxDocumentRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            ' The interface cast routes this through the Implements member for QueryOutboxDocument
            ' and not back into this overload.
            Dim retVal As P_POS.KolayQuery.QueryOutboxDocumentResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocument(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the outbox single-document query, handed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentAsync
            Return MyBase.Channel.QueryOutboxDocumentAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the three-field request and returns the reply-message task. The caller reads
        ''' return after it completes.
        ''' </summary>
        Public Function QueryOutboxDocumentAsync(ByVal paramType As String, ByVal parameter As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentResponse)
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentRequest = New P_POS.KolayQuery.QueryOutboxDocumentRequest()
            inValue.paramType = paramType
            inValue.parameter = parameter
            inValue.withXML = withXML
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the outbox query by a list of identifiers, forwarded to the
        ''' channel unchanged. The member name is kept exactly as the contract declares it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithWithGUIDList(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest) As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithWithGUIDList
            Return MyBase.Channel.QueryOutboxDocumentsWithWithGUIDList(request)
        End Function
        
        ''' <summary>
        ''' Sends the whole guidList array plus one documentType string in a single request. Every
        ''' identifier in the list is sent along with that one document type.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithWithGUIDList(ByVal guidList() As String, ByVal documentType As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest()
            inValue.guidList = guidList
            inValue.documentType = documentType
            Dim retVal As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithWithGUIDList(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the outbox identifier-list query, a pass-through to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryOutboxDocumentsWithWithGUIDListAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentsWithWithGUIDListAsync
            Return MyBase.Channel.QueryOutboxDocumentsWithWithGUIDListAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same two-field request and returns the reply-message task, not the unwrapped
        ''' response.
        ''' </summary>
        Public Function QueryOutboxDocumentsWithWithGUIDListAsync(ByVal guidList() As String, ByVal documentType As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListResponse)
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest = New P_POS.KolayQuery.QueryOutboxDocumentsWithWithGUIDListRequest()
            inValue.guidList = guidList
            inValue.documentType = documentType
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentsWithWithGUIDListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of GetUserPKListInfo, forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserPKListInfo(ByVal request As P_POS.KolayQuery.GetUserPKListInfoRequest) As P_POS.KolayQuery.GetUserPKListInfoResponse Implements P_POS.KolayQuery.QueryDocumentWS.GetUserPKListInfo
            Return MyBase.Channel.GetUserPKListInfo(request)
        End Function
        
        ''' <summary>
        ''' Takes no arguments. The request object is created with no fields set, and the method
        ''' returns the UserListInfo from the reply rather than a DocumentQueryResponse.
        ''' </summary>
        Public Function GetUserPKListInfo() As P_POS.KolayQuery.UserListInfo
            Dim inValue As P_POS.KolayQuery.GetUserPKListInfoRequest = New P_POS.KolayQuery.GetUserPKListInfoRequest()
            Dim retVal As P_POS.KolayQuery.GetUserPKListInfoResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserPKListInfo(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of GetUserPKListInfo, passed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserPKListInfoAsync(ByVal request As P_POS.KolayQuery.GetUserPKListInfoRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserPKListInfoResponse) Implements P_POS.KolayQuery.QueryDocumentWS.GetUserPKListInfoAsync
            Return MyBase.Channel.GetUserPKListInfoAsync(request)
        End Function
        
        ''' <summary>
        ''' Sends a request with no fields set and returns the task of the full reply message.
        ''' Callers read its return field for the UserListInfo.
        ''' </summary>
        Public Function GetUserPKListInfoAsync() As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserPKListInfoResponse)
            Dim inValue As P_POS.KolayQuery.GetUserPKListInfoRequest = New P_POS.KolayQuery.GetUserPKListInfoRequest()
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserPKListInfoAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of the inbox query by identifier list, forwarded to the channel
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithGUIDList(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest) As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithGUIDList
            Return MyBase.Channel.QueryInboxDocumentsWithGUIDList(request)
        End Function
        
        ''' <summary>
        ''' Inbox counterpart of the outbox identifier-list query with the same two arguments. The
        ''' same guidList and documentType can be sent to either direction.
        ''' </summary>
        Public Function QueryInboxDocumentsWithGUIDList(ByVal guidList() As String, ByVal documentType As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest()
            inValue.guidList = guidList
            inValue.documentType = documentType
            Dim retVal As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithGUIDList(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the inbox identifier-list query, handed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryInboxDocumentsWithGUIDListAsync(ByVal request As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryInboxDocumentsWithGUIDListAsync
            Return MyBase.Channel.QueryInboxDocumentsWithGUIDListAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills guidList and documentType and returns the reply-message task without unwrapping.
        ''' </summary>
        Public Function QueryInboxDocumentsWithGUIDListAsync(ByVal guidList() As String, ByVal documentType As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListResponse)
            Dim inValue As P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest = New P_POS.KolayQuery.QueryInboxDocumentsWithGUIDListRequest()
            inValue.guidList = guidList
            inValue.documentType = documentType
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryInboxDocumentsWithGUIDListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form for the application response of an outbox document, forwarded to
        ''' the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryAppResponseOfOutboxDocument(ByVal request As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest) As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryAppResponseOfOutboxDocument
            Return MyBase.Channel.QueryAppResponseOfOutboxDocument(request)
        End Function
        
        ''' <summary>
        ''' Mirror of QueryAppResponseOfInboxDocument with the same two strings. The reply's return
        ''' field is handed back.
        ''' </summary>
        Public Function QueryAppResponseOfOutboxDocument(ByVal document_UUID As String, ByVal withXML As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest = New P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest()
            inValue.document_UUID = document_UUID
            inValue.withXML = withXML
            Dim retVal As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryAppResponseOfOutboxDocument(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of the outbox application-response query, passed to the
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryAppResponseOfOutboxDocumentAsync(ByVal request As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryAppResponseOfOutboxDocumentAsync
            Return MyBase.Channel.QueryAppResponseOfOutboxDocumentAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the two-field request and returns the reply-message task for the caller to await.
        ''' </summary>
        Public Function QueryAppResponseOfOutboxDocumentAsync(ByVal document_UUID As String, ByVal withXML As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentResponse)
            Dim inValue As P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest = New P_POS.KolayQuery.QueryAppResponseOfOutboxDocumentRequest()
            inValue.document_UUID = document_UUID
            inValue.withXML = withXML
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryAppResponseOfOutboxDocumentAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Public request-message form of QueryOutboxDocumentWithLocalId. As with
        ''' SetTakenFromEntegrator, the interface member is bound to a private forwarder below, so
        ''' this prefixed method is the one that calls MyBase.Channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalId(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest) As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse
            Return MyBase.Channel.QueryOutboxDocumentWithLocalId(request)
        End Function
        
        ''' <summary>
        ''' Private implementation of the interface member. It can only be reached through a
        ''' QueryDocumentWS reference, and it forwards to the public prefixed method.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalId(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest) As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentWithLocalId
            Return Me.KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalId(request)
        End Function
        
        ''' <summary>
        ''' Looks up an outbox document by a single localId string. The request carries only that
        ''' field.
        ''' </summary>
        Public Function QueryOutboxDocumentWithLocalId(ByVal localId As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest = New P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest()
            inValue.localId = localId
            ' The cast reaches the private implementation, which calls the prefixed public method,
            ' which calls the channel. That is three hops before the request leaves the client.
            Dim retVal As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentWithLocalId(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async prefixed request-message method, going straight to the channel's task-based
        ''' operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalIdAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse)
            Return MyBase.Channel.QueryOutboxDocumentWithLocalIdAsync(request)
        End Function
        
        ''' <summary>
        ''' Private async implementation of the interface member, forwarding to the prefixed public
        ''' async method above.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalIdAsync(ByVal request As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryOutboxDocumentWithLocalIdAsync
            Return Me.KolayQuery_QueryDocumentWS_QueryOutboxDocumentWithLocalIdAsync(request)
        End Function
        
        ''' <summary>
        ''' Wraps localId in a request and returns the reply-message task through the same three-hop
        ''' route as the synchronous form.
        ''' </summary>
        Public Function QueryOutboxDocumentWithLocalIdAsync(ByVal localId As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdResponse)
            Dim inValue As P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest = New P_POS.KolayQuery.QueryOutboxDocumentWithLocalIdRequest()
            inValue.localId = localId
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryOutboxDocumentWithLocalIdAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of GetLastInvoiceIdAndDate, forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetLastInvoiceIdAndDate(ByVal request As P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest) As P_POS.KolayQuery.GetLastInvoiceIdAndDateResponse Implements P_POS.KolayQuery.QueryDocumentWS.GetLastInvoiceIdAndDate
            Return MyBase.Channel.GetLastInvoiceIdAndDate(request)
        End Function
        
        ''' <summary>
        ''' Sends one source_id string and a documentIdPrefix array in one request. With several
        ''' prefixes, all of them go in that single call, and one DocumentQueryResponse comes back
        ''' for the whole request.
        ''' </summary>
        Public Function GetLastInvoiceIdAndDate(ByVal source_id As String, ByVal documentIdPrefix() As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest = New P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest()
            inValue.source_id = source_id
            inValue.documentIdPrefix = documentIdPrefix
            Dim retVal As P_POS.KolayQuery.GetLastInvoiceIdAndDateResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetLastInvoiceIdAndDate(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of GetLastInvoiceIdAndDate, passed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetLastInvoiceIdAndDateAsync(ByVal request As P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetLastInvoiceIdAndDateResponse) Implements P_POS.KolayQuery.QueryDocumentWS.GetLastInvoiceIdAndDateAsync
            Return MyBase.Channel.GetLastInvoiceIdAndDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills source_id and the prefix array and returns the reply-message task, not the
        ''' unwrapped response.
        ''' </summary>
        Public Function GetLastInvoiceIdAndDateAsync(ByVal source_id As String, ByVal documentIdPrefix() As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetLastInvoiceIdAndDateResponse)
            Dim inValue As P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest = New P_POS.KolayQuery.GetLastInvoiceIdAndDateRequest()
            inValue.source_id = source_id
            inValue.documentIdPrefix = documentIdPrefix
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetLastInvoiceIdAndDateAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of QueryUsers, forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryUsers(ByVal request As P_POS.KolayQuery.QueryUsersRequest) As P_POS.KolayQuery.QueryUsersResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryUsers
            Return MyBase.Channel.QueryUsers(request)
        End Function
        
        ''' <summary>
        ''' Unlike the document queries, this returns a UserQueryResponse. Its three strings
        ''' (startdate, finishDate, vkn_tckn) go into fields of the same names, and the lower-case d
        ''' in startdate must match the request field's name exactly.
        ''' </summary>
        Public Function QueryUsers(ByVal startdate As String, ByVal finishDate As String, ByVal vkn_tckn As String) As P_POS.KolayQuery.UserQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryUsersRequest = New P_POS.KolayQuery.QueryUsersRequest()
            inValue.startdate = startdate
            inValue.finishDate = finishDate
            inValue.vkn_tckn = vkn_tckn
            Dim retVal As P_POS.KolayQuery.QueryUsersResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryUsers(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of QueryUsers, handed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function QueryUsersAsync(ByVal request As P_POS.KolayQuery.QueryUsersRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryUsersResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryUsersAsync
            Return MyBase.Channel.QueryUsersAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same three-field request and returns the task of the full reply message,
        ''' whose return holds the UserQueryResponse.
        ''' </summary>
        Public Function QueryUsersAsync(ByVal startdate As String, ByVal finishDate As String, ByVal vkn_tckn As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryUsersResponse)
            Dim inValue As P_POS.KolayQuery.QueryUsersRequest = New P_POS.KolayQuery.QueryUsersRequest()
            inValue.startdate = startdate
            inValue.finishDate = finishDate
            inValue.vkn_tckn = vkn_tckn
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryUsersAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of GetUserGBList, forwarded to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserGBList(ByVal request As P_POS.KolayQuery.GetUserGBListRequest) As P_POS.KolayQuery.GetUserGBListResponse Implements P_POS.KolayQuery.QueryDocumentWS.GetUserGBList
            Return MyBase.Channel.GetUserGBList(request)
        End Function
        
        ''' <summary>
        ''' Takes no arguments and returns a UserListDocument, the same type GetUserPKList returns.
        ''' Code that reads the result can therefore handle both lists alike.
        ''' </summary>
        Public Function GetUserGBList() As P_POS.KolayQuery.UserListDocument
            Dim inValue As P_POS.KolayQuery.GetUserGBListRequest = New P_POS.KolayQuery.GetUserGBListRequest()
            Dim retVal As P_POS.KolayQuery.GetUserGBListResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserGBList(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of GetUserGBList, a pass-through to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserGBListAsync(ByVal request As P_POS.KolayQuery.GetUserGBListRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserGBListResponse) Implements P_POS.KolayQuery.QueryDocumentWS.GetUserGBListAsync
            Return MyBase.Channel.GetUserGBListAsync(request)
        End Function
        
        ''' <summary>
        ''' Sends a request with no fields set and returns the reply-message task. The
        ''' UserListDocument sits in its return field.
        ''' </summary>
        Public Function GetUserGBListAsync() As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserGBListResponse)
            Dim inValue As P_POS.KolayQuery.GetUserGBListRequest = New P_POS.KolayQuery.GetUserGBListRequest()
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserGBListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Public request-message form of QueryEnvelope. The interface member is bound to the
        ''' private forwarder below, so this method is the one that calls MyBase.Channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_QueryEnvelope(ByVal request As P_POS.KolayQuery.QueryEnvelopeRequest) As P_POS.KolayQuery.QueryEnvelopeResponse
            Return MyBase.Channel.QueryEnvelope(request)
        End Function
        
        ''' <summary>
        ''' Private implementation of QueryDocumentWS.QueryEnvelope, reachable only through an
        ''' interface reference. It forwards to the prefixed public method.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_QueryEnvelope(ByVal request As P_POS.KolayQuery.QueryEnvelopeRequest) As P_POS.KolayQuery.QueryEnvelopeResponse Implements P_POS.KolayQuery.QueryDocumentWS.QueryEnvelope
            Return Me.KolayQuery_QueryDocumentWS_QueryEnvelope(request)
        End Function
        
        ''' <summary>
        ''' Queries by one envelopeUUID string and returns the reply's DocumentQueryResponse. The
        ''' call travels interface cast, private implementation, prefixed method, channel.
        ''' </summary>
        Public Function QueryEnvelope(ByVal envelopeUUID As String) As P_POS.KolayQuery.DocumentQueryResponse
            Dim inValue As P_POS.KolayQuery.QueryEnvelopeRequest = New P_POS.KolayQuery.QueryEnvelopeRequest()
            inValue.envelopeUUID = envelopeUUID
            Dim retVal As P_POS.KolayQuery.QueryEnvelopeResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryEnvelope(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async prefixed request-message method, going directly to the channel's
        ''' QueryEnvelopeAsync.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function KolayQuery_QueryDocumentWS_QueryEnvelopeAsync(ByVal request As P_POS.KolayQuery.QueryEnvelopeRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryEnvelopeResponse)
            Return MyBase.Channel.QueryEnvelopeAsync(request)
        End Function
        
        ''' <summary>
        ''' Private async implementation of the interface member, forwarding to the prefixed async
        ''' method above.
        ''' </summary>
        Private Function P_POS_KolayQuery_QueryDocumentWS_QueryEnvelopeAsync(ByVal request As P_POS.KolayQuery.QueryEnvelopeRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryEnvelopeResponse) Implements P_POS.KolayQuery.QueryDocumentWS.QueryEnvelopeAsync
            Return Me.KolayQuery_QueryDocumentWS_QueryEnvelopeAsync(request)
        End Function
        
        ''' <summary>
        ''' Wraps envelopeUUID in a request and returns the reply-message task through the private
        ''' implementation.
        ''' </summary>
        Public Function QueryEnvelopeAsync(ByVal envelopeUUID As String) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.QueryEnvelopeResponse)
            Dim inValue As P_POS.KolayQuery.QueryEnvelopeRequest = New P_POS.KolayQuery.QueryEnvelopeRequest()
            inValue.envelopeUUID = envelopeUUID
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).QueryEnvelopeAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Request-message form of GetUserPKList. It returns the GetUserPKListResponse message
        ''' declared at the top of this namespace.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserPKList(ByVal request As P_POS.KolayQuery.GetUserPKListRequest) As P_POS.KolayQuery.GetUserPKListResponse Implements P_POS.KolayQuery.QueryDocumentWS.GetUserPKList
            Return MyBase.Channel.GetUserPKList(request)
        End Function
        
        ''' <summary>
        ''' Takes no arguments and returns the reply's return field. That field is Nothing when the
        ''' service reply carries no return element.
        ''' </summary>
        Public Function GetUserPKList() As P_POS.KolayQuery.UserListDocument
            Dim inValue As P_POS.KolayQuery.GetUserPKListRequest = New P_POS.KolayQuery.GetUserPKListRequest()
            Dim retVal As P_POS.KolayQuery.GetUserPKListResponse = CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserPKList(inValue)
            Return retVal.[return]
        End Function
        
        ''' <summary>
        ''' Async request-message form of GetUserPKList, handed to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function GetUserPKListAsync(ByVal request As P_POS.KolayQuery.GetUserPKListRequest) As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserPKListResponse) Implements P_POS.KolayQuery.QueryDocumentWS.GetUserPKListAsync
            Return MyBase.Channel.GetUserPKListAsync(request)
        End Function
        
        ''' <summary>
        ''' Sends a request with no fields set and returns the task of GetUserPKListResponse itself,
        ''' so callers read its return field once the task completes.
        ''' </summary>
        Public Function GetUserPKListAsync() As System.Threading.Tasks.Task(Of P_POS.KolayQuery.GetUserPKListResponse)
            Dim inValue As P_POS.KolayQuery.GetUserPKListRequest = New P_POS.KolayQuery.GetUserPKListRequest()
            Return CType(Me,P_POS.KolayQuery.QueryDocumentWS).GetUserPKListAsync(inValue)
        End Function
        
    End Class
    
End Namespace
