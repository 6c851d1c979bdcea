Namespace eFaturaServis

    ''' <summary>
    ''' Wraps the IntegrationServiceSoap contract in one proxy class that holds no fields of its
    ''' own. The channel, its factory and the communication state (Created, Opened, Faulted, Closed)
    ''' all live in ClientBase. Each service operation appears as four members. A blocking member
    ''' and a Task member take the request message and hand it to Channel. Another blocking member
    ''' and Task member take plain arguments, build a fresh request and reach the first pair through
    ''' the interface. DebuggerStepThrough makes the debugger pass over these bodies when stepping
    ''' into a call. Finish with Close, or with Abort if the client faulted, because Close on a
    ''' faulted client throws.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0")>
    Public Class IntegrationServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of IntegrationServiceSoap)
        Implements IntegrationServiceSoap

        ''' <summary>
        ''' Reads the endpoint for this contract from the application configuration. It throws
        ''' InvalidOperationException when the configuration holds no endpoint for the contract, or
        ''' more than one. When several are configured, use the constructor that takes a name.
        ''' </summary>
        Public Sub New()
            ' Nothing is opened or sent here. Configuration problems surface now, while an
            ' unreachable service or a wrong address surfaces only on the first operation call.
            ' Set credentials and endpoint behaviors before that first call: once the client is
            ' open, ClientCredentials is read-only and changing it throws
            ' InvalidOperationException.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' endpointConfigurationName must match the name of a client endpoint in configuration. An
        ''' unknown name throws InvalidOperationException while the client is being constructed,
        ''' before any call is made.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            ' The name is compared with the name attribute of the configured client endpoints, not
            ' with the contract or the address. Passing Nothing throws ArgumentNullException.
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The string address replaces the address of the named endpoint, keeping its binding and
        ''' behaviors. It must be an absolute URI, otherwise building the EndpointAddress throws
        ''' UriFormatException.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            ' Passing Nothing for either argument throws ArgumentNullException. One configured
            ' endpoint can serve several servers by building one client per address, each client
            ' with its own channel.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Same as the string overload, but takes a ready EndpointAddress, which can also carry
        ''' identity and headers for the endpoint.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Passing Nothing for remoteAddress throws ArgumentNullException. Endpoint.Address can
            ' still be replaced until the first call opens the client; after that the channel
            ' keeps the address it was opened with.
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' No configuration file is read. Binding and address come only from the caller, so limits
        ''' such as MaxReceivedMessageSize must already be set on the binding passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' Passing Nothing for either argument throws ArgumentNullException. A binding created
            ' in code starts from its own defaults, for example 65,536 bytes of
            ' MaxReceivedMessageSize on BasicHttpBinding, and no value from configuration is
            ' merged into it.
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' EditorBrowsable Advanced hides this member from IntelliSense in the default view, so the
        ''' overload taking Ticket and CorporateCode is the one callers normally see. Both reach the
        ''' same service operation. This form hands the caller's request on untouched and returns
        ''' the whole response wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableApplicationResponses(ByVal request As GetAvailableApplicationResponsesRequest) As GetAvailableApplicationResponsesResponse Implements IntegrationServiceSoap.GetAvailableApplicationResponses
            ' Channel opens the client on first use. On a client that is Faulted or Closed this
            ' throws instead of sending, so a failed client has to be replaced before retrying.
            Return MyBase.Channel.GetAvailableApplicationResponses(request)
        End Function

        ''' <summary>
        ''' Blocks the calling thread until the reply arrives or the operation timeout passes; that
        ''' timeout defaults to the binding's SendTimeout, one minute unless configured. Only
        ''' Body.GetAvailableApplicationResponsesResult is returned. The response wrapper is
        ''' dropped.
        ''' </summary>
        Public Function GetAvailableApplicationResponses(ByVal Ticket As String, ByVal CorporateCode As String) As ApplicationResponsePackResult
            ' A new request and a new body are made on every call, so two calls, even on different
            ' threads, never share or overwrite each other's message objects.
            Dim inValue As GetAvailableApplicationResponsesRequest = New GetAvailableApplicationResponsesRequest()
            ' The body is attached before any field is set, because every following line writes
            ' through inValue.Body.
            inValue.Body = New GetAvailableApplicationResponsesRequestBody()
            ' Ticket is copied as given. Nothing here checks that it is present or still accepted;
            ' that is left to the service.
            inValue.Body.Ticket = Ticket
            ' CorporateCode passes through unchanged, Nothing included, and no default is filled
            ' in.
            inValue.Body.CorporateCode = CorporateCode
            ' The call goes through the interface so it lands on the Implements member above, the
            ' same path request-message callers take. The result is read from Body without a
            ' check, so a reply that arrives without a Body throws NullReferenceException here
            ' instead of returning Nothing.
            Return CType(Me, IntegrationServiceSoap).GetAvailableApplicationResponses(inValue).Body.GetAvailableApplicationResponsesResult
        End Function

        ''' <summary>
        ''' Implements the Task member of the contract. The request goes out exactly as built by the
        ''' caller, with no field checked.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableApplicationResponsesAsync(ByVal request As GetAvailableApplicationResponsesRequest) As System.Threading.Tasks.Task(Of GetAvailableApplicationResponsesResponse) Implements IntegrationServiceSoap.GetAvailableApplicationResponsesAsync
            ' This returns the channel's Task directly. A fault from the service surfaces when the
            ' task is awaited, not on this line.
            Return MyBase.Channel.GetAvailableApplicationResponsesAsync(request)
        End Function

        ''' <summary>
        ''' Unlike the blocking overload, this returns the whole response message. After awaiting,
        ''' read .Body.GetAvailableApplicationResponsesResult.
        ''' </summary>
        Public Function GetAvailableApplicationResponsesAsync(ByVal Ticket As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of GetAvailableApplicationResponsesResponse)
            ' The request is built entirely on the calling thread before the Task exists, so
            ' Ticket and CorporateCode are fixed at the moment of the call.
            Dim inValue As GetAvailableApplicationResponsesRequest = New GetAvailableApplicationResponsesRequest()
            inValue.Body = New GetAvailableApplicationResponsesRequestBody()
            inValue.Body.Ticket = Ticket
            ' Both argument styles fill the same two fields. A field added to one of these body
            ' builders has to be added to the other, or the blocking and Task forms will send
            ' different messages.
            inValue.Body.CorporateCode = CorporateCode
            ' The same interface route as the blocking form, so both argument styles share one
            ' send path.
            Return CType(Me, IntegrationServiceSoap).GetAvailableApplicationResponsesAsync(inValue)
        End Function

        ''' <summary>
        ''' Hands the caller's SendApplicationResponseRequest to the channel and returns the
        ''' response wrapper. The ticket overload below reads only
        ''' Body.SendApplicationResponseResult from that same wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendApplicationResponse(ByVal request As SendApplicationResponseRequest) As SendApplicationResponseResponse Implements IntegrationServiceSoap.SendApplicationResponse
            ' No field of the request is checked first, so a request whose Body was never set
            ' reaches the channel as it is.
            Return MyBase.Channel.SendApplicationResponse(request)
        End Function

        ''' <summary>
        ''' ApplicationResponseData is raw bytes and is carried as base64 text, 4 characters for
        ''' every 3 bytes, so 3,000 bytes take 4,000 characters in the message. Pass it unencoded.
        ''' UUID is sent as given, with no format check.
        ''' </summary>
        Public Function SendApplicationResponse(ByVal Ticket As String, ByVal UUID As String, ByVal CorporateCode As String, ByVal ApplicationResponseData() As Byte) As ApplicationResponseResult
            ' The four arguments map one to one onto four body fields. The order of the
            ' assignments does not affect the message, because element order is fixed by the body
            ' type.
            Dim inValue As SendApplicationResponseRequest = New SendApplicationResponseRequest()
            inValue.Body = New SendApplicationResponseRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.CorporateCode = CorporateCode
            ' Assigned by reference. In this blocking form the message is written before the
            ' method returns, so the caller may reuse the array once the call is back. A
            ' zero-length array encodes to zero characters.
            inValue.Body.ApplicationResponseData = ApplicationResponseData
            ' The ApplicationResponseResult is returned exactly as received; none of its members
            ' are examined here.
            Return CType(Me, IntegrationServiceSoap).SendApplicationResponse(inValue).Body.SendApplicationResponseResult
        End Function

        ''' <summary>
        ''' Task counterpart of the message-level send. The request object stays referenced by the
        ''' pending call until the call completes.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendApplicationResponseAsync(ByVal request As SendApplicationResponseRequest) As System.Threading.Tasks.Task(Of SendApplicationResponseResponse) Implements IntegrationServiceSoap.SendApplicationResponseAsync
            Return MyBase.Channel.SendApplicationResponseAsync(request)
        End Function

        ''' <summary>
        ''' The body keeps a reference to the caller's byte array, not a copy, so leave the array
        ''' unchanged until the task completes. The result is at
        ''' .Body.SendApplicationResponseResult.
        ''' </summary>
        Public Function SendApplicationResponseAsync(ByVal Ticket As String, ByVal UUID As String, ByVal CorporateCode As String, ByVal ApplicationResponseData() As Byte) As System.Threading.Tasks.Task(Of SendApplicationResponseResponse)
            ' Same four assignments as the blocking form; only the final call differs.
            Dim inValue As SendApplicationResponseRequest = New SendApplicationResponseRequest()
            inValue.Body = New SendApplicationResponseRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.ApplicationResponseData = ApplicationResponseData
            ' No continuation is attached here. Whatever must happen when the reply arrives,
            ' including handling a fault, belongs to the code that awaits this task.
            Return CType(Me, IntegrationServiceSoap).SendApplicationResponseAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level entry for SendInvoiceData. FileType in the request is the File enum, so
        ''' only a value the enum can name can be written into the message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceData(ByVal request As SendInvoiceDataRequest) As SendInvoiceDataResponse Implements IntegrationServiceSoap.SendInvoiceData
            Return MyBase.Channel.SendInvoiceData(request)
        End Function

        ''' <summary>
        ''' FileType is the File enum here, while the Base64String variants take the file type as
        ''' text. InvoiceRawData is raw bytes, encoded on the wire as base64. ReceiverPostboxName
        ''' and MapCode are passed unchanged, including Nothing. Returns an EnvelopeStateResult.
        ''' </summary>
        Public Function SendInvoiceData(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Six arguments become six body fields; nothing is derived, trimmed or defaulted on
            ' the way.
            Dim inValue As SendInvoiceDataRequest = New SendInvoiceDataRequest()
            inValue.Body = New SendInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            ' The enum value is copied into the body. An Integer cast to File that matches no
            ' member is not rejected here, but the serializer cannot write it, so the send fails
            ' while the message is being built.
            inValue.Body.FileType = FileType
            ' Base64 turns every started group of 3 bytes into 4 characters. A 10-byte array makes
            ' three full groups plus one leftover byte, so 4 groups and 16 characters, padding
            ' included.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            ' ReceiverPostboxName is not inspected. Nothing and an empty string are both forwarded
            ' exactly as given.
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, the type CheckEnvelopeState also returns, so the state
            ' from a send and the state from a later check can go through one handling routine.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceData(inValue).Body.SendInvoiceDataResult
        End Function

        ''' <summary>
        ''' Task form of the message-level SendInvoiceData; the caller's request is forwarded
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceDataAsync(ByVal request As SendInvoiceDataRequest) As System.Threading.Tasks.Task(Of SendInvoiceDataResponse) Implements IntegrationServiceSoap.SendInvoiceDataAsync
            Return MyBase.Channel.SendInvoiceDataAsync(request)
        End Function

        ''' <summary>
        ''' Holds a reference to InvoiceRawData rather than a copy, so the array must not be altered
        ''' before the task finishes. Read .Body.SendInvoiceDataResult afterwards.
        ''' </summary>
        Public Function SendInvoiceDataAsync(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of SendInvoiceDataResponse)
            ' Same construction as the blocking SendInvoiceData. A change to one of the two bodies
            ' belongs in both.
            Dim inValue As SendInvoiceDataRequest = New SendInvoiceDataRequest()
            inValue.Body = New SendInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' The EnvelopeStateResult becomes reachable only after awaiting, through the Body of
            ' the response.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceDataAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive send. The request belongs to the caller; this member neither
        ''' copies nor validates it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendEArchiveData(ByVal request As SendEArchiveDataRequest) As SendEArchiveDataResponse Implements IntegrationServiceSoap.SendEArchiveData
            Return MyBase.Channel.SendEArchiveData(request)
        End Function

        ''' <summary>
        ''' Same shape as SendInvoiceData but with no ReceiverPostboxName. It returns an
        ''' EArchiveStateResult, not an envelope state, so envelope handling code does not apply to
        ''' it.
        ''' </summary>
        Public Function SendEArchiveData(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String) As EArchiveStateResult
            ' Five body fields, one fewer than SendInvoiceData, since this operation has no
            ' ReceiverPostboxName.
            Dim inValue As SendEArchiveDataRequest = New SendEArchiveDataRequest()
            inValue.Body = New SendEArchiveDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            ' MapCode is forwarded as given; when it is Nothing, no value is substituted.
            inValue.Body.MapCode = MapCode
            ' Only the EArchiveStateResult is handed back, and reading its members is left to the
            ' caller.
            Return CType(Me, IntegrationServiceSoap).SendEArchiveData(inValue).Body.SendEArchiveDataResult
        End Function

        ''' <summary>
        ''' Returns the channel's task for the e-archive send without wrapping it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendEArchiveDataAsync(ByVal request As SendEArchiveDataRequest) As System.Threading.Tasks.Task(Of SendEArchiveDataResponse) Implements IntegrationServiceSoap.SendEArchiveDataAsync
            Return MyBase.Channel.SendEArchiveDataAsync(request)
        End Function

        ''' <summary>
        ''' The caller's InvoiceRawData array is referenced, not copied; keep it unchanged until the
        ''' task ends. The result is at .Body.SendEArchiveDataResult.
        ''' </summary>
        Public Function SendEArchiveDataAsync(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String) As System.Threading.Tasks.Task(Of SendEArchiveDataResponse)
            ' Mirrors the blocking e-archive body field for field, so both argument styles send
            ' the same message.
            Dim inValue As SendEArchiveDataRequest = New SendEArchiveDataRequest()
            inValue.Body = New SendEArchiveDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            ' The task completes with the response wrapper, and the state object is inside its
            ' Body.
            Return CType(Me, IntegrationServiceSoap).SendEArchiveDataAsync(inValue)
        End Function

        ''' <summary>
        ''' The request's InvoiceRawData is already a String, so the service receives exactly the
        ''' characters the caller put there.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringEArchiveData(ByVal request As SendBase64StringEArchiveDataRequest) As SendBase64StringEArchiveDataResponse Implements IntegrationServiceSoap.SendBase64StringEArchiveData
            Return MyBase.Channel.SendBase64StringEArchiveData(request)
        End Function

        ''' <summary>
        ''' FileType and InvoiceRawData are plain strings, sent exactly as given. Nothing here
        ''' encodes the content or checks the file type against the File enum, so the caller must
        ''' supply both in their final form.
        ''' </summary>
        Public Function SendBase64StringEArchiveData(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String) As EArchiveStateResult
            ' No conversion takes place between arguments and body. Every field is a String, and a
            ' String cannot be changed after it is passed.
            Dim inValue As SendBase64StringEArchiveDataRequest = New SendBase64StringEArchiveDataRequest()
            inValue.Body = New SendBase64StringEArchiveDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            ' The text is neither decoded nor validated here. To send bytes through this overload,
            ' encode them first, for example with Convert.ToBase64String, which turns 6 bytes into
            ' 8 characters.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            ' Returns EArchiveStateResult, the same type as the byte-array SendEArchiveData, so
            ' both can share result handling.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringEArchiveData(inValue).Body.SendBase64StringEArchiveDataResult
        End Function

        ''' <summary>
        ''' Forwards the caller's text-based request to the channel's Task member.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringEArchiveDataAsync(ByVal request As SendBase64StringEArchiveDataRequest) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataResponse) Implements IntegrationServiceSoap.SendBase64StringEArchiveDataAsync
            Return MyBase.Channel.SendBase64StringEArchiveDataAsync(request)
        End Function

        ''' <summary>
        ''' Both strings are sent as given once the task runs. Read
        ''' .Body.SendBase64StringEArchiveDataResult after awaiting.
        ''' </summary>
        Public Function SendBase64StringEArchiveDataAsync(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataResponse)
            ' Same five text fields as the blocking form.
            Dim inValue As SendBase64StringEArchiveDataRequest = New SendBase64StringEArchiveDataRequest()
            inValue.Body = New SendBase64StringEArchiveDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            ' Every field is a String, so the caller has no buffer to keep intact while this task
            ' runs.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringEArchiveDataAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level resend with the full payload. Whatever UUID the request carries is sent,
        ''' and nothing here compares it with earlier sends.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ReSendInvoiceData(ByVal request As ReSendInvoiceDataRequest) As ReSendInvoiceDataResponse Implements IntegrationServiceSoap.ReSendInvoiceData
            Return MyBase.Channel.ReSendInvoiceData(request)
        End Function

        ''' <summary>
        ''' Sends the full payload again, together with the UUID, unlike ReSendInvoice further down,
        ''' which sends only a UUID. The argument order matches SendInvoiceData with UUID inserted
        ''' second, so a positional call that omits UUID shifts every following String.
        ''' </summary>
        Public Function ReSendInvoiceData(ByVal Ticket As String, ByVal UUID As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Seven body fields are filled, UUID second, in the same order as the arguments.
            Dim inValue As ReSendInvoiceDataRequest = New ReSendInvoiceDataRequest()
            inValue.Body = New ReSendInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            ' UUID is neither parsed nor normalized, so a value that differs only in letter case
            ' or braces is sent exactly as typed.
            inValue.Body.UUID = UUID
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult like the first send, so the result of a resend can be
            ' processed by the same code as the original.
            Return CType(Me, IntegrationServiceSoap).ReSendInvoiceData(inValue).Body.ReSendInvoiceDataResult
        End Function

        ''' <summary>
        ''' Task form of the message-level resend; the request passes through unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ReSendInvoiceDataAsync(ByVal request As ReSendInvoiceDataRequest) As System.Threading.Tasks.Task(Of ReSendInvoiceDataResponse) Implements IntegrationServiceSoap.ReSendInvoiceDataAsync
            Return MyBase.Channel.ReSendInvoiceDataAsync(request)
        End Function

        ''' <summary>
        ''' The array is shared with the caller until sending completes, so do not reuse the buffer
        ''' before the task ends. The result is at .Body.ReSendInvoiceDataResult.
        ''' </summary>
        Public Function ReSendInvoiceDataAsync(ByVal Ticket As String, ByVal UUID As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of ReSendInvoiceDataResponse)
            ' Same seven assignments as the blocking resend.
            Dim inValue As ReSendInvoiceDataRequest = New ReSendInvoiceDataRequest()
            inValue.Body = New ReSendInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' The returned task carries ReSendInvoiceDataResponse, and the state of the resend is
            ' read from its Body.
            Return CType(Me, IntegrationServiceSoap).ReSendInvoiceDataAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level send with a template code. The request's TemplateCode is whatever the
        ''' caller set, Nothing included.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceDataWithTemplateCode(ByVal request As SendInvoiceDataWithTemplateCodeRequest) As SendInvoiceDataWithTemplateCodeResponse Implements IntegrationServiceSoap.SendInvoiceDataWithTemplateCode
            Return MyBase.Channel.SendInvoiceDataWithTemplateCode(request)
        End Function

        ''' <summary>
        ''' Identical to SendInvoiceData plus TemplateCode at the end. The template code is not
        ''' checked here against GetInvoiceTemplate or any other source.
        ''' </summary>
        Public Function SendInvoiceDataWithTemplateCode(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String, ByVal TemplateCode As String) As EnvelopeStateResult
            ' The body gets the six SendInvoiceData fields plus TemplateCode.
            Dim inValue As SendInvoiceDataWithTemplateCodeRequest = New SendInvoiceDataWithTemplateCodeRequest()
            inValue.Body = New SendInvoiceDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' TemplateCode is the only field added over SendInvoiceData. No lookup or default
            ' happens on this side.
            inValue.Body.TemplateCode = TemplateCode
            ' Returns EnvelopeStateResult, as the send without a template does, so callers can
            ' switch between the two without changing result handling.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceDataWithTemplateCode(inValue).Body.SendInvoiceDataWithTemplateCodeResult
        End Function

        ''' <summary>
        ''' Task version of the message-level template send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceDataWithTemplateCodeAsync(ByVal request As SendInvoiceDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendInvoiceDataWithTemplateCodeResponse) Implements IntegrationServiceSoap.SendInvoiceDataWithTemplateCodeAsync
            Return MyBase.Channel.SendInvoiceDataWithTemplateCodeAsync(request)
        End Function

        ''' <summary>
        ''' InvoiceRawData is held by reference until the task completes. Read
        ''' .Body.SendInvoiceDataWithTemplateCodeResult.
        ''' </summary>
        Public Function SendInvoiceDataWithTemplateCodeAsync(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String, ByVal TemplateCode As String) As System.Threading.Tasks.Task(Of SendInvoiceDataWithTemplateCodeResponse)
            ' Built exactly as in the blocking template send.
            Dim inValue As SendInvoiceDataWithTemplateCodeRequest = New SendInvoiceDataWithTemplateCodeRequest()
            inValue.Body = New SendInvoiceDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            inValue.Body.TemplateCode = TemplateCode
            ' The task completes with the response wrapper; nothing is read from it here.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceDataWithTemplateCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive send with a template; it passes the request to the channel as
        ''' is.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendEArchiveDataWithTemplateCode(ByVal request As SendEArchiveDataWithTemplateCodeRequest) As SendEArchiveDataWithTemplateCodeResponse Implements IntegrationServiceSoap.SendEArchiveDataWithTemplateCode
            Return MyBase.Channel.SendEArchiveDataWithTemplateCode(request)
        End Function

        ''' <summary>
        ''' Same as SendEArchiveData with a trailing TemplateCode. Returns EArchiveStateResult.
        ''' </summary>
        Public Function SendEArchiveDataWithTemplateCode(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal TemplateCode As String) As EArchiveStateResult
            ' The five fields of SendEArchiveData plus TemplateCode, six in all.
            Dim inValue As SendEArchiveDataWithTemplateCodeRequest = New SendEArchiveDataWithTemplateCodeRequest()
            inValue.Body = New SendEArchiveDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            ' TemplateCode is copied last and, like the other fields, forwarded unchecked.
            inValue.Body.TemplateCode = TemplateCode
            ' Returns EArchiveStateResult, matching the other e-archive sends, so one result
            ' handler covers them all.
            Return CType(Me, IntegrationServiceSoap).SendEArchiveDataWithTemplateCode(inValue).Body.SendEArchiveDataWithTemplateCodeResult
        End Function

        ''' <summary>
        ''' Task version; the request is forwarded unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendEArchiveDataWithTemplateCodeAsync(ByVal request As SendEArchiveDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendEArchiveDataWithTemplateCodeResponse) Implements IntegrationServiceSoap.SendEArchiveDataWithTemplateCodeAsync
            Return MyBase.Channel.SendEArchiveDataWithTemplateCodeAsync(request)
        End Function

        ''' <summary>
        ''' Keep the byte array unmodified while the task is pending; the body points at it. The
        ''' result is at .Body.SendEArchiveDataWithTemplateCodeResult.
        ''' </summary>
        Public Function SendEArchiveDataWithTemplateCodeAsync(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal TemplateCode As String) As System.Threading.Tasks.Task(Of SendEArchiveDataWithTemplateCodeResponse)
            ' The same six assignments as the blocking form.
            Dim inValue As SendEArchiveDataWithTemplateCodeRequest = New SendEArchiveDataWithTemplateCodeRequest()
            inValue.Body = New SendEArchiveDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.TemplateCode = TemplateCode
            ' Returns the channel's task without awaiting it. There is no CancellationToken
            ' anywhere in this path, so once started the call runs until it completes, faults or
            ' times out.
            Return CType(Me, IntegrationServiceSoap).SendEArchiveDataWithTemplateCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level text-based e-archive send with a template. Every field of this request is
        ''' a String.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringEArchiveDataWithTemplateCode(ByVal request As SendBase64StringEArchiveDataWithTemplateCodeRequest) As SendBase64StringEArchiveDataWithTemplateCodeResponse Implements IntegrationServiceSoap.SendBase64StringEArchiveDataWithTemplateCode
            Return MyBase.Channel.SendBase64StringEArchiveDataWithTemplateCode(request)
        End Function

        ''' <summary>
        ''' Text variant of SendEArchiveDataWithTemplateCode. FileType and InvoiceRawData go out
        ''' exactly as passed, with no encoding or enum check here.
        ''' </summary>
        Public Function SendBase64StringEArchiveDataWithTemplateCode(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal TemplateCode As String) As EArchiveStateResult
            ' Six String fields; nothing is encoded, trimmed or converted.
            Dim inValue As SendBase64StringEArchiveDataWithTemplateCodeRequest = New SendBase64StringEArchiveDataWithTemplateCodeRequest()
            inValue.Body = New SendBase64StringEArchiveDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            ' InvoiceRawData is text. For example, 9 bytes encoded with Convert.ToBase64String
            ' become 12 characters with no padding, since 9 divides evenly by 3.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.TemplateCode = TemplateCode
            ' Returns EArchiveStateResult, the same as the byte-array template variant.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringEArchiveDataWithTemplateCode(inValue).Body.SendBase64StringEArchiveDataWithTemplateCodeResult
        End Function

        ''' <summary>
        ''' Task form; the request is forwarded.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringEArchiveDataWithTemplateCodeAsync(ByVal request As SendBase64StringEArchiveDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataWithTemplateCodeResponse) Implements IntegrationServiceSoap.SendBase64StringEArchiveDataWithTemplateCodeAsync
            Return MyBase.Channel.SendBase64StringEArchiveDataWithTemplateCodeAsync(request)
        End Function

        ''' <summary>
        ''' The response message comes back whole. Read
        ''' .Body.SendBase64StringEArchiveDataWithTemplateCodeResult after awaiting.
        ''' </summary>
        Public Function SendBase64StringEArchiveDataWithTemplateCodeAsync(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal TemplateCode As String) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataWithTemplateCodeResponse)
            ' Same six String assignments as the blocking form.
            Dim inValue As SendBase64StringEArchiveDataWithTemplateCodeRequest = New SendBase64StringEArchiveDataWithTemplateCodeRequest()
            inValue.Body = New SendBase64StringEArchiveDataWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.TemplateCode = TemplateCode
            ' Every argument is an immutable String, so nothing needs protecting while this task
            ' runs.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringEArchiveDataWithTemplateCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level cancel in which TotalAmount is a Decimal and CancelDate a Date, so the
        ''' serializer formats both, not the caller.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoice(ByVal request As CancelEArchiveInvoiceRequest) As CancelEArchiveInvoiceResponse Implements IntegrationServiceSoap.CancelEArchiveInvoice
            Return MyBase.Channel.CancelEArchiveInvoice(request)
        End Function

        ''' <summary>
        ''' TotalAmount is a Decimal and is written culture-invariant with a dot. CancelDate is a
        ''' Date, whose wire form follows its Kind: a Local value of 14:00 in a UTC+3 zone goes out
        ''' as "T14:00:00+03:00", a Utc value ends in "Z", and an Unspecified value carries no
        ''' offset. Value and [Type] are free text with no check here.
        ''' </summary>
        Public Function CancelEArchiveInvoice(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As Decimal, ByVal CancelDate As Date) As InvoiceInfoResult
            ' Five fields go into the body: the ticket, two free-text fields, a Decimal amount and
            ' a Date.
            Dim inValue As CancelEArchiveInvoiceRequest = New CancelEArchiveInvoiceRequest()
            inValue.Body = New CancelEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            ' Value is free text and goes out unchanged.
            inValue.Body.Value = Value
            ' The brackets are needed because Type is a reserved word in Visual Basic; they do not
            ' change the member that is set.
            inValue.Body.Type = [Type]
            ' Decimal keeps its scale on the wire: 1234.5D is written as 1234.5 and 1234.50D as
            ' 1234.50, so trailing zeros follow the value the caller built.
            inValue.Body.TotalAmount = TotalAmount
            ' Passing Nothing for a Date in Visual Basic gives Date.MinValue with Kind
            ' Unspecified. The body receives it as an ordinary value with no offset.
            inValue.Body.CancelDate = CancelDate
            ' Returns InvoiceInfoResult, the same type CancelInvoice returns.
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoice(inValue).Body.CancelEArchiveInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the message-level cancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoiceAsync(ByVal request As CancelEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceResponse) Implements IntegrationServiceSoap.CancelEArchiveInvoiceAsync
            Return MyBase.Channel.CancelEArchiveInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The Date and Decimal are value copies taken when the call is made, so later changes by
        ''' the caller do not reach the message. The result is at .Body.CancelEArchiveInvoiceResult.
        ''' </summary>
        Public Function CancelEArchiveInvoiceAsync(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As Decimal, ByVal CancelDate As Date) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceResponse)
            ' Same five assignments as the blocking cancel.
            Dim inValue As CancelEArchiveInvoiceRequest = New CancelEArchiveInvoiceRequest()
            inValue.Body = New CancelEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.Type = [Type]
            inValue.Body.TotalAmount = TotalAmount
            inValue.Body.CancelDate = CancelDate
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level cancel in which CancelDate is text while TotalAmount stays a Decimal.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoiceStringDate(ByVal request As CancelEArchiveInvoiceStringDateRequest) As CancelEArchiveInvoiceStringDateResponse Implements IntegrationServiceSoap.CancelEArchiveInvoiceStringDate
            Return MyBase.Channel.CancelEArchiveInvoiceStringDate(request)
        End Function

        ''' <summary>
        ''' CancelDate is sent as the caller's text, unlike the Date overload, so its format is not
        ''' normalized here. TotalAmount stays a Decimal and is written with a dot separator
        ''' whatever the thread culture.
        ''' </summary>
        Public Function CancelEArchiveInvoiceStringDate(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As Decimal, ByVal CancelDate As String) As InvoiceInfoResult
            ' Same five fields as the Date overload, but CancelDate is assigned from a String.
            Dim inValue As CancelEArchiveInvoiceStringDateRequest = New CancelEArchiveInvoiceStringDateRequest()
            inValue.Body = New CancelEArchiveInvoiceStringDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.Type = [Type]
            inValue.Body.TotalAmount = TotalAmount
            ' The date text is not parsed. An empty string, or a date in any layout, is forwarded
            ' as it stands.
            inValue.Body.CancelDate = CancelDate
            ' Returns InvoiceInfoResult, as the Date overload does, so the two can be swapped
            ' without changing result handling.
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoiceStringDate(inValue).Body.CancelEArchiveInvoiceStringDateResult
        End Function

        ''' <summary>
        ''' Task form of the string-date cancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoiceStringDateAsync(ByVal request As CancelEArchiveInvoiceStringDateRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateResponse) Implements IntegrationServiceSoap.CancelEArchiveInvoiceStringDateAsync
            Return MyBase.Channel.CancelEArchiveInvoiceStringDateAsync(request)
        End Function

        ''' <summary>
        ''' CancelDate text is sent verbatim. Read .Body.CancelEArchiveInvoiceStringDateResult after
        ''' awaiting.
        ''' </summary>
        Public Function CancelEArchiveInvoiceStringDateAsync(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As Decimal, ByVal CancelDate As String) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateResponse)
            ' Built as in the blocking string-date cancel.
            Dim inValue As CancelEArchiveInvoiceStringDateRequest = New CancelEArchiveInvoiceStringDateRequest()
            inValue.Body = New CancelEArchiveInvoiceStringDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.Type = [Type]
            inValue.Body.TotalAmount = TotalAmount
            inValue.Body.CancelDate = CancelDate
            ' The task is returned unawaited. If no code ever awaits or inspects it, a fault from
            ' the service goes unobserved.
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoiceStringDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level cancel in which both the amount and the date are text.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoiceStringDateAndAmount(ByVal request As CancelEArchiveInvoiceStringDateAndAmountRequest) As CancelEArchiveInvoiceStringDateAndAmountResponse Implements IntegrationServiceSoap.CancelEArchiveInvoiceStringDateAndAmount
            Return MyBase.Channel.CancelEArchiveInvoiceStringDateAndAmount(request)
        End Function

        ''' <summary>
        ''' Both amount and date go out as text exactly as passed. Formatting is up to the caller:
        ''' 1234.5 formatted under a culture with a comma separator becomes "1234,5", while the
        ''' invariant culture gives "1234.5". Format explicitly rather than relying on the thread
        ''' culture.
        ''' </summary>
        Public Function CancelEArchiveInvoiceStringDateAndAmount(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As String, ByVal CancelDate As String) As InvoiceInfoResult
            ' All five fields are strings here, so no conversion happens on either side of the
            ' assignments.
            Dim inValue As CancelEArchiveInvoiceStringDateAndAmountRequest = New CancelEArchiveInvoiceStringDateAndAmountRequest()
            inValue.Body = New CancelEArchiveInvoiceStringDateAndAmountRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.Type = [Type]
            ' This overload never converts to Decimal, so a malformed amount is not caught on this
            ' side and reaches the service as written.
            inValue.Body.TotalAmount = TotalAmount
            inValue.Body.CancelDate = CancelDate
            ' Returns InvoiceInfoResult, the same type as the other two cancel overloads.
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoiceStringDateAndAmount(inValue).Body.CancelEArchiveInvoiceStringDateAndAmountResult
        End Function

        ''' <summary>
        ''' Task form of the all-text cancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelEArchiveInvoiceStringDateAndAmountAsync(ByVal request As CancelEArchiveInvoiceStringDateAndAmountRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateAndAmountResponse) Implements IntegrationServiceSoap.CancelEArchiveInvoiceStringDateAndAmountAsync
            Return MyBase.Channel.CancelEArchiveInvoiceStringDateAndAmountAsync(request)
        End Function

        ''' <summary>
        ''' Amount and date must already be formatted when passed. The result is at
        ''' .Body.CancelEArchiveInvoiceStringDateAndAmountResult.
        ''' </summary>
        Public Function CancelEArchiveInvoiceStringDateAndAmountAsync(ByVal Ticket As String, ByVal Value As String, ByVal [Type] As String, ByVal TotalAmount As String, ByVal CancelDate As String) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateAndAmountResponse)
            ' Same five text assignments as the blocking form.
            Dim inValue As CancelEArchiveInvoiceStringDateAndAmountRequest = New CancelEArchiveInvoiceStringDateAndAmountRequest()
            inValue.Body = New CancelEArchiveInvoiceStringDateAndAmountRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.Type = [Type]
            inValue.Body.TotalAmount = TotalAmount
            inValue.Body.CancelDate = CancelDate
            ' The channel task is returned directly, with no conversion and no awaiting.
            Return CType(Me, IntegrationServiceSoap).CancelEArchiveInvoiceStringDateAndAmountAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level text send of an invoice. The request's FileType and InvoiceRawData are
        ''' strings.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringInvoice(ByVal request As SendBase64StringInvoiceRequest) As SendBase64StringInvoiceResponse Implements IntegrationServiceSoap.SendBase64StringInvoice
            Return MyBase.Channel.SendBase64StringInvoice(request)
        End Function

        ''' <summary>
        ''' The text counterpart of SendInvoiceData. FileType and InvoiceRawData are strings sent as
        ''' given, and nothing here converts them to or from bytes. Returns EnvelopeStateResult.
        ''' </summary>
        Public Function SendBase64StringInvoice(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Six String fields. The shape is that of SendInvoiceData, with text in place of the
            ' enum and the byte array.
            Dim inValue As SendBase64StringInvoiceRequest = New SendBase64StringInvoiceRequest()
            inValue.Body = New SendBase64StringInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            ' FileType is not compared with the member names of the File enum, so a misspelled
            ' type is not caught here.
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, the same as the byte-array SendInvoiceData.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringInvoice(inValue).Body.SendBase64StringInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the text invoice send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringInvoiceAsync(ByVal request As SendBase64StringInvoiceRequest) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceResponse) Implements IntegrationServiceSoap.SendBase64StringInvoiceAsync
            Return MyBase.Channel.SendBase64StringInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Returns the whole response; read .Body.SendBase64StringInvoiceResult after awaiting.
        ''' </summary>
        Public Function SendBase64StringInvoiceAsync(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceResponse)
            ' Same six assignments as the blocking form.
            Dim inValue As SendBase64StringInvoiceRequest = New SendBase64StringInvoiceRequest()
            inValue.Body = New SendBase64StringInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns the pending task. Since only strings are held, the caller has nothing to
            ' keep unchanged meanwhile.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level text send with a template code.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringInvoiceWithTemplateCode(ByVal request As SendBase64StringInvoiceWithTemplateCodeRequest) As SendBase64StringInvoiceWithTemplateCodeResponse Implements IntegrationServiceSoap.SendBase64StringInvoiceWithTemplateCode
            Return MyBase.Channel.SendBase64StringInvoiceWithTemplateCode(request)
        End Function

        ''' <summary>
        ''' SendBase64StringInvoice plus a TemplateCode. No argument is encoded or checked here.
        ''' </summary>
        Public Function SendBase64StringInvoiceWithTemplateCode(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String, ByVal TemplateCode As String) As EnvelopeStateResult
            ' Seven String fields: the six of SendBase64StringInvoice plus TemplateCode.
            Dim inValue As SendBase64StringInvoiceWithTemplateCodeRequest = New SendBase64StringInvoiceWithTemplateCodeRequest()
            inValue.Body = New SendBase64StringInvoiceWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' TemplateCode is added last and forwarded unchecked.
            inValue.Body.TemplateCode = TemplateCode
            ' Returns EnvelopeStateResult, matching the other invoice sends.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringInvoiceWithTemplateCode(inValue).Body.SendBase64StringInvoiceWithTemplateCodeResult
        End Function

        ''' <summary>
        ''' Task form; the request is forwarded unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendBase64StringInvoiceWithTemplateCodeAsync(ByVal request As SendBase64StringInvoiceWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceWithTemplateCodeResponse) Implements IntegrationServiceSoap.SendBase64StringInvoiceWithTemplateCodeAsync
            Return MyBase.Channel.SendBase64StringInvoiceWithTemplateCodeAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.SendBase64StringInvoiceWithTemplateCodeResult once the task
        ''' completes.
        ''' </summary>
        Public Function SendBase64StringInvoiceWithTemplateCodeAsync(ByVal Ticket As String, ByVal FileType As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String, ByVal TemplateCode As String) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceWithTemplateCodeResponse)
            ' Built exactly as in the blocking template form.
            Dim inValue As SendBase64StringInvoiceWithTemplateCodeRequest = New SendBase64StringInvoiceWithTemplateCodeRequest()
            inValue.Body = New SendBase64StringInvoiceWithTemplateCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            inValue.Body.TemplateCode = TemplateCode
            ' Returned without awaiting. Once the operation timeout passes, the task faults with a
            ' TimeoutException, which shows when it is awaited.
            Return CType(Me, IntegrationServiceSoap).SendBase64StringInvoiceWithTemplateCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level XML send. The request carries bytes and no file type.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendXmlInvoice(ByVal request As SendXmlInvoiceRequest) As SendXmlInvoiceResponse Implements IntegrationServiceSoap.SendXmlInvoice
            Return MyBase.Channel.SendXmlInvoice(request)
        End Function

        ''' <summary>
        ''' Has no FileType parameter, unlike SendInvoiceData; the content is raw bytes, encoded as
        ''' base64 on the wire.
        ''' </summary>
        Public Function SendXmlInvoice(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Five body fields, because this body has no FileType.
            Dim inValue As SendXmlInvoiceRequest = New SendXmlInvoiceRequest()
            inValue.Body = New SendXmlInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            ' The bytes are assigned by reference. A 1,200-byte document becomes 1,600 base64
            ' characters in the message.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, like the other invoice sends.
            Return CType(Me, IntegrationServiceSoap).SendXmlInvoice(inValue).Body.SendXmlInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the XML send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendXmlInvoiceAsync(ByVal request As SendXmlInvoiceRequest) As System.Threading.Tasks.Task(Of SendXmlInvoiceResponse) Implements IntegrationServiceSoap.SendXmlInvoiceAsync
            Return MyBase.Channel.SendXmlInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The body references the caller's array. Leave it unchanged until the task ends, then
        ''' read .Body.SendXmlInvoiceResult.
        ''' </summary>
        Public Function SendXmlInvoiceAsync(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of SendXmlInvoiceResponse)
            ' Same five assignments as the blocking XML send.
            Dim inValue As SendXmlInvoiceRequest = New SendXmlInvoiceRequest()
            inValue.Body = New SendXmlInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' The task holds the request, and with it the caller's array, until it finishes.
            Return CType(Me, IntegrationServiceSoap).SendXmlInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level UBL send. Its request has the same shape as SendXmlInvoice's but goes to a
        ''' different operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendUBLInvoice(ByVal request As SendUBLInvoiceRequest) As SendUBLInvoiceResponse Implements IntegrationServiceSoap.SendUBLInvoice
            Return MyBase.Channel.SendUBLInvoice(request)
        End Function

        ''' <summary>
        ''' Same parameters as SendXmlInvoice; the two differ only in the operation called. Bytes
        ''' are passed unencoded.
        ''' </summary>
        Public Function SendUBLInvoice(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Five fields, with the same names and order as in SendXmlInvoice.
            Dim inValue As SendUBLInvoiceRequest = New SendUBLInvoiceRequest()
            inValue.Body = New SendUBLInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            ' The array is not copied. In this blocking form it is free for reuse once the method
            ' returns.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, so callers can route it to the same handling as
            ' SendXmlInvoice.
            Return CType(Me, IntegrationServiceSoap).SendUBLInvoice(inValue).Body.SendUBLInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the UBL send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendUBLInvoiceAsync(ByVal request As SendUBLInvoiceRequest) As System.Threading.Tasks.Task(Of SendUBLInvoiceResponse) Implements IntegrationServiceSoap.SendUBLInvoiceAsync
            Return MyBase.Channel.SendUBLInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' InvoiceRawData is not copied, so keep it intact while the task runs. The result is at
        ''' .Body.SendUBLInvoiceResult.
        ''' </summary>
        Public Function SendUBLInvoiceAsync(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of SendUBLInvoiceResponse)
            ' Built exactly as in the blocking UBL send.
            Dim inValue As SendUBLInvoiceRequest = New SendUBLInvoiceRequest()
            inValue.Body = New SendUBLInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returned as is; nothing here observes the outcome of the task.
            Return CType(Me, IntegrationServiceSoap).SendUBLInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level outgoing archive upload with text content.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveOutgoing(ByVal request As UploadFromArchiveOutgoingRequest) As UploadFromArchiveOutgoingResponse Implements IntegrationServiceSoap.UploadFromArchiveOutgoing
            Return MyBase.Channel.UploadFromArchiveOutgoing(request)
        End Function

        ''' <summary>
        ''' InvoiceRawData is a String here, while the UBL variant below takes bytes, so the two are
        ''' not interchangeable. No MapCode is sent.
        ''' </summary>
        Public Function UploadFromArchiveOutgoing(ByVal Ticket As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Four body fields; this body has neither MapCode nor FileType.
            Dim inValue As UploadFromArchiveOutgoingRequest = New UploadFromArchiveOutgoingRequest()
            inValue.Body = New UploadFromArchiveOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            ' The text is forwarded without encoding or decoding, so it must already be in the
            ' form the service takes.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, like the send operations.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveOutgoing(inValue).Body.UploadFromArchiveOutgoingResult
        End Function

        ''' <summary>
        ''' Task form of the outgoing text upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveOutgoingAsync(ByVal request As UploadFromArchiveOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveOutgoingResponse) Implements IntegrationServiceSoap.UploadFromArchiveOutgoingAsync
            Return MyBase.Channel.UploadFromArchiveOutgoingAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.UploadFromArchiveOutgoingResult after awaiting.
        ''' </summary>
        Public Function UploadFromArchiveOutgoingAsync(ByVal Ticket As String, ByVal InvoiceRawData As String, ByVal CorporateCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of UploadFromArchiveOutgoingResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As UploadFromArchiveOutgoingRequest = New UploadFromArchiveOutgoingRequest()
            inValue.Body = New UploadFromArchiveOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returned unawaited; the request holds only strings.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveOutgoingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level outgoing UBL upload; this request carries bytes.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveUBLOutgoing(ByVal request As UploadFromArchiveUBLOutgoingRequest) As UploadFromArchiveUBLOutgoingResponse Implements IntegrationServiceSoap.UploadFromArchiveUBLOutgoing
            Return MyBase.Channel.UploadFromArchiveUBLOutgoing(request)
        End Function

        ''' <summary>
        ''' InvoiceRawData is a byte array, unlike UploadFromArchiveOutgoing. It is serialized as
        ''' base64.
        ''' </summary>
        Public Function UploadFromArchiveUBLOutgoing(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult
            ' Four body fields, with InvoiceRawData as a byte array here.
            Dim inValue As UploadFromArchiveUBLOutgoingRequest = New UploadFromArchiveUBLOutgoingRequest()
            inValue.Body = New UploadFromArchiveUBLOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            ' A 300-byte array takes 400 base64 characters on the wire.
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns EnvelopeStateResult, as the text upload does.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveUBLOutgoing(inValue).Body.UploadFromArchiveUBLOutgoingResult
        End Function

        ''' <summary>
        ''' Task form of the outgoing UBL upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveUBLOutgoingAsync(ByVal request As UploadFromArchiveUBLOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLOutgoingResponse) Implements IntegrationServiceSoap.UploadFromArchiveUBLOutgoingAsync
            Return MyBase.Channel.UploadFromArchiveUBLOutgoingAsync(request)
        End Function

        ''' <summary>
        ''' The array is held by reference until sending completes. The result is at
        ''' .Body.UploadFromArchiveUBLOutgoingResult.
        ''' </summary>
        Public Function UploadFromArchiveUBLOutgoingAsync(ByVal Ticket As String, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLOutgoingResponse)
            ' Built as in the blocking form.
            Dim inValue As UploadFromArchiveUBLOutgoingRequest = New UploadFromArchiveUBLOutgoingRequest()
            inValue.Body = New UploadFromArchiveUBLOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveUBLOutgoingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level envelope upload; the request's Envelope is text.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveEnvelopeOutgoing(ByVal request As UploadFromArchiveEnvelopeOutgoingRequest) As UploadFromArchiveEnvelopeOutgoingResponse Implements IntegrationServiceSoap.UploadFromArchiveEnvelopeOutgoing
            Return MyBase.Channel.UploadFromArchiveEnvelopeOutgoing(request)
        End Function

        ''' <summary>
        ''' Takes a whole Envelope as text with no receiver, map or file type. The string is sent as
        ''' given.
        ''' </summary>
        Public Function UploadFromArchiveEnvelopeOutgoing(ByVal Ticket As String, ByVal Envelope As String, ByVal CorporateCode As String) As EnvelopeStateResult
            ' Only three body fields: the ticket, the envelope text and the corporate code.
            Dim inValue As UploadFromArchiveEnvelopeOutgoingRequest = New UploadFromArchiveEnvelopeOutgoingRequest()
            inValue.Body = New UploadFromArchiveEnvelopeOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            ' The envelope text is neither parsed nor checked for well-formed XML here.
            inValue.Body.Envelope = Envelope
            inValue.Body.CorporateCode = CorporateCode
            ' Returns EnvelopeStateResult, the same type as the other archive uploads.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveEnvelopeOutgoing(inValue).Body.UploadFromArchiveEnvelopeOutgoingResult
        End Function

        ''' <summary>
        ''' Task form of the outgoing envelope upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveEnvelopeOutgoingAsync(ByVal request As UploadFromArchiveEnvelopeOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeOutgoingResponse) Implements IntegrationServiceSoap.UploadFromArchiveEnvelopeOutgoingAsync
            Return MyBase.Channel.UploadFromArchiveEnvelopeOutgoingAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.UploadFromArchiveEnvelopeOutgoingResult after awaiting.
        ''' </summary>
        Public Function UploadFromArchiveEnvelopeOutgoingAsync(ByVal Ticket As String, ByVal Envelope As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeOutgoingResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As UploadFromArchiveEnvelopeOutgoingRequest = New UploadFromArchiveEnvelopeOutgoingRequest()
            inValue.Body = New UploadFromArchiveEnvelopeOutgoingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Envelope = Envelope
            inValue.Body.CorporateCode = CorporateCode
            ' Returned without awaiting; there is no cancellation path on this side.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveEnvelopeOutgoingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level incoming archive upload with text data and an instance identifier.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveIncoming(ByVal request As UploadFromArchiveIncomingRequest) As UploadFromArchiveIncomingResponse Implements IntegrationServiceSoap.UploadFromArchiveIncoming
            Return MyBase.Channel.UploadFromArchiveIncoming(request)
        End Function

        ''' <summary>
        ''' data is text, not bytes. instanceidentifier is passed unchanged and not checked for
        ''' format.
        ''' </summary>
        Public Function UploadFromArchiveIncoming(ByVal Ticket As String, ByVal data As String, ByVal instanceidentifier As String, ByVal CorporateCode As String) As EnvelopeStateResult
            ' Four fields. The content field here is named data, in lower case, where the send
            ' calls use InvoiceRawData.
            Dim inValue As UploadFromArchiveIncomingRequest = New UploadFromArchiveIncomingRequest()
            inValue.Body = New UploadFromArchiveIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            ' data is text and is forwarded as is.
            inValue.Body.data = data
            ' instanceidentifier is copied unchanged. CheckEnvelopeState also takes an
            ' InstanceIdentifier string, but nothing here links the two values.
            inValue.Body.instanceidentifier = instanceidentifier
            inValue.Body.CorporateCode = CorporateCode
            ' Returns EnvelopeStateResult like the outgoing uploads.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveIncoming(inValue).Body.UploadFromArchiveIncomingResult
        End Function

        ''' <summary>
        ''' Task form of the incoming upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveIncomingAsync(ByVal request As UploadFromArchiveIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveIncomingResponse) Implements IntegrationServiceSoap.UploadFromArchiveIncomingAsync
            Return MyBase.Channel.UploadFromArchiveIncomingAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.UploadFromArchiveIncomingResult.
        ''' </summary>
        Public Function UploadFromArchiveIncomingAsync(ByVal Ticket As String, ByVal data As String, ByVal instanceidentifier As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of UploadFromArchiveIncomingResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As UploadFromArchiveIncomingRequest = New UploadFromArchiveIncomingRequest()
            inValue.Body = New UploadFromArchiveIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.data = data
            inValue.Body.instanceidentifier = instanceidentifier
            inValue.Body.CorporateCode = CorporateCode
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveIncomingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level incoming UBL upload; Ubl is text here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveUBLIncoming(ByVal request As UploadFromArchiveUBLIncomingRequest) As UploadFromArchiveUBLIncomingResponse Implements IntegrationServiceSoap.UploadFromArchiveUBLIncoming
            Return MyBase.Channel.UploadFromArchiveUBLIncoming(request)
        End Function

        ''' <summary>
        ''' Ubl is a String here, while the outgoing UBL upload takes bytes. instanceidentifier goes
        ''' out unchanged.
        ''' </summary>
        Public Function UploadFromArchiveUBLIncoming(ByVal Ticket As String, ByVal Ubl As String, ByVal instanceidentifier As String, ByVal CorporateCode As String) As EnvelopeStateResult
            ' Four fields: the ticket, the Ubl text, the instance identifier and the corporate
            ' code.
            Dim inValue As UploadFromArchiveUBLIncomingRequest = New UploadFromArchiveUBLIncomingRequest()
            inValue.Body = New UploadFromArchiveUBLIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            ' The UBL text is forwarded with no encoding step.
            inValue.Body.Ubl = Ubl
            inValue.Body.instanceidentifier = instanceidentifier
            inValue.Body.CorporateCode = CorporateCode
            ' Returns EnvelopeStateResult, like UploadFromArchiveIncoming.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveUBLIncoming(inValue).Body.UploadFromArchiveUBLIncomingResult
        End Function

        ''' <summary>
        ''' Task form of the incoming UBL upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveUBLIncomingAsync(ByVal request As UploadFromArchiveUBLIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLIncomingResponse) Implements IntegrationServiceSoap.UploadFromArchiveUBLIncomingAsync
            Return MyBase.Channel.UploadFromArchiveUBLIncomingAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.UploadFromArchiveUBLIncomingResult after the task completes.
        ''' </summary>
        Public Function UploadFromArchiveUBLIncomingAsync(ByVal Ticket As String, ByVal Ubl As String, ByVal instanceidentifier As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLIncomingResponse)
            ' Built as in the blocking form.
            Dim inValue As UploadFromArchiveUBLIncomingRequest = New UploadFromArchiveUBLIncomingRequest()
            inValue.Body = New UploadFromArchiveUBLIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Ubl = Ubl
            inValue.Body.instanceidentifier = instanceidentifier
            inValue.Body.CorporateCode = CorporateCode
            ' Not awaited here; a fault surfaces wherever the task is awaited.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveUBLIncomingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level incoming envelope upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveEnvelopeIncoming(ByVal request As UploadFromArchiveEnvelopeIncomingRequest) As UploadFromArchiveEnvelopeIncomingResponse Implements IntegrationServiceSoap.UploadFromArchiveEnvelopeIncoming
            Return MyBase.Channel.UploadFromArchiveEnvelopeIncoming(request)
        End Function

        ''' <summary>
        ''' The incoming counterpart of UploadFromArchiveEnvelopeOutgoing, with the same three text
        ''' arguments.
        ''' </summary>
        Public Function UploadFromArchiveEnvelopeIncoming(ByVal Ticket As String, ByVal Envelope As String, ByVal CorporateCode As String) As EnvelopeStateResult
            ' Three fields, matching the outgoing envelope upload.
            Dim inValue As UploadFromArchiveEnvelopeIncomingRequest = New UploadFromArchiveEnvelopeIncomingRequest()
            inValue.Body = New UploadFromArchiveEnvelopeIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            ' The envelope text passes through unparsed.
            inValue.Body.Envelope = Envelope
            inValue.Body.CorporateCode = CorporateCode
            ' Returns EnvelopeStateResult, the same type as the outgoing envelope upload.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveEnvelopeIncoming(inValue).Body.UploadFromArchiveEnvelopeIncomingResult
        End Function

        ''' <summary>
        ''' Task form of the incoming envelope upload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function UploadFromArchiveEnvelopeIncomingAsync(ByVal request As UploadFromArchiveEnvelopeIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeIncomingResponse) Implements IntegrationServiceSoap.UploadFromArchiveEnvelopeIncomingAsync
            Return MyBase.Channel.UploadFromArchiveEnvelopeIncomingAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.UploadFromArchiveEnvelopeIncomingResult.
        ''' </summary>
        Public Function UploadFromArchiveEnvelopeIncomingAsync(ByVal Ticket As String, ByVal Envelope As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeIncomingResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As UploadFromArchiveEnvelopeIncomingRequest = New UploadFromArchiveEnvelopeIncomingRequest()
            inValue.Body = New UploadFromArchiveEnvelopeIncomingRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Envelope = Envelope
            inValue.Body.CorporateCode = CorporateCode
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).UploadFromArchiveEnvelopeIncomingAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level cumulative send. Its response result is an array rather than a single
        ''' object.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendCumulativeInvoiceData(ByVal request As SendCumulativeInvoiceDataRequest) As SendCumulativeInvoiceDataResponse Implements IntegrationServiceSoap.SendCumulativeInvoiceData
            Return MyBase.Channel.SendCumulativeInvoiceData(request)
        End Function

        ''' <summary>
        ''' Returns an array of EnvelopeStateResult rather than a single result. Check every
        ''' element, and allow for an array that is empty or Nothing, before treating the send as
        ''' done.
        ''' </summary>
        Public Function SendCumulativeInvoiceData(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As EnvelopeStateResult()
            ' The body has the same six fields as SendInvoiceData; only the operation and the
            ' shape of the result differ.
            Dim inValue As SendCumulativeInvoiceDataRequest = New SendCumulativeInvoiceDataRequest()
            inValue.Body = New SendCumulativeInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' Returns the array itself, not a copy. Its length is whatever the reply held, so a
            ' loop over it has to handle zero entries.
            Return CType(Me, IntegrationServiceSoap).SendCumulativeInvoiceData(inValue).Body.SendCumulativeInvoiceDataResult
        End Function

        ''' <summary>
        ''' Task form of the cumulative send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendCumulativeInvoiceDataAsync(ByVal request As SendCumulativeInvoiceDataRequest) As System.Threading.Tasks.Task(Of SendCumulativeInvoiceDataResponse) Implements IntegrationServiceSoap.SendCumulativeInvoiceDataAsync
            Return MyBase.Channel.SendCumulativeInvoiceDataAsync(request)
        End Function

        ''' <summary>
        ''' The array is referenced, not copied. After awaiting,
        ''' .Body.SendCumulativeInvoiceDataResult is an array that may hold several entries or none.
        ''' </summary>
        Public Function SendCumulativeInvoiceDataAsync(ByVal Ticket As String, ByVal FileType As Global.P_POS.eFaturaServis.File, ByVal InvoiceRawData() As Byte, ByVal CorporateCode As String, ByVal MapCode As String, ByVal ReceiverPostboxName As String) As System.Threading.Tasks.Task(Of SendCumulativeInvoiceDataResponse)
            ' Same six assignments as the blocking cumulative send.
            Dim inValue As SendCumulativeInvoiceDataRequest = New SendCumulativeInvoiceDataRequest()
            inValue.Body = New SendCumulativeInvoiceDataRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileType = FileType
            inValue.Body.InvoiceRawData = InvoiceRawData
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.MapCode = MapCode
            inValue.Body.ReceiverPostboxName = ReceiverPostboxName
            ' The result of the task is the response wrapper, and the array sits inside its Body.
            Return CType(Me, IntegrationServiceSoap).SendCumulativeInvoiceDataAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level status check. Besides the ticket, the request carries two strings.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckGibStatus(ByVal request As CheckGibStatusRequest) As CheckGibStatusResponse Implements IntegrationServiceSoap.CheckGibStatus
            Return MyBase.Channel.CheckGibStatus(request)
        End Function

        ''' <summary>
        ''' Guid is a String despite its name and is not parsed here, so any text reaches the
        ''' service. GuidType is free text as well.
        ''' </summary>
        Public Function CheckGibStatus(ByVal Ticket As String, ByVal Guid As String, ByVal GuidType As String) As GibStatusResult
            ' Three body fields: Ticket, Guid and GuidType.
            Dim inValue As CheckGibStatusRequest = New CheckGibStatusRequest()
            inValue.Body = New CheckGibStatusRequestBody()
            inValue.Body.Ticket = Ticket
            ' Inside this method the name Guid means the String parameter, so System.Guid would
            ' have to be written with its namespace here.
            inValue.Body.Guid = Guid
            inValue.Body.GuidType = GuidType
            ' Returns GibStatusResult, a type no other operation here returns.
            Return CType(Me, IntegrationServiceSoap).CheckGibStatus(inValue).Body.CheckGibStatusResult
        End Function

        ''' <summary>
        ''' Task form of the status check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckGibStatusAsync(ByVal request As CheckGibStatusRequest) As System.Threading.Tasks.Task(Of CheckGibStatusResponse) Implements IntegrationServiceSoap.CheckGibStatusAsync
            Return MyBase.Channel.CheckGibStatusAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CheckGibStatusResult after awaiting.
        ''' </summary>
        Public Function CheckGibStatusAsync(ByVal Ticket As String, ByVal Guid As String, ByVal GuidType As String) As System.Threading.Tasks.Task(Of CheckGibStatusResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As CheckGibStatusRequest = New CheckGibStatusRequest()
            inValue.Body = New CheckGibStatusRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Guid = Guid
            inValue.Body.GuidType = GuidType
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).CheckGibStatusAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for sender list updates over a Date range.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceSenderListUpdates(ByVal request As GetEInvoiceSenderListUpdatesRequest) As GetEInvoiceSenderListUpdatesResponse Implements IntegrationServiceSoap.GetEInvoiceSenderListUpdates
            Return MyBase.Channel.GetEInvoiceSenderListUpdates(request)
        End Function

        ''' <summary>
        ''' StartDate and EndDate are not compared here, so an inverted range is sent unchanged.
        ''' Their wire form follows each Date's Kind, as described for CancelEArchiveInvoice.
        ''' </summary>
        Public Function GetEInvoiceSenderListUpdates(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As EInvoiceCustomerListUpdateResult
            ' Three body fields: the ticket and two Dates.
            Dim inValue As GetEInvoiceSenderListUpdatesRequest = New GetEInvoiceSenderListUpdatesRequest()
            inValue.Body = New GetEInvoiceSenderListUpdatesRequestBody()
            inValue.Body.Ticket = Ticket
            ' A Date passed as Nothing becomes Date.MinValue and is then sent as the start of the
            ' range like any other value.
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns EInvoiceCustomerListUpdateResult, the same type as the receiver list query,
            ' so both can share parsing code.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceSenderListUpdates(inValue).Body.GetEInvoiceSenderListUpdatesResult
        End Function

        ''' <summary>
        ''' Task form of the sender list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceSenderListUpdatesAsync(ByVal request As GetEInvoiceSenderListUpdatesRequest) As System.Threading.Tasks.Task(Of GetEInvoiceSenderListUpdatesResponse) Implements IntegrationServiceSoap.GetEInvoiceSenderListUpdatesAsync
            Return MyBase.Channel.GetEInvoiceSenderListUpdatesAsync(request)
        End Function

        ''' <summary>
        ''' Dates are value copies. The result is at .Body.GetEInvoiceSenderListUpdatesResult.
        ''' </summary>
        Public Function GetEInvoiceSenderListUpdatesAsync(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetEInvoiceSenderListUpdatesResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetEInvoiceSenderListUpdatesRequest = New GetEInvoiceSenderListUpdatesRequest()
            inValue.Body = New GetEInvoiceSenderListUpdatesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceSenderListUpdatesAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for receiver list updates.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceReceiverListUpdates(ByVal request As GetEInvoiceReceiverListUpdatesRequest) As GetEInvoiceReceiverListUpdatesResponse Implements IntegrationServiceSoap.GetEInvoiceReceiverListUpdates
            Return MyBase.Channel.GetEInvoiceReceiverListUpdates(request)
        End Function

        ''' <summary>
        ''' Same parameters and result type as the sender list call. Only the operation differs.
        ''' </summary>
        Public Function GetEInvoiceReceiverListUpdates(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As EInvoiceCustomerListUpdateResult
            ' Same three fields as the sender query, filled in the same order.
            Dim inValue As GetEInvoiceReceiverListUpdatesRequest = New GetEInvoiceReceiverListUpdatesRequest()
            inValue.Body = New GetEInvoiceReceiverListUpdatesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns EInvoiceCustomerListUpdateResult, as the sender query does.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceReceiverListUpdates(inValue).Body.GetEInvoiceReceiverListUpdatesResult
        End Function

        ''' <summary>
        ''' Task form of the receiver list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceReceiverListUpdatesAsync(ByVal request As GetEInvoiceReceiverListUpdatesRequest) As System.Threading.Tasks.Task(Of GetEInvoiceReceiverListUpdatesResponse) Implements IntegrationServiceSoap.GetEInvoiceReceiverListUpdatesAsync
            Return MyBase.Channel.GetEInvoiceReceiverListUpdatesAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEInvoiceReceiverListUpdatesResult after awaiting.
        ''' </summary>
        Public Function GetEInvoiceReceiverListUpdatesAsync(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetEInvoiceReceiverListUpdatesResponse)
            ' Built as in the blocking receiver query.
            Dim inValue As GetEInvoiceReceiverListUpdatesRequest = New GetEInvoiceReceiverListUpdatesRequest()
            inValue.Body = New GetEInvoiceReceiverListUpdatesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceReceiverListUpdatesAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level accept; the request holds a ticket and a UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function AcceptInvoice(ByVal request As AcceptInvoiceRequest) As AcceptInvoiceResponse Implements IntegrationServiceSoap.AcceptInvoice
            Return MyBase.Channel.AcceptInvoice(request)
        End Function

        ''' <summary>
        ''' Takes only the ticket and the UUID. Returns ResponseResult, the same type as the reject
        ''' calls.
        ''' </summary>
        Public Function AcceptInvoice(ByVal Ticket As String, ByVal UUID As String) As ResponseResult
            ' Only two body fields.
            Dim inValue As AcceptInvoiceRequest = New AcceptInvoiceRequest()
            inValue.Body = New AcceptInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            ' UUID passes through without a format check.
            inValue.Body.UUID = UUID
            ' Returns ResponseResult, so the results of accept and reject can share handling.
            Return CType(Me, IntegrationServiceSoap).AcceptInvoice(inValue).Body.AcceptInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the accept.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function AcceptInvoiceAsync(ByVal request As AcceptInvoiceRequest) As System.Threading.Tasks.Task(Of AcceptInvoiceResponse) Implements IntegrationServiceSoap.AcceptInvoiceAsync
            Return MyBase.Channel.AcceptInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.AcceptInvoiceResult.
        ''' </summary>
        Public Function AcceptInvoiceAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of AcceptInvoiceResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As AcceptInvoiceRequest = New AcceptInvoiceRequest()
            inValue.Body = New AcceptInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).AcceptInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level reject; the request adds a description to the UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function RejectInvoice(ByVal request As RejectInvoiceRequest) As RejectInvoiceResponse Implements IntegrationServiceSoap.RejectInvoice
            Return MyBase.Channel.RejectInvoice(request)
        End Function

        ''' <summary>
        ''' Description is free text, sent unchanged, including Nothing.
        ''' </summary>
        Public Function RejectInvoice(ByVal Ticket As String, ByVal UUID As String, ByVal Description As String) As ResponseResult
            ' Three fields: the ticket, the UUID and Description.
            Dim inValue As RejectInvoiceRequest = New RejectInvoiceRequest()
            inValue.Body = New RejectInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Description is neither trimmed nor length-checked here.
            inValue.Body.Description = Description
            ' Returns ResponseResult, as AcceptInvoice does.
            Return CType(Me, IntegrationServiceSoap).RejectInvoice(inValue).Body.RejectInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the reject.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function RejectInvoiceAsync(ByVal request As RejectInvoiceRequest) As System.Threading.Tasks.Task(Of RejectInvoiceResponse) Implements IntegrationServiceSoap.RejectInvoiceAsync
            Return MyBase.Channel.RejectInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.RejectInvoiceResult after the task completes.
        ''' </summary>
        Public Function RejectInvoiceAsync(ByVal Ticket As String, ByVal UUID As String, ByVal Description As String) As System.Threading.Tasks.Task(Of RejectInvoiceResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As RejectInvoiceRequest = New RejectInvoiceRequest()
            inValue.Body = New RejectInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.Description = Description
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).RejectInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level reject with a notify type.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function RejectInvoiceWithNotify(ByVal request As RejectInvoiceWithNotifyRequest) As RejectInvoiceWithNotifyResponse Implements IntegrationServiceSoap.RejectInvoiceWithNotify
            Return MyBase.Channel.RejectInvoiceWithNotify(request)
        End Function

        ''' <summary>
        ''' RejectInvoice plus NotifyType, which is a String with no check against any fixed set
        ''' here.
        ''' </summary>
        Public Function RejectInvoiceWithNotify(ByVal Ticket As String, ByVal UUID As String, ByVal Description As String, ByVal NotifyType As String) As ResponseResult
            ' Four fields: the three of RejectInvoice plus NotifyType.
            Dim inValue As RejectInvoiceWithNotifyRequest = New RejectInvoiceWithNotifyRequest()
            inValue.Body = New RejectInvoiceWithNotifyRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.Description = Description
            ' NotifyType goes out as typed, so an unknown value is not caught here.
            inValue.Body.NotifyType = NotifyType
            ' Returns ResponseResult like the plain reject.
            Return CType(Me, IntegrationServiceSoap).RejectInvoiceWithNotify(inValue).Body.RejectInvoiceWithNotifyResult
        End Function

        ''' <summary>
        ''' Task form of the notifying reject.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function RejectInvoiceWithNotifyAsync(ByVal request As RejectInvoiceWithNotifyRequest) As System.Threading.Tasks.Task(Of RejectInvoiceWithNotifyResponse) Implements IntegrationServiceSoap.RejectInvoiceWithNotifyAsync
            Return MyBase.Channel.RejectInvoiceWithNotifyAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.RejectInvoiceWithNotifyResult.
        ''' </summary>
        Public Function RejectInvoiceWithNotifyAsync(ByVal Ticket As String, ByVal UUID As String, ByVal Description As String, ByVal NotifyType As String) As System.Threading.Tasks.Task(Of RejectInvoiceWithNotifyResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As RejectInvoiceWithNotifyRequest = New RejectInvoiceWithNotifyRequest()
            inValue.Body = New RejectInvoiceWithNotifyRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.Description = Description
            inValue.Body.NotifyType = NotifyType
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).RejectInvoiceWithNotifyAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level state check by UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckInvoiceState(ByVal request As CheckInvoiceStateRequest) As CheckInvoiceStateResponse Implements IntegrationServiceSoap.CheckInvoiceState
            Return MyBase.Channel.CheckInvoiceState(request)
        End Function

        ''' <summary>
        ''' Looks the invoice up by UUID alone. CheckInvoiceStateWithReconciliationID returns the
        ''' same InvoiceStateResult type for a lookup by reconciliation id.
        ''' </summary>
        Public Function CheckInvoiceState(ByVal Ticket As String, ByVal UUID As String) As InvoiceStateResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As CheckInvoiceStateRequest = New CheckInvoiceStateRequest()
            inValue.Body = New CheckInvoiceStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceStateResult, the same type ReSendInvoice returns.
            Return CType(Me, IntegrationServiceSoap).CheckInvoiceState(inValue).Body.CheckInvoiceStateResult
        End Function

        ''' <summary>
        ''' Task form of the state check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckInvoiceStateAsync(ByVal request As CheckInvoiceStateRequest) As System.Threading.Tasks.Task(Of CheckInvoiceStateResponse) Implements IntegrationServiceSoap.CheckInvoiceStateAsync
            Return MyBase.Channel.CheckInvoiceStateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CheckInvoiceStateResult after awaiting.
        ''' </summary>
        Public Function CheckInvoiceStateAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of CheckInvoiceStateResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CheckInvoiceStateRequest = New CheckInvoiceStateRequest()
            inValue.Body = New CheckInvoiceStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).CheckInvoiceStateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level lookup by invoice id and direction.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceByInvoiceID(ByVal request As GetInvoiceByInvoiceIDRequest) As GetInvoiceByInvoiceIDResponse Implements IntegrationServiceSoap.GetInvoiceByInvoiceID
            Return MyBase.Channel.GetInvoiceByInvoiceID(request)
        End Function

        ''' <summary>
        ''' Direction is an enum. The result is an InvoicePackResult, a pack type, not the
        ''' InvoiceInfoResult that GetInvoice returns, so the two are read differently.
        ''' </summary>
        Public Function GetInvoiceByInvoiceID(ByVal Ticket As String, ByVal InvoiceID As String, ByVal Direction As Global.P_POS.eFaturaServis.Direction) As InvoicePackResult
            ' Three fields: the ticket, InvoiceID and Direction.
            Dim inValue As GetInvoiceByInvoiceIDRequest = New GetInvoiceByInvoiceIDRequest()
            inValue.Body = New GetInvoiceByInvoiceIDRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceID = InvoiceID
            ' The type is written with its Global path because the parameter shares the name
            ' Direction; inside the body, Direction means the parameter. Passing Nothing gives 0,
            ' whatever member, if any, has that value.
            inValue.Body.Direction = Direction
            ' Returns InvoicePackResult, the type the list queries also return.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceByInvoiceID(inValue).Body.GetInvoiceByInvoiceIDResult
        End Function

        ''' <summary>
        ''' Task form of the lookup by invoice id.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceByInvoiceIDAsync(ByVal request As GetInvoiceByInvoiceIDRequest) As System.Threading.Tasks.Task(Of GetInvoiceByInvoiceIDResponse) Implements IntegrationServiceSoap.GetInvoiceByInvoiceIDAsync
            Return MyBase.Channel.GetInvoiceByInvoiceIDAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceByInvoiceIDResult.
        ''' </summary>
        Public Function GetInvoiceByInvoiceIDAsync(ByVal Ticket As String, ByVal InvoiceID As String, ByVal Direction As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of GetInvoiceByInvoiceIDResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoiceByInvoiceIDRequest = New GetInvoiceByInvoiceIDRequest()
            inValue.Body = New GetInvoiceByInvoiceIDRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceID = InvoiceID
            inValue.Body.Direction = Direction
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceByInvoiceIDAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level lookup of an inbound invoice by UUID and map code.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInboundInvoiceByMapCode(ByVal request As GetInboundInvoiceByMapCodeRequest) As GetInboundInvoiceByMapCodeResponse Implements IntegrationServiceSoap.GetInboundInvoiceByMapCode
            Return MyBase.Channel.GetInboundInvoiceByMapCode(request)
        End Function

        ''' <summary>
        ''' Takes both UUID and MapCode. Returns InvoiceInfoResult.
        ''' </summary>
        Public Function GetInboundInvoiceByMapCode(ByVal Ticket As String, ByVal UUID As String, ByVal MapCode As String) As InvoiceInfoResult
            ' Three fields: the ticket, the UUID and MapCode.
            Dim inValue As GetInboundInvoiceByMapCodeRequest = New GetInboundInvoiceByMapCodeRequest()
            inValue.Body = New GetInboundInvoiceByMapCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.MapCode = MapCode
            ' Returns InvoiceInfoResult, as GetInvoice does.
            Return CType(Me, IntegrationServiceSoap).GetInboundInvoiceByMapCode(inValue).Body.GetInboundInvoiceByMapCodeResult
        End Function

        ''' <summary>
        ''' Task form of the map-code lookup.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInboundInvoiceByMapCodeAsync(ByVal request As GetInboundInvoiceByMapCodeRequest) As System.Threading.Tasks.Task(Of GetInboundInvoiceByMapCodeResponse) Implements IntegrationServiceSoap.GetInboundInvoiceByMapCodeAsync
            Return MyBase.Channel.GetInboundInvoiceByMapCodeAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInboundInvoiceByMapCodeResult after awaiting.
        ''' </summary>
        Public Function GetInboundInvoiceByMapCodeAsync(ByVal Ticket As String, ByVal UUID As String, ByVal MapCode As String) As System.Threading.Tasks.Task(Of GetInboundInvoiceByMapCodeResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInboundInvoiceByMapCodeRequest = New GetInboundInvoiceByMapCodeRequest()
            inValue.Body = New GetInboundInvoiceByMapCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.MapCode = MapCode
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetInboundInvoiceByMapCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive state check by invoice number.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEArchiveInvoiceState(ByVal request As CheckEArchiveInvoiceStateRequest) As CheckEArchiveInvoiceStateResponse Implements IntegrationServiceSoap.CheckEArchiveInvoiceState
            Return MyBase.Channel.CheckEArchiveInvoiceState(request)
        End Function

        ''' <summary>
        ''' InvoiceNumberType is a String that tells the service how to read InvoiceNumber. Its
        ''' accepted values are not checked here.
        ''' </summary>
        Public Function CheckEArchiveInvoiceState(ByVal Ticket As String, ByVal InvoiceNumber As String, ByVal InvoiceNumberType As String) As EArchiveInvoiceStateResult
            ' Three fields: the ticket, InvoiceNumber and InvoiceNumberType.
            Dim inValue As CheckEArchiveInvoiceStateRequest = New CheckEArchiveInvoiceStateRequest()
            inValue.Body = New CheckEArchiveInvoiceStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceNumber = InvoiceNumber
            ' The type string is not compared with any list here, so a mismatch between
            ' InvoiceNumber and InvoiceNumberType is left to the service.
            inValue.Body.InvoiceNumberType = InvoiceNumberType
            ' Returns EArchiveInvoiceStateResult, a type only this operation returns.
            Return CType(Me, IntegrationServiceSoap).CheckEArchiveInvoiceState(inValue).Body.CheckEArchiveInvoiceStateResult
        End Function

        ''' <summary>
        ''' Task form of the e-archive state check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEArchiveInvoiceStateAsync(ByVal request As CheckEArchiveInvoiceStateRequest) As System.Threading.Tasks.Task(Of CheckEArchiveInvoiceStateResponse) Implements IntegrationServiceSoap.CheckEArchiveInvoiceStateAsync
            Return MyBase.Channel.CheckEArchiveInvoiceStateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.CheckEArchiveInvoiceStateResult.
        ''' </summary>
        Public Function CheckEArchiveInvoiceStateAsync(ByVal Ticket As String, ByVal InvoiceNumber As String, ByVal InvoiceNumberType As String) As System.Threading.Tasks.Task(Of CheckEArchiveInvoiceStateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As CheckEArchiveInvoiceStateRequest = New CheckEArchiveInvoiceStateRequest()
            inValue.Body = New CheckEArchiveInvoiceStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceNumber = InvoiceNumber
            inValue.Body.InvoiceNumberType = InvoiceNumberType
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).CheckEArchiveInvoiceStateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level report state check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEArchiveReportState(ByVal request As CheckEArchiveReportStateRequest) As CheckEArchiveReportStateResponse Implements IntegrationServiceSoap.CheckEArchiveReportState
            Return MyBase.Channel.CheckEArchiveReportState(request)
        End Function

        ''' <summary>
        ''' Takes only the ticket and the report number.
        ''' </summary>
        Public Function CheckEArchiveReportState(ByVal Ticket As String, ByVal ReportNo As String) As EArchiveReportStateResult
            ' Two fields: the ticket and ReportNo.
            Dim inValue As CheckEArchiveReportStateRequest = New CheckEArchiveReportStateRequest()
            inValue.Body = New CheckEArchiveReportStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            ' Returns EArchiveReportStateResult, a type no other operation here returns.
            Return CType(Me, IntegrationServiceSoap).CheckEArchiveReportState(inValue).Body.CheckEArchiveReportStateResult
        End Function

        ''' <summary>
        ''' Task form of the report state check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEArchiveReportStateAsync(ByVal request As CheckEArchiveReportStateRequest) As System.Threading.Tasks.Task(Of CheckEArchiveReportStateResponse) Implements IntegrationServiceSoap.CheckEArchiveReportStateAsync
            Return MyBase.Channel.CheckEArchiveReportStateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CheckEArchiveReportStateResult.
        ''' </summary>
        Public Function CheckEArchiveReportStateAsync(ByVal Ticket As String, ByVal ReportNo As String) As System.Threading.Tasks.Task(Of CheckEArchiveReportStateResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CheckEArchiveReportStateRequest = New CheckEArchiveReportStateRequest()
            inValue.Body = New CheckEArchiveReportStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).CheckEArchiveReportStateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level delete of an e-archive invoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function DeleteEArchiveInvoice(ByVal request As DeleteEArchiveInvoiceRequest) As DeleteEArchiveInvoiceResponse Implements IntegrationServiceSoap.DeleteEArchiveInvoice
            Return MyBase.Channel.DeleteEArchiveInvoice(request)
        End Function

        ''' <summary>
        ''' Uses the same InvoiceNumber and InvoiceNumberType pair as CheckEArchiveInvoiceState.
        ''' Returns InvoiceInfoResult.
        ''' </summary>
        Public Function DeleteEArchiveInvoice(ByVal Ticket As String, ByVal InvoiceNumber As String, ByVal InvoiceNumberType As String) As InvoiceInfoResult
            ' Three fields, filled exactly as in CheckEArchiveInvoiceState.
            Dim inValue As DeleteEArchiveInvoiceRequest = New DeleteEArchiveInvoiceRequest()
            inValue.Body = New DeleteEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceNumber = InvoiceNumber
            inValue.Body.InvoiceNumberType = InvoiceNumberType
            ' Returns InvoiceInfoResult, the type the cancel calls also return.
            Return CType(Me, IntegrationServiceSoap).DeleteEArchiveInvoice(inValue).Body.DeleteEArchiveInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the delete.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function DeleteEArchiveInvoiceAsync(ByVal request As DeleteEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of DeleteEArchiveInvoiceResponse) Implements IntegrationServiceSoap.DeleteEArchiveInvoiceAsync
            Return MyBase.Channel.DeleteEArchiveInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.DeleteEArchiveInvoiceResult.
        ''' </summary>
        Public Function DeleteEArchiveInvoiceAsync(ByVal Ticket As String, ByVal InvoiceNumber As String, ByVal InvoiceNumberType As String) As System.Threading.Tasks.Task(Of DeleteEArchiveInvoiceResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As DeleteEArchiveInvoiceRequest = New DeleteEArchiveInvoiceRequest()
            inValue.Body = New DeleteEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InvoiceNumber = InvoiceNumber
            inValue.Body.InvoiceNumberType = InvoiceNumberType
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).DeleteEArchiveInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level report delete.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function DeleteEArchiveReport(ByVal request As DeleteEArchiveReportRequest) As DeleteEArchiveReportResponse Implements IntegrationServiceSoap.DeleteEArchiveReport
            Return MyBase.Channel.DeleteEArchiveReport(request)
        End Function

        ''' <summary>
        ''' Returns EArchiveReportResult, the same type GetEArchiveReport returns, so code reading
        ''' one can read the other.
        ''' </summary>
        Public Function DeleteEArchiveReport(ByVal Ticket As String, ByVal ReportNo As String) As EArchiveReportResult
            ' Two fields: the ticket and ReportNo.
            Dim inValue As DeleteEArchiveReportRequest = New DeleteEArchiveReportRequest()
            inValue.Body = New DeleteEArchiveReportRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            ' The result is handed back unchecked, Nothing included.
            Return CType(Me, IntegrationServiceSoap).DeleteEArchiveReport(inValue).Body.DeleteEArchiveReportResult
        End Function

        ''' <summary>
        ''' Task form of the report delete.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function DeleteEArchiveReportAsync(ByVal request As DeleteEArchiveReportRequest) As System.Threading.Tasks.Task(Of DeleteEArchiveReportResponse) Implements IntegrationServiceSoap.DeleteEArchiveReportAsync
            Return MyBase.Channel.DeleteEArchiveReportAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.DeleteEArchiveReportResult after awaiting.
        ''' </summary>
        Public Function DeleteEArchiveReportAsync(ByVal Ticket As String, ByVal ReportNo As String) As System.Threading.Tasks.Task(Of DeleteEArchiveReportResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As DeleteEArchiveReportRequest = New DeleteEArchiveReportRequest()
            inValue.Body = New DeleteEArchiveReportRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).DeleteEArchiveReportAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level state check by reconciliation id.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckInvoiceStateWithReconciliationID(ByVal request As CheckInvoiceStateWithReconciliationIDRequest) As CheckInvoiceStateWithReconciliationIDResponse Implements IntegrationServiceSoap.CheckInvoiceStateWithReconciliationID
            Return MyBase.Channel.CheckInvoiceStateWithReconciliationID(request)
        End Function

        ''' <summary>
        ''' ReconciliationId is text sent as given. GetNewInvoiceId also takes a reconciliation id
        ''' argument.
        ''' </summary>
        Public Function CheckInvoiceStateWithReconciliationID(ByVal Ticket As String, ByVal ReconciliationId As String) As InvoiceStateResult
            ' Two fields: the ticket and ReconciliationId.
            Dim inValue As CheckInvoiceStateWithReconciliationIDRequest = New CheckInvoiceStateWithReconciliationIDRequest()
            inValue.Body = New CheckInvoiceStateWithReconciliationIDRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReconciliationId = ReconciliationId
            ' Nothing here checks the returned state for Nothing before handing it back.
            Return CType(Me, IntegrationServiceSoap).CheckInvoiceStateWithReconciliationID(inValue).Body.CheckInvoiceStateWithReconciliationIDResult
        End Function

        ''' <summary>
        ''' Task form of the reconciliation check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckInvoiceStateWithReconciliationIDAsync(ByVal request As CheckInvoiceStateWithReconciliationIDRequest) As System.Threading.Tasks.Task(Of CheckInvoiceStateWithReconciliationIDResponse) Implements IntegrationServiceSoap.CheckInvoiceStateWithReconciliationIDAsync
            Return MyBase.Channel.CheckInvoiceStateWithReconciliationIDAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.CheckInvoiceStateWithReconciliationIDResult.
        ''' </summary>
        Public Function CheckInvoiceStateWithReconciliationIDAsync(ByVal Ticket As String, ByVal ReconciliationId As String) As System.Threading.Tasks.Task(Of CheckInvoiceStateWithReconciliationIDResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CheckInvoiceStateWithReconciliationIDRequest = New CheckInvoiceStateWithReconciliationIDRequest()
            inValue.Body = New CheckInvoiceStateWithReconciliationIDRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReconciliationId = ReconciliationId
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).CheckInvoiceStateWithReconciliationIDAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level envelope state check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEnvelopeState(ByVal request As CheckEnvelopeStateRequest) As CheckEnvelopeStateResponse Implements IntegrationServiceSoap.CheckEnvelopeState
            Return MyBase.Channel.CheckEnvelopeState(request)
        End Function

        ''' <summary>
        ''' InstanceIdentifier is a String with no format check here. Returns the same
        ''' EnvelopeStateResult type as the send calls.
        ''' </summary>
        Public Function CheckEnvelopeState(ByVal Ticket As String, ByVal InstanceIdentifier As String) As EnvelopeStateResult
            ' Two fields: the ticket and InstanceIdentifier.
            Dim inValue As CheckEnvelopeStateRequest = New CheckEnvelopeStateRequest()
            inValue.Body = New CheckEnvelopeStateRequestBody()
            inValue.Body.Ticket = Ticket
            ' The identifier is forwarded as typed; surrounding spaces are not trimmed.
            inValue.Body.InstanceIdentifier = InstanceIdentifier
            ' The result is the same kind of object the send calls return, so polling can reuse
            ' that handling.
            Return CType(Me, IntegrationServiceSoap).CheckEnvelopeState(inValue).Body.CheckEnvelopeStateResult
        End Function

        ''' <summary>
        ''' Task form of the envelope check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckEnvelopeStateAsync(ByVal request As CheckEnvelopeStateRequest) As System.Threading.Tasks.Task(Of CheckEnvelopeStateResponse) Implements IntegrationServiceSoap.CheckEnvelopeStateAsync
            Return MyBase.Channel.CheckEnvelopeStateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CheckEnvelopeStateResult after awaiting.
        ''' </summary>
        Public Function CheckEnvelopeStateAsync(ByVal Ticket As String, ByVal InstanceIdentifier As String) As System.Threading.Tasks.Task(Of CheckEnvelopeStateResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CheckEnvelopeStateRequest = New CheckEnvelopeStateRequest()
            inValue.Body = New CheckEnvelopeStateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.InstanceIdentifier = InstanceIdentifier
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).CheckEnvelopeStateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for available invoices with no date range.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoices(ByVal request As GetAvailableInvoicesRequest) As GetAvailableInvoicesResponse Implements IntegrationServiceSoap.GetAvailableInvoices
            Return MyBase.Channel.GetAvailableInvoices(request)
        End Function

        ''' <summary>
        ''' Has no date limit, so the reply holds whatever the service includes in one message. If
        ''' the binding keeps the default 65,536-byte receive limit, a large reply fails with a
        ''' quota error instead of arriving in part.
        ''' </summary>
        Public Function GetAvailableInvoices(ByVal Ticket As String, ByVal CorporateCode As String) As InvoicePackResult
            ' Two fields: the ticket and CorporateCode.
            Dim inValue As GetAvailableInvoicesRequest = New GetAvailableInvoicesRequest()
            inValue.Body = New GetAvailableInvoicesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' Returns InvoicePackResult; its contents are not inspected here.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoices(inValue).Body.GetAvailableInvoicesResult
        End Function

        ''' <summary>
        ''' Task form of the available-invoices query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoicesAsync(ByVal request As GetAvailableInvoicesRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesResponse) Implements IntegrationServiceSoap.GetAvailableInvoicesAsync
            Return MyBase.Channel.GetAvailableInvoicesAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetAvailableInvoicesResult.
        ''' </summary>
        Public Function GetAvailableInvoicesAsync(ByVal Ticket As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of GetAvailableInvoicesResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetAvailableInvoicesRequest = New GetAvailableInvoicesRequest()
            inValue.Body = New GetAvailableInvoicesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' Returned unawaited. A reply larger than the receive limit faults the task rather
            ' than completing it with part of the data.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoicesAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for available completed invoices.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableCompletedInvoices(ByVal request As GetAvailableCompletedInvoicesRequest) As GetAvailableCompletedInvoicesResponse Implements IntegrationServiceSoap.GetAvailableCompletedInvoices
            Return MyBase.Channel.GetAvailableCompletedInvoices(request)
        End Function

        ''' <summary>
        ''' Same arguments as GetAvailableInvoices. Only the operation differs.
        ''' </summary>
        Public Function GetAvailableCompletedInvoices(ByVal Ticket As String, ByVal CorporateCode As String) As InvoicePackResult
            ' Same two fields as GetAvailableInvoices.
            Dim inValue As GetAvailableCompletedInvoicesRequest = New GetAvailableCompletedInvoicesRequest()
            inValue.Body = New GetAvailableCompletedInvoicesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' Returns InvoicePackResult, the same type as GetAvailableInvoices.
            Return CType(Me, IntegrationServiceSoap).GetAvailableCompletedInvoices(inValue).Body.GetAvailableCompletedInvoicesResult
        End Function

        ''' <summary>
        ''' Task form of the completed-invoices query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableCompletedInvoicesAsync(ByVal request As GetAvailableCompletedInvoicesRequest) As System.Threading.Tasks.Task(Of GetAvailableCompletedInvoicesResponse) Implements IntegrationServiceSoap.GetAvailableCompletedInvoicesAsync
            Return MyBase.Channel.GetAvailableCompletedInvoicesAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetAvailableCompletedInvoicesResult.
        ''' </summary>
        Public Function GetAvailableCompletedInvoicesAsync(ByVal Ticket As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of GetAvailableCompletedInvoicesResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetAvailableCompletedInvoicesRequest = New GetAvailableCompletedInvoicesRequest()
            inValue.Body = New GetAvailableCompletedInvoicesRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetAvailableCompletedInvoicesAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level available-invoices query limited by a Date range.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoicesByDate(ByVal request As GetAvailableInvoicesByDateRequest) As GetAvailableInvoicesByDateResponse Implements IntegrationServiceSoap.GetAvailableInvoicesByDate
            Return MyBase.Channel.GetAvailableInvoicesByDate(request)
        End Function

        ''' <summary>
        ''' The range is not checked here. Each Date keeps its Kind, which decides whether an offset
        ''' is written.
        ''' </summary>
        Public Function GetAvailableInvoicesByDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Four fields: the ticket, the corporate code and two Dates.
            Dim inValue As GetAvailableInvoicesByDateRequest = New GetAvailableInvoicesByDateRequest()
            inValue.Body = New GetAvailableInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' A Date passed as Nothing arrives here as Date.MinValue and is sent as that value.
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult like the undated query.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoicesByDate(inValue).Body.GetAvailableInvoicesByDateResult
        End Function

        ''' <summary>
        ''' Task form of the dated query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoicesByDateAsync(ByVal request As GetAvailableInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesByDateResponse) Implements IntegrationServiceSoap.GetAvailableInvoicesByDateAsync
            Return MyBase.Channel.GetAvailableInvoicesByDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetAvailableInvoicesByDateResult.
        ''' </summary>
        Public Function GetAvailableInvoicesByDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetAvailableInvoicesByDateResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetAvailableInvoicesByDateRequest = New GetAvailableInvoicesByDateRequest()
            inValue.Body = New GetAvailableInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoicesByDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level available-invoices query, a separate operation from the ByDate one.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoicesWithDate(ByVal request As GetAvailableInvoicesWithDateRequest) As GetAvailableInvoicesWithDateResponse Implements IntegrationServiceSoap.GetAvailableInvoicesWithDate
            Return MyBase.Channel.GetAvailableInvoicesWithDate(request)
        End Function

        ''' <summary>
        ''' Same parameters as GetAvailableInvoicesByDate, but calls a separate operation, so the
        ''' two are not interchangeable.
        ''' </summary>
        Public Function GetAvailableInvoicesWithDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Same four fields as GetAvailableInvoicesByDate.
            Dim inValue As GetAvailableInvoicesWithDateRequest = New GetAvailableInvoicesWithDateRequest()
            inValue.Body = New GetAvailableInvoicesWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoicesWithDate(inValue).Body.GetAvailableInvoicesWithDateResult
        End Function

        ''' <summary>
        ''' Task form of the WithDate query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableInvoicesWithDateAsync(ByVal request As GetAvailableInvoicesWithDateRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesWithDateResponse) Implements IntegrationServiceSoap.GetAvailableInvoicesWithDateAsync
            Return MyBase.Channel.GetAvailableInvoicesWithDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetAvailableInvoicesWithDateResult after awaiting.
        ''' </summary>
        Public Function GetAvailableInvoicesWithDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetAvailableInvoicesWithDateResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetAvailableInvoicesWithDateRequest = New GetAvailableInvoicesWithDateRequest()
            inValue.Body = New GetAvailableInvoicesWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetAvailableInvoicesWithDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for incoming invoices by issue date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetIncomingInvoicesByIssueDate(ByVal request As GetIncomingInvoicesByIssueDateRequest) As GetIncomingInvoicesByIssueDateResponse Implements IntegrationServiceSoap.GetIncomingInvoicesByIssueDate
            Return MyBase.Channel.GetIncomingInvoicesByIssueDate(request)
        End Function

        ''' <summary>
        ''' Same shape as the other date-range queries. Neither date is checked or adjusted here.
        ''' </summary>
        Public Function GetIncomingInvoicesByIssueDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Four fields: the ticket, the corporate code, StartDate and EndDate.
            Dim inValue As GetIncomingInvoicesByIssueDateRequest = New GetIncomingInvoicesByIssueDateRequest()
            inValue.Body = New GetIncomingInvoicesByIssueDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult, like the other date-range queries.
            Return CType(Me, IntegrationServiceSoap).GetIncomingInvoicesByIssueDate(inValue).Body.GetIncomingInvoicesByIssueDateResult
        End Function

        ''' <summary>
        ''' Task form of the issue-date query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetIncomingInvoicesByIssueDateAsync(ByVal request As GetIncomingInvoicesByIssueDateRequest) As System.Threading.Tasks.Task(Of GetIncomingInvoicesByIssueDateResponse) Implements IntegrationServiceSoap.GetIncomingInvoicesByIssueDateAsync
            Return MyBase.Channel.GetIncomingInvoicesByIssueDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetIncomingInvoicesByIssueDateResult.
        ''' </summary>
        Public Function GetIncomingInvoicesByIssueDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetIncomingInvoicesByIssueDateResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetIncomingInvoicesByIssueDateRequest = New GetIncomingInvoicesByIssueDateRequest()
            inValue.Body = New GetIncomingInvoicesByIssueDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetIncomingInvoicesByIssueDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level report list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveReportList(ByVal request As GetEArchiveReportListRequest) As GetEArchiveReportListResponse Implements IntegrationServiceSoap.GetEArchiveReportList
            Return MyBase.Channel.GetEArchiveReportList(request)
        End Function

        ''' <summary>
        ''' Returns EArchiveReportPackResult, a pack of reports, rather than a single
        ''' EArchiveReportResult.
        ''' </summary>
        Public Function GetEArchiveReportList(ByVal Ticket As String, ByVal CorporateCode As String) As EArchiveReportPackResult
            ' Two fields: the ticket and CorporateCode.
            Dim inValue As GetEArchiveReportListRequest = New GetEArchiveReportListRequest()
            inValue.Body = New GetEArchiveReportListRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' The pack is returned as received; an empty pack is not treated specially here.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveReportList(inValue).Body.GetEArchiveReportListResult
        End Function

        ''' <summary>
        ''' Task form of the report list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveReportListAsync(ByVal request As GetEArchiveReportListRequest) As System.Threading.Tasks.Task(Of GetEArchiveReportListResponse) Implements IntegrationServiceSoap.GetEArchiveReportListAsync
            Return MyBase.Channel.GetEArchiveReportListAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEArchiveReportListResult.
        ''' </summary>
        Public Function GetEArchiveReportListAsync(ByVal Ticket As String, ByVal CorporateCode As String) As System.Threading.Tasks.Task(Of GetEArchiveReportListResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetEArchiveReportListRequest = New GetEArchiveReportListRequest()
            inValue.Body = New GetEArchiveReportListRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveReportListAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level fetch by UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoice(ByVal request As GetInvoiceRequest) As GetInvoiceResponse Implements IntegrationServiceSoap.GetInvoice
            Return MyBase.Channel.GetInvoice(request)
        End Function

        ''' <summary>
        ''' Fetch by UUID alone, with no direction. Returns InvoiceInfoResult.
        ''' </summary>
        Public Function GetInvoice(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As GetInvoiceRequest = New GetInvoiceRequest()
            inValue.Body = New GetInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult without checking it.
            Return CType(Me, IntegrationServiceSoap).GetInvoice(inValue).Body.GetInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of GetInvoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceAsync(ByVal request As GetInvoiceRequest) As System.Threading.Tasks.Task(Of GetInvoiceResponse) Implements IntegrationServiceSoap.GetInvoiceAsync
            Return MyBase.Channel.GetInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceResult.
        ''' </summary>
        Public Function GetInvoiceAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoiceResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoiceRequest = New GetInvoiceRequest()
            inValue.Body = New GetInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level fetch by UUID through a separate operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceAllDirection(ByVal request As GetInvoiceAllDirectionRequest) As GetInvoiceAllDirectionResponse Implements IntegrationServiceSoap.GetInvoiceAllDirection
            Return MyBase.Channel.GetInvoiceAllDirection(request)
        End Function

        ''' <summary>
        ''' Same arguments as GetInvoice, but a separate operation.
        ''' </summary>
        Public Function GetInvoiceAllDirection(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Same two fields as GetInvoice.
            Dim inValue As GetInvoiceAllDirectionRequest = New GetInvoiceAllDirectionRequest()
            inValue.Body = New GetInvoiceAllDirectionRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult, the same type as GetInvoice, so one reader serves both.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceAllDirection(inValue).Body.GetInvoiceAllDirectionResult
        End Function

        ''' <summary>
        ''' Task form of the all-direction fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceAllDirectionAsync(ByVal request As GetInvoiceAllDirectionRequest) As System.Threading.Tasks.Task(Of GetInvoiceAllDirectionResponse) Implements IntegrationServiceSoap.GetInvoiceAllDirectionAsync
            Return MyBase.Channel.GetInvoiceAllDirectionAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoiceAllDirectionResult after awaiting.
        ''' </summary>
        Public Function GetInvoiceAllDirectionAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoiceAllDirectionResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoiceAllDirectionRequest = New GetInvoiceAllDirectionRequest()
            inValue.Body = New GetInvoiceAllDirectionRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceAllDirectionAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level PDF fetch by UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDF(ByVal request As GetInvoicePDFRequest) As GetInvoicePDFResponse Implements IntegrationServiceSoap.GetInvoicePDF
            Return MyBase.Channel.GetInvoicePDF(request)
        End Function

        ''' <summary>
        ''' The document travels inside the reply. With the binding's default 65,536-byte receive
        ''' limit, a larger document fails with a quota error, so raise MaxReceivedMessageSize and
        ''' the reader quotas on the binding used.
        ''' </summary>
        Public Function GetInvoicePDF(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As GetInvoicePDFRequest = New GetInvoicePDFRequest()
            inValue.Body = New GetInvoicePDFRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' In this blocking form the calling thread waits for the whole reply, so a large
            ' document counts against the same operation timeout as any other call.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDF(inValue).Body.GetInvoicePDFResult
        End Function

        ''' <summary>
        ''' Task form of the PDF fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDFAsync(ByVal request As GetInvoicePDFRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFResponse) Implements IntegrationServiceSoap.GetInvoicePDFAsync
            Return MyBase.Channel.GetInvoicePDFAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoicePDFResult. The same receive limits apply.
        ''' </summary>
        Public Function GetInvoicePDFAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoicePDFResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoicePDFRequest = New GetInvoicePDFRequest()
            inValue.Body = New GetInvoicePDFRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDFAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level PDF fetch by invoice id and direction.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDFByInvoiceId(ByVal request As GetInvoicePDFByInvoiceIdRequest) As GetInvoicePDFByInvoiceIdResponse Implements IntegrationServiceSoap.GetInvoicePDFByInvoiceId
            Return MyBase.Channel.GetInvoicePDFByInvoiceId(request)
        End Function

        ''' <summary>
        ''' Looks up by InvoiceId and Direction rather than UUID. The reply size limits noted for
        ''' GetInvoicePDF apply here too.
        ''' </summary>
        Public Function GetInvoicePDFByInvoiceId(ByVal ticket As String, ByVal InvoiceId As String, ByVal Direction As Global.P_POS.eFaturaServis.Direction) As InvoiceInfoResult
            ' Three fields: ticket, InvoiceId and Direction.
            Dim inValue As GetInvoicePDFByInvoiceIdRequest = New GetInvoicePDFByInvoiceIdRequest()
            inValue.Body = New GetInvoicePDFByInvoiceIdRequestBody()
            ' Visual Basic names are case-insensitive, so ticket here and Ticket elsewhere reach
            ' the same member. The element name on the wire is fixed by the body class, not by
            ' this spelling.
            inValue.Body.ticket = ticket
            inValue.Body.InvoiceId = InvoiceId
            ' The Direction parameter is copied as an enum value; Nothing becomes 0.
            inValue.Body.Direction = Direction
            ' Returns InvoiceInfoResult, the same type as the UUID-based PDF fetch.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDFByInvoiceId(inValue).Body.GetInvoicePDFByInvoiceIdResult
        End Function

        ''' <summary>
        ''' Task form of the PDF fetch by invoice id.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDFByInvoiceIdAsync(ByVal request As GetInvoicePDFByInvoiceIdRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdResponse) Implements IntegrationServiceSoap.GetInvoicePDFByInvoiceIdAsync
            Return MyBase.Channel.GetInvoicePDFByInvoiceIdAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoicePDFByInvoiceIdResult after awaiting.
        ''' </summary>
        Public Function GetInvoicePDFByInvoiceIdAsync(ByVal ticket As String, ByVal InvoiceId As String, ByVal Direction As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoicePDFByInvoiceIdRequest = New GetInvoicePDFByInvoiceIdRequest()
            inValue.Body = New GetInvoicePDFByInvoiceIdRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.InvoiceId = InvoiceId
            inValue.Body.Direction = Direction
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDFByInvoiceIdAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level PDF fetch by invoice id with no direction.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDFByInvoiceIdWithoutDirection(ByVal request As GetInvoicePDFByInvoiceIdWithoutDirectionRequest) As GetInvoicePDFByInvoiceIdWithoutDirectionResponse Implements IntegrationServiceSoap.GetInvoicePDFByInvoiceIdWithoutDirection
            Return MyBase.Channel.GetInvoicePDFByInvoiceIdWithoutDirection(request)
        End Function

        ''' <summary>
        ''' Same as GetInvoicePDFByInvoiceId with no Direction argument.
        ''' </summary>
        Public Function GetInvoicePDFByInvoiceIdWithoutDirection(ByVal ticket As String, ByVal InvoiceId As String) As InvoiceInfoResult
            ' Two fields: ticket and InvoiceId.
            Dim inValue As GetInvoicePDFByInvoiceIdWithoutDirectionRequest = New GetInvoicePDFByInvoiceIdWithoutDirectionRequest()
            inValue.Body = New GetInvoicePDFByInvoiceIdWithoutDirectionRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.InvoiceId = InvoiceId
            ' Returns InvoiceInfoResult.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDFByInvoiceIdWithoutDirection(inValue).Body.GetInvoicePDFByInvoiceIdWithoutDirectionResult
        End Function

        ''' <summary>
        ''' Task form of the PDF fetch without direction.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoicePDFByInvoiceIdWithoutDirectionAsync(ByVal request As GetInvoicePDFByInvoiceIdWithoutDirectionRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdWithoutDirectionResponse) Implements IntegrationServiceSoap.GetInvoicePDFByInvoiceIdWithoutDirectionAsync
            Return MyBase.Channel.GetInvoicePDFByInvoiceIdWithoutDirectionAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoicePDFByInvoiceIdWithoutDirectionResult.
        ''' </summary>
        Public Function GetInvoicePDFByInvoiceIdWithoutDirectionAsync(ByVal ticket As String, ByVal InvoiceId As String) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdWithoutDirectionResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoicePDFByInvoiceIdWithoutDirectionRequest = New GetInvoicePDFByInvoiceIdWithoutDirectionRequest()
            inValue.Body = New GetInvoicePDFByInvoiceIdWithoutDirectionRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.InvoiceId = InvoiceId
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetInvoicePDFByInvoiceIdWithoutDirectionAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level image fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceImage(ByVal request As GetInvoiceImageRequest) As GetInvoiceImageResponse Implements IntegrationServiceSoap.GetInvoiceImage
            Return MyBase.Channel.GetInvoiceImage(request)
        End Function

        ''' <summary>
        ''' ImageFormat is a String, not checked against any set of formats here. Image replies are
        ''' subject to the same receive limits as PDFs.
        ''' </summary>
        Public Function GetInvoiceImage(ByVal Ticket As String, ByVal UUID As String, ByVal ImageFormat As String) As InvoiceInfoResult
            ' Three fields: the ticket, the UUID and ImageFormat.
            Dim inValue As GetInvoiceImageRequest = New GetInvoiceImageRequest()
            inValue.Body = New GetInvoiceImageRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' ImageFormat goes out as typed; letter case is not normalized.
            inValue.Body.ImageFormat = ImageFormat
            ' Returns InvoiceInfoResult, the type the PDF and HTML fetches also return.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceImage(inValue).Body.GetInvoiceImageResult
        End Function

        ''' <summary>
        ''' Task form of the image fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceImageAsync(ByVal request As GetInvoiceImageRequest) As System.Threading.Tasks.Task(Of GetInvoiceImageResponse) Implements IntegrationServiceSoap.GetInvoiceImageAsync
            Return MyBase.Channel.GetInvoiceImageAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoiceImageResult.
        ''' </summary>
        Public Function GetInvoiceImageAsync(ByVal Ticket As String, ByVal UUID As String, ByVal ImageFormat As String) As System.Threading.Tasks.Task(Of GetInvoiceImageResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoiceImageRequest = New GetInvoiceImageRequest()
            inValue.Body = New GetInvoiceImageRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.ImageFormat = ImageFormat
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceImageAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level template fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceTemplate(ByVal request As GetInvoiceTemplateRequest) As GetInvoiceTemplateResponse Implements IntegrationServiceSoap.GetInvoiceTemplate
            Return MyBase.Channel.GetInvoiceTemplate(request)
        End Function

        ''' <summary>
        ''' InvoiceType is a plain Integer with no range check. Returns CorporateTemplateResult.
        ''' </summary>
        Public Function GetInvoiceTemplate(ByVal Ticket As String, ByVal TemplateCode As String, ByVal InvoiceType As Integer) As CorporateTemplateResult
            ' Three fields: the ticket, TemplateCode and the Integer InvoiceType.
            Dim inValue As GetInvoiceTemplateRequest = New GetInvoiceTemplateRequest()
            inValue.Body = New GetInvoiceTemplateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TemplateCode = TemplateCode
            ' Passing Nothing for InvoiceType gives 0, which is sent as 0; a negative number also
            ' passes.
            inValue.Body.InvoiceType = InvoiceType
            ' Returns CorporateTemplateResult, a type only this operation returns.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceTemplate(inValue).Body.GetInvoiceTemplateResult
        End Function

        ''' <summary>
        ''' Task form of the template fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceTemplateAsync(ByVal request As GetInvoiceTemplateRequest) As System.Threading.Tasks.Task(Of GetInvoiceTemplateResponse) Implements IntegrationServiceSoap.GetInvoiceTemplateAsync
            Return MyBase.Channel.GetInvoiceTemplateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceTemplateResult.
        ''' </summary>
        Public Function GetInvoiceTemplateAsync(ByVal Ticket As String, ByVal TemplateCode As String, ByVal InvoiceType As Integer) As System.Threading.Tasks.Task(Of GetInvoiceTemplateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoiceTemplateRequest = New GetInvoiceTemplateRequest()
            inValue.Body = New GetInvoiceTemplateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TemplateCode = TemplateCode
            inValue.Body.InvoiceType = InvoiceType
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceTemplateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive invoice fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoice(ByVal request As GetEArchiveInvoiceRequest) As GetEArchiveInvoiceResponse Implements IntegrationServiceSoap.GetEArchiveInvoice
            Return MyBase.Channel.GetEArchiveInvoice(request)
        End Function

        ''' <summary>
        ''' Value, ValueType and FileType are all free text sent unchanged. Returns a single
        ''' InvoiceInfoResult.
        ''' </summary>
        Public Function GetEArchiveInvoice(ByVal Ticket As String, ByVal Value As String, ByVal ValueType As String, ByVal FileType As String) As InvoiceInfoResult
            ' Four text fields: the ticket, Value, ValueType and FileType.
            Dim inValue As GetEArchiveInvoiceRequest = New GetEArchiveInvoiceRequest()
            inValue.Body = New GetEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.ValueType = ValueType
            inValue.Body.FileType = FileType
            ' Returns a single InvoiceInfoResult, unchecked.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoice(inValue).Body.GetEArchiveInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the e-archive fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoiceAsync(ByVal request As GetEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoiceResponse) Implements IntegrationServiceSoap.GetEArchiveInvoiceAsync
            Return MyBase.Channel.GetEArchiveInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEArchiveInvoiceResult after awaiting.
        ''' </summary>
        Public Function GetEArchiveInvoiceAsync(ByVal Ticket As String, ByVal Value As String, ByVal ValueType As String, ByVal FileType As String) As System.Threading.Tasks.Task(Of GetEArchiveInvoiceResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetEArchiveInvoiceRequest = New GetEArchiveInvoiceRequest()
            inValue.Body = New GetEArchiveInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.ValueType = ValueType
            inValue.Body.FileType = FileType
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level fetch of incoming e-archive invoices.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveIncomingInvoice(ByVal request As GetEArchiveIncomingInvoiceRequest) As GetEArchiveIncomingInvoiceResponse Implements IntegrationServiceSoap.GetEArchiveIncomingInvoice
            Return MyBase.Channel.GetEArchiveIncomingInvoice(request)
        End Function

        ''' <summary>
        ''' Same arguments as GetEArchiveInvoice, but returns an InvoicePackResult, so the result is
        ''' not read the same way.
        ''' </summary>
        Public Function GetEArchiveIncomingInvoice(ByVal Ticket As String, ByVal Value As String, ByVal ValueType As String, ByVal FileType As String) As InvoicePackResult
            ' Same four fields as GetEArchiveInvoice.
            Dim inValue As GetEArchiveIncomingInvoiceRequest = New GetEArchiveIncomingInvoiceRequest()
            inValue.Body = New GetEArchiveIncomingInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.ValueType = ValueType
            inValue.Body.FileType = FileType
            ' Returns InvoicePackResult, whose contents are left for the caller to read.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveIncomingInvoice(inValue).Body.GetEArchiveIncomingInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the incoming e-archive fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveIncomingInvoiceAsync(ByVal request As GetEArchiveIncomingInvoiceRequest) As System.Threading.Tasks.Task(Of GetEArchiveIncomingInvoiceResponse) Implements IntegrationServiceSoap.GetEArchiveIncomingInvoiceAsync
            Return MyBase.Channel.GetEArchiveIncomingInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetEArchiveIncomingInvoiceResult.
        ''' </summary>
        Public Function GetEArchiveIncomingInvoiceAsync(ByVal Ticket As String, ByVal Value As String, ByVal ValueType As String, ByVal FileType As String) As System.Threading.Tasks.Task(Of GetEArchiveIncomingInvoiceResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetEArchiveIncomingInvoiceRequest = New GetEArchiveIncomingInvoiceRequest()
            inValue.Body = New GetEArchiveIncomingInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.Value = Value
            inValue.Body.ValueType = ValueType
            inValue.Body.FileType = FileType
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveIncomingInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level report fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveReport(ByVal request As GetEArchiveReportRequest) As GetEArchiveReportResponse Implements IntegrationServiceSoap.GetEArchiveReport
            Return MyBase.Channel.GetEArchiveReport(request)
        End Function

        ''' <summary>
        ''' FileType is text here, not the File enum.
        ''' </summary>
        Public Function GetEArchiveReport(ByVal Ticket As String, ByVal ReportNo As String, ByVal FileType As String) As EArchiveReportResult
            ' Three fields: the ticket, ReportNo and FileType.
            Dim inValue As GetEArchiveReportRequest = New GetEArchiveReportRequest()
            inValue.Body = New GetEArchiveReportRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            inValue.Body.FileType = FileType
            ' Returns EArchiveReportResult, the same type DeleteEArchiveReport returns.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveReport(inValue).Body.GetEArchiveReportResult
        End Function

        ''' <summary>
        ''' Task form of the report fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveReportAsync(ByVal request As GetEArchiveReportRequest) As System.Threading.Tasks.Task(Of GetEArchiveReportResponse) Implements IntegrationServiceSoap.GetEArchiveReportAsync
            Return MyBase.Channel.GetEArchiveReportAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEArchiveReportResult.
        ''' </summary>
        Public Function GetEArchiveReportAsync(ByVal Ticket As String, ByVal ReportNo As String, ByVal FileType As String) As System.Threading.Tasks.Task(Of GetEArchiveReportResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetEArchiveReportRequest = New GetEArchiveReportRequest()
            inValue.Body = New GetEArchiveReportRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.ReportNo = ReportNo
            inValue.Body.FileType = FileType
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveReportAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level XML fetch by UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceXML(ByVal request As GetInvoiceXMLRequest) As GetInvoiceXMLResponse Implements IntegrationServiceSoap.GetInvoiceXML
            Return MyBase.Channel.GetInvoiceXML(request)
        End Function

        ''' <summary>
        ''' Fetch by UUID only. Returns InvoiceInfoResult.
        ''' </summary>
        Public Function GetInvoiceXML(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As GetInvoiceXMLRequest = New GetInvoiceXMLRequest()
            inValue.Body = New GetInvoiceXMLRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult unchecked.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceXML(inValue).Body.GetInvoiceXMLResult
        End Function

        ''' <summary>
        ''' Task form of the XML fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceXMLAsync(ByVal request As GetInvoiceXMLRequest) As System.Threading.Tasks.Task(Of GetInvoiceXMLResponse) Implements IntegrationServiceSoap.GetInvoiceXMLAsync
            Return MyBase.Channel.GetInvoiceXMLAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceXMLResult.
        ''' </summary>
        Public Function GetInvoiceXMLAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoiceXMLResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoiceXMLRequest = New GetInvoiceXMLRequest()
            inValue.Body = New GetInvoiceXMLRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceXMLAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level XML fetch through a separate operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceXMLWithOutFlag(ByVal request As GetInvoiceXMLWithOutFlagRequest) As GetInvoiceXMLWithOutFlagResponse Implements IntegrationServiceSoap.GetInvoiceXMLWithOutFlag
            Return MyBase.Channel.GetInvoiceXMLWithOutFlag(request)
        End Function

        ''' <summary>
        ''' Same arguments as GetInvoiceXML, but a separate operation on the service.
        ''' </summary>
        Public Function GetInvoiceXMLWithOutFlag(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Same two fields as GetInvoiceXML.
            Dim inValue As GetInvoiceXMLWithOutFlagRequest = New GetInvoiceXMLWithOutFlagRequest()
            inValue.Body = New GetInvoiceXMLWithOutFlagRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult, as GetInvoiceXML does.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceXMLWithOutFlag(inValue).Body.GetInvoiceXMLWithOutFlagResult
        End Function

        ''' <summary>
        ''' Task form of this XML fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceXMLWithOutFlagAsync(ByVal request As GetInvoiceXMLWithOutFlagRequest) As System.Threading.Tasks.Task(Of GetInvoiceXMLWithOutFlagResponse) Implements IntegrationServiceSoap.GetInvoiceXMLWithOutFlagAsync
            Return MyBase.Channel.GetInvoiceXMLWithOutFlagAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoiceXMLWithOutFlagResult after awaiting.
        ''' </summary>
        Public Function GetInvoiceXMLWithOutFlagAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoiceXMLWithOutFlagResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoiceXMLWithOutFlagRequest = New GetInvoiceXMLWithOutFlagRequest()
            inValue.Body = New GetInvoiceXMLWithOutFlagRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceXMLWithOutFlagAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level fetch by UUID through a separate operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceWithOutFlag(ByVal request As GetInvoiceWithOutFlagRequest) As GetInvoiceWithOutFlagResponse Implements IntegrationServiceSoap.GetInvoiceWithOutFlag
            Return MyBase.Channel.GetInvoiceWithOutFlag(request)
        End Function

        ''' <summary>
        ''' Same arguments as GetInvoice, but a separate operation.
        ''' </summary>
        Public Function GetInvoiceWithOutFlag(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As GetInvoiceWithOutFlagRequest = New GetInvoiceWithOutFlagRequest()
            inValue.Body = New GetInvoiceWithOutFlagRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult, as GetInvoice does.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceWithOutFlag(inValue).Body.GetInvoiceWithOutFlagResult
        End Function

        ''' <summary>
        ''' Task form of this fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceWithOutFlagAsync(ByVal request As GetInvoiceWithOutFlagRequest) As System.Threading.Tasks.Task(Of GetInvoiceWithOutFlagResponse) Implements IntegrationServiceSoap.GetInvoiceWithOutFlagAsync
            Return MyBase.Channel.GetInvoiceWithOutFlagAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceWithOutFlagResult.
        ''' </summary>
        Public Function GetInvoiceWithOutFlagAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of GetInvoiceWithOutFlagResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetInvoiceWithOutFlagRequest = New GetInvoiceWithOutFlagRequest()
            inValue.Body = New GetInvoiceWithOutFlagRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceWithOutFlagAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level tax id list check from a file.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckTaxIdListFromExcelFile(ByVal request As CheckTaxIdListFromExcelFileRequest) As CheckTaxIdListFromExcelFileResponse Implements IntegrationServiceSoap.CheckTaxIdListFromExcelFile
            Return MyBase.Channel.CheckTaxIdListFromExcelFile(request)
        End Function

        ''' <summary>
        ''' FileData is raw bytes and becomes base64 on the wire. FileName goes alongside it as
        ''' given.
        ''' </summary>
        Public Function CheckTaxIdListFromExcelFile(ByVal Ticket As String, ByVal FileData() As Byte, ByVal FileName As String) As EInvoiceCustomerListResult
            ' Three fields: the ticket, the file bytes and the file name.
            Dim inValue As CheckTaxIdListFromExcelFileRequest = New CheckTaxIdListFromExcelFileRequest()
            inValue.Body = New CheckTaxIdListFromExcelFileRequestBody()
            inValue.Body.Ticket = Ticket
            ' Assigned by reference. A 30,000-byte file takes 40,000 base64 characters in the
            ' message.
            inValue.Body.FileData = FileData
            ' FileName is forwarded as given; nothing here compares it with the content of
            ' FileData.
            inValue.Body.FileName = FileName
            ' Returns EInvoiceCustomerListResult, the type the other tax id checks also return.
            Return CType(Me, IntegrationServiceSoap).CheckTaxIdListFromExcelFile(inValue).Body.CheckTaxIdListFromExcelFileResult
        End Function

        ''' <summary>
        ''' Task form of the file check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckTaxIdListFromExcelFileAsync(ByVal request As CheckTaxIdListFromExcelFileRequest) As System.Threading.Tasks.Task(Of CheckTaxIdListFromExcelFileResponse) Implements IntegrationServiceSoap.CheckTaxIdListFromExcelFileAsync
            Return MyBase.Channel.CheckTaxIdListFromExcelFileAsync(request)
        End Function

        ''' <summary>
        ''' The array is referenced, not copied; keep it unchanged until the task ends. Read
        ''' .Body.CheckTaxIdListFromExcelFileResult.
        ''' </summary>
        Public Function CheckTaxIdListFromExcelFileAsync(ByVal Ticket As String, ByVal FileData() As Byte, ByVal FileName As String) As System.Threading.Tasks.Task(Of CheckTaxIdListFromExcelFileResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As CheckTaxIdListFromExcelFileRequest = New CheckTaxIdListFromExcelFileRequest()
            inValue.Body = New CheckTaxIdListFromExcelFileRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.FileData = FileData
            inValue.Body.FileName = FileName
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).CheckTaxIdListFromExcelFileAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level check of a single tax or personal id.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckCustomerTaxId(ByVal request As CheckCustomerTaxIdRequest) As CheckCustomerTaxIdResponse Implements IntegrationServiceSoap.CheckCustomerTaxId
            Return MyBase.Channel.CheckCustomerTaxId(request)
        End Function

        ''' <summary>
        ''' TaxIdOrPersonalId is a String. Nothing here checks its length or digits.
        ''' </summary>
        Public Function CheckCustomerTaxId(ByVal Ticket As String, ByVal TaxIdOrPersonalId As String) As EInvoiceCustomerListResult
            ' Two fields: the ticket and TaxIdOrPersonalId.
            Dim inValue As CheckCustomerTaxIdRequest = New CheckCustomerTaxIdRequest()
            inValue.Body = New CheckCustomerTaxIdRequestBody()
            inValue.Body.Ticket = Ticket
            ' Surrounding spaces in the id are not trimmed here.
            inValue.Body.TaxIdOrPersonalId = TaxIdOrPersonalId
            ' Returns EInvoiceCustomerListResult.
            Return CType(Me, IntegrationServiceSoap).CheckCustomerTaxId(inValue).Body.CheckCustomerTaxIdResult
        End Function

        ''' <summary>
        ''' Task form of the single id check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckCustomerTaxIdAsync(ByVal request As CheckCustomerTaxIdRequest) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdResponse) Implements IntegrationServiceSoap.CheckCustomerTaxIdAsync
            Return MyBase.Channel.CheckCustomerTaxIdAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.CheckCustomerTaxIdResult.
        ''' </summary>
        Public Function CheckCustomerTaxIdAsync(ByVal Ticket As String, ByVal TaxIdOrPersonalId As String) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CheckCustomerTaxIdRequest = New CheckCustomerTaxIdRequest()
            inValue.Body = New CheckCustomerTaxIdRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TaxIdOrPersonalId = TaxIdOrPersonalId
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).CheckCustomerTaxIdAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level id check on a given date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckCustomerTaxIdbyDate(ByVal request As CheckCustomerTaxIdbyDateRequest) As CheckCustomerTaxIdbyDateResponse Implements IntegrationServiceSoap.CheckCustomerTaxIdbyDate
            Return MyBase.Channel.CheckCustomerTaxIdbyDate(request)
        End Function

        ''' <summary>
        ''' issueDate is a Date whose Kind decides the offset written on the wire.
        ''' </summary>
        Public Function CheckCustomerTaxIdbyDate(ByVal Ticket As String, ByVal TaxIdOrPersonalId As String, ByVal issueDate As Date) As EInvoiceCustomerListResult
            ' Three fields: the ticket, the id and issueDate.
            Dim inValue As CheckCustomerTaxIdbyDateRequest = New CheckCustomerTaxIdbyDateRequest()
            inValue.Body = New CheckCustomerTaxIdbyDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TaxIdOrPersonalId = TaxIdOrPersonalId
            ' A Date passed as Nothing becomes Date.MinValue and is sent as such.
            inValue.Body.issueDate = issueDate
            ' Returns EInvoiceCustomerListResult, as the undated check does.
            Return CType(Me, IntegrationServiceSoap).CheckCustomerTaxIdbyDate(inValue).Body.CheckCustomerTaxIdbyDateResult
        End Function

        ''' <summary>
        ''' Task form of the dated id check.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CheckCustomerTaxIdbyDateAsync(ByVal request As CheckCustomerTaxIdbyDateRequest) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdbyDateResponse) Implements IntegrationServiceSoap.CheckCustomerTaxIdbyDateAsync
            Return MyBase.Channel.CheckCustomerTaxIdbyDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CheckCustomerTaxIdbyDateResult after awaiting.
        ''' </summary>
        Public Function CheckCustomerTaxIdbyDateAsync(ByVal Ticket As String, ByVal TaxIdOrPersonalId As String, ByVal issueDate As Date) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdbyDateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As CheckCustomerTaxIdbyDateRequest = New CheckCustomerTaxIdbyDateRequest()
            inValue.Body = New CheckCustomerTaxIdbyDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TaxIdOrPersonalId = TaxIdOrPersonalId
            inValue.Body.issueDate = issueDate
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).CheckCustomerTaxIdbyDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level tax id list query from a start Date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetTaxIdListbyDate(ByVal request As GetTaxIdListbyDateRequest) As GetTaxIdListbyDateResponse Implements IntegrationServiceSoap.GetTaxIdListbyDate
            Return MyBase.Channel.GetTaxIdListbyDate(request)
        End Function

        ''' <summary>
        ''' Takes a Date, while GetEInvoiceCustomerListByDate takes its StartDate as a String.
        ''' </summary>
        Public Function GetTaxIdListbyDate(ByVal Ticket As String, ByVal StartDate As Date) As EInvoiceCustomerListResult
            ' Two fields: the ticket and StartDate.
            Dim inValue As GetTaxIdListbyDateRequest = New GetTaxIdListbyDateRequest()
            inValue.Body = New GetTaxIdListbyDateRequestBody()
            inValue.Body.Ticket = Ticket
            ' The serializer formats StartDate according to its Kind; nothing here converts it to
            ' local time or UTC.
            inValue.Body.StartDate = StartDate
            ' Returns EInvoiceCustomerListResult.
            Return CType(Me, IntegrationServiceSoap).GetTaxIdListbyDate(inValue).Body.GetTaxIdListbyDateResult
        End Function

        ''' <summary>
        ''' Task form of the list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetTaxIdListbyDateAsync(ByVal request As GetTaxIdListbyDateRequest) As System.Threading.Tasks.Task(Of GetTaxIdListbyDateResponse) Implements IntegrationServiceSoap.GetTaxIdListbyDateAsync
            Return MyBase.Channel.GetTaxIdListbyDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetTaxIdListbyDateResult.
        ''' </summary>
        Public Function GetTaxIdListbyDateAsync(ByVal Ticket As String, ByVal StartDate As Date) As System.Threading.Tasks.Task(Of GetTaxIdListbyDateResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetTaxIdListbyDateRequest = New GetTaxIdListbyDateRequest()
            inValue.Body = New GetTaxIdListbyDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetTaxIdListbyDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level customer list query with a text start date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceCustomerListByDate(ByVal request As GetEInvoiceCustomerListByDateRequest) As GetEInvoiceCustomerListByDateResponse Implements IntegrationServiceSoap.GetEInvoiceCustomerListByDate
            Return MyBase.Channel.GetEInvoiceCustomerListByDate(request)
        End Function

        ''' <summary>
        ''' StartDate is text here and is sent verbatim, so its format is the caller's job, unlike
        ''' the Date parameter of GetTaxIdListbyDate.
        ''' </summary>
        Public Function GetEInvoiceCustomerListByDate(ByVal Ticket As String, ByVal StartDate As String) As EInvoiceCustomerListResult
            ' Two fields: the ticket and the StartDate text.
            Dim inValue As GetEInvoiceCustomerListByDateRequest = New GetEInvoiceCustomerListByDateRequest()
            inValue.Body = New GetEInvoiceCustomerListByDateRequestBody()
            inValue.Body.Ticket = Ticket
            ' An empty string is forwarded as empty; no parsing happens.
            inValue.Body.StartDate = StartDate
            ' Returns EInvoiceCustomerListResult, the same type as GetTaxIdListbyDate.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceCustomerListByDate(inValue).Body.GetEInvoiceCustomerListByDateResult
        End Function

        ''' <summary>
        ''' Task form of the text-date list query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEInvoiceCustomerListByDateAsync(ByVal request As GetEInvoiceCustomerListByDateRequest) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerListByDateResponse) Implements IntegrationServiceSoap.GetEInvoiceCustomerListByDateAsync
            Return MyBase.Channel.GetEInvoiceCustomerListByDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEInvoiceCustomerListByDateResult.
        ''' </summary>
        Public Function GetEInvoiceCustomerListByDateAsync(ByVal Ticket As String, ByVal StartDate As String) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerListByDateResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetEInvoiceCustomerListByDateRequest = New GetEInvoiceCustomerListByDateRequest()
            inValue.Body = New GetEInvoiceCustomerListByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceCustomerListByDateAsync(inValue)
        End Function

        ''' <summary>
        ''' The interface member GetEInvoiceCustomerFullList is implemented under this prefixed
        ''' name. On the class itself, the name GetEInvoiceCustomerFullList therefore means only the
        ''' ticket overload below. Code that needs the request and response messages must call this
        ''' prefixed name or use an IntegrationServiceSoap reference. The contract binding comes
        ''' from the Implements clause, not from the method name.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function eFaturaServis_IntegrationServiceSoap_GetEInvoiceCustomerFullList(ByVal request As GetEInvoiceCustomerFullListRequest) As GetEInvoiceCustomerFullListResponse Implements IntegrationServiceSoap.GetEInvoiceCustomerFullList
            ' Hands the request to the channel's GetEInvoiceCustomerFullList. The prefixed member
            ' name does not change which operation is called.
            Return MyBase.Channel.GetEInvoiceCustomerFullList(request)
        End Function

        ''' <summary>
        ''' Takes only a ticket. Its result type, EInvoiceCustomerFullListResult, is returned by no
        ''' other operation here.
        ''' </summary>
        Public Function GetEInvoiceCustomerFullList(ByVal Ticket As String) As EInvoiceCustomerFullListResult
            ' A fresh request whose body has a single field.
            Dim inValue As GetEInvoiceCustomerFullListRequest = New GetEInvoiceCustomerFullListRequest()
            inValue.Body = New GetEInvoiceCustomerFullListRequestBody()
            inValue.Body.Ticket = Ticket
            ' Going through the interface is the only route from here to the request-message
            ' member. Me.GetEInvoiceCustomerFullList takes a String and would not accept the
            ' request object.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceCustomerFullList(inValue).Body.GetEInvoiceCustomerFullListResult
        End Function

        ''' <summary>
        ''' Named like the blocking form above. The interface's GetEInvoiceCustomerFullListAsync is
        ''' reached under this prefixed name, while the plain class name belongs to the ticket
        ''' overload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function eFaturaServis_IntegrationServiceSoap_GetEInvoiceCustomerFullListAsync(ByVal request As GetEInvoiceCustomerFullListRequest) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerFullListResponse) Implements IntegrationServiceSoap.GetEInvoiceCustomerFullListAsync
            ' Forwards the request to the channel's Task member and returns the response wrapper
            ' whole.
            Return MyBase.Channel.GetEInvoiceCustomerFullListAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetEInvoiceCustomerFullListResult after awaiting.
        ''' </summary>
        Public Function GetEInvoiceCustomerFullListAsync(ByVal Ticket As String) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerFullListResponse)
            ' Built like the blocking form, with only Ticket set.
            Dim inValue As GetEInvoiceCustomerFullListRequest = New GetEInvoiceCustomerFullListRequest()
            inValue.Body = New GetEInvoiceCustomerFullListRequestBody()
            inValue.Body.Ticket = Ticket
            ' This must go through the interface for the same reason as the blocking form; the
            ' class member of this name takes a String.
            Return CType(Me, IntegrationServiceSoap).GetEInvoiceCustomerFullListAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level login. The request holds CorporateCode, LoginName and Password and no
        ''' ticket.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetFormsAuthenticationTicket(ByVal request As GetFormsAuthenticationTicketRequest) As GetFormsAuthenticationTicketResponse Implements IntegrationServiceSoap.GetFormsAuthenticationTicket
            Return MyBase.Channel.GetFormsAuthenticationTicket(request)
        End Function

        ''' <summary>
        ''' The only operation here that returns a bare String. The returned ticket is the first
        ''' argument of every other call except LogServerStatus. The password travels in the message
        ''' body, so its protection on the wire depends only on the binding configured for this
        ''' client.
        ''' </summary>
        Public Function GetFormsAuthenticationTicket(ByVal CorporateCode As String, ByVal LoginName As String, ByVal Password As String) As String
            ' Three fields, none of them a ticket.
            Dim inValue As GetFormsAuthenticationTicketRequest = New GetFormsAuthenticationTicketRequest()
            inValue.Body = New GetFormsAuthenticationTicketRequestBody()
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.LoginName = LoginName
            ' The password is placed into the body as a plain String and is neither hashed nor
            ' altered here.
            inValue.Body.Password = Password
            ' Returns the ticket String itself, Nothing included if the body holds none. Nothing
            ' here stores it, so the caller must keep it for the later calls.
            Return CType(Me, IntegrationServiceSoap).GetFormsAuthenticationTicket(inValue).Body.GetFormsAuthenticationTicketResult
        End Function

        ''' <summary>
        ''' Task form of the login.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetFormsAuthenticationTicketAsync(ByVal request As GetFormsAuthenticationTicketRequest) As System.Threading.Tasks.Task(Of GetFormsAuthenticationTicketResponse) Implements IntegrationServiceSoap.GetFormsAuthenticationTicketAsync
            Return MyBase.Channel.GetFormsAuthenticationTicketAsync(request)
        End Function

        ''' <summary>
        ''' The ticket is at .Body.GetFormsAuthenticationTicketResult after the task completes.
        ''' </summary>
        Public Function GetFormsAuthenticationTicketAsync(ByVal CorporateCode As String, ByVal LoginName As String, ByVal Password As String) As System.Threading.Tasks.Task(Of GetFormsAuthenticationTicketResponse)
            ' Same three assignments as the blocking login.
            Dim inValue As GetFormsAuthenticationTicketRequest = New GetFormsAuthenticationTicketRequest()
            inValue.Body = New GetFormsAuthenticationTicketRequestBody()
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.LoginName = LoginName
            inValue.Body.Password = Password
            ' Returned unawaited; no ticket exists until the task completes.
            Return CType(Me, IntegrationServiceSoap).GetFormsAuthenticationTicketAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level cancel by UUID.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelInvoice(ByVal request As CancelInvoiceRequest) As CancelInvoiceResponse Implements IntegrationServiceSoap.CancelInvoice
            Return MyBase.Channel.CancelInvoice(request)
        End Function

        ''' <summary>
        ''' Cancels by UUID alone, unlike the e-archive cancel calls, which take an amount and a
        ''' date.
        ''' </summary>
        Public Function CancelInvoice(ByVal Ticket As String, ByVal UUID As String) As InvoiceInfoResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As CancelInvoiceRequest = New CancelInvoiceRequest()
            inValue.Body = New CancelInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceInfoResult, the same type as the e-archive cancels.
            Return CType(Me, IntegrationServiceSoap).CancelInvoice(inValue).Body.CancelInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the cancel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function CancelInvoiceAsync(ByVal request As CancelInvoiceRequest) As System.Threading.Tasks.Task(Of CancelInvoiceResponse) Implements IntegrationServiceSoap.CancelInvoiceAsync
            Return MyBase.Channel.CancelInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.CancelInvoiceResult.
        ''' </summary>
        Public Function CancelInvoiceAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of CancelInvoiceResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As CancelInvoiceRequest = New CancelInvoiceRequest()
            inValue.Body = New CancelInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).CancelInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level resend by UUID without a payload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ReSendInvoice(ByVal request As ReSendInvoiceRequest) As ReSendInvoiceResponse Implements IntegrationServiceSoap.ReSendInvoice
            Return MyBase.Channel.ReSendInvoice(request)
        End Function

        ''' <summary>
        ''' Resends by UUID only, with no payload, and returns InvoiceStateResult rather than an
        ''' envelope state.
        ''' </summary>
        Public Function ReSendInvoice(ByVal Ticket As String, ByVal UUID As String) As InvoiceStateResult
            ' Two fields: the ticket and the UUID.
            Dim inValue As ReSendInvoiceRequest = New ReSendInvoiceRequest()
            inValue.Body = New ReSendInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returns InvoiceStateResult, the type CheckInvoiceState also returns.
            Return CType(Me, IntegrationServiceSoap).ReSendInvoice(inValue).Body.ReSendInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the UUID resend.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ReSendInvoiceAsync(ByVal request As ReSendInvoiceRequest) As System.Threading.Tasks.Task(Of ReSendInvoiceResponse) Implements IntegrationServiceSoap.ReSendInvoiceAsync
            Return MyBase.Channel.ReSendInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.ReSendInvoiceResult.
        ''' </summary>
        Public Function ReSendInvoiceAsync(ByVal Ticket As String, ByVal UUID As String) As System.Threading.Tasks.Task(Of ReSendInvoiceResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As ReSendInvoiceRequest = New ReSendInvoiceRequest()
            inValue.Body = New ReSendInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).ReSendInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' GetInvoiceSummary from the interface is implemented under this prefixed name. On the
        ''' class, GetInvoiceSummary means only the ticket overload, so request-message callers use
        ''' this name or an interface reference.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function eFaturaServis_IntegrationServiceSoap_GetInvoiceSummary(ByVal request As GetInvoiceSummaryRequest) As GetInvoiceSummaryResponse Implements IntegrationServiceSoap.GetInvoiceSummary
            ' Passes the request straight to the channel. The prefixed name only affects how the
            ' member is found on the class.
            Return MyBase.Channel.GetInvoiceSummary(request)
        End Function

        ''' <summary>
        ''' Takes only the ticket; no date range is applied here.
        ''' </summary>
        Public Function GetInvoiceSummary(ByVal Ticket As String) As InvoiceSummaryResult
            ' Only Ticket is set in this body.
            Dim inValue As GetInvoiceSummaryRequest = New GetInvoiceSummaryRequest()
            inValue.Body = New GetInvoiceSummaryRequestBody()
            inValue.Body.Ticket = Ticket
            ' The cast is required because Me.GetInvoiceSummary takes a String ticket, not the
            ' request message.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceSummary(inValue).Body.GetInvoiceSummaryResult
        End Function

        ''' <summary>
        ''' Prefixed for the same reason as the blocking GetInvoiceSummary. The class name
        ''' GetInvoiceSummaryAsync is the ticket overload.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function eFaturaServis_IntegrationServiceSoap_GetInvoiceSummaryAsync(ByVal request As GetInvoiceSummaryRequest) As System.Threading.Tasks.Task(Of GetInvoiceSummaryResponse) Implements IntegrationServiceSoap.GetInvoiceSummaryAsync
            ' The channel task is returned as is.
            Return MyBase.Channel.GetInvoiceSummaryAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoiceSummaryResult after awaiting.
        ''' </summary>
        Public Function GetInvoiceSummaryAsync(ByVal Ticket As String) As System.Threading.Tasks.Task(Of GetInvoiceSummaryResponse)
            ' Same single assignment as the blocking form.
            Dim inValue As GetInvoiceSummaryRequest = New GetInvoiceSummaryRequest()
            inValue.Body = New GetInvoiceSummaryRequestBody()
            inValue.Body.Ticket = Ticket
            ' This has to pass through the interface; the class member named
            ' GetInvoiceSummaryAsync accepts only the ticket string.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceSummaryAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level summary query over a Date range.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceSummaryWithDate(ByVal request As GetInvoiceSummaryWithDateRequest) As GetInvoiceSummaryWithDateResponse Implements IntegrationServiceSoap.GetInvoiceSummaryWithDate
            Return MyBase.Channel.GetInvoiceSummaryWithDate(request)
        End Function

        ''' <summary>
        ''' startDate and endDate are passed as given, with no order check.
        ''' </summary>
        Public Function GetInvoiceSummaryWithDate(ByVal Ticket As String, ByVal startDate As Date, ByVal endDate As Date) As InvoiceSummaryResult
            ' Three fields: the ticket, startDate and endDate.
            Dim inValue As GetInvoiceSummaryWithDateRequest = New GetInvoiceSummaryWithDateRequest()
            inValue.Body = New GetInvoiceSummaryWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.startDate = startDate
            ' endDate is copied as a value; its Kind is not adjusted to match startDate.
            inValue.Body.endDate = endDate
            ' Returns InvoiceSummaryResult, the same type as the undated summary.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceSummaryWithDate(inValue).Body.GetInvoiceSummaryWithDateResult
        End Function

        ''' <summary>
        ''' Task form of the dated summary.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceSummaryWithDateAsync(ByVal request As GetInvoiceSummaryWithDateRequest) As System.Threading.Tasks.Task(Of GetInvoiceSummaryWithDateResponse) Implements IntegrationServiceSoap.GetInvoiceSummaryWithDateAsync
            Return MyBase.Channel.GetInvoiceSummaryWithDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetInvoiceSummaryWithDateResult.
        ''' </summary>
        Public Function GetInvoiceSummaryWithDateAsync(ByVal Ticket As String, ByVal startDate As Date, ByVal endDate As Date) As System.Threading.Tasks.Task(Of GetInvoiceSummaryWithDateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoiceSummaryWithDateRequest = New GetInvoiceSummaryWithDateRequest()
            inValue.Body = New GetInvoiceSummaryWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.startDate = startDate
            inValue.Body.endDate = endDate
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceSummaryWithDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level customer difference query with XML text.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetCustomerDifferenceXml(ByVal request As GetCustomerDifferenceXmlRequest) As GetCustomerDifferenceXmlResponse Implements IntegrationServiceSoap.GetCustomerDifferenceXml
            Return MyBase.Channel.GetCustomerDifferenceXml(request)
        End Function

        ''' <summary>
        ''' xmlData is a String sent as given. The base64 variant below takes the same parameter
        ''' type.
        ''' </summary>
        Public Function GetCustomerDifferenceXml(ByVal Ticket As String, ByVal xmlData As String) As CustomerInfoResult
            ' Two fields: the ticket and xmlData.
            Dim inValue As GetCustomerDifferenceXmlRequest = New GetCustomerDifferenceXmlRequest()
            inValue.Body = New GetCustomerDifferenceXmlRequestBody()
            inValue.Body.Ticket = Ticket
            ' xmlData is not parsed or checked for well-formed XML here.
            inValue.Body.xmlData = xmlData
            ' Returns CustomerInfoResult, the same type as the base64 variant.
            Return CType(Me, IntegrationServiceSoap).GetCustomerDifferenceXml(inValue).Body.GetCustomerDifferenceXmlResult
        End Function

        ''' <summary>
        ''' Task form of the difference query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetCustomerDifferenceXmlAsync(ByVal request As GetCustomerDifferenceXmlRequest) As System.Threading.Tasks.Task(Of GetCustomerDifferenceXmlResponse) Implements IntegrationServiceSoap.GetCustomerDifferenceXmlAsync
            Return MyBase.Channel.GetCustomerDifferenceXmlAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetCustomerDifferenceXmlResult.
        ''' </summary>
        Public Function GetCustomerDifferenceXmlAsync(ByVal Ticket As String, ByVal xmlData As String) As System.Threading.Tasks.Task(Of GetCustomerDifferenceXmlResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetCustomerDifferenceXmlRequest = New GetCustomerDifferenceXmlRequest()
            inValue.Body = New GetCustomerDifferenceXmlRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.xmlData = xmlData
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetCustomerDifferenceXmlAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level customer difference query, base64 variant.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetCustomerDifferenceBase64Xml(ByVal request As GetCustomerDifferenceBase64XmlRequest) As GetCustomerDifferenceBase64XmlResponse Implements IntegrationServiceSoap.GetCustomerDifferenceBase64Xml
            Return MyBase.Channel.GetCustomerDifferenceBase64Xml(request)
        End Function

        ''' <summary>
        ''' xmlData is a String here too. Nothing in this method encodes it, so it must already be
        ''' in the form the operation's name calls for.
        ''' </summary>
        Public Function GetCustomerDifferenceBase64Xml(ByVal Ticket As String, ByVal xmlData As String) As CustomerInfoResult
            ' Two fields: the ticket and xmlData.
            Dim inValue As GetCustomerDifferenceBase64XmlRequest = New GetCustomerDifferenceBase64XmlRequest()
            inValue.Body = New GetCustomerDifferenceBase64XmlRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.xmlData = xmlData
            ' Returns CustomerInfoResult.
            Return CType(Me, IntegrationServiceSoap).GetCustomerDifferenceBase64Xml(inValue).Body.GetCustomerDifferenceBase64XmlResult
        End Function

        ''' <summary>
        ''' Task form of the base64 difference query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetCustomerDifferenceBase64XmlAsync(ByVal request As GetCustomerDifferenceBase64XmlRequest) As System.Threading.Tasks.Task(Of GetCustomerDifferenceBase64XmlResponse) Implements IntegrationServiceSoap.GetCustomerDifferenceBase64XmlAsync
            Return MyBase.Channel.GetCustomerDifferenceBase64XmlAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetCustomerDifferenceBase64XmlResult.
        ''' </summary>
        Public Function GetCustomerDifferenceBase64XmlAsync(ByVal Ticket As String, ByVal xmlData As String) As System.Threading.Tasks.Task(Of GetCustomerDifferenceBase64XmlResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetCustomerDifferenceBase64XmlRequest = New GetCustomerDifferenceBase64XmlRequest()
            inValue.Body = New GetCustomerDifferenceBase64XmlRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.xmlData = xmlData
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetCustomerDifferenceBase64XmlAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level status log. Like GetFormsAuthenticationTicket, its request carries no
        ''' ticket.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function LogServerStatus(ByVal request As LogServerStatusRequest) As LogServerStatusResponse Implements IntegrationServiceSoap.LogServerStatus
            Return MyBase.Channel.LogServerStatus(request)
        End Function

        ''' <summary>
        ''' Takes no ticket, and the corporate code is named corpCode. accessDate goes out with the
        ''' offset its Kind implies.
        ''' </summary>
        Public Function LogServerStatus(ByVal accessDate As Date, ByVal corpCode As String, ByVal message As String, ByVal messageDescriptor As String) As ServerStatusResult
            ' Four fields, starting with accessDate rather than a ticket.
            Dim inValue As LogServerStatusRequest = New LogServerStatusRequest()
            inValue.Body = New LogServerStatusRequestBody()
            ' An accessDate passed as Nothing becomes Date.MinValue and is sent as that value.
            inValue.Body.accessDate = accessDate
            inValue.Body.corpCode = corpCode
            inValue.Body.message = message
            inValue.Body.messageDescriptor = messageDescriptor
            ' Returns ServerStatusResult, a type only this operation returns.
            Return CType(Me, IntegrationServiceSoap).LogServerStatus(inValue).Body.LogServerStatusResult
        End Function

        ''' <summary>
        ''' Task form of the status log.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function LogServerStatusAsync(ByVal request As LogServerStatusRequest) As System.Threading.Tasks.Task(Of LogServerStatusResponse) Implements IntegrationServiceSoap.LogServerStatusAsync
            Return MyBase.Channel.LogServerStatusAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.LogServerStatusResult after awaiting.
        ''' </summary>
        Public Function LogServerStatusAsync(ByVal accessDate As Date, ByVal corpCode As String, ByVal message As String, ByVal messageDescriptor As String) As System.Threading.Tasks.Task(Of LogServerStatusResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As LogServerStatusRequest = New LogServerStatusRequest()
            inValue.Body = New LogServerStatusRequestBody()
            inValue.Body.accessDate = accessDate
            inValue.Body.corpCode = corpCode
            inValue.Body.message = message
            inValue.Body.messageDescriptor = messageDescriptor
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).LogServerStatusAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for sent invoices by date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableSentInvoicesByDate(ByVal request As GetAvailableSentInvoicesByDateRequest) As GetAvailableSentInvoicesByDateResponse Implements IntegrationServiceSoap.GetAvailableSentInvoicesByDate
            Return MyBase.Channel.GetAvailableSentInvoicesByDate(request)
        End Function

        ''' <summary>
        ''' Same shape as GetAvailableInvoicesByDate. The range is sent unchecked.
        ''' </summary>
        Public Function GetAvailableSentInvoicesByDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Four fields: the ticket, the corporate code and two Dates.
            Dim inValue As GetAvailableSentInvoicesByDateRequest = New GetAvailableSentInvoicesByDateRequest()
            inValue.Body = New GetAvailableSentInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult, like the other date-range queries.
            Return CType(Me, IntegrationServiceSoap).GetAvailableSentInvoicesByDate(inValue).Body.GetAvailableSentInvoicesByDateResult
        End Function

        ''' <summary>
        ''' Task form of the sent-invoices query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableSentInvoicesByDateAsync(ByVal request As GetAvailableSentInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByDateResponse) Implements IntegrationServiceSoap.GetAvailableSentInvoicesByDateAsync
            Return MyBase.Channel.GetAvailableSentInvoicesByDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetAvailableSentInvoicesByDateResult.
        ''' </summary>
        Public Function GetAvailableSentInvoicesByDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByDateResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetAvailableSentInvoicesByDateRequest = New GetAvailableSentInvoicesByDateRequest()
            inValue.Body = New GetAvailableSentInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetAvailableSentInvoicesByDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level query for sent invoices by issue date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableSentInvoicesByIssueDate(ByVal request As GetAvailableSentInvoicesByIssueDateRequest) As GetAvailableSentInvoicesByIssueDateResponse Implements IntegrationServiceSoap.GetAvailableSentInvoicesByIssueDate
            Return MyBase.Channel.GetAvailableSentInvoicesByIssueDate(request)
        End Function

        ''' <summary>
        ''' Same arguments as the ByDate form, but a separate operation.
        ''' </summary>
        Public Function GetAvailableSentInvoicesByIssueDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Same four fields as the ByDate form.
            Dim inValue As GetAvailableSentInvoicesByIssueDateRequest = New GetAvailableSentInvoicesByIssueDateRequest()
            inValue.Body = New GetAvailableSentInvoicesByIssueDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetAvailableSentInvoicesByIssueDate(inValue).Body.GetAvailableSentInvoicesByIssueDateResult
        End Function

        ''' <summary>
        ''' Task form of the issue-date query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetAvailableSentInvoicesByIssueDateAsync(ByVal request As GetAvailableSentInvoicesByIssueDateRequest) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByIssueDateResponse) Implements IntegrationServiceSoap.GetAvailableSentInvoicesByIssueDateAsync
            Return MyBase.Channel.GetAvailableSentInvoicesByIssueDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetAvailableSentInvoicesByIssueDateResult.
        ''' </summary>
        Public Function GetAvailableSentInvoicesByIssueDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByIssueDateResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetAvailableSentInvoicesByIssueDateRequest = New GetAvailableSentInvoicesByIssueDateRequest()
            inValue.Body = New GetAvailableSentInvoicesByIssueDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetAvailableSentInvoicesByIssueDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level processing call that takes file bytes, a UUIDFileType, a code and a
        ''' direction.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ProcessDataWithCode(ByVal request As ProcessDataWithCodeRequest) As ProcessDataWithCodeResponse Implements IntegrationServiceSoap.ProcessDataWithCode
            Return MyBase.Channel.ProcessDataWithCode(request)
        End Function

        ''' <summary>
        ''' fileType is UUIDFileType, not the File enum the send calls use. fileContent is raw
        ''' bytes. Returns DBJobProcessResult.
        ''' </summary>
        Public Function ProcessDataWithCode(ByVal Ticket As String, ByVal fileContent() As Byte, ByVal fileType As UUIDFileType, ByVal code As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As DBJobProcessResult
            ' Five fields: the ticket, fileContent, fileType, code and direction.
            Dim inValue As ProcessDataWithCodeRequest = New ProcessDataWithCodeRequest()
            inValue.Body = New ProcessDataWithCodeRequestBody()
            inValue.Body.Ticket = Ticket
            ' fileContent is assigned by reference. For example, 15 bytes become 20 base64
            ' characters.
            inValue.Body.fileContent = fileContent
            ' fileType is a UUIDFileType value, a separate enum from the File type the send calls
            ' use.
            inValue.Body.fileType = fileType
            inValue.Body.code = code
            ' direction, in lower case here, is the same Direction enum the other calls take;
            ' Nothing becomes 0.
            inValue.Body.direction = direction
            ' Returns DBJobProcessResult, a type no other operation here returns.
            Return CType(Me, IntegrationServiceSoap).ProcessDataWithCode(inValue).Body.ProcessDataWithCodeResult
        End Function

        ''' <summary>
        ''' Task form of the processing call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function ProcessDataWithCodeAsync(ByVal request As ProcessDataWithCodeRequest) As System.Threading.Tasks.Task(Of ProcessDataWithCodeResponse) Implements IntegrationServiceSoap.ProcessDataWithCodeAsync
            Return MyBase.Channel.ProcessDataWithCodeAsync(request)
        End Function

        ''' <summary>
        ''' The body references fileContent rather than copying it, so keep the array unchanged
        ''' until the task completes. The result is at .Body.ProcessDataWithCodeResult.
        ''' </summary>
        Public Function ProcessDataWithCodeAsync(ByVal Ticket As String, ByVal fileContent() As Byte, ByVal fileType As UUIDFileType, ByVal code As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of ProcessDataWithCodeResponse)
            ' Same five assignments as the blocking form.
            Dim inValue As ProcessDataWithCodeRequest = New ProcessDataWithCodeRequest()
            inValue.Body = New ProcessDataWithCodeRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.fileContent = fileContent
            inValue.Body.fileType = fileType
            inValue.Body.code = code
            inValue.Body.direction = direction
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).ProcessDataWithCodeAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level hash fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetHashOfInvoice(ByVal request As GetHashOfInvoiceRequest) As GetHashOfInvoiceResponse Implements IntegrationServiceSoap.GetHashOfInvoice
            Return MyBase.Channel.GetHashOfInvoice(request)
        End Function

        ''' <summary>
        ''' InvoiceDirection is the Direction enum. Returns GetHashOfInvoiceResult.
        ''' </summary>
        Public Function GetHashOfInvoice(ByVal Ticket As String, ByVal UUID As String, ByVal InvoiceDirection As Global.P_POS.eFaturaServis.Direction) As GetHashOfInvoiceResult
            ' Three fields: the ticket, the UUID and InvoiceDirection.
            Dim inValue As GetHashOfInvoiceRequest = New GetHashOfInvoiceRequest()
            inValue.Body = New GetHashOfInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            ' The enum value is copied as is; Nothing gives 0.
            inValue.Body.InvoiceDirection = InvoiceDirection
            ' Returns GetHashOfInvoiceResult, which only this operation returns.
            Return CType(Me, IntegrationServiceSoap).GetHashOfInvoice(inValue).Body.GetHashOfInvoiceResult
        End Function

        ''' <summary>
        ''' Task form of the hash fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetHashOfInvoiceAsync(ByVal request As GetHashOfInvoiceRequest) As System.Threading.Tasks.Task(Of GetHashOfInvoiceResponse) Implements IntegrationServiceSoap.GetHashOfInvoiceAsync
            Return MyBase.Channel.GetHashOfInvoiceAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetHashOfInvoiceResult after awaiting.
        ''' </summary>
        Public Function GetHashOfInvoiceAsync(ByVal Ticket As String, ByVal UUID As String, ByVal InvoiceDirection As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of GetHashOfInvoiceResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetHashOfInvoiceRequest = New GetHashOfInvoiceRequest()
            inValue.Body = New GetHashOfInvoiceRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.UUID = UUID
            inValue.Body.InvoiceDirection = InvoiceDirection
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetHashOfInvoiceAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive query by date.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesByDate(ByVal request As GetEArchiveInvoicesByDateRequest) As GetEArchiveInvoicesByDateResponse Implements IntegrationServiceSoap.GetEArchiveInvoicesByDate
            Return MyBase.Channel.GetEArchiveInvoicesByDate(request)
        End Function

        ''' <summary>
        ''' Has no CorporateCode argument, unlike the GetAvailable date queries.
        ''' </summary>
        Public Function GetEArchiveInvoicesByDate(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Three fields: the ticket and two Dates.
            Dim inValue As GetEArchiveInvoicesByDateRequest = New GetEArchiveInvoicesByDateRequest()
            inValue.Body = New GetEArchiveInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesByDate(inValue).Body.GetEArchiveInvoicesByDateResult
        End Function

        ''' <summary>
        ''' Task form of the e-archive date query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesByDateAsync(ByVal request As GetEArchiveInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByDateResponse) Implements IntegrationServiceSoap.GetEArchiveInvoicesByDateAsync
            Return MyBase.Channel.GetEArchiveInvoicesByDateAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetEArchiveInvoicesByDateResult.
        ''' </summary>
        Public Function GetEArchiveInvoicesByDateAsync(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByDateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetEArchiveInvoicesByDateRequest = New GetEArchiveInvoicesByDateRequest()
            inValue.Body = New GetEArchiveInvoicesByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesByDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive query, a separate operation from ByDate.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesWithDate(ByVal request As GetEArchiveInvoicesWithDateRequest) As GetEArchiveInvoicesWithDateResponse Implements IntegrationServiceSoap.GetEArchiveInvoicesWithDate
            Return MyBase.Channel.GetEArchiveInvoicesWithDate(request)
        End Function

        ''' <summary>
        ''' Same arguments as the ByDate form, but a separate operation.
        ''' </summary>
        Public Function GetEArchiveInvoicesWithDate(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As InvoicePackResult
            ' Same three fields as GetEArchiveInvoicesByDate.
            Dim inValue As GetEArchiveInvoicesWithDateRequest = New GetEArchiveInvoicesWithDateRequest()
            inValue.Body = New GetEArchiveInvoicesWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesWithDate(inValue).Body.GetEArchiveInvoicesWithDateResult
        End Function

        ''' <summary>
        ''' Task form of the WithDate query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesWithDateAsync(ByVal request As GetEArchiveInvoicesWithDateRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithDateResponse) Implements IntegrationServiceSoap.GetEArchiveInvoicesWithDateAsync
            Return MyBase.Channel.GetEArchiveInvoicesWithDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetEArchiveInvoicesWithDateResult.
        ''' </summary>
        Public Function GetEArchiveInvoicesWithDateAsync(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithDateResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetEArchiveInvoicesWithDateRequest = New GetEArchiveInvoicesWithDateRequest()
            inValue.Body = New GetEArchiveInvoicesWithDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesWithDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive query by issue date and tax number.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesWithIssueDateAndTaxNumber(ByVal request As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest) As GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse Implements IntegrationServiceSoap.GetEArchiveInvoicesWithIssueDateAndTaxNumber
            Return MyBase.Channel.GetEArchiveInvoicesWithIssueDateAndTaxNumber(request)
        End Function

        ''' <summary>
        ''' TaxId comes last, after the range, and is text with no check.
        ''' </summary>
        Public Function GetEArchiveInvoicesWithIssueDateAndTaxNumber(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TaxId As String) As InvoicePackResult
            ' Four fields: the ticket, two Dates and TaxId.
            Dim inValue As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest = New GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest()
            inValue.Body = New GetEArchiveInvoicesWithIssueDateAndTaxNumberRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' TaxId is forwarded as text and is not trimmed.
            inValue.Body.TaxId = TaxId
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesWithIssueDateAndTaxNumber(inValue).Body.GetEArchiveInvoicesWithIssueDateAndTaxNumberResult
        End Function

        ''' <summary>
        ''' Task form of the tax number query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync(ByVal request As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse) Implements IntegrationServiceSoap.GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync
            Return MyBase.Channel.GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetEArchiveInvoicesWithIssueDateAndTaxNumberResult.
        ''' </summary>
        Public Function GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync(ByVal Ticket As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal TaxId As String) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse)
            ' Same four assignments as the blocking form.
            Dim inValue As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest = New GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest()
            inValue.Body = New GetEArchiveInvoicesWithIssueDateAndTaxNumberRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            inValue.Body.TaxId = TaxId
            ' Returned without awaiting.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level HTML fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceHTML(ByVal request As GetInvoiceHTMLRequest) As GetInvoiceHTMLResponse Implements IntegrationServiceSoap.GetInvoiceHTML
            Return MyBase.Channel.GetInvoiceHTML(request)
        End Function

        ''' <summary>
        ''' Takes uuid and direction. HTML replies are subject to the same receive limits as the PDF
        ''' calls.
        ''' </summary>
        Public Function GetInvoiceHTML(ByVal Ticket As String, ByVal uuid As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As InvoiceInfoResult
            ' Three fields: the ticket, uuid and direction.
            Dim inValue As GetInvoiceHTMLRequest = New GetInvoiceHTMLRequest()
            inValue.Body = New GetInvoiceHTMLRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.uuid = uuid
            ' direction is an enum value; Nothing becomes 0.
            inValue.Body.direction = direction
            ' Returns InvoiceInfoResult.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceHTML(inValue).Body.GetInvoiceHTMLResult
        End Function

        ''' <summary>
        ''' Task form of the HTML fetch.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetInvoiceHTMLAsync(ByVal request As GetInvoiceHTMLRequest) As System.Threading.Tasks.Task(Of GetInvoiceHTMLResponse) Implements IntegrationServiceSoap.GetInvoiceHTMLAsync
            Return MyBase.Channel.GetInvoiceHTMLAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetInvoiceHTMLResult after awaiting.
        ''' </summary>
        Public Function GetInvoiceHTMLAsync(ByVal Ticket As String, ByVal uuid As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of GetInvoiceHTMLResponse)
            ' Same three assignments as the blocking form.
            Dim inValue As GetInvoiceHTMLRequest = New GetInvoiceHTMLRequest()
            inValue.Body = New GetInvoiceHTMLRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.uuid = uuid
            inValue.Body.direction = direction
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetInvoiceHTMLAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-archive query by report number.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesByReportNo(ByVal request As GetEArchiveInvoicesByReportNoRequest) As GetEArchiveInvoicesByReportNoResponse Implements IntegrationServiceSoap.GetEArchiveInvoicesByReportNo
            Return MyBase.Channel.GetEArchiveInvoicesByReportNo(request)
        End Function

        ''' <summary>
        ''' Looks up by report number and returns an InvoicePackResult.
        ''' </summary>
        Public Function GetEArchiveInvoicesByReportNo(ByVal ticket As String, ByVal reportNo As String) As InvoicePackResult
            ' Two fields: ticket and reportNo.
            Dim inValue As GetEArchiveInvoicesByReportNoRequest = New GetEArchiveInvoicesByReportNoRequest()
            inValue.Body = New GetEArchiveInvoicesByReportNoRequestBody()
            ' The lower-case ticket parameter fills the body member named ticket.
            inValue.Body.ticket = ticket
            inValue.Body.reportNo = reportNo
            ' Returns InvoicePackResult.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesByReportNo(inValue).Body.GetEArchiveInvoicesByReportNoResult
        End Function

        ''' <summary>
        ''' Task form of the report-number query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetEArchiveInvoicesByReportNoAsync(ByVal request As GetEArchiveInvoicesByReportNoRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByReportNoResponse) Implements IntegrationServiceSoap.GetEArchiveInvoicesByReportNoAsync
            Return MyBase.Channel.GetEArchiveInvoicesByReportNoAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetEArchiveInvoicesByReportNoResult.
        ''' </summary>
        Public Function GetEArchiveInvoicesByReportNoAsync(ByVal ticket As String, ByVal reportNo As String) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByReportNoResponse)
            ' Same two assignments as the blocking form.
            Dim inValue As GetEArchiveInvoicesByReportNoRequest = New GetEArchiveInvoicesByReportNoRequest()
            inValue.Body = New GetEArchiveInvoicesByReportNoRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.reportNo = reportNo
            ' Returned unawaited.
            Return CType(Me, IntegrationServiceSoap).GetEArchiveInvoicesByReportNoAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level e-mail send of an invoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceAsEmail(ByVal request As SendInvoiceAsEmailRequest) As SendInvoiceAsEmailResponse Implements IntegrationServiceSoap.SendInvoiceAsEmail
            Return MyBase.Channel.SendInvoiceAsEmail(request)
        End Function

        ''' <summary>
        ''' sender and receiver are strings sent unchanged. Address format is not checked here.
        ''' </summary>
        Public Function SendInvoiceAsEmail(ByVal ticket As String, ByVal sender As String, ByVal receiver As String, ByVal uuid As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As SendEMailResult
            ' Five fields: ticket, sender, receiver, uuid and direction.
            Dim inValue As SendInvoiceAsEmailRequest = New SendInvoiceAsEmailRequest()
            inValue.Body = New SendInvoiceAsEmailRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.sender = sender
            inValue.Body.receiver = receiver
            inValue.Body.uuid = uuid
            ' direction is an enum value; Nothing becomes 0.
            inValue.Body.direction = direction
            ' Returns SendEMailResult, a type only this operation returns.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceAsEmail(inValue).Body.SendInvoiceAsEmailResult
        End Function

        ''' <summary>
        ''' Task form of the e-mail send.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function SendInvoiceAsEmailAsync(ByVal request As SendInvoiceAsEmailRequest) As System.Threading.Tasks.Task(Of SendInvoiceAsEmailResponse) Implements IntegrationServiceSoap.SendInvoiceAsEmailAsync
            Return MyBase.Channel.SendInvoiceAsEmailAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.SendInvoiceAsEmailResult.
        ''' </summary>
        Public Function SendInvoiceAsEmailAsync(ByVal ticket As String, ByVal sender As String, ByVal receiver As String, ByVal uuid As String, ByVal direction As Global.P_POS.eFaturaServis.Direction) As System.Threading.Tasks.Task(Of SendInvoiceAsEmailResponse)
            ' Same five assignments as the blocking form.
            Dim inValue As SendInvoiceAsEmailRequest = New SendInvoiceAsEmailRequest()
            inValue.Body = New SendInvoiceAsEmailRequestBody()
            inValue.Body.ticket = ticket
            inValue.Body.sender = sender
            inValue.Body.receiver = receiver
            inValue.Body.uuid = uuid
            inValue.Body.direction = direction
            ' The channel task is returned directly.
            Return CType(Me, IntegrationServiceSoap).SendInvoiceAsEmailAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level request for a new invoice id.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetNewInvoiceId(ByVal request As GetNewInvoiceIdRequest) As GetNewInvoiceIdResponse Implements IntegrationServiceSoap.GetNewInvoiceId
            Return MyBase.Channel.GetNewInvoiceId(request)
        End Function

        ''' <summary>
        ''' Year and InvoiceType are plain Integers with no range check here. reconciliationid is
        ''' free text.
        ''' </summary>
        Public Function GetNewInvoiceId(ByVal Ticket As String, ByVal TemplateCode As String, ByVal Year As Integer, ByVal InvoiceType As Integer, ByVal reconciliationid As String) As InvoiceIdResult
            ' Five fields: the ticket, TemplateCode, Year, InvoiceType and reconciliationid.
            Dim inValue As GetNewInvoiceIdRequest = New GetNewInvoiceIdRequest()
            inValue.Body = New GetNewInvoiceIdRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TemplateCode = TemplateCode
            ' Year is sent as the Integer passed. Nothing gives 0, and a negative number is not
            ' rejected.
            inValue.Body.Year = Year
            ' InvoiceType follows the same rule: any Integer goes through, and Nothing gives 0.
            inValue.Body.InvoiceType = InvoiceType
            inValue.Body.reconciliationid = reconciliationid
            ' Returns InvoiceIdResult, which only this operation returns.
            Return CType(Me, IntegrationServiceSoap).GetNewInvoiceId(inValue).Body.GetNewInvoiceIdResult
        End Function

        ''' <summary>
        ''' Task form of the new id request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetNewInvoiceIdAsync(ByVal request As GetNewInvoiceIdRequest) As System.Threading.Tasks.Task(Of GetNewInvoiceIdResponse) Implements IntegrationServiceSoap.GetNewInvoiceIdAsync
            Return MyBase.Channel.GetNewInvoiceIdAsync(request)
        End Function

        ''' <summary>
        ''' Year and InvoiceType are copied by value. The result is at .Body.GetNewInvoiceIdResult.
        ''' </summary>
        Public Function GetNewInvoiceIdAsync(ByVal Ticket As String, ByVal TemplateCode As String, ByVal Year As Integer, ByVal InvoiceType As Integer, ByVal reconciliationid As String) As System.Threading.Tasks.Task(Of GetNewInvoiceIdResponse)
            ' Same five assignments as the blocking form.
            Dim inValue As GetNewInvoiceIdRequest = New GetNewInvoiceIdRequest()
            inValue.Body = New GetNewInvoiceIdRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.TemplateCode = TemplateCode
            inValue.Body.Year = Year
            inValue.Body.InvoiceType = InvoiceType
            inValue.Body.reconciliationid = reconciliationid
            ' Returned without awaiting. Calling this twice before the first task completes sends
            ' two independent requests.
            Return CType(Me, IntegrationServiceSoap).GetNewInvoiceIdAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level reconciliation query with a list of e-archive invoices and a date range.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetReconciliationEArchiveByDate(ByVal request As GetReconciliationEArchiveByDateRequest) As GetReconciliationEArchiveByDateResponse Implements IntegrationServiceSoap.GetReconciliationEArchiveByDate
            Return MyBase.Channel.GetReconciliationEArchiveByDate(request)
        End Function

        ''' <summary>
        ''' eArchiveInvoices is assigned to the body as given, and the range is sent unchecked.
        ''' </summary>
        Public Function GetReconciliationEArchiveByDate(ByVal Ticket As String, ByVal CorporateCode As String, ByVal eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices, ByVal StartDate As Date, ByVal EndDate As Date) As eArchiveReconciliationPackResult
            ' Five fields: the ticket, the corporate code, the invoice list and two Dates.
            Dim inValue As GetReconciliationEArchiveByDateRequest = New GetReconciliationEArchiveByDateRequest()
            inValue.Body = New GetReconciliationEArchiveByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            ' The ArrayOfEArchiveReconciliationInvoices object is assigned by reference, not
            ' copied. In this blocking form it may be changed again once the method returns.
            inValue.Body.eArchiveInvoices = eArchiveInvoices
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' Returns eArchiveReconciliationPackResult, the same type as the Extended variant.
            Return CType(Me, IntegrationServiceSoap).GetReconciliationEArchiveByDate(inValue).Body.GetReconciliationEArchiveByDateResult
        End Function

        ''' <summary>
        ''' Task form of the reconciliation query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetReconciliationEArchiveByDateAsync(ByVal request As GetReconciliationEArchiveByDateRequest) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateResponse) Implements IntegrationServiceSoap.GetReconciliationEArchiveByDateAsync
            Return MyBase.Channel.GetReconciliationEArchiveByDateAsync(request)
        End Function

        ''' <summary>
        ''' Read .Body.GetReconciliationEArchiveByDateResult after awaiting.
        ''' </summary>
        Public Function GetReconciliationEArchiveByDateAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateResponse)
            ' Same five assignments as the blocking form. The list object stays referenced by the
            ' request until the task ends, so leave it unchanged while the call is pending.
            Dim inValue As GetReconciliationEArchiveByDateRequest = New GetReconciliationEArchiveByDateRequest()
            inValue.Body = New GetReconciliationEArchiveByDateRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.eArchiveInvoices = eArchiveInvoices
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The channel task is returned as is.
            Return CType(Me, IntegrationServiceSoap).GetReconciliationEArchiveByDateAsync(inValue)
        End Function

        ''' <summary>
        ''' Message-level reconciliation query with store and workstation fields.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetReconciliationEArchiveByDateExtended(ByVal request As GetReconciliationEArchiveByDateExtendedRequest) As GetReconciliationEArchiveByDateExtendedResponse Implements IntegrationServiceSoap.GetReconciliationEArchiveByDateExtended
            Return MyBase.Channel.GetReconciliationEArchiveByDateExtended(request)
        End Function

        ''' <summary>
        ''' GetReconciliationEArchiveByDate plus StoreNumber and WorkStation, both sent as text.
        ''' </summary>
        Public Function GetReconciliationEArchiveByDateExtended(ByVal Ticket As String, ByVal CorporateCode As String, ByVal eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices, ByVal StartDate As Date, ByVal EndDate As Date, ByVal StoreNumber As String, ByVal WorkStation As String) As eArchiveReconciliationPackResult
            ' Seven fields: the five of the basic query plus StoreNumber and WorkStation.
            Dim inValue As GetReconciliationEArchiveByDateExtendedRequest = New GetReconciliationEArchiveByDateExtendedRequest()
            inValue.Body = New GetReconciliationEArchiveByDateExtendedRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.eArchiveInvoices = eArchiveInvoices
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' StoreNumber is forwarded as text; no numeric check is made despite the name.
            inValue.Body.StoreNumber = StoreNumber
            inValue.Body.WorkStation = WorkStation
            ' Returns eArchiveReconciliationPackResult, as the basic variant does.
            Return CType(Me, IntegrationServiceSoap).GetReconciliationEArchiveByDateExtended(inValue).Body.GetReconciliationEArchiveByDateExtendedResult
        End Function

        ''' <summary>
        ''' Task form of the extended reconciliation query.
        ''' </summary>
        <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function GetReconciliationEArchiveByDateExtendedAsync(ByVal request As GetReconciliationEArchiveByDateExtendedRequest) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateExtendedResponse) Implements IntegrationServiceSoap.GetReconciliationEArchiveByDateExtendedAsync
            Return MyBase.Channel.GetReconciliationEArchiveByDateExtendedAsync(request)
        End Function

        ''' <summary>
        ''' The result is at .Body.GetReconciliationEArchiveByDateExtendedResult.
        ''' </summary>
        Public Function GetReconciliationEArchiveByDateExtendedAsync(ByVal Ticket As String, ByVal CorporateCode As String, ByVal eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices, ByVal StartDate As Date, ByVal EndDate As Date, ByVal StoreNumber As String, ByVal WorkStation As String) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateExtendedResponse)
            ' Same seven assignments as the blocking form. The invoice list object is held by
            ' reference until the task completes.
            Dim inValue As GetReconciliationEArchiveByDateExtendedRequest = New GetReconciliationEArchiveByDateExtendedRequest()
            inValue.Body = New GetReconciliationEArchiveByDateExtendedRequestBody()
            inValue.Body.Ticket = Ticket
            inValue.Body.CorporateCode = CorporateCode
            inValue.Body.eArchiveInvoices = eArchiveInvoices
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            inValue.Body.StoreNumber = StoreNumber
            inValue.Body.WorkStation = WorkStation
            ' Returned unawaited, and it cannot be cancelled from this side.
            Return CType(Me, IntegrationServiceSoap).GetReconciliationEArchiveByDateExtendedAsync(inValue)
        End Function
    End Class
End Namespace
