' Lets the program call each operation of the EFaturaEDMPort service contract over a WCF
' ClientBase channel, either with a message wrapper or with just the request body. Every operation
' has four members: an explicit interface implementation that passes the wrapper straight to
' MyBase.Channel, a synchronous convenience method that builds the wrapper, calls through the
' interface and returns only the reply body, and a Task-returning pair in which the convenience
' form still returns the whole reply wrapper. All members share the single channel held by the
' ClientBase instance, which creates and opens it the first time Channel is used. The class keeps
' no state of its own and enforces no order between operations, so sequencing such as calling
' Login before other operations and Logout at the end is left to the caller.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.ServiceModel

Namespace EdmWebService
    
    ''' <summary>
    ''' Proxy for the EFaturaEDMPort contract, with a private channel per instance.
    ''' DebuggerStepThrough makes the debugger step over these members by default. As a WCF
    ''' communication object, an instance whose channel faults after a communication error cannot be
    ''' reused and has to be aborted and replaced. A healthy instance is closed by its owner when
    ''' finished.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class EFaturaEDMPortClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.EdmWebService.EFaturaEDMPort)
        Implements P_POS.EdmWebService.EFaturaEDMPort
        
        ''' <summary>
        ''' Reads the client endpoint for this contract from the application configuration.
        ''' ClientBase throws InvalidOperationException when the configuration holds no endpoint for
        ''' the contract or holds more than one; in that case a named overload has to be used.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the configuration client endpoint whose name matches endpointConfigurationName
        ''' and takes both the binding and the address from that entry.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named configuration entry but sends to
        ''' remoteAddress instead of the configured address. The string is turned into an
        ''' EndpointAddress, so it must be an absolute URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the caller supplies a ready EndpointAddress, which can
        ''' also carry an identity or headers for the target.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Does not read configuration at all. Timeouts, message size limits and security come only
        ''' from the binding passed in, so everything the service needs must already be set on it.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Explicit interface implementation of the contract's Login. It has a distinct name so it
        ''' cannot clash with the public Login overload below, and it is marked Advanced so editors
        ''' may hide it from completion lists. The wrapper is handed to the channel unchanged, and
        ''' the call blocks until the reply or a fault arrives.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_Login(ByVal request As P_POS.EdmWebService.EDM_LoginRequestMessage) As P_POS.EdmWebService.EDM_LoginResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.Login
            ' The first use of Channel opens the underlying channel if the client is not open yet.
            ' Service faults and transport errors come out of this call as exceptions, and the
            ' binding's send timeout bounds how long it waits.
            Return MyBase.Channel.Login(request)
        End Function
        
        ''' <summary>
        ''' Takes only the request body. It puts the body into the wrapper message the contract
        ''' expects, calls the contract through the interface, and returns just the body of the
        ''' reply, so callers never handle the wrapper types.
        ''' </summary>
        Public Function Login(ByVal LoginRequest As P_POS.EdmWebService.LoginRequest) As P_POS.EdmWebService.LoginResponse
            Dim inValue As P_POS.EdmWebService.EDM_LoginRequestMessage = New P_POS.EdmWebService.EDM_LoginRequestMessage()
            ' LoginRequest is not checked here; a Nothing argument is stored in the wrapper as it
            ' is.
            inValue.LoginRequest = LoginRequest
            ' The cast to the interface selects the contract's Login, which takes the wrapper. A
            ' plain Me.Login call would bind to this method's own overload, which takes a
            ' LoginRequest, and Option Strict rejects the mismatched argument. Through the
            ' interface, the call reaches the explicit implementation above and then the channel.
            Dim retVal As P_POS.EdmWebService.EDM_LoginResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).Login(inValue)
            ' Only the body member of the reply is returned; if the reply wrapper itself were
            ' Nothing, this member access would throw a NullReferenceException.
            Return retVal.LoginResponse
        End Function
        
        ''' <summary>
        ''' Task-based counterpart of the contract's Login. The Task completes with the reply
        ''' wrapper, or faults with the service or transport exception.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_LoginAsync(ByVal request As P_POS.EdmWebService.EDM_LoginRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LoginResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.LoginAsync
            Return MyBase.Channel.LoginAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous Login, this returns a Task of the whole wrapper rather than of
        ''' LoginResponse, so after awaiting it a caller reads LoginResponse from the result.
        ''' </summary>
        Public Function LoginAsync(ByVal LoginRequest As P_POS.EdmWebService.LoginRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LoginResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_LoginRequestMessage = New P_POS.EdmWebService.EDM_LoginRequestMessage()
            inValue.LoginRequest = LoginRequest
            ' Uses the interface cast for the same overload reason as the synchronous form. The
            ' Task is returned without being awaited, so no continuation runs inside this class.
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).LoginAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract Logout that forwards the wrapper to the channel. This call does not
        ''' close the ClientBase channel; the instance still has to be closed or aborted by its
        ''' owner.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_Logout(ByVal request As P_POS.EdmWebService.EDM_LogoutRequestMessage) As P_POS.EdmWebService.EDM_LogoutResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.Logout
            Return MyBase.Channel.Logout(request)
        End Function
        
        ''' <summary>
        ''' Wraps LogoutRequest, calls through the interface and unwraps LogoutResponse. The reply
        ''' body is returned exactly as received, with no look at its contents here.
        ''' </summary>
        Public Function Logout(ByVal LogoutRequest As P_POS.EdmWebService.LogoutRequest) As P_POS.EdmWebService.LogoutResponse
            Dim inValue As P_POS.EdmWebService.EDM_LogoutRequestMessage = New P_POS.EdmWebService.EDM_LogoutRequestMessage()
            inValue.LogoutRequest = LogoutRequest
            Dim retVal As P_POS.EdmWebService.EDM_LogoutResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).Logout(inValue)
            Return retVal.LogoutResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous Logout on the shared channel. The result type is the reply wrapper, exactly
        ''' as the contract declares it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_LogoutAsync(ByVal request As P_POS.EdmWebService.EDM_LogoutRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LogoutResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.LogoutAsync
            Return MyBase.Channel.LogoutAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the wrapper Task, so the caller awaits it and reads LogoutResponse. Any
        ''' exception from the exchange appears when the Task is awaited.
        ''' </summary>
        Public Function LogoutAsync(ByVal LogoutRequest As P_POS.EdmWebService.LogoutRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LogoutResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_LogoutRequestMessage = New P_POS.EdmWebService.EDM_LogoutRequestMessage()
            inValue.LogoutRequest = LogoutRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).LogoutAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract LoadInvoice, forwarding the wrapper message to the channel on the
        ''' calling thread.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_LoadInvoice(ByVal request As P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage) As P_POS.EdmWebService.EDM_LoadInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.LoadInvoice
            Return MyBase.Channel.LoadInvoice(request)
        End Function
        
        ''' <summary>
        ''' Returns the LoadInvoiceResponse body unchecked. Only SOAP faults and transport errors
        ''' reach the caller as exceptions; anything the service reports inside the body must be
        ''' read by the caller.
        ''' </summary>
        Public Function LoadInvoice(ByVal LoadInvoiceRequest As P_POS.EdmWebService.LoadInvoiceRequest) As P_POS.EdmWebService.LoadInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage = New P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage()
            inValue.LoadInvoiceRequest = LoadInvoiceRequest
            ' The interface cast routes this call to the explicit implementation, because this
            ' method's own overload takes a LoadInvoiceRequest rather than the wrapper.
            Dim retVal As P_POS.EdmWebService.EDM_LoadInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).LoadInvoice(inValue)
            Return retVal.LoadInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's LoadInvoice; it hands the wrapper to the channel's
        ''' asynchronous operation without waiting.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_LoadInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LoadInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.LoadInvoiceAsync
            Return MyBase.Channel.LoadInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' The caller gets a Task of EDM_LoadInvoiceResponseMessage and must read its
        ''' LoadInvoiceResponse member after awaiting; this method does not unwrap the reply body.
        ''' </summary>
        Public Function LoadInvoiceAsync(ByVal LoadInvoiceRequest As P_POS.EdmWebService.LoadInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_LoadInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage = New P_POS.EdmWebService.EDM_LoadInvoiceRequestMessage()
            inValue.LoadInvoiceRequest = LoadInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).LoadInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract SendInvoice, a blocking request-reply exchange on this client's
        ''' channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoice(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceRequestMessage) As P_POS.EdmWebService.EDM_SendInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoice
            Return MyBase.Channel.SendInvoice(request)
        End Function
        
        ''' <summary>
        ''' Synchronous convenience form. The calling thread is held for the whole round trip, so on
        ''' a UI thread the window stops responding until the reply or a timeout arrives;
        ''' SendInvoiceAsync avoids that.
        ''' </summary>
        Public Function SendInvoice(ByVal SendInvoiceRequest As P_POS.EdmWebService.SendInvoiceRequest) As P_POS.EdmWebService.SendInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceRequestMessage()
            inValue.SendInvoiceRequest = SendInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_SendInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoice(inValue)
            ' Reads the SendInvoiceResponse body out of the reply wrapper and discards the
            ' wrapper.
            Return retVal.SendInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract SendInvoice; the channel performs the exchange and completes the
        ''' Task with the wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoiceAsync
            Return MyBase.Channel.SendInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same wrapper as SendInvoice but returns the pending Task of the wrapper, so
        ''' unwrapping SendInvoiceResponse is left to the awaiting code.
        ''' </summary>
        Public Function SendInvoiceAsync(ByVal SendInvoiceRequest As P_POS.EdmWebService.SendInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceRequestMessage()
            inValue.SendInvoiceRequest = SendInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetInvoice. Its reply type is EDM_GetInvoiceResponse, whose name
        ''' differs in pattern from most other reply wrappers here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetInvoice(ByVal request As P_POS.EdmWebService.EDM_GetInvoiceRequestMessage) As P_POS.EdmWebService.EDM_GetInvoiceResponse Implements P_POS.EdmWebService.EFaturaEDMPort.GetInvoice
            Return MyBase.Channel.GetInvoice(request)
        End Function
        
        ''' <summary>
        ''' Returns an INVOICE array taken directly from the reply wrapper. This method does not
        ''' turn a missing array into an empty one, so callers looping over the result must allow
        ''' for Nothing.
        ''' </summary>
        Public Function GetInvoice(ByVal GetInvoiceRequest As P_POS.EdmWebService.GetInvoiceRequest) As P_POS.EdmWebService.INVOICE()
            Dim inValue As P_POS.EdmWebService.EDM_GetInvoiceRequestMessage = New P_POS.EdmWebService.EDM_GetInvoiceRequestMessage()
            inValue.GetInvoiceRequest = GetInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetInvoiceResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetInvoice(inValue)
            ' The array reference in the reply wrapper is handed back itself, with no copy or
            ' filtering.
            Return retVal.GetInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's GetInvoice, completing with the EDM_GetInvoiceResponse
        ''' wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_GetInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetInvoiceResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.GetInvoiceAsync
            Return MyBase.Channel.GetInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper, not of the INVOICE array, so the awaiting code reads
        ''' GetInvoiceResponse to reach the invoices.
        ''' </summary>
        Public Function GetInvoiceAsync(ByVal GetInvoiceRequest As P_POS.EdmWebService.GetInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetInvoiceResponse)
            Dim inValue As P_POS.EdmWebService.EDM_GetInvoiceRequestMessage = New P_POS.EdmWebService.EDM_GetInvoiceRequestMessage()
            inValue.GetInvoiceRequest = GetInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract MarkInvoice, forwarding the wrapper to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_MarkInvoice(ByVal request As P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage) As P_POS.EdmWebService.EDM_MarkInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.MarkInvoice
            Return MyBase.Channel.MarkInvoice(request)
        End Function
        
        ''' <summary>
        ''' Wraps MarkInvoiceRequest, calls the contract through the interface and returns the
        ''' MarkInvoiceResponse body; whether the mark succeeded has to be read from that body or
        ''' learned from an exception.
        ''' </summary>
        Public Function MarkInvoice(ByVal MarkInvoiceRequest As P_POS.EdmWebService.MarkInvoiceRequest) As P_POS.EdmWebService.MarkInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage = New P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage()
            inValue.MarkInvoiceRequest = MarkInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_MarkInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).MarkInvoice(inValue)
            Return retVal.MarkInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract MarkInvoice on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_MarkInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_MarkInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.MarkInvoiceAsync
            Return MyBase.Channel.MarkInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the reply wrapper; after awaiting, MarkInvoiceResponse holds the body
        ''' that the synchronous form would have returned.
        ''' </summary>
        Public Function MarkInvoiceAsync(ByVal MarkInvoiceRequest As P_POS.EdmWebService.MarkInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_MarkInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage = New P_POS.EdmWebService.EDM_MarkInvoiceRequestMessage()
            inValue.MarkInvoiceRequest = MarkInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).MarkInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetUserList, a blocking call through the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetUserList(ByVal request As P_POS.EdmWebService.EDM_GetUserListRequestMessage) As P_POS.EdmWebService.EDM_GetUserListResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.GetUserList
            Return MyBase.Channel.GetUserList(request)
        End Function
        
        ''' <summary>
        ''' Wraps GetUserListRequest and unwraps GetUserListResponse. Whatever the body holds is
        ''' passed up without any change here.
        ''' </summary>
        Public Function GetUserList(ByVal GetUserListRequest As P_POS.EdmWebService.GetUserListRequest) As P_POS.EdmWebService.GetUserListResponse
            Dim inValue As P_POS.EdmWebService.EDM_GetUserListRequestMessage = New P_POS.EdmWebService.EDM_GetUserListRequestMessage()
            inValue.GetUserListRequest = GetUserListRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetUserListResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetUserList(inValue)
            Return retVal.GetUserListResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's GetUserList; failures surface when the returned Task is
        ''' awaited.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetUserListAsync(ByVal request As P_POS.EdmWebService.EDM_GetUserListRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetUserListResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.GetUserListAsync
            Return MyBase.Channel.GetUserListAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper rather than the body, matching every other Async
        ''' convenience method in this class.
        ''' </summary>
        Public Function GetUserListAsync(ByVal GetUserListRequest As P_POS.EdmWebService.GetUserListRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetUserListResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_GetUserListRequestMessage = New P_POS.EdmWebService.EDM_GetUserListRequestMessage()
            inValue.GetUserListRequest = GetUserListRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetUserListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetUserListBinary, forwarding its own wrapper type, which is separate
        ''' from GetUserList's, to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetUserListBinary(ByVal request As P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage) As P_POS.EdmWebService.EDM_GetUserListBinaryResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.GetUserListBinary
            Return MyBase.Channel.GetUserListBinary(request)
        End Function
        
        ''' <summary>
        ''' Same shape as GetUserList but with the GetUserListBinary wrapper and body types. The
        ''' reply body is GetUserListBinaryResponse, returned as received.
        ''' </summary>
        Public Function GetUserListBinary(ByVal GetUserListBinaryRequest As P_POS.EdmWebService.GetUserListBinaryRequest) As P_POS.EdmWebService.GetUserListBinaryResponse
            Dim inValue As P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage = New P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage()
            inValue.GetUserListBinaryRequest = GetUserListBinaryRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetUserListBinaryResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetUserListBinary(inValue)
            Return retVal.GetUserListBinaryResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract GetUserListBinary on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetUserListBinaryAsync(ByVal request As P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetUserListBinaryResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.GetUserListBinaryAsync
            Return MyBase.Channel.GetUserListBinaryAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the whole reply wrapper; read GetUserListBinaryResponse from the
        ''' awaited result.
        ''' </summary>
        Public Function GetUserListBinaryAsync(ByVal GetUserListBinaryRequest As P_POS.EdmWebService.GetUserListBinaryRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetUserListBinaryResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage = New P_POS.EdmWebService.EDM_GetUserListBinaryRequestMessage()
            inValue.GetUserListBinaryRequest = GetUserListBinaryRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetUserListBinaryAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract CheckUser. Its reply wrapper is EDM_CheckUserResponse, named without
        ''' the Message suffix.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CheckUser(ByVal request As P_POS.EdmWebService.EDM_CheckUserRequestMessage) As P_POS.EdmWebService.EDM_CheckUserResponse Implements P_POS.EdmWebService.EFaturaEDMPort.CheckUser
            Return MyBase.Channel.CheckUser(request)
        End Function
        
        ''' <summary>
        ''' Returns a GIBUSER array. The value is exactly retVal.CheckUserResponse, the array member
        ''' of the reply wrapper, with no copying, filtering or conversion of Nothing to an empty
        ''' array.
        ''' </summary>
        Public Function CheckUser(ByVal CheckUserRequest As P_POS.EdmWebService.CheckUserRequest) As P_POS.EdmWebService.GIBUSER()
            Dim inValue As P_POS.EdmWebService.EDM_CheckUserRequestMessage = New P_POS.EdmWebService.EDM_CheckUserRequestMessage()
            inValue.CheckUserRequest = CheckUserRequest
            Dim retVal As P_POS.EdmWebService.EDM_CheckUserResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CheckUser(inValue)
            Return retVal.CheckUserResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's CheckUser, completing with the EDM_CheckUserResponse
        ''' wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CheckUserAsync(ByVal request As P_POS.EdmWebService.EDM_CheckUserRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CheckUserResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.CheckUserAsync
            Return MyBase.Channel.CheckUserAsync(request)
        End Function
        
        ''' <summary>
        ''' Gives back a Task of EDM_CheckUserResponse, so the GIBUSER array is reached through
        ''' CheckUserResponse after awaiting.
        ''' </summary>
        Public Function CheckUserAsync(ByVal CheckUserRequest As P_POS.EdmWebService.CheckUserRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CheckUserResponse)
            Dim inValue As P_POS.EdmWebService.EDM_CheckUserRequestMessage = New P_POS.EdmWebService.EDM_CheckUserRequestMessage()
            inValue.CheckUserRequest = CheckUserRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CheckUserAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetInvoiceStatus, passing the wrapper straight to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetInvoiceStatus(ByVal request As P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage) As P_POS.EdmWebService.EDM_GetInvoiceStatusResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.GetInvoiceStatus
            Return MyBase.Channel.GetInvoiceStatus(request)
        End Function
        
        ''' <summary>
        ''' Wraps GetInvoiceStatusRequest, calls the contract through the interface and returns the
        ''' GetInvoiceStatusResponse body. Each call is a fresh round trip; nothing is cached
        ''' between calls.
        ''' </summary>
        Public Function GetInvoiceStatus(ByVal GetInvoiceStatusRequest As P_POS.EdmWebService.GetInvoiceStatusRequest) As P_POS.EdmWebService.GetInvoiceStatusResponse
            Dim inValue As P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage = New P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage()
            inValue.GetInvoiceStatusRequest = GetInvoiceStatusRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetInvoiceStatusResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetInvoiceStatus(inValue)
            Return retVal.GetInvoiceStatusResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract GetInvoiceStatus on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetInvoiceStatusAsync(ByVal request As P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetInvoiceStatusResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.GetInvoiceStatusAsync
            Return MyBase.Channel.GetInvoiceStatusAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper. Repeated polling through this method issues one request
        ''' for each call.
        ''' </summary>
        Public Function GetInvoiceStatusAsync(ByVal GetInvoiceStatusRequest As P_POS.EdmWebService.GetInvoiceStatusRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetInvoiceStatusResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage = New P_POS.EdmWebService.EDM_GetInvoiceStatusRequestMessage()
            inValue.GetInvoiceStatusRequest = GetInvoiceStatusRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetInvoiceStatusAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract PrepareInvoiceResponse. Its reply wrapper is
        ''' EDM_PrepareInvoiceResponseResponse, formed from the operation name plus Response.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_PrepareInvoiceResponse(ByVal request As P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage) As P_POS.EdmWebService.EDM_PrepareInvoiceResponseResponse Implements P_POS.EdmWebService.EFaturaEDMPort.PrepareInvoiceResponse
            Return MyBase.Channel.PrepareInvoiceResponse(request)
        End Function
        
        ''' <summary>
        ''' Returns an array of base64Binary items taken straight from the reply wrapper's
        ''' PrepareInvoiceResponseResponse member, without inspecting or copying them.
        ''' </summary>
        Public Function PrepareInvoiceResponse(ByVal PrepareInvoiceResponseRequest As P_POS.EdmWebService.PrepareInvoiceResponseRequest) As P_POS.EdmWebService.base64Binary()
            Dim inValue As P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage = New P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage()
            inValue.PrepareInvoiceResponseRequest = PrepareInvoiceResponseRequest
            Dim retVal As P_POS.EdmWebService.EDM_PrepareInvoiceResponseResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).PrepareInvoiceResponse(inValue)
            Return retVal.PrepareInvoiceResponseResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's PrepareInvoiceResponse, completing with the reply wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_PrepareInvoiceResponseAsync(ByVal request As P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_PrepareInvoiceResponseResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.PrepareInvoiceResponseAsync
            Return MyBase.Channel.PrepareInvoiceResponseAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper; the base64Binary array is reached through its
        ''' PrepareInvoiceResponseResponse member after awaiting.
        ''' </summary>
        Public Function PrepareInvoiceResponseAsync(ByVal PrepareInvoiceResponseRequest As P_POS.EdmWebService.PrepareInvoiceResponseRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_PrepareInvoiceResponseResponse)
            Dim inValue As P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage = New P_POS.EdmWebService.EDM_PrepareInvoiceResponseRequestMessage()
            inValue.PrepareInvoiceResponseRequest = PrepareInvoiceResponseRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).PrepareInvoiceResponseAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract SendInvoiceResponse, forwarding the wrapper to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoiceResponse(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage) As P_POS.EdmWebService.EDM_SendInvoiceResponseResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoiceResponse
            Return MyBase.Channel.SendInvoiceResponse(request)
        End Function
        
        ''' <summary>
        ''' The operation itself is named SendInvoiceResponse, so its reply body is
        ''' SendInvoiceResponseResponse under the same operation-plus-Response naming as
        ''' LoginResponse; it is returned without inspection.
        ''' </summary>
        Public Function SendInvoiceResponse(ByVal SendInvoiceResponseRequest As P_POS.EdmWebService.SendInvoiceResponseRequest) As P_POS.EdmWebService.SendInvoiceResponseResponse
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage()
            inValue.SendInvoiceResponseRequest = SendInvoiceResponseRequest
            Dim retVal As P_POS.EdmWebService.EDM_SendInvoiceResponseResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoiceResponse(inValue)
            Return retVal.SendInvoiceResponseResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract SendInvoiceResponse on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoiceResponseAsync(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoiceResponseAsync
            Return MyBase.Channel.SendInvoiceResponseAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of EDM_SendInvoiceResponseResponseMessage; the body is its
        ''' SendInvoiceResponseResponse member.
        ''' </summary>
        Public Function SendInvoiceResponseAsync(ByVal SendInvoiceResponseRequest As P_POS.EdmWebService.SendInvoiceResponseRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceResponseRequestMessage()
            inValue.SendInvoiceResponseRequest = SendInvoiceResponseRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoiceResponseAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract SendInvoiceResponseWithServerSign. It is a separate operation with its
        ''' own wrapper types, not an option of SendInvoiceResponse.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoiceResponseWithServerSign(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage) As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoiceResponseWithServerSign
            Return MyBase.Channel.SendInvoiceResponseWithServerSign(request)
        End Function
        
        ''' <summary>
        ''' Wraps SendInvoiceResponseWithServerSignRequest, calls through the interface and returns
        ''' the matching response body. Choosing between this and SendInvoiceResponse is up to the
        ''' caller; nothing here picks one.
        ''' </summary>
        Public Function SendInvoiceResponseWithServerSign(ByVal SendInvoiceResponseWithServerSignRequest As P_POS.EdmWebService.SendInvoiceResponseWithServerSignRequest) As P_POS.EdmWebService.SendInvoiceResponseWithServerSignResponse
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage()
            inValue.SendInvoiceResponseWithServerSignRequest = SendInvoiceResponseWithServerSignRequest
            Dim retVal As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoiceResponseWithServerSign(inValue)
            Return retVal.SendInvoiceResponseWithServerSignResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's SendInvoiceResponseWithServerSign.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_SendInvoiceResponseWithServerSignAsync(ByVal request As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.SendInvoiceResponseWithServerSignAsync
            Return MyBase.Channel.SendInvoiceResponseWithServerSignAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the reply wrapper; read SendInvoiceResponseWithServerSignResponse from
        ''' the awaited result.
        ''' </summary>
        Public Function SendInvoiceResponseWithServerSignAsync(ByVal SendInvoiceResponseWithServerSignRequest As P_POS.EdmWebService.SendInvoiceResponseWithServerSignRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage = New P_POS.EdmWebService.EDM_SendInvoiceResponseWithServerSignRequestMessage()
            inValue.SendInvoiceResponseWithServerSignRequest = SendInvoiceResponseWithServerSignRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).SendInvoiceResponseWithServerSignAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetEnvelope, whose reply wrapper is EDM_GetEnvelopeResponse.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetEnvelope(ByVal request As P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage) As P_POS.EdmWebService.EDM_GetEnvelopeResponse Implements P_POS.EdmWebService.EFaturaEDMPort.GetEnvelope
            Return MyBase.Channel.GetEnvelope(request)
        End Function
        
        ''' <summary>
        ''' Returns an ENVELOPE array taken directly from the reply. As with GetInvoice, a Nothing
        ''' array is not replaced with an empty one.
        ''' </summary>
        Public Function GetEnvelope(ByVal GetEnvelopeRequest As P_POS.EdmWebService.GetEnvelopeRequest) As P_POS.EdmWebService.ENVELOPE()
            Dim inValue As P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage = New P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage()
            inValue.GetEnvelopeRequest = GetEnvelopeRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetEnvelopeResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetEnvelope(inValue)
            Return retVal.GetEnvelopeResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract GetEnvelope on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetEnvelopeAsync(ByVal request As P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetEnvelopeResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.GetEnvelopeAsync
            Return MyBase.Channel.GetEnvelopeAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper; the ENVELOPE array sits in its GetEnvelopeResponse
        ''' member.
        ''' </summary>
        Public Function GetEnvelopeAsync(ByVal GetEnvelopeRequest As P_POS.EdmWebService.GetEnvelopeRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetEnvelopeResponse)
            Dim inValue As P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage = New P_POS.EdmWebService.EDM_GetEnvelopeRequestMessage()
            inValue.GetEnvelopeRequest = GetEnvelopeRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetEnvelopeAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract MarkEnvelope, forwarding the wrapper unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_MarkEnvelope(ByVal request As P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage) As P_POS.EdmWebService.EDM_MarkEnvelopeResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.MarkEnvelope
            Return MyBase.Channel.MarkEnvelope(request)
        End Function
        
        ''' <summary>
        ''' Wraps MarkEnvelopeRequest and returns the MarkEnvelopeResponse body; service faults
        ''' arrive as exceptions rather than in the returned value.
        ''' </summary>
        Public Function MarkEnvelope(ByVal MarkEnvelopeRequest As P_POS.EdmWebService.MarkEnvelopeRequest) As P_POS.EdmWebService.MarkEnvelopeResponse
            Dim inValue As P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage = New P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage()
            inValue.MarkEnvelopeRequest = MarkEnvelopeRequest
            Dim retVal As P_POS.EdmWebService.EDM_MarkEnvelopeResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).MarkEnvelope(inValue)
            Return retVal.MarkEnvelopeResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's MarkEnvelope.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_MarkEnvelopeAsync(ByVal request As P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_MarkEnvelopeResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.MarkEnvelopeAsync
            Return MyBase.Channel.MarkEnvelopeAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the whole reply wrapper rather than the MarkEnvelopeResponse body.
        ''' </summary>
        Public Function MarkEnvelopeAsync(ByVal MarkEnvelopeRequest As P_POS.EdmWebService.MarkEnvelopeRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_MarkEnvelopeResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage = New P_POS.EdmWebService.EDM_MarkEnvelopeRequestMessage()
            inValue.MarkEnvelopeRequest = MarkEnvelopeRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).MarkEnvelopeAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetEnvelopeStatus, with EDM_GetEnvelopeStatusResponse as its reply
        ''' wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetEnvelopeStatus(ByVal request As P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage) As P_POS.EdmWebService.EDM_GetEnvelopeStatusResponse Implements P_POS.EdmWebService.EFaturaEDMPort.GetEnvelopeStatus
            Return MyBase.Channel.GetEnvelopeStatus(request)
        End Function
        
        ''' <summary>
        ''' Returns an ENVELOPE array, the same element type GetEnvelope returns, so code handling
        ''' envelopes can take either result. The array is passed through as received.
        ''' </summary>
        Public Function GetEnvelopeStatus(ByVal GetEnvelopeStatusRequest As P_POS.EdmWebService.GetEnvelopeStatusRequest) As P_POS.EdmWebService.ENVELOPE()
            Dim inValue As P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage = New P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage()
            inValue.GetEnvelopeStatusRequest = GetEnvelopeStatusRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetEnvelopeStatusResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetEnvelopeStatus(inValue)
            Return retVal.GetEnvelopeStatusResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract GetEnvelopeStatus on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetEnvelopeStatusAsync(ByVal request As P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetEnvelopeStatusResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.GetEnvelopeStatusAsync
            Return MyBase.Channel.GetEnvelopeStatusAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper; the ENVELOPE array is its GetEnvelopeStatusResponse
        ''' member.
        ''' </summary>
        Public Function GetEnvelopeStatusAsync(ByVal GetEnvelopeStatusRequest As P_POS.EdmWebService.GetEnvelopeStatusRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetEnvelopeStatusResponse)
            Dim inValue As P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage = New P_POS.EdmWebService.EDM_GetEnvelopeStatusRequestMessage()
            inValue.GetEnvelopeStatusRequest = GetEnvelopeStatusRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetEnvelopeStatusAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract getApplicationResponse. It forwards in the same way as the others, but
        ''' its wrapper types are getApplicationResponseRequest and getApplicationResponseResponse,
        ''' without the EDM_ prefix used elsewhere.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_getApplicationResponse(ByVal request As P_POS.EdmWebService.getApplicationResponseRequest) As P_POS.EdmWebService.getApplicationResponseResponse Implements P_POS.EdmWebService.EFaturaEDMPort.getApplicationResponse
            Return MyBase.Channel.getApplicationResponse(request)
        End Function
        
        ''' <summary>
        ''' Takes a getAppRespRequestType body and stores it in the wrapper's getAppRespRequest
        ''' member. The body and member names differ from the operation name, unlike every other
        ''' operation here.
        ''' </summary>
        Public Function getApplicationResponse(ByVal getAppRespRequest As P_POS.EdmWebService.getAppRespRequestType) As P_POS.EdmWebService.getAppRespResponseType
            Dim inValue As P_POS.EdmWebService.getApplicationResponseRequest = New P_POS.EdmWebService.getApplicationResponseRequest()
            inValue.getAppRespRequest = getAppRespRequest
            Dim retVal As P_POS.EdmWebService.getApplicationResponseResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).getApplicationResponse(inValue)
            ' Returns the getAppRespResponse member, of type getAppRespResponseType, from the
            ' reply wrapper.
            Return retVal.getAppRespResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's getApplicationResponse, completing with the
        ''' getApplicationResponseResponse wrapper.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_getApplicationResponseAsync(ByVal request As P_POS.EdmWebService.getApplicationResponseRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.getApplicationResponseResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.getApplicationResponseAsync
            Return MyBase.Channel.getApplicationResponseAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the wrapper; read getAppRespResponse after awaiting to get the body.
        ''' </summary>
        Public Function getApplicationResponseAsync(ByVal getAppRespRequest As P_POS.EdmWebService.getAppRespRequestType) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.getApplicationResponseResponse)
            Dim inValue As P_POS.EdmWebService.getApplicationResponseRequest = New P_POS.EdmWebService.getApplicationResponseRequest()
            inValue.getAppRespRequest = getAppRespRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).getApplicationResponseAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract CancelInvoice, forwarding the wrapper to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CancelInvoice(ByVal request As P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage) As P_POS.EdmWebService.EDM_CancelInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.CancelInvoice
            Return MyBase.Channel.CancelInvoice(request)
        End Function
        
        ''' <summary>
        ''' Wraps CancelInvoiceRequest, calls through the interface and returns the
        ''' CancelInvoiceResponse body. Nothing here retries, so a call that ends in a timeout
        ''' leaves the outcome on the service side unknown to the caller.
        ''' </summary>
        Public Function CancelInvoice(ByVal CancelInvoiceRequest As P_POS.EdmWebService.CancelInvoiceRequest) As P_POS.EdmWebService.CancelInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage = New P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage()
            inValue.CancelInvoiceRequest = CancelInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_CancelInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CancelInvoice(inValue)
            Return retVal.CancelInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract CancelInvoice on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CancelInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CancelInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.CancelInvoiceAsync
            Return MyBase.Channel.CancelInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the reply wrapper; CancelInvoiceResponse holds the body after
        ''' awaiting.
        ''' </summary>
        Public Function CancelInvoiceAsync(ByVal CancelInvoiceRequest As P_POS.EdmWebService.CancelInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CancelInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage = New P_POS.EdmWebService.EDM_CancelInvoiceRequestMessage()
            inValue.CancelInvoiceRequest = CancelInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CancelInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract GetSessionInfo, a blocking exchange on this client's channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetSessionInfo(ByVal request As P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage) As P_POS.EdmWebService.EDM_GetSessionInfoResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.GetSessionInfo
            Return MyBase.Channel.GetSessionInfo(request)
        End Function
        
        ''' <summary>
        ''' Wraps GetSessionInfoRequest and returns the GetSessionInfoResponse body. This class
        ''' keeps no session data of its own, so any session value must be stored and passed along
        ''' by the caller.
        ''' </summary>
        Public Function GetSessionInfo(ByVal GetSessionInfoRequest As P_POS.EdmWebService.GetSessionInfoRequest) As P_POS.EdmWebService.GetSessionInfoResponse
            Dim inValue As P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage = New P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage()
            inValue.GetSessionInfoRequest = GetSessionInfoRequest
            Dim retVal As P_POS.EdmWebService.EDM_GetSessionInfoResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetSessionInfo(inValue)
            Return retVal.GetSessionInfoResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's GetSessionInfo.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_GetSessionInfoAsync(ByVal request As P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetSessionInfoResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.GetSessionInfoAsync
            Return MyBase.Channel.GetSessionInfoAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the whole wrapper rather than GetSessionInfoResponse.
        ''' </summary>
        Public Function GetSessionInfoAsync(ByVal GetSessionInfoRequest As P_POS.EdmWebService.GetSessionInfoRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_GetSessionInfoResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage = New P_POS.EdmWebService.EDM_GetSessionInfoRequestMessage()
            inValue.GetSessionInfoRequest = GetSessionInfoRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).GetSessionInfoAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract EmailInvoice, forwarding the wrapper unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_EmailInvoice(ByVal request As P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage) As P_POS.EdmWebService.EDM_EmailInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.EmailInvoice
            Return MyBase.Channel.EmailInvoice(request)
        End Function
        
        ''' <summary>
        ''' Wraps EmailInvoiceRequest, calls through the interface and returns the
        ''' EmailInvoiceResponse body. The mail itself is handled entirely by the service; this
        ''' client only relays the request.
        ''' </summary>
        Public Function EmailInvoice(ByVal EmailInvoiceRequest As P_POS.EdmWebService.EmailInvoiceRequest) As P_POS.EdmWebService.EmailInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage = New P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage()
            inValue.EmailInvoiceRequest = EmailInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_EmailInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).EmailInvoice(inValue)
            Return retVal.EmailInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract EmailInvoice on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_EmailInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_EmailInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.EmailInvoiceAsync
            Return MyBase.Channel.EmailInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the reply wrapper; read EmailInvoiceResponse from the awaited result.
        ''' </summary>
        Public Function EmailInvoiceAsync(ByVal EmailInvoiceRequest As P_POS.EdmWebService.EmailInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_EmailInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage = New P_POS.EdmWebService.EDM_EmailInvoiceRequestMessage()
            inValue.EmailInvoiceRequest = EmailInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).EmailInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract ArchiveInvoice, passing the wrapper to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_ArchiveInvoice(ByVal request As P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage) As P_POS.EdmWebService.EDM_ArchiveInvoiceResponseMessage Implements P_POS.EdmWebService.EFaturaEDMPort.ArchiveInvoice
            Return MyBase.Channel.ArchiveInvoice(request)
        End Function
        
        ''' <summary>
        ''' Wraps ArchiveInvoiceRequest, calls the contract through the interface and returns the
        ''' ArchiveInvoiceResponse body exactly as received.
        ''' </summary>
        Public Function ArchiveInvoice(ByVal ArchiveInvoiceRequest As P_POS.EdmWebService.ArchiveInvoiceRequest) As P_POS.EdmWebService.ArchiveInvoiceResponse
            Dim inValue As P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage = New P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage()
            inValue.ArchiveInvoiceRequest = ArchiveInvoiceRequest
            Dim retVal As P_POS.EdmWebService.EDM_ArchiveInvoiceResponseMessage = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).ArchiveInvoice(inValue)
            Return retVal.ArchiveInvoiceResponse
        End Function
        
        ''' <summary>
        ''' Task form of the contract's ArchiveInvoice.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_ArchiveInvoiceAsync(ByVal request As P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_ArchiveInvoiceResponseMessage) Implements P_POS.EdmWebService.EFaturaEDMPort.ArchiveInvoiceAsync
            Return MyBase.Channel.ArchiveInvoiceAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of EDM_ArchiveInvoiceResponseMessage; the body is its
        ''' ArchiveInvoiceResponse member.
        ''' </summary>
        Public Function ArchiveInvoiceAsync(ByVal ArchiveInvoiceRequest As P_POS.EdmWebService.ArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_ArchiveInvoiceResponseMessage)
            Dim inValue As P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage = New P_POS.EdmWebService.EDM_ArchiveInvoiceRequestMessage()
            inValue.ArchiveInvoiceRequest = ArchiveInvoiceRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).ArchiveInvoiceAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Explicit contract CheckCounter. Its reply wrapper is EDM_CheckCounterResponse, named
        ''' without the Message suffix.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CheckCounter(ByVal request As P_POS.EdmWebService.EDM_CheckCounterRequestMessage) As P_POS.EdmWebService.EDM_CheckCounterResponse Implements P_POS.EdmWebService.EFaturaEDMPort.CheckCounter
            Return MyBase.Channel.CheckCounter(request)
        End Function
        
        ''' <summary>
        ''' Wraps CheckCounterRequest and returns the CheckCounterResponse body, a single object
        ''' rather than an array, unlike the CheckUser and GetEnvelope results.
        ''' </summary>
        Public Function CheckCounter(ByVal CheckCounterRequest As P_POS.EdmWebService.CheckCounterRequest) As P_POS.EdmWebService.CheckCounterResponse
            Dim inValue As P_POS.EdmWebService.EDM_CheckCounterRequestMessage = New P_POS.EdmWebService.EDM_CheckCounterRequestMessage()
            inValue.CheckCounterRequest = CheckCounterRequest
            Dim retVal As P_POS.EdmWebService.EDM_CheckCounterResponse = CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CheckCounter(inValue)
            Return retVal.CheckCounterResponse
        End Function
        
        ''' <summary>
        ''' Asynchronous contract CheckCounter on the shared channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EdmWebService_EFaturaEDMPort_CheckCounterAsync(ByVal request As P_POS.EdmWebService.EDM_CheckCounterRequestMessage) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CheckCounterResponse) Implements P_POS.EdmWebService.EFaturaEDMPort.CheckCounterAsync
            Return MyBase.Channel.CheckCounterAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns a Task of the EDM_CheckCounterResponse wrapper; read CheckCounterResponse after
        ''' awaiting to get the body that the synchronous form returns.
        ''' </summary>
        Public Function CheckCounterAsync(ByVal CheckCounterRequest As P_POS.EdmWebService.CheckCounterRequest) As System.Threading.Tasks.Task(Of P_POS.EdmWebService.EDM_CheckCounterResponse)
            Dim inValue As P_POS.EdmWebService.EDM_CheckCounterRequestMessage = New P_POS.EdmWebService.EDM_CheckCounterRequestMessage()
            inValue.CheckCounterRequest = CheckCounterRequest
            Return CType(Me, P_POS.EdmWebService.EFaturaEDMPort).CheckCounterAsync(inValue)
        End Function
    End Class
    
End Namespace
