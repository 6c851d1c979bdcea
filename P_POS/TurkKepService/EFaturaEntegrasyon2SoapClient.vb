' Wraps a SOAP service contract in a client class, so callers can invoke each remote operation
' either with a prebuilt message-contract request or with plain arguments. Each operation comes as
' four members. The first is an interface implementation that hands the request object straight to
' the ClientBase channel. The second is a convenience method that builds the request and its Body
' from arguments and then calls that implementation through the interface. The other two are the
' same shapes returning a Task for asynchronous use. The class declares no fields, so the only
' state is the channel that ClientBase owns for the endpoint the constructor chose. Most
' operations take a token string as their first argument, while a few take a user name and
' password instead.
Option Strict Off
Option Explicit On

Namespace TurkKepService
    
    ''' <summary>
    ''' The class stores nothing itself; every call goes through the channel held by ClientBase.
    ''' When one instance is shared, calls share that channel. If a call leaves the channel faulted,
    ''' later calls on the same instance fail too, so callers usually Abort a faulted client and
    ''' create a new one. DebuggerStepThrough makes the debugger step over these members instead of
    ''' into them, so to trace a call you set the breakpoint in the caller.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class EFaturaEntegrasyon2SoapClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.TurkKepService.EFaturaEntegrasyon2Soap)
        Implements P_POS.TurkKepService.EFaturaEntegrasyon2Soap
        
        ''' <summary>
        ''' Reads the endpoint for this contract from the application's configuration. ClientBase
        ''' raises an exception when it finds no matching endpoint element, or when it cannot pick
        ''' one without a name.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured endpoint element whose name matches endpointConfigurationName.
        ''' Binding and behaviors come from that element, and so does the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named configuration but replaces its address with
        ''' remoteAddress. The string must parse as an absolute URI, otherwise constructing the
        ''' endpoint address throws before any call is made.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, except that the caller supplies a ready EndpointAddress,
        ''' which can also carry identity or headers that a bare URI string cannot express.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file at all. The binding and the address are taken as given, so
        ''' both must be supplied, and every timeout, size limit and security setting comes from the
        ''' Binding object passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaAlindiByUUID(ByVal request As YeniGelenFaturaAlindiByUUIDRequest) As YeniGelenFaturaAlindiByUUIDResponse Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaAlindiByUUID
            Return MyBase.Channel.YeniGelenFaturaAlindiByUUID(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid but gives the caller nothing back. The response from the interface
        ''' call is dropped, so the only sign of failure is an exception from the channel, which
        ''' reaches the caller because nothing here catches it.
        ''' </summary>
        Public Sub YeniGelenFaturaAlindiByUUID(ByVal token As String, ByVal uuid As String)
            ' A new request and a new Body are created on each call, so two calls never share a
            ' body object and values from an earlier call cannot appear in a later request.
            Dim inValue As YeniGelenFaturaAlindiByUUIDRequest = New YeniGelenFaturaAlindiByUUIDRequest()
            inValue.Body = New YeniGelenFaturaAlindiByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            ' Casting Me to the contract interface sends the call through the interface mapping to
            ' whichever member the Implements clause names. The same pattern therefore works for
            ' the members further down whose class-level names carry a prefix and differ from the
            ' contract names.
            CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaAlindiByUUID(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaAlindiByUUIDAsync(ByVal request As YeniGelenFaturaAlindiByUUIDRequest) As System.Threading.Tasks.Task(Of YeniGelenFaturaAlindiByUUIDResponse) Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaAlindiByUUIDAsync
            Return MyBase.Channel.YeniGelenFaturaAlindiByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' The synchronous form above is a Sub, but this form returns a Task of the whole response.
        ''' Callers that need to know the call finished must await it, because discarding the Task
        ''' also discards any exception it carries. The Body fields are filled before the Task is
        ''' requested, so the values sent are the ones passed at call time.
        ''' </summary>
        Public Function YeniGelenFaturaAlindiByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of YeniGelenFaturaAlindiByUUIDResponse)
            Dim inValue As YeniGelenFaturaAlindiByUUIDRequest = New YeniGelenFaturaAlindiByUUIDRequest()
            inValue.Body = New YeniGelenFaturaAlindiByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaAlindiByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaAlindiByFaturaNoVkn(ByVal request As YeniGelenFaturaAlindiByFaturaNoVknRequest) As YeniGelenFaturaAlindiByFaturaNoVknResponse Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaAlindiByFaturaNoVkn
            Return MyBase.Channel.YeniGelenFaturaAlindiByFaturaNoVkn(request)
        End Function
        
        ''' <summary>
        ''' Identifies the target by faturaNo and kimlikNo, both of type String, instead of by a
        ''' uuid. This faturaNo is a String, while most later methods take faturaNo as Long, so
        ''' callers holding a numeric value must convert it here. The response is discarded, as in
        ''' the uuid form.
        ''' </summary>
        Public Sub YeniGelenFaturaAlindiByFaturaNoVkn(ByVal token As String, ByVal faturaNo As String, ByVal kimlikNo As String)
            Dim inValue As YeniGelenFaturaAlindiByFaturaNoVknRequest = New YeniGelenFaturaAlindiByFaturaNoVknRequest()
            inValue.Body = New YeniGelenFaturaAlindiByFaturaNoVknRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            inValue.Body.kimlikNo = kimlikNo
            ' Goes through the interface just as the uuid variant does. The request type is
            ' different, so the two variants reach separate remote operations even when given
            ' matching values.
            CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaAlindiByFaturaNoVkn(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaAlindiByFaturaNoVknAsync(ByVal request As YeniGelenFaturaAlindiByFaturaNoVknRequest) As System.Threading.Tasks.Task(Of YeniGelenFaturaAlindiByFaturaNoVknResponse) Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaAlindiByFaturaNoVknAsync
            Return MyBase.Channel.YeniGelenFaturaAlindiByFaturaNoVknAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the Task of the response rather than nothing. The three strings are placed in
        ''' the Body before the Task is created, so later changes to the caller's variables do not
        ''' affect what is sent.
        ''' </summary>
        Public Function YeniGelenFaturaAlindiByFaturaNoVknAsync(ByVal token As String, ByVal faturaNo As String, ByVal kimlikNo As String) As System.Threading.Tasks.Task(Of YeniGelenFaturaAlindiByFaturaNoVknResponse)
            Dim inValue As YeniGelenFaturaAlindiByFaturaNoVknRequest = New YeniGelenFaturaAlindiByFaturaNoVknRequest()
            inValue.Body = New YeniGelenFaturaAlindiByFaturaNoVknRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            inValue.Body.kimlikNo = kimlikNo
            Return CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaAlindiByFaturaNoVknAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaArsiveGonder(ByVal request As GelenFaturaArsiveGonderRequest) As GelenFaturaArsiveGonderResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaArsiveGonder
            Return MyBase.Channel.GelenFaturaArsiveGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns nothing. The argument shape is the same as
        ''' YeniGelenFaturaAlindiByUUID and GidenFaturaArsiveGonder, yet each of those builds a
        ''' different request type. Swapping one method name for another therefore changes the
        ''' operation that runs, even though the arguments look identical.
        ''' </summary>
        Public Sub GelenFaturaArsiveGonder(ByVal token As String, ByVal uuid As String)
            Dim inValue As GelenFaturaArsiveGonderRequest = New GelenFaturaArsiveGonderRequest()
            inValue.Body = New GelenFaturaArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaArsiveGonder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaArsiveGonderAsync(ByVal request As GelenFaturaArsiveGonderRequest) As System.Threading.Tasks.Task(Of GelenFaturaArsiveGonderResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaArsiveGonderAsync
            Return MyBase.Channel.GelenFaturaArsiveGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Asynchronous form that returns the response Task. The caller learns that the call
        ''' succeeded only by awaiting it without an exception, because the response carries nothing
        ''' that the synchronous Sub exposes.
        ''' </summary>
        Public Function GelenFaturaArsiveGonderAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenFaturaArsiveGonderResponse)
            Dim inValue As GelenFaturaArsiveGonderRequest = New GelenFaturaArsiveGonderRequest()
            inValue.Body = New GelenFaturaArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaArsiveGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaArsivdenGeriAl(ByVal request As GelenFaturaArsivdenGeriAlRequest) As GelenFaturaArsivdenGeriAlResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaArsivdenGeriAl
            Return MyBase.Channel.GelenFaturaArsivdenGeriAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and drops the response. Together with GelenFaturaArsiveGonder it
        ''' forms a pair of operations with identical arguments and no return data. A caller cannot
        ''' tell from this method whether the remote state changed; only an exception signals that
        ''' something went wrong.
        ''' </summary>
        Public Sub GelenFaturaArsivdenGeriAl(ByVal token As String, ByVal uuid As String)
            Dim inValue As GelenFaturaArsivdenGeriAlRequest = New GelenFaturaArsivdenGeriAlRequest()
            inValue.Body = New GelenFaturaArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaArsivdenGeriAl(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaArsivdenGeriAlAsync(ByVal request As GelenFaturaArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of GelenFaturaArsivdenGeriAlResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaArsivdenGeriAlAsync
            Return MyBase.Channel.GelenFaturaArsivdenGeriAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the Task of the response object, which the synchronous Sub throws away. Awaiting
        ''' it is the only way to observe completion or failure.
        ''' </summary>
        Public Function GelenFaturaArsivdenGeriAlAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenFaturaArsivdenGeriAlResponse)
            Dim inValue As GelenFaturaArsivdenGeriAlRequest = New GelenFaturaArsivdenGeriAlRequest()
            inValue.Body = New GelenFaturaArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaArsivdenGeriAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EBaseGetCreditInvoiceTotal(ByVal request As EBaseGetCreditInvoiceTotalRequest) As EBaseGetCreditInvoiceTotalResponse Implements EFaturaEntegrasyon2Soap.EBaseGetCreditInvoiceTotal
            Return MyBase.Channel.EBaseGetCreditInvoiceTotal(request)
        End Function
        
        ''' <summary>
        ''' Authenticates on every call with username and password plus taxIdNo, rather than with a
        ''' token from OturumAc. It returns the CrmInvoice array read from the response Body. The
        ''' credentials are put into the request each time, since the class keeps no copy of them
        ''' between calls.
        ''' </summary>
        Public Function EBaseGetCreditInvoiceTotal(ByVal username As String, ByVal password As String, ByVal taxIdNo As String) As CrmInvoice()
            Dim inValue As EBaseGetCreditInvoiceTotalRequest = New EBaseGetCreditInvoiceTotalRequest()
            inValue.Body = New EBaseGetCreditInvoiceTotalRequestBody()
            inValue.Body.username = username
            inValue.Body.password = password
            inValue.Body.taxIdNo = taxIdNo
            Dim retVal As EBaseGetCreditInvoiceTotalResponse = CType(Me,EFaturaEntegrasyon2Soap).EBaseGetCreditInvoiceTotal(inValue)
            ' Reading retVal.Body needs the response to carry a Body. Whatever the service puts in
            ' the result, including an empty array or Nothing, is handed back unchanged, so
            ' callers should test for Nothing before iterating.
            Return retVal.Body.EBaseGetCreditInvoiceTotalResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EBaseGetCreditInvoiceTotalAsync(ByVal request As EBaseGetCreditInvoiceTotalRequest) As System.Threading.Tasks.Task(Of EBaseGetCreditInvoiceTotalResponse) Implements EFaturaEntegrasyon2Soap.EBaseGetCreditInvoiceTotalAsync
            Return MyBase.Channel.EBaseGetCreditInvoiceTotalAsync(request)
        End Function
        
        ''' <summary>
        ''' After awaiting, the array is found at Body.EBaseGetCreditInvoiceTotalResult, the same
        ''' place the synchronous form reads. This method itself does no unwrapping.
        ''' </summary>
        Public Function EBaseGetCreditInvoiceTotalAsync(ByVal username As String, ByVal password As String, ByVal taxIdNo As String) As System.Threading.Tasks.Task(Of EBaseGetCreditInvoiceTotalResponse)
            Dim inValue As EBaseGetCreditInvoiceTotalRequest = New EBaseGetCreditInvoiceTotalRequest()
            inValue.Body = New EBaseGetCreditInvoiceTotalRequestBody()
            inValue.Body.username = username
            inValue.Body.password = password
            inValue.Body.taxIdNo = taxIdNo
            Return CType(Me,EFaturaEntegrasyon2Soap).EBaseGetCreditInvoiceTotalAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAraByIssueDate(ByVal request As GelenFaturaAraByIssueDateRequest) As GelenFaturaAraByIssueDateResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaAraByIssueDate
            Return MyBase.Channel.GelenFaturaAraByIssueDate(request)
        End Function
        
        ''' <summary>
        ''' Searches with five inputs: the token, baslangicNo as an Integer, kimlikNo as a String,
        ''' and two Date bounds. Date is a value type, so both bounds are always sent. A Date left
        ''' at Nothing in Visual Basic becomes Date.MinValue rather than being omitted, and that
        ''' minimum value would then go to the service as a real bound.
        ''' </summary>
        Public Function GelenFaturaAraByIssueDate(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As GelenFaturaAraByIssueDateRequest = New GelenFaturaAraByIssueDateRequest()
            inValue.Body = New GelenFaturaAraByIssueDateRequestBody()
            inValue.Body.token = token
            ' baslangicNo is copied as given, so 0, 1 or 500 all reach the service unchanged. This
            ' side neither validates it nor adds to it.
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            ' The search runs synchronously here. The Invoice array comes from the response Body,
            ' and an empty or Nothing result is returned without change.
            Dim retVal As GelenFaturaAraByIssueDateResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAraByIssueDate(inValue)
            Return retVal.Body.GelenFaturaAraByIssueDateResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAraByIssueDateAsync(ByVal request As GelenFaturaAraByIssueDateRequest) As System.Threading.Tasks.Task(Of GelenFaturaAraByIssueDateResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaAraByIssueDateAsync
            Return MyBase.Channel.GelenFaturaAraByIssueDateAsync(request)
        End Function
        
        ''' <summary>
        ''' Async counterpart. It returns the full response Task, so after awaiting, the Invoice
        ''' array has to be read from Body.GelenFaturaAraByIssueDateResult.
        ''' </summary>
        Public Function GelenFaturaAraByIssueDateAsync(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GelenFaturaAraByIssueDateResponse)
            Dim inValue As GelenFaturaAraByIssueDateRequest = New GelenFaturaAraByIssueDateRequest()
            inValue.Body = New GelenFaturaAraByIssueDateRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAraByIssueDateAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function eAarsivRaporHazirla(ByVal request As eAarsivRaporHazirlaRequest) As eAarsivRaporHazirlaResponse Implements EFaturaEntegrasyon2Soap.eAarsivRaporHazirla
            Return MyBase.Channel.eAarsivRaporHazirla(request)
        End Function
        
        ''' <summary>
        ''' Sends token, StartDate and EndDate, and returns the String the response holds in
        ''' eAarsivRaporHazirlaResult. The order of the two dates is not checked here, so a range
        ''' whose EndDate comes before StartDate still goes to the service as given.
        ''' </summary>
        Public Function eAarsivRaporHazirla(ByVal token As String, ByVal StartDate As Date, ByVal EndDate As Date) As String
            Dim inValue As eAarsivRaporHazirlaRequest = New eAarsivRaporHazirlaRequest()
            inValue.Body = New eAarsivRaporHazirlaRequestBody()
            inValue.Body.token = token
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            ' The call blocks until the response arrives or the binding's timeout fires. A timeout
            ' surfaces as an exception rather than as an empty string.
            Dim retVal As eAarsivRaporHazirlaResponse = CType(Me,EFaturaEntegrasyon2Soap).eAarsivRaporHazirla(inValue)
            Return retVal.Body.eAarsivRaporHazirlaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function eAarsivRaporHazirlaAsync(ByVal request As eAarsivRaporHazirlaRequest) As System.Threading.Tasks.Task(Of eAarsivRaporHazirlaResponse) Implements EFaturaEntegrasyon2Soap.eAarsivRaporHazirlaAsync
            Return MyBase.Channel.eAarsivRaporHazirlaAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The report string is found at Body.eAarsivRaporHazirlaResult
        ''' once the Task completes.
        ''' </summary>
        Public Function eAarsivRaporHazirlaAsync(ByVal token As String, ByVal StartDate As Date, ByVal EndDate As Date) As System.Threading.Tasks.Task(Of eAarsivRaporHazirlaResponse)
            Dim inValue As eAarsivRaporHazirlaRequest = New eAarsivRaporHazirlaRequest()
            inValue.Body = New eAarsivRaporHazirlaRequestBody()
            inValue.Body.token = token
            inValue.Body.StartDate = StartDate
            inValue.Body.EndDate = EndDate
            Return CType(Me,EFaturaEntegrasyon2Soap).eAarsivRaporHazirlaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OkcRaporHazirla(ByVal request As OkcRaporHazirlaRequest) As OkcRaporHazirlaResponse Implements EFaturaEntegrasyon2Soap.OkcRaporHazirla
            Return MyBase.Channel.OkcRaporHazirla(request)
        End Function
        
        ''' <summary>
        ''' Sends a caller-built OkcRapor object together with the token and an isDraft flag, and
        ''' returns an OkcRaporReturnType. The object goes into the Body exactly as it is, so its
        ''' contents at call time are what the channel serializes. This method fills in no defaults.
        ''' </summary>
        Public Function OkcRaporHazirla(ByVal token As String, ByVal okcRapor As OkcRapor, ByVal isDraft As Boolean) As OkcRaporReturnType
            Dim inValue As OkcRaporHazirlaRequest = New OkcRaporHazirlaRequest()
            inValue.Body = New OkcRaporHazirlaRequestBody()
            inValue.Body.token = token
            inValue.Body.okcRapor = okcRapor
            ' isDraft is a Boolean, so it is always present in the request; False is sent
            ' explicitly rather than left out.
            inValue.Body.isDraft = isDraft
            Dim retVal As OkcRaporHazirlaResponse = CType(Me,EFaturaEntegrasyon2Soap).OkcRaporHazirla(inValue)
            Return retVal.Body.OkcRaporHazirlaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OkcRaporHazirlaAsync(ByVal request As OkcRaporHazirlaRequest) As System.Threading.Tasks.Task(Of OkcRaporHazirlaResponse) Implements EFaturaEntegrasyon2Soap.OkcRaporHazirlaAsync
            Return MyBase.Channel.OkcRaporHazirlaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. After awaiting, the OkcRaporReturnType is in Body.OkcRaporHazirlaResult,
        ''' because this overload does not unwrap it the way the synchronous one does.
        ''' </summary>
        Public Function OkcRaporHazirlaAsync(ByVal token As String, ByVal okcRapor As OkcRapor, ByVal isDraft As Boolean) As System.Threading.Tasks.Task(Of OkcRaporHazirlaResponse)
            Dim inValue As OkcRaporHazirlaRequest = New OkcRaporHazirlaRequest()
            inValue.Body = New OkcRaporHazirlaRequestBody()
            inValue.Body.token = token
            inValue.Body.okcRapor = okcRapor
            inValue.Body.isDraft = isDraft
            Return CType(Me,EFaturaEntegrasyon2Soap).OkcRaporHazirlaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OturumAc(ByVal request As OturumAcRequest) As OturumAcResponse Implements EFaturaEntegrasyon2Soap.OturumAc
            Return MyBase.Channel.OturumAc(request)
        End Function
        
        ''' <summary>
        ''' Takes kullaniciAdi and kullaniciSifresi and returns the String found in OturumAcResult.
        ''' The class keeps no copy of that string. Any value later passed as the token argument of
        ''' the other methods is the caller's to store and supply, and nothing here checks that the
        ''' two are related.
        ''' </summary>
        Public Function OturumAc(ByVal kullaniciAdi As String, ByVal kullaniciSifresi As String) As String
            Dim inValue As OturumAcRequest = New OturumAcRequest()
            inValue.Body = New OturumAcRequestBody()
            inValue.Body.kullaniciAdi = kullaniciAdi
            inValue.Body.kullaniciSifresi = kullaniciSifresi
            Dim retVal As OturumAcResponse = CType(Me,EFaturaEntegrasyon2Soap).OturumAc(inValue)
            ' Reaching this line means the call returned without an exception. Body must still be
            ' non-null for the read to succeed, and the string is returned as received.
            Return retVal.Body.OturumAcResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OturumAcAsync(ByVal request As OturumAcRequest) As System.Threading.Tasks.Task(Of OturumAcResponse) Implements EFaturaEntegrasyon2Soap.OturumAcAsync
            Return MyBase.Channel.OturumAcAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the whole response Task. A caller that needs the result string must await it and
        ''' read Body.OturumAcResult itself.
        ''' </summary>
        Public Function OturumAcAsync(ByVal kullaniciAdi As String, ByVal kullaniciSifresi As String) As System.Threading.Tasks.Task(Of OturumAcResponse)
            Dim inValue As OturumAcRequest = New OturumAcRequest()
            inValue.Body = New OturumAcRequestBody()
            inValue.Body.kullaniciAdi = kullaniciAdi
            inValue.Body.kullaniciSifresi = kullaniciSifresi
            Return CType(Me,EFaturaEntegrasyon2Soap).OturumAcAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_KayitliMukellefListele(ByVal request As KayitliMukellefListeleRequest) As KayitliMukellefListeleResponse Implements EFaturaEntegrasyon2Soap.KayitliMukellefListele
            Return MyBase.Channel.KayitliMukellefListele(request)
        End Function
        
        ''' <summary>
        ''' Sends only a token, so every call requests the same list with no filter. The
        ''' EFaturaMukellef array is returned as received. There is no paging or caching on this
        ''' side, so repeated calls repeat the whole transfer.
        ''' </summary>
        Public Function KayitliMukellefListele(ByVal token As String) As EFaturaMukellef()
            Dim inValue As KayitliMukellefListeleRequest = New KayitliMukellefListeleRequest()
            inValue.Body = New KayitliMukellefListeleRequestBody()
            inValue.Body.token = token
            ' The CType to the interface matters here: the interface member KayitliMukellefListele
            ' is implemented by the prefixed class member, so calling through the interface is how
            ' this wrapper reaches it.
            Dim retVal As KayitliMukellefListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).KayitliMukellefListele(inValue)
            Return retVal.Body.KayitliMukellefListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_KayitliMukellefListeleAsync(ByVal request As KayitliMukellefListeleRequest) As System.Threading.Tasks.Task(Of KayitliMukellefListeleResponse) Implements EFaturaEntegrasyon2Soap.KayitliMukellefListeleAsync
            Return MyBase.Channel.KayitliMukellefListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form of the listing. The array sits at Body.KayitliMukellefListeleResult after the
        ''' Task completes.
        ''' </summary>
        Public Function KayitliMukellefListeleAsync(ByVal token As String) As System.Threading.Tasks.Task(Of KayitliMukellefListeleResponse)
            Dim inValue As KayitliMukellefListeleRequest = New KayitliMukellefListeleRequest()
            inValue.Body = New KayitliMukellefListeleRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).KayitliMukellefListeleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EtiketGetir(ByVal request As EtiketGetirRequest) As EtiketGetirResponse Implements EFaturaEntegrasyon2Soap.EtiketGetir
            Return MyBase.Channel.EtiketGetir(request)
        End Function
        
        ''' <summary>
        ''' Sends token and kimlikNo and returns an ArrayOfString taken from the response. The
        ''' result is that service type rather than a String() array, so callers read the entries
        ''' through the type's own members.
        ''' </summary>
        Public Function EtiketGetir(ByVal token As String, ByVal kimlikNo As String) As ArrayOfString
            Dim inValue As EtiketGetirRequest = New EtiketGetirRequest()
            inValue.Body = New EtiketGetirRequestBody()
            inValue.Body.token = token
            inValue.Body.kimlikNo = kimlikNo
            Dim retVal As EtiketGetirResponse = CType(Me,EFaturaEntegrasyon2Soap).EtiketGetir(inValue)
            Return retVal.Body.EtiketGetirResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EtiketGetirAsync(ByVal request As EtiketGetirRequest) As System.Threading.Tasks.Task(Of EtiketGetirResponse) Implements EFaturaEntegrasyon2Soap.EtiketGetirAsync
            Return MyBase.Channel.EtiketGetirAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The ArrayOfString is at Body.EtiketGetirResult once the Task
        ''' is awaited.
        ''' </summary>
        Public Function EtiketGetirAsync(ByVal token As String, ByVal kimlikNo As String) As System.Threading.Tasks.Task(Of EtiketGetirResponse)
            Dim inValue As EtiketGetirRequest = New EtiketGetirRequest()
            inValue.Body = New EtiketGetirRequestBody()
            inValue.Body.token = token
            inValue.Body.kimlikNo = kimlikNo
            Return CType(Me,EFaturaEntegrasyon2Soap).EtiketGetirAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SendMail(ByVal request As SendMailRequest) As SendMailResponse Implements EFaturaEntegrasyon2Soap.SendMail
            Return MyBase.Channel.SendMail(request)
        End Function
        
        ''' <summary>
        ''' Sends userName, password, [to], subject and body, and returns the Boolean
        ''' SendMailResult. A False result comes back as a value, not as an exception, so callers
        ''' must test it. A transport or fault error, on the other hand, is raised as an exception
        ''' before any Boolean exists.
        ''' </summary>
        Public Function SendMail(ByVal userName As String, ByVal password As String, ByVal [to] As String, ByVal subject As String, ByVal body As String) As Boolean
            Dim inValue As SendMailRequest = New SendMailRequest()
            inValue.Body = New SendMailRequestBody()
            inValue.Body.userName = userName
            inValue.Body.password = password
            ' The brackets only escape To, which is a reserved word in Visual Basic. The parameter
            ' and the Body member are both named to, and the brackets have no effect on what is
            ' sent.
            inValue.Body.[to] = [to]
            inValue.Body.subject = subject
            inValue.Body.body = body
            Dim retVal As SendMailResponse = CType(Me,EFaturaEntegrasyon2Soap).SendMail(inValue)
            Return retVal.Body.SendMailResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SendMailAsync(ByVal request As SendMailRequest) As System.Threading.Tasks.Task(Of SendMailResponse) Implements EFaturaEntegrasyon2Soap.SendMailAsync
            Return MyBase.Channel.SendMailAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Boolean is at Body.SendMailResult after awaiting, and a False there has
        ''' to be checked just as in the synchronous form.
        ''' </summary>
        Public Function SendMailAsync(ByVal userName As String, ByVal password As String, ByVal [to] As String, ByVal subject As String, ByVal body As String) As System.Threading.Tasks.Task(Of SendMailResponse)
            Dim inValue As SendMailRequest = New SendMailRequest()
            inValue.Body = New SendMailRequestBody()
            inValue.Body.userName = userName
            inValue.Body.password = password
            inValue.Body.[to] = [to]
            inValue.Body.subject = subject
            inValue.Body.body = body
            Return CType(Me,EFaturaEntegrasyon2Soap).SendMailAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetCreditInvoiceTotal(ByVal request As GetCreditInvoiceTotalRequest) As GetCreditInvoiceTotalResponse Implements EFaturaEntegrasyon2Soap.GetCreditInvoiceTotal
            Return MyBase.Channel.GetCreditInvoiceTotal(request)
        End Function
        
        ''' <summary>
        ''' Has the same signature and return type as EBaseGetCreditInvoiceTotal but builds a
        ''' GetCreditInvoiceTotalRequest, so it calls a different remote operation. Choosing between
        ''' the two changes which operation runs, not how the username, password and taxIdNo are
        ''' packed.
        ''' </summary>
        Public Function GetCreditInvoiceTotal(ByVal username As String, ByVal password As String, ByVal taxIdNo As String) As CrmInvoice()
            Dim inValue As GetCreditInvoiceTotalRequest = New GetCreditInvoiceTotalRequest()
            inValue.Body = New GetCreditInvoiceTotalRequestBody()
            inValue.Body.username = username
            inValue.Body.password = password
            inValue.Body.taxIdNo = taxIdNo
            Dim retVal As GetCreditInvoiceTotalResponse = CType(Me,EFaturaEntegrasyon2Soap).GetCreditInvoiceTotal(inValue)
            Return retVal.Body.GetCreditInvoiceTotalResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetCreditInvoiceTotalAsync(ByVal request As GetCreditInvoiceTotalRequest) As System.Threading.Tasks.Task(Of GetCreditInvoiceTotalResponse) Implements EFaturaEntegrasyon2Soap.GetCreditInvoiceTotalAsync
            Return MyBase.Channel.GetCreditInvoiceTotalAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The CrmInvoice array is read from
        ''' Body.GetCreditInvoiceTotalResult after completion.
        ''' </summary>
        Public Function GetCreditInvoiceTotalAsync(ByVal username As String, ByVal password As String, ByVal taxIdNo As String) As System.Threading.Tasks.Task(Of GetCreditInvoiceTotalResponse)
            Dim inValue As GetCreditInvoiceTotalRequest = New GetCreditInvoiceTotalRequest()
            inValue.Body = New GetCreditInvoiceTotalRequestBody()
            inValue.Body.username = username
            inValue.Body.password = password
            inValue.Body.taxIdNo = taxIdNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GetCreditInvoiceTotalAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaExcel(ByVal request As FaturaExcelRequest) As FaturaExcelResponse Implements EFaturaEntegrasyon2Soap.FaturaExcel
            Return MyBase.Channel.FaturaExcel(request)
        End Function
        
        ''' <summary>
        ''' Sends token with dt1 and dt2 and returns an InvoiceExportByPercent array. The two dates
        ''' are passed in the order given, without any check that dt1 comes before dt2.
        ''' </summary>
        Public Function FaturaExcel(ByVal token As String, ByVal dt1 As Date, ByVal dt2 As Date) As InvoiceExportByPercent()
            Dim inValue As FaturaExcelRequest = New FaturaExcelRequest()
            inValue.Body = New FaturaExcelRequestBody()
            inValue.Body.token = token
            inValue.Body.dt1 = dt1
            inValue.Body.dt2 = dt2
            Dim retVal As FaturaExcelResponse = CType(Me,EFaturaEntegrasyon2Soap).FaturaExcel(inValue)
            Return retVal.Body.FaturaExcelResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaExcelAsync(ByVal request As FaturaExcelRequest) As System.Threading.Tasks.Task(Of FaturaExcelResponse) Implements EFaturaEntegrasyon2Soap.FaturaExcelAsync
            Return MyBase.Channel.FaturaExcelAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The export array is at Body.FaturaExcelResult.
        ''' </summary>
        Public Function FaturaExcelAsync(ByVal token As String, ByVal dt1 As Date, ByVal dt2 As Date) As System.Threading.Tasks.Task(Of FaturaExcelResponse)
            Dim inValue As FaturaExcelRequest = New FaturaExcelRequest()
            inValue.Body = New FaturaExcelRequestBody()
            inValue.Body.token = token
            inValue.Body.dt1 = dt1
            inValue.Body.dt2 = dt2
            Return CType(Me,EFaturaEntegrasyon2Soap).FaturaExcelAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_EArsivKalanKontorSorgula(ByVal request As EArsivKalanKontorSorgulaRequest) As EArsivKalanKontorSorgulaResponse Implements EFaturaEntegrasyon2Soap.EArsivKalanKontorSorgula
            Return MyBase.Channel.EArsivKalanKontorSorgula(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns the Long result unchanged. A zero or negative value
        ''' reaches the caller exactly as the service sent it, with no comparison or clamping here.
        ''' </summary>
        Public Function EArsivKalanKontorSorgula(ByVal token As String) As Long
            Dim inValue As EArsivKalanKontorSorgulaRequest = New EArsivKalanKontorSorgulaRequest()
            inValue.Body = New EArsivKalanKontorSorgulaRequestBody()
            inValue.Body.token = token
            Dim retVal As EArsivKalanKontorSorgulaResponse = CType(Me,EFaturaEntegrasyon2Soap).EArsivKalanKontorSorgula(inValue)
            Return retVal.Body.EArsivKalanKontorSorgulaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_EArsivKalanKontorSorgulaAsync(ByVal request As EArsivKalanKontorSorgulaRequest) As System.Threading.Tasks.Task(Of EArsivKalanKontorSorgulaResponse) Implements EFaturaEntegrasyon2Soap.EArsivKalanKontorSorgulaAsync
            Return MyBase.Channel.EArsivKalanKontorSorgulaAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Long is at Body.EArsivKalanKontorSorgulaResult.
        ''' </summary>
        Public Function EArsivKalanKontorSorgulaAsync(ByVal token As String) As System.Threading.Tasks.Task(Of EArsivKalanKontorSorgulaResponse)
            Dim inValue As EArsivKalanKontorSorgulaRequest = New EArsivKalanKontorSorgulaRequest()
            inValue.Body = New EArsivKalanKontorSorgulaRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).EArsivKalanKontorSorgulaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_EFaturaKalanKontorSorgula(ByVal request As EFaturaKalanKontorSorgulaRequest) As EFaturaKalanKontorSorgulaResponse Implements EFaturaEntegrasyon2Soap.EFaturaKalanKontorSorgula
            Return MyBase.Channel.EFaturaKalanKontorSorgula(request)
        End Function
        
        ''' <summary>
        ''' Has the same shape as EArsivKalanKontorSorgula (a token in, a Long out) but a separate
        ''' request type, so the two query different operations. The Long is returned as received.
        ''' </summary>
        Public Function EFaturaKalanKontorSorgula(ByVal token As String) As Long
            Dim inValue As EFaturaKalanKontorSorgulaRequest = New EFaturaKalanKontorSorgulaRequest()
            inValue.Body = New EFaturaKalanKontorSorgulaRequestBody()
            inValue.Body.token = token
            Dim retVal As EFaturaKalanKontorSorgulaResponse = CType(Me,EFaturaEntegrasyon2Soap).EFaturaKalanKontorSorgula(inValue)
            Return retVal.Body.EFaturaKalanKontorSorgulaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_EFaturaKalanKontorSorgulaAsync(ByVal request As EFaturaKalanKontorSorgulaRequest) As System.Threading.Tasks.Task(Of EFaturaKalanKontorSorgulaResponse) Implements EFaturaEntegrasyon2Soap.EFaturaKalanKontorSorgulaAsync
            Return MyBase.Channel.EFaturaKalanKontorSorgulaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form of the query above. The Long sits at Body.EFaturaKalanKontorSorgulaResult
        ''' after awaiting.
        ''' </summary>
        Public Function EFaturaKalanKontorSorgulaAsync(ByVal token As String) As System.Threading.Tasks.Task(Of EFaturaKalanKontorSorgulaResponse)
            Dim inValue As EFaturaKalanKontorSorgulaRequest = New EFaturaKalanKontorSorgulaRequest()
            inValue.Body = New EFaturaKalanKontorSorgulaRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).EFaturaKalanKontorSorgulaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_BayiKontorSorgula(ByVal request As BayiKontorSorgulaRequest) As BayiKontorSorgulaResponse Implements EFaturaEntegrasyon2Soap.BayiKontorSorgula
            Return MyBase.Channel.BayiKontorSorgula(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token. Unlike the two Kontor queries above, it returns a structured
        ''' CreditReturnType rather than a bare Long, so callers read its members instead of a
        ''' single number.
        ''' </summary>
        Public Function BayiKontorSorgula(ByVal token As String) As CreditReturnType
            Dim inValue As BayiKontorSorgulaRequest = New BayiKontorSorgulaRequest()
            inValue.Body = New BayiKontorSorgulaRequestBody()
            inValue.Body.token = token
            Dim retVal As BayiKontorSorgulaResponse = CType(Me,EFaturaEntegrasyon2Soap).BayiKontorSorgula(inValue)
            Return retVal.Body.BayiKontorSorgulaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_BayiKontorSorgulaAsync(ByVal request As BayiKontorSorgulaRequest) As System.Threading.Tasks.Task(Of BayiKontorSorgulaResponse) Implements EFaturaEntegrasyon2Soap.BayiKontorSorgulaAsync
            Return MyBase.Channel.BayiKontorSorgulaAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The CreditReturnType is at Body.BayiKontorSorgulaResult.
        ''' </summary>
        Public Function BayiKontorSorgulaAsync(ByVal token As String) As System.Threading.Tasks.Task(Of BayiKontorSorgulaResponse)
            Dim inValue As BayiKontorSorgulaRequest = New BayiKontorSorgulaRequest()
            inValue.Body = New BayiKontorSorgulaRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).BayiKontorSorgulaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaGonder(ByVal request As FaturaGonderRequest) As FaturaGonderResponse Implements EFaturaEntegrasyon2Soap.FaturaGonder
            Return MyBase.Channel.FaturaGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends a caller-built Invoice with the token and an isDraft flag, and returns the Long
        ''' found in FaturaGonderResult. The Invoice is placed into the Body as is, so its state
        ''' when the call is made is what gets serialized.
        ''' </summary>
        Public Function FaturaGonder(ByVal token As String, ByVal invoice As Invoice, ByVal isDraft As Boolean) As Long
            Dim inValue As FaturaGonderRequest = New FaturaGonderRequest()
            inValue.Body = New FaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Dim retVal As FaturaGonderResponse = CType(Me,EFaturaEntegrasyon2Soap).FaturaGonder(inValue)
            Return retVal.Body.FaturaGonderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaGonderAsync(ByVal request As FaturaGonderRequest) As System.Threading.Tasks.Task(Of FaturaGonderResponse) Implements EFaturaEntegrasyon2Soap.FaturaGonderAsync
            Return MyBase.Channel.FaturaGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Long result is at Body.FaturaGonderResult.
        ''' </summary>
        Public Function FaturaGonderAsync(ByVal token As String, ByVal invoice As Invoice, ByVal isDraft As Boolean) As System.Threading.Tasks.Task(Of FaturaGonderResponse)
            Dim inValue As FaturaGonderRequest = New FaturaGonderRequest()
            inValue.Body = New FaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Return CType(Me,EFaturaEntegrasyon2Soap).FaturaGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaGonder2(ByVal request As FaturaGonder2Request) As FaturaGonder2Response Implements EFaturaEntegrasyon2Soap.FaturaGonder2
            Return MyBase.Channel.FaturaGonder2(request)
        End Function
        
        ''' <summary>
        ''' Takes the same three inputs as FaturaGonder but returns a SendInvoiceReturnType instead
        ''' of a Long. Code that switches between the two must change how it reads the outcome, not
        ''' how it builds the call.
        ''' </summary>
        Public Function FaturaGonder2(ByVal token As String, ByVal invoice As Invoice, ByVal isDraft As Boolean) As SendInvoiceReturnType
            Dim inValue As FaturaGonder2Request = New FaturaGonder2Request()
            inValue.Body = New FaturaGonder2RequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Dim retVal As FaturaGonder2Response = CType(Me,EFaturaEntegrasyon2Soap).FaturaGonder2(inValue)
            Return retVal.Body.FaturaGonder2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaGonder2Async(ByVal request As FaturaGonder2Request) As System.Threading.Tasks.Task(Of FaturaGonder2Response) Implements EFaturaEntegrasyon2Soap.FaturaGonder2Async
            Return MyBase.Channel.FaturaGonder2Async(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The SendInvoiceReturnType is at Body.FaturaGonder2Result.
        ''' </summary>
        Public Function FaturaGonder2Async(ByVal token As String, ByVal invoice As Invoice, ByVal isDraft As Boolean) As System.Threading.Tasks.Task(Of FaturaGonder2Response)
            Dim inValue As FaturaGonder2Request = New FaturaGonder2Request()
            inValue.Body = New FaturaGonder2RequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Return CType(Me,EFaturaEntegrasyon2Soap).FaturaGonder2Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonder(ByVal request As UBLFaturaGonderRequest) As UBLFaturaGonderResponse Implements EFaturaEntegrasyon2Soap.UBLFaturaGonder
            Return MyBase.Channel.UBLFaturaGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends the invoice as a String in ublFatura, not as an Invoice object, along with
        ''' receiverAlias, two Boolean flags and eArchiveSendMethod as a Long. All six values go
        ''' into the Body unchanged. For example, isDraft = True, isEArchiveInvoice = False and
        ''' eArchiveSendMethod = 1 arrive as exactly those values, because this side gives none of
        ''' them any meaning.
        ''' </summary>
        Public Function UBLFaturaGonder(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long) As Long
            Dim inValue As UBLFaturaGonderRequest = New UBLFaturaGonderRequest()
            inValue.Body = New UBLFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            Dim retVal As UBLFaturaGonderResponse = CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonder(inValue)
            ' Returns the Long from UBLFaturaGonderResult. The string content was not parsed or
            ' checked locally, so any problem with it is reported by the service.
            Return retVal.Body.UBLFaturaGonderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonderAsync(ByVal request As UBLFaturaGonderRequest) As System.Threading.Tasks.Task(Of UBLFaturaGonderResponse) Implements EFaturaEntegrasyon2Soap.UBLFaturaGonderAsync
            Return MyBase.Channel.UBLFaturaGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form with the same six inputs. The Long result is at Body.UBLFaturaGonderResult.
        ''' </summary>
        Public Function UBLFaturaGonderAsync(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long) As System.Threading.Tasks.Task(Of UBLFaturaGonderResponse)
            Dim inValue As UBLFaturaGonderRequest = New UBLFaturaGonderRequest()
            inValue.Body = New UBLFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            Return CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonder2(ByVal request As UBLFaturaGonder2Request) As UBLFaturaGonder2Response Implements EFaturaEntegrasyon2Soap.UBLFaturaGonder2
            Return MyBase.Channel.UBLFaturaGonder2(request)
        End Function
        
        ''' <summary>
        ''' Has the same six inputs as UBLFaturaGonder but returns an InvoiceReturnType instead of a
        ''' Long. The request type differs as well, so the two reach separate operations.
        ''' </summary>
        Public Function UBLFaturaGonder2(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long) As InvoiceReturnType
            Dim inValue As UBLFaturaGonder2Request = New UBLFaturaGonder2Request()
            inValue.Body = New UBLFaturaGonder2RequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            Dim retVal As UBLFaturaGonder2Response = CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonder2(inValue)
            Return retVal.Body.UBLFaturaGonder2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonder2Async(ByVal request As UBLFaturaGonder2Request) As System.Threading.Tasks.Task(Of UBLFaturaGonder2Response) Implements EFaturaEntegrasyon2Soap.UBLFaturaGonder2Async
            Return MyBase.Channel.UBLFaturaGonder2Async(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at Body.UBLFaturaGonder2Result.
        ''' </summary>
        Public Function UBLFaturaGonder2Async(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long) As System.Threading.Tasks.Task(Of UBLFaturaGonder2Response)
            Dim inValue As UBLFaturaGonder2Request = New UBLFaturaGonder2Request()
            inValue.Body = New UBLFaturaGonder2RequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            Return CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonder2Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaBeyannameGuncelle(ByVal request As GidenFaturaBeyannameGuncelleRequest) As GidenFaturaBeyannameGuncelleResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaBeyannameGuncelle
            Return MyBase.Channel.GidenFaturaBeyannameGuncelle(request)
        End Function
        
        ''' <summary>
        ''' Sends beyannameNo as a String, beyannameTarihi and intacTarihi as Dates, and invoiceId
        ''' as a Long, and returns an InvoiceReturnType. Both dates are value types and are always
        ''' sent; a Date left at Nothing goes out as Date.MinValue.
        ''' </summary>
        Public Function GidenFaturaBeyannameGuncelle(ByVal token As String, ByVal beyannameNo As String, ByVal beyannameTarihi As Date, ByVal intacTarihi As Date, ByVal invoiceId As Long) As InvoiceReturnType
            Dim inValue As GidenFaturaBeyannameGuncelleRequest = New GidenFaturaBeyannameGuncelleRequest()
            inValue.Body = New GidenFaturaBeyannameGuncelleRequestBody()
            inValue.Body.token = token
            inValue.Body.beyannameNo = beyannameNo
            inValue.Body.beyannameTarihi = beyannameTarihi
            inValue.Body.intacTarihi = intacTarihi
            inValue.Body.invoiceId = invoiceId
            Dim retVal As GidenFaturaBeyannameGuncelleResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaBeyannameGuncelle(inValue)
            Return retVal.Body.GidenFaturaBeyannameGuncelleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaBeyannameGuncelleAsync(ByVal request As GidenFaturaBeyannameGuncelleRequest) As System.Threading.Tasks.Task(Of GidenFaturaBeyannameGuncelleResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaBeyannameGuncelleAsync
            Return MyBase.Channel.GidenFaturaBeyannameGuncelleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The InvoiceReturnType is at Body.GidenFaturaBeyannameGuncelleResult.
        ''' </summary>
        Public Function GidenFaturaBeyannameGuncelleAsync(ByVal token As String, ByVal beyannameNo As String, ByVal beyannameTarihi As Date, ByVal intacTarihi As Date, ByVal invoiceId As Long) As System.Threading.Tasks.Task(Of GidenFaturaBeyannameGuncelleResponse)
            Dim inValue As GidenFaturaBeyannameGuncelleRequest = New GidenFaturaBeyannameGuncelleRequest()
            inValue.Body = New GidenFaturaBeyannameGuncelleRequestBody()
            inValue.Body.token = token
            inValue.Body.beyannameNo = beyannameNo
            inValue.Body.beyannameTarihi = beyannameTarihi
            inValue.Body.intacTarihi = intacTarihi
            inValue.Body.invoiceId = invoiceId
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaBeyannameGuncelleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaBeyannameGuncelleByUUID(ByVal request As GidenFaturaBeyannameGuncelleByUUIDRequest) As GidenFaturaBeyannameGuncelleByUUIDResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaBeyannameGuncelleByUUID
            Return MyBase.Channel.GidenFaturaBeyannameGuncelleByUUID(request)
        End Function
        
        ''' <summary>
        ''' Has the same four update values as GidenFaturaBeyannameGuncelle, but the target is named
        ''' by the uuid String instead of the invoiceId Long. Choose the variant that matches the
        ''' identifier you hold.
        ''' </summary>
        Public Function GidenFaturaBeyannameGuncelleByUUID(ByVal token As String, ByVal beyannameNo As String, ByVal beyannameTarihi As Date, ByVal intacTarihi As Date, ByVal uuid As String) As InvoiceReturnType
            Dim inValue As GidenFaturaBeyannameGuncelleByUUIDRequest = New GidenFaturaBeyannameGuncelleByUUIDRequest()
            inValue.Body = New GidenFaturaBeyannameGuncelleByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.beyannameNo = beyannameNo
            inValue.Body.beyannameTarihi = beyannameTarihi
            inValue.Body.intacTarihi = intacTarihi
            inValue.Body.uuid = uuid
            Dim retVal As GidenFaturaBeyannameGuncelleByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaBeyannameGuncelleByUUID(inValue)
            Return retVal.Body.GidenFaturaBeyannameGuncelleByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaBeyannameGuncelleByUUIDAsync(ByVal request As GidenFaturaBeyannameGuncelleByUUIDRequest) As System.Threading.Tasks.Task(Of GidenFaturaBeyannameGuncelleByUUIDResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaBeyannameGuncelleByUUIDAsync
            Return MyBase.Channel.GidenFaturaBeyannameGuncelleByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at
        ''' Body.GidenFaturaBeyannameGuncelleByUUIDResult.
        ''' </summary>
        Public Function GidenFaturaBeyannameGuncelleByUUIDAsync(ByVal token As String, ByVal beyannameNo As String, ByVal beyannameTarihi As Date, ByVal intacTarihi As Date, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaBeyannameGuncelleByUUIDResponse)
            Dim inValue As GidenFaturaBeyannameGuncelleByUUIDRequest = New GidenFaturaBeyannameGuncelleByUUIDRequest()
            inValue.Body = New GidenFaturaBeyannameGuncelleByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.beyannameNo = beyannameNo
            inValue.Body.beyannameTarihi = beyannameTarihi
            inValue.Body.intacTarihi = intacTarihi
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaBeyannameGuncelleByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaDurumSorgula(ByVal request As GidenFaturaDurumSorgulaRequest) As GidenFaturaDurumSorgulaResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaDurumSorgula
            Return MyBase.Channel.GidenFaturaDurumSorgula(request)
        End Function
        
        ''' <summary>
        ''' Sends token and a Long faturaNo and returns an Invoice. This faturaNo is numeric, unlike
        ''' the String faturaNo in YeniGelenFaturaAlindiByFaturaNoVkn, so the two cannot take the
        ''' same variable without conversion.
        ''' </summary>
        Public Function GidenFaturaDurumSorgula(ByVal token As String, ByVal faturaNo As Long) As Invoice
            Dim inValue As GidenFaturaDurumSorgulaRequest = New GidenFaturaDurumSorgulaRequest()
            inValue.Body = New GidenFaturaDurumSorgulaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaDurumSorgulaResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaDurumSorgula(inValue)
            Return retVal.Body.GidenFaturaDurumSorgulaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaDurumSorgulaAsync(ByVal request As GidenFaturaDurumSorgulaRequest) As System.Threading.Tasks.Task(Of GidenFaturaDurumSorgulaResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaDurumSorgulaAsync
            Return MyBase.Channel.GidenFaturaDurumSorgulaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice is at Body.GidenFaturaDurumSorgulaResult.
        ''' </summary>
        Public Function GidenFaturaDurumSorgulaAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaDurumSorgulaResponse)
            Dim inValue As GidenFaturaDurumSorgulaRequest = New GidenFaturaDurumSorgulaRequest()
            inValue.Body = New GidenFaturaDurumSorgulaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaDurumSorgulaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaDurumSorgula2(ByVal request As GidenFaturaDurumSorgula2Request) As GidenFaturaDurumSorgula2Response Implements EFaturaEntegrasyon2Soap.GidenFaturaDurumSorgula2
            Return MyBase.Channel.GidenFaturaDurumSorgula2(request)
        End Function
        
        ''' <summary>
        ''' Takes the same inputs as GidenFaturaDurumSorgula but returns an InvoiceReturnType rather
        ''' than an Invoice, so the two give callers differently shaped results.
        ''' </summary>
        Public Function GidenFaturaDurumSorgula2(ByVal token As String, ByVal faturaNo As Long) As InvoiceReturnType
            Dim inValue As GidenFaturaDurumSorgula2Request = New GidenFaturaDurumSorgula2Request()
            inValue.Body = New GidenFaturaDurumSorgula2RequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaDurumSorgula2Response = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaDurumSorgula2(inValue)
            Return retVal.Body.GidenFaturaDurumSorgula2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaDurumSorgula2Async(ByVal request As GidenFaturaDurumSorgula2Request) As System.Threading.Tasks.Task(Of GidenFaturaDurumSorgula2Response) Implements EFaturaEntegrasyon2Soap.GidenFaturaDurumSorgula2Async
            Return MyBase.Channel.GidenFaturaDurumSorgula2Async(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at
        ''' Body.GidenFaturaDurumSorgula2Result.
        ''' </summary>
        Public Function GidenFaturaDurumSorgula2Async(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaDurumSorgula2Response)
            Dim inValue As GidenFaturaDurumSorgula2Request = New GidenFaturaDurumSorgula2Request()
            inValue.Body = New GidenFaturaDurumSorgula2RequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaDurumSorgula2Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOku(ByVal request As GidenFaturaOkuRequest) As GidenFaturaOkuResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOku
            Return MyBase.Channel.GidenFaturaOku(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns the Invoice from the response. If the service
        ''' returns Nothing for the Invoice, that Nothing is passed straight back.
        ''' </summary>
        Public Function GidenFaturaOku(ByVal token As String, ByVal faturaNo As Long) As Invoice
            Dim inValue As GidenFaturaOkuRequest = New GidenFaturaOkuRequest()
            inValue.Body = New GidenFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaOkuResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOku(inValue)
            Return retVal.Body.GidenFaturaOkuResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuAsync(ByVal request As GidenFaturaOkuRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuAsync
            Return MyBase.Channel.GidenFaturaOkuAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice is at Body.GidenFaturaOkuResult after awaiting.
        ''' </summary>
        Public Function GidenFaturaOkuAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaOkuResponse)
            Dim inValue As GidenFaturaOkuRequest = New GidenFaturaOkuRequest()
            inValue.Body = New GidenFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIhracatFaturaOkuByParent(ByVal request As GidenIhracatFaturaOkuByParentRequest) As GidenIhracatFaturaOkuByParentResponse Implements EFaturaEntegrasyon2Soap.GidenIhracatFaturaOkuByParent
            Return MyBase.Channel.GidenIhracatFaturaOkuByParent(request)
        End Function
        
        ''' <summary>
        ''' Has the same inputs and return type as GidenFaturaOku (token and a Long faturaNo,
        ''' Invoice out) but a distinct request type. Which of the two a caller picks decides the
        ''' remote operation.
        ''' </summary>
        Public Function GidenIhracatFaturaOkuByParent(ByVal token As String, ByVal faturaNo As Long) As Invoice
            Dim inValue As GidenIhracatFaturaOkuByParentRequest = New GidenIhracatFaturaOkuByParentRequest()
            inValue.Body = New GidenIhracatFaturaOkuByParentRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenIhracatFaturaOkuByParentResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenIhracatFaturaOkuByParent(inValue)
            Return retVal.Body.GidenIhracatFaturaOkuByParentResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIhracatFaturaOkuByParentAsync(ByVal request As GidenIhracatFaturaOkuByParentRequest) As System.Threading.Tasks.Task(Of GidenIhracatFaturaOkuByParentResponse) Implements EFaturaEntegrasyon2Soap.GidenIhracatFaturaOkuByParentAsync
            Return MyBase.Channel.GidenIhracatFaturaOkuByParentAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice is at Body.GidenIhracatFaturaOkuByParentResult.
        ''' </summary>
        Public Function GidenIhracatFaturaOkuByParentAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenIhracatFaturaOkuByParentResponse)
            Dim inValue As GidenIhracatFaturaOkuByParentRequest = New GidenIhracatFaturaOkuByParentRequest()
            inValue.Body = New GidenIhracatFaturaOkuByParentRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIhracatFaturaOkuByParentAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByUUID(ByVal request As GidenFaturaOkuByUUIDRequest) As GidenFaturaOkuByUUIDResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByUUID
            Return MyBase.Channel.GidenFaturaOkuByUUID(request)
        End Function
        
        ''' <summary>
        ''' Reads an Invoice by the uuid String instead of a numeric faturaNo. The uuid is sent
        ''' exactly as given, with no formatting or case change on this side.
        ''' </summary>
        Public Function GidenFaturaOkuByUUID(ByVal token As String, ByVal uuid As String) As Invoice
            Dim inValue As GidenFaturaOkuByUUIDRequest = New GidenFaturaOkuByUUIDRequest()
            inValue.Body = New GidenFaturaOkuByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As GidenFaturaOkuByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByUUID(inValue)
            Return retVal.Body.GidenFaturaOkuByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByUUIDAsync(ByVal request As GidenFaturaOkuByUUIDRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuByUUIDResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByUUIDAsync
            Return MyBase.Channel.GidenFaturaOkuByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice is at Body.GidenFaturaOkuByUUIDResult.
        ''' </summary>
        Public Function GidenFaturaOkuByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaOkuByUUIDResponse)
            Dim inValue As GidenFaturaOkuByUUIDRequest = New GidenFaturaOkuByUUIDRequest()
            inValue.Body = New GidenFaturaOkuByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuNoContent(ByVal request As GidenFaturaOkuNoContentRequest) As GidenFaturaOkuNoContentResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuNoContent
            Return MyBase.Channel.GidenFaturaOkuNoContent(request)
        End Function
        
        ''' <summary>
        ''' Has the same signature as GidenFaturaOku but builds GidenFaturaOkuNoContentRequest, so
        ''' it reaches its own operation. Any difference in what the returned Invoice contains is
        ''' decided remotely, not here.
        ''' </summary>
        Public Function GidenFaturaOkuNoContent(ByVal token As String, ByVal faturaNo As Long) As Invoice
            Dim inValue As GidenFaturaOkuNoContentRequest = New GidenFaturaOkuNoContentRequest()
            inValue.Body = New GidenFaturaOkuNoContentRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaOkuNoContentResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuNoContent(inValue)
            Return retVal.Body.GidenFaturaOkuNoContentResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuNoContentAsync(ByVal request As GidenFaturaOkuNoContentRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuNoContentResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuNoContentAsync
            Return MyBase.Channel.GidenFaturaOkuNoContentAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice is at Body.GidenFaturaOkuNoContentResult.
        ''' </summary>
        Public Function GidenFaturaOkuNoContentAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaOkuNoContentResponse)
            Dim inValue As GidenFaturaOkuNoContentRequest = New GidenFaturaOkuNoContentRequest()
            inValue.Body = New GidenFaturaOkuNoContentRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuNoContentAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByUUIDNoContent(ByVal request As GidenFaturaOkuByUUIDNoContentRequest) As GidenFaturaOkuByUUIDNoContentResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByUUIDNoContent
            Return MyBase.Channel.GidenFaturaOkuByUUIDNoContent(request)
        End Function
        
        ''' <summary>
        ''' The uuid-keyed counterpart of GidenFaturaOkuNoContent. It sends token and uuid and
        ''' returns the Invoice read from the response Body.
        ''' </summary>
        Public Function GidenFaturaOkuByUUIDNoContent(ByVal token As String, ByVal uuid As String) As Invoice
            Dim inValue As GidenFaturaOkuByUUIDNoContentRequest = New GidenFaturaOkuByUUIDNoContentRequest()
            inValue.Body = New GidenFaturaOkuByUUIDNoContentRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As GidenFaturaOkuByUUIDNoContentResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByUUIDNoContent(inValue)
            Return retVal.Body.GidenFaturaOkuByUUIDNoContentResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByUUIDNoContentAsync(ByVal request As GidenFaturaOkuByUUIDNoContentRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuByUUIDNoContentResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByUUIDNoContentAsync
            Return MyBase.Channel.GidenFaturaOkuByUUIDNoContentAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice is at Body.GidenFaturaOkuByUUIDNoContentResult.
        ''' </summary>
        Public Function GidenFaturaOkuByUUIDNoContentAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaOkuByUUIDNoContentResponse)
            Dim inValue As GidenFaturaOkuByUUIDNoContentRequest = New GidenFaturaOkuByUUIDNoContentRequest()
            inValue.Body = New GidenFaturaOkuByUUIDNoContentRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByUUIDNoContentAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaUblGetirByUUID(ByVal request As GidenFaturaUblGetirByUUIDRequest) As GidenFaturaUblGetirByUUIDResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaUblGetirByUUID
            Return MyBase.Channel.GidenFaturaUblGetirByUUID(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns a String rather than an Invoice object. Callers that
        ''' need structured data must parse that string themselves, because this method only copies
        ''' it out of the Body.
        ''' </summary>
        Public Function GidenFaturaUblGetirByUUID(ByVal token As String, ByVal uuid As String) As String
            Dim inValue As GidenFaturaUblGetirByUUIDRequest = New GidenFaturaUblGetirByUUIDRequest()
            inValue.Body = New GidenFaturaUblGetirByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As GidenFaturaUblGetirByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaUblGetirByUUID(inValue)
            Return retVal.Body.GidenFaturaUblGetirByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaUblGetirByUUIDAsync(ByVal request As GidenFaturaUblGetirByUUIDRequest) As System.Threading.Tasks.Task(Of GidenFaturaUblGetirByUUIDResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaUblGetirByUUIDAsync
            Return MyBase.Channel.GidenFaturaUblGetirByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The String is at Body.GidenFaturaUblGetirByUUIDResult.
        ''' </summary>
        Public Function GidenFaturaUblGetirByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaUblGetirByUUIDResponse)
            Dim inValue As GidenFaturaUblGetirByUUIDRequest = New GidenFaturaUblGetirByUUIDRequest()
            inValue.Body = New GidenFaturaUblGetirByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaUblGetirByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaAra(ByVal request As GidenFaturaAraRequest) As GidenFaturaAraResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaAra
            Return MyBase.Channel.GidenFaturaAra(request)
        End Function
        
        ''' <summary>
        ''' Takes the same five criteria as GelenFaturaAraByIssueDate (token, baslangicNo, kimlikNo
        ''' and two Dates) and returns an Invoice array. The values are placed into the Body
        ''' unchanged, in the order they are listed.
        ''' </summary>
        Public Function GidenFaturaAra(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As GidenFaturaAraRequest = New GidenFaturaAraRequest()
            inValue.Body = New GidenFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GidenFaturaAraResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaAra(inValue)
            Return retVal.Body.GidenFaturaAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaAraAsync(ByVal request As GidenFaturaAraRequest) As System.Threading.Tasks.Task(Of GidenFaturaAraResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaAraAsync
            Return MyBase.Channel.GidenFaturaAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice array is at Body.GidenFaturaAraResult.
        ''' </summary>
        Public Function GidenFaturaAraAsync(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GidenFaturaAraResponse)
            Dim inValue As GidenFaturaAraRequest = New GidenFaturaAraRequest()
            inValue.Body = New GidenFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaAraParentIhracat(ByVal request As GidenFaturaAraParentIhracatRequest) As GidenFaturaAraParentIhracatResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaAraParentIhracat
            Return MyBase.Channel.GidenFaturaAraParentIhracat(request)
        End Function
        
        ''' <summary>
        ''' Narrower than GidenFaturaAra: only the token and the two Dates are sent, with no
        ''' baslangicNo or kimlikNo, and an Invoice array comes back.
        ''' </summary>
        Public Function GidenFaturaAraParentIhracat(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As GidenFaturaAraParentIhracatRequest = New GidenFaturaAraParentIhracatRequest()
            inValue.Body = New GidenFaturaAraParentIhracatRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GidenFaturaAraParentIhracatResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaAraParentIhracat(inValue)
            Return retVal.Body.GidenFaturaAraParentIhracatResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaAraParentIhracatAsync(ByVal request As GidenFaturaAraParentIhracatRequest) As System.Threading.Tasks.Task(Of GidenFaturaAraParentIhracatResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaAraParentIhracatAsync
            Return MyBase.Channel.GidenFaturaAraParentIhracatAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice array is at
        ''' Body.GidenFaturaAraParentIhracatResult.
        ''' </summary>
        Public Function GidenFaturaAraParentIhracatAsync(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GidenFaturaAraParentIhracatResponse)
            Dim inValue As GidenFaturaAraParentIhracatRequest = New GidenFaturaAraParentIhracatRequest()
            inValue.Body = New GidenFaturaAraParentIhracatRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaAraParentIhracatAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_TaslakFaturaAra(ByVal request As TaslakFaturaAraRequest) As TaslakFaturaAraResponse Implements EFaturaEntegrasyon2Soap.TaslakFaturaAra
            Return MyBase.Channel.TaslakFaturaAra(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns the Invoice array from the response. There are no
        ''' filter arguments, so every call asks for the same set.
        ''' </summary>
        Public Function TaslakFaturaAra(ByVal token As String) As Invoice()
            Dim inValue As TaslakFaturaAraRequest = New TaslakFaturaAraRequest()
            inValue.Body = New TaslakFaturaAraRequestBody()
            inValue.Body.token = token
            Dim retVal As TaslakFaturaAraResponse = CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaAra(inValue)
            Return retVal.Body.TaslakFaturaAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_TaslakFaturaAraAsync(ByVal request As TaslakFaturaAraRequest) As System.Threading.Tasks.Task(Of TaslakFaturaAraResponse) Implements EFaturaEntegrasyon2Soap.TaslakFaturaAraAsync
            Return MyBase.Channel.TaslakFaturaAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice array is at Body.TaslakFaturaAraResult.
        ''' </summary>
        Public Function TaslakFaturaAraAsync(ByVal token As String) As System.Threading.Tasks.Task(Of TaslakFaturaAraResponse)
            Dim inValue As TaslakFaturaAraRequest = New TaslakFaturaAraRequest()
            inValue.Body = New TaslakFaturaAraRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaOnayla(ByVal request As TaslakFaturaOnaylaRequest) As TaslakFaturaOnaylaResponse Implements EFaturaEntegrasyon2Soap.TaslakFaturaOnayla
            Return MyBase.Channel.TaslakFaturaOnayla(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns nothing; any confirmation in the response is
        ''' discarded. TaslakFaturaOnaylaByUUID, further down, returns an InvoiceReturnType instead,
        ''' so use that form when the outcome has to be read.
        ''' </summary>
        Public Sub TaslakFaturaOnayla(ByVal token As String, ByVal faturaNo As Long)
            Dim inValue As TaslakFaturaOnaylaRequest = New TaslakFaturaOnaylaRequest()
            inValue.Body = New TaslakFaturaOnaylaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaOnayla(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaOnaylaAsync(ByVal request As TaslakFaturaOnaylaRequest) As System.Threading.Tasks.Task(Of TaslakFaturaOnaylaResponse) Implements EFaturaEntegrasyon2Soap.TaslakFaturaOnaylaAsync
            Return MyBase.Channel.TaslakFaturaOnaylaAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike its synchronous Sub, this returns the response Task, so awaiting it gives access
        ''' to whatever the response Body holds.
        ''' </summary>
        Public Function TaslakFaturaOnaylaAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of TaslakFaturaOnaylaResponse)
            Dim inValue As TaslakFaturaOnaylaRequest = New TaslakFaturaOnaylaRequest()
            inValue.Body = New TaslakFaturaOnaylaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaOnaylaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaPdfAl(ByVal request As GidenFaturaPdfAlRequest) As GidenFaturaPdfAlResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaPdfAl
            Return MyBase.Channel.GidenFaturaPdfAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns a Byte array taken from the response. The bytes are
        ''' handed back untouched, so saving or displaying them is up to the caller, and an empty
        ''' array or Nothing comes through unchanged.
        ''' </summary>
        Public Function GidenFaturaPdfAl(ByVal token As String, ByVal faturaNo As Long) As Byte()
            Dim inValue As GidenFaturaPdfAlRequest = New GidenFaturaPdfAlRequest()
            inValue.Body = New GidenFaturaPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaPdfAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaPdfAl(inValue)
            Return retVal.Body.GidenFaturaPdfAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaPdfAlAsync(ByVal request As GidenFaturaPdfAlRequest) As System.Threading.Tasks.Task(Of GidenFaturaPdfAlResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaPdfAlAsync
            Return MyBase.Channel.GidenFaturaPdfAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Byte array is at Body.GidenFaturaPdfAlResult.
        ''' </summary>
        Public Function GidenFaturaPdfAlAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaPdfAlResponse)
            Dim inValue As GidenFaturaPdfAlRequest = New GidenFaturaPdfAlRequest()
            inValue.Body = New GidenFaturaPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaPdfAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaHtmlAl(ByVal request As GidenFaturaHtmlAlRequest) As GidenFaturaHtmlAlResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaHtmlAl
            Return MyBase.Channel.GidenFaturaHtmlAl(request)
        End Function
        
        ''' <summary>
        ''' Takes the same inputs as GidenFaturaPdfAl but returns a String instead of bytes. It is
        ''' read from GidenFaturaHtmlAlResult and returned as is.
        ''' </summary>
        Public Function GidenFaturaHtmlAl(ByVal token As String, ByVal faturaNo As Long) As String
            Dim inValue As GidenFaturaHtmlAlRequest = New GidenFaturaHtmlAlRequest()
            inValue.Body = New GidenFaturaHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GidenFaturaHtmlAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaHtmlAl(inValue)
            Return retVal.Body.GidenFaturaHtmlAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaHtmlAlAsync(ByVal request As GidenFaturaHtmlAlRequest) As System.Threading.Tasks.Task(Of GidenFaturaHtmlAlResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaHtmlAlAsync
            Return MyBase.Channel.GidenFaturaHtmlAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The String is at Body.GidenFaturaHtmlAlResult.
        ''' </summary>
        Public Function GidenFaturaHtmlAlAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GidenFaturaHtmlAlResponse)
            Dim inValue As GidenFaturaHtmlAlRequest = New GidenFaturaHtmlAlRequest()
            inValue.Body = New GidenFaturaHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaHtmlAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaTumZarflar(ByVal request As GidenFaturaTumZarflarRequest) As GidenFaturaTumZarflarResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaTumZarflar
            Return MyBase.Channel.GidenFaturaTumZarflar(request)
        End Function
        
        ''' <summary>
        ''' Sends token and invuuid and returns an ArrayOfString. The Body member here is invuuid,
        ''' not uuid, so code copying fields between request types must use the right name.
        ''' </summary>
        Public Function GidenFaturaTumZarflar(ByVal token As String, ByVal invuuid As String) As ArrayOfString
            Dim inValue As GidenFaturaTumZarflarRequest = New GidenFaturaTumZarflarRequest()
            inValue.Body = New GidenFaturaTumZarflarRequestBody()
            inValue.Body.token = token
            inValue.Body.invuuid = invuuid
            Dim retVal As GidenFaturaTumZarflarResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaTumZarflar(inValue)
            Return retVal.Body.GidenFaturaTumZarflarResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaTumZarflarAsync(ByVal request As GidenFaturaTumZarflarRequest) As System.Threading.Tasks.Task(Of GidenFaturaTumZarflarResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaTumZarflarAsync
            Return MyBase.Channel.GidenFaturaTumZarflarAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The ArrayOfString is at Body.GidenFaturaTumZarflarResult.
        ''' </summary>
        Public Function GidenFaturaTumZarflarAsync(ByVal token As String, ByVal invuuid As String) As System.Threading.Tasks.Task(Of GidenFaturaTumZarflarResponse)
            Dim inValue As GidenFaturaTumZarflarRequest = New GidenFaturaTumZarflarRequest()
            inValue.Body = New GidenFaturaTumZarflarRequestBody()
            inValue.Body.token = token
            inValue.Body.invuuid = invuuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaTumZarflarAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivImzaliPdfAl(ByVal request As EarsivImzaliPdfAlRequest) As EarsivImzaliPdfAlResponse Implements EFaturaEntegrasyon2Soap.EarsivImzaliPdfAl
            Return MyBase.Channel.EarsivImzaliPdfAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns the Byte array from EarsivImzaliPdfAlResult. It has
        ''' the same shape as GidenFaturaPdfAl but a separate request type, so the two call
        ''' different operations.
        ''' </summary>
        Public Function EarsivImzaliPdfAl(ByVal token As String, ByVal faturaNo As Long) As Byte()
            Dim inValue As EarsivImzaliPdfAlRequest = New EarsivImzaliPdfAlRequest()
            inValue.Body = New EarsivImzaliPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As EarsivImzaliPdfAlResponse = CType(Me,EFaturaEntegrasyon2Soap).EarsivImzaliPdfAl(inValue)
            Return retVal.Body.EarsivImzaliPdfAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivImzaliPdfAlAsync(ByVal request As EarsivImzaliPdfAlRequest) As System.Threading.Tasks.Task(Of EarsivImzaliPdfAlResponse) Implements EFaturaEntegrasyon2Soap.EarsivImzaliPdfAlAsync
            Return MyBase.Channel.EarsivImzaliPdfAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The bytes are at Body.EarsivImzaliPdfAlResult.
        ''' </summary>
        Public Function EarsivImzaliPdfAlAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of EarsivImzaliPdfAlResponse)
            Dim inValue As EarsivImzaliPdfAlRequest = New EarsivImzaliPdfAlRequest()
            inValue.Body = New EarsivImzaliPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).EarsivImzaliPdfAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivImzaliPdfAlByUUID(ByVal request As EarsivImzaliPdfAlByUUIDRequest) As EarsivImzaliPdfAlByUUIDResponse Implements EFaturaEntegrasyon2Soap.EarsivImzaliPdfAlByUUID
            Return MyBase.Channel.EarsivImzaliPdfAlByUUID(request)
        End Function
        
        ''' <summary>
        ''' Identical in result to EarsivImzaliPdfAl, but the target is named by the uuid String
        ''' instead of a Long number.
        ''' </summary>
        Public Function EarsivImzaliPdfAlByUUID(ByVal token As String, ByVal uuid As String) As Byte()
            Dim inValue As EarsivImzaliPdfAlByUUIDRequest = New EarsivImzaliPdfAlByUUIDRequest()
            inValue.Body = New EarsivImzaliPdfAlByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As EarsivImzaliPdfAlByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).EarsivImzaliPdfAlByUUID(inValue)
            Return retVal.Body.EarsivImzaliPdfAlByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivImzaliPdfAlByUUIDAsync(ByVal request As EarsivImzaliPdfAlByUUIDRequest) As System.Threading.Tasks.Task(Of EarsivImzaliPdfAlByUUIDResponse) Implements EFaturaEntegrasyon2Soap.EarsivImzaliPdfAlByUUIDAsync
            Return MyBase.Channel.EarsivImzaliPdfAlByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Byte array is at Body.EarsivImzaliPdfAlByUUIDResult.
        ''' </summary>
        Public Function EarsivImzaliPdfAlByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of EarsivImzaliPdfAlByUUIDResponse)
            Dim inValue As EarsivImzaliPdfAlByUUIDRequest = New EarsivImzaliPdfAlByUUIDRequest()
            inValue.Body = New EarsivImzaliPdfAlByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).EarsivImzaliPdfAlByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEt(ByVal request As EarsivFaturaIptalEtRequest) As EarsivFaturaIptalEtResponse Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEt
            Return MyBase.Channel.EarsivFaturaIptalEt(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns nothing. The uuid-keyed form below returns an
        ''' InvoiceReturnType, so it is the form to use when the outcome must be inspected rather
        ''' than only inferred from the absence of an exception.
        ''' </summary>
        Public Sub EarsivFaturaIptalEt(ByVal token As String, ByVal faturaNo As Long)
            Dim inValue As EarsivFaturaIptalEtRequest = New EarsivFaturaIptalEtRequest()
            inValue.Body = New EarsivFaturaIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEt(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEtAsync(ByVal request As EarsivFaturaIptalEtRequest) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtResponse) Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEtAsync
            Return MyBase.Channel.EarsivFaturaIptalEtAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task, which the synchronous Sub does not expose.
        ''' </summary>
        Public Function EarsivFaturaIptalEtAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtResponse)
            Dim inValue As EarsivFaturaIptalEtRequest = New EarsivFaturaIptalEtRequest()
            inValue.Body = New EarsivFaturaIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEtAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEtByUUID(ByVal request As EarsivFaturaIptalEtByUUIDRequest) As EarsivFaturaIptalEtByUUIDResponse Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEtByUUID
            Return MyBase.Channel.EarsivFaturaIptalEtByUUID(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns an InvoiceReturnType read from the response Body. Any
        ''' status the service reports comes back in that object rather than being raised, unless
        ''' the channel itself faults.
        ''' </summary>
        Public Function EarsivFaturaIptalEtByUUID(ByVal token As String, ByVal uuid As String) As InvoiceReturnType
            Dim inValue As EarsivFaturaIptalEtByUUIDRequest = New EarsivFaturaIptalEtByUUIDRequest()
            inValue.Body = New EarsivFaturaIptalEtByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As EarsivFaturaIptalEtByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEtByUUID(inValue)
            Return retVal.Body.EarsivFaturaIptalEtByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEtByUUIDAsync(ByVal request As EarsivFaturaIptalEtByUUIDRequest) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtByUUIDResponse) Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEtByUUIDAsync
            Return MyBase.Channel.EarsivFaturaIptalEtByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The InvoiceReturnType is at Body.EarsivFaturaIptalEtByUUIDResult.
        ''' </summary>
        Public Function EarsivFaturaIptalEtByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtByUUIDResponse)
            Dim inValue As EarsivFaturaIptalEtByUUIDRequest = New EarsivFaturaIptalEtByUUIDRequest()
            inValue.Body = New EarsivFaturaIptalEtByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEtByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEtByUUIDIptalTarihi(ByVal request As EarsivFaturaIptalEtByUUIDIptalTarihiRequest) As EarsivFaturaIptalEtByUUIDIptalTarihiResponse Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEtByUUIDIptalTarihi
            Return MyBase.Channel.EarsivFaturaIptalEtByUUIDIptalTarihi(request)
        End Function
        
        ''' <summary>
        ''' Like EarsivFaturaIptalEtByUUID, but it also sends IptalTarihi as a Date. Being a value
        ''' type, the date is always included, and a Date left at Nothing goes out as Date.MinValue
        ''' rather than being left out.
        ''' </summary>
        Public Function EarsivFaturaIptalEtByUUIDIptalTarihi(ByVal token As String, ByVal uuid As String, ByVal IptalTarihi As Date) As InvoiceReturnType
            Dim inValue As EarsivFaturaIptalEtByUUIDIptalTarihiRequest = New EarsivFaturaIptalEtByUUIDIptalTarihiRequest()
            inValue.Body = New EarsivFaturaIptalEtByUUIDIptalTarihiRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            inValue.Body.IptalTarihi = IptalTarihi
            Dim retVal As EarsivFaturaIptalEtByUUIDIptalTarihiResponse = CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEtByUUIDIptalTarihi(inValue)
            Return retVal.Body.EarsivFaturaIptalEtByUUIDIptalTarihiResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function EarsivFaturaIptalEtByUUIDIptalTarihiAsync(ByVal request As EarsivFaturaIptalEtByUUIDIptalTarihiRequest) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtByUUIDIptalTarihiResponse) Implements EFaturaEntegrasyon2Soap.EarsivFaturaIptalEtByUUIDIptalTarihiAsync
            Return MyBase.Channel.EarsivFaturaIptalEtByUUIDIptalTarihiAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at
        ''' Body.EarsivFaturaIptalEtByUUIDIptalTarihiResult.
        ''' </summary>
        Public Function EarsivFaturaIptalEtByUUIDIptalTarihiAsync(ByVal token As String, ByVal uuid As String, ByVal IptalTarihi As Date) As System.Threading.Tasks.Task(Of EarsivFaturaIptalEtByUUIDIptalTarihiResponse)
            Dim inValue As EarsivFaturaIptalEtByUUIDIptalTarihiRequest = New EarsivFaturaIptalEtByUUIDIptalTarihiRequest()
            inValue.Body = New EarsivFaturaIptalEtByUUIDIptalTarihiRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            inValue.Body.IptalTarihi = IptalTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).EarsivFaturaIptalEtByUUIDIptalTarihiAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaIptalEt(ByVal request As TaslakFaturaIptalEtRequest) As TaslakFaturaIptalEtResponse Implements EFaturaEntegrasyon2Soap.TaslakFaturaIptalEt
            Return MyBase.Channel.TaslakFaturaIptalEt(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and drops the response. TaslakFaturaIptalEtByUUID returns an
        ''' InvoiceReturnType for the same kind of request keyed by uuid.
        ''' </summary>
        Public Sub TaslakFaturaIptalEt(ByVal token As String, ByVal faturaNo As Long)
            Dim inValue As TaslakFaturaIptalEtRequest = New TaslakFaturaIptalEtRequest()
            inValue.Body = New TaslakFaturaIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaIptalEt(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaIptalEtAsync(ByVal request As TaslakFaturaIptalEtRequest) As System.Threading.Tasks.Task(Of TaslakFaturaIptalEtResponse) Implements EFaturaEntegrasyon2Soap.TaslakFaturaIptalEtAsync
            Return MyBase.Channel.TaslakFaturaIptalEtAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task, which the synchronous Sub discards.
        ''' </summary>
        Public Function TaslakFaturaIptalEtAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of TaslakFaturaIptalEtResponse)
            Dim inValue As TaslakFaturaIptalEtRequest = New TaslakFaturaIptalEtRequest()
            inValue.Body = New TaslakFaturaIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaIptalEtAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_YeniGelenFaturaYanitlariListele(ByVal request As YeniGelenFaturaYanitlariListeleRequest) As YeniGelenFaturaYanitlariListeleResponse Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaYanitlariListele
            Return MyBase.Channel.YeniGelenFaturaYanitlariListele(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns an Invoice array. No filter is sent, so the returned
        ''' set depends entirely on the service.
        ''' </summary>
        Public Function YeniGelenFaturaYanitlariListele(ByVal token As String) As Invoice()
            Dim inValue As YeniGelenFaturaYanitlariListeleRequest = New YeniGelenFaturaYanitlariListeleRequest()
            inValue.Body = New YeniGelenFaturaYanitlariListeleRequestBody()
            inValue.Body.token = token
            Dim retVal As YeniGelenFaturaYanitlariListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaYanitlariListele(inValue)
            Return retVal.Body.YeniGelenFaturaYanitlariListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_YeniGelenFaturaYanitlariListeleAsync(ByVal request As YeniGelenFaturaYanitlariListeleRequest) As System.Threading.Tasks.Task(Of YeniGelenFaturaYanitlariListeleResponse) Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaYanitlariListeleAsync
            Return MyBase.Channel.YeniGelenFaturaYanitlariListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice array is at Body.YeniGelenFaturaYanitlariListeleResult.
        ''' </summary>
        Public Function YeniGelenFaturaYanitlariListeleAsync(ByVal token As String) As System.Threading.Tasks.Task(Of YeniGelenFaturaYanitlariListeleResponse)
            Dim inValue As YeniGelenFaturaYanitlariListeleRequest = New YeniGelenFaturaYanitlariListeleRequest()
            inValue.Body = New YeniGelenFaturaYanitlariListeleRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaYanitlariListeleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaYanitlariAlindiByUUID(ByVal request As YeniGelenFaturaYanitlariAlindiByUUIDRequest) As YeniGelenFaturaYanitlariAlindiByUUIDResponse Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaYanitlariAlindiByUUID
            Return MyBase.Channel.YeniGelenFaturaYanitlariAlindiByUUID(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns nothing. It has the same argument pattern as
        ''' YeniGelenFaturaAlindiByUUID but a different request type, so calling the wrong one of
        ''' the two does not raise an error locally; it simply reaches the other operation.
        ''' </summary>
        Public Sub YeniGelenFaturaYanitlariAlindiByUUID(ByVal token As String, ByVal uuid As String)
            Dim inValue As YeniGelenFaturaYanitlariAlindiByUUIDRequest = New YeniGelenFaturaYanitlariAlindiByUUIDRequest()
            inValue.Body = New YeniGelenFaturaYanitlariAlindiByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaYanitlariAlindiByUUID(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YeniGelenFaturaYanitlariAlindiByUUIDAsync(ByVal request As YeniGelenFaturaYanitlariAlindiByUUIDRequest) As System.Threading.Tasks.Task(Of YeniGelenFaturaYanitlariAlindiByUUIDResponse) Implements EFaturaEntegrasyon2Soap.YeniGelenFaturaYanitlariAlindiByUUIDAsync
            Return MyBase.Channel.YeniGelenFaturaYanitlariAlindiByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task, so completion can be awaited even though the synchronous form
        ''' gives nothing back.
        ''' </summary>
        Public Function YeniGelenFaturaYanitlariAlindiByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of YeniGelenFaturaYanitlariAlindiByUUIDResponse)
            Dim inValue As YeniGelenFaturaYanitlariAlindiByUUIDRequest = New YeniGelenFaturaYanitlariAlindiByUUIDRequest()
            inValue.Body = New YeniGelenFaturaYanitlariAlindiByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturaYanitlariAlindiByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByInvoiceRef(ByVal request As GidenFaturaOkuByInvoiceRefRequest) As GidenFaturaOkuByInvoiceRefResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByInvoiceRef
            Return MyBase.Channel.GidenFaturaOkuByInvoiceRef(request)
        End Function
        
        ''' <summary>
        ''' Reads an Invoice by the invoiceRef String. It is one of three read keys in this class,
        ''' alongside the Long faturaNo and the uuid, and the key is sent unchanged.
        ''' </summary>
        Public Function GidenFaturaOkuByInvoiceRef(ByVal token As String, ByVal invoiceRef As String) As Invoice
            Dim inValue As GidenFaturaOkuByInvoiceRefRequest = New GidenFaturaOkuByInvoiceRefRequest()
            inValue.Body = New GidenFaturaOkuByInvoiceRefRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceRef = invoiceRef
            Dim retVal As GidenFaturaOkuByInvoiceRefResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByInvoiceRef(inValue)
            Return retVal.Body.GidenFaturaOkuByInvoiceRefResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByInvoiceRefAsync(ByVal request As GidenFaturaOkuByInvoiceRefRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuByInvoiceRefResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByInvoiceRefAsync
            Return MyBase.Channel.GidenFaturaOkuByInvoiceRefAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice is at Body.GidenFaturaOkuByInvoiceRefResult.
        ''' </summary>
        Public Function GidenFaturaOkuByInvoiceRefAsync(ByVal token As String, ByVal invoiceRef As String) As System.Threading.Tasks.Task(Of GidenFaturaOkuByInvoiceRefResponse)
            Dim inValue As GidenFaturaOkuByInvoiceRefRequest = New GidenFaturaOkuByInvoiceRefRequest()
            inValue.Body = New GidenFaturaOkuByInvoiceRefRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceRef = invoiceRef
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByInvoiceRefAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByErpRef(ByVal request As GidenFaturaOkuByErpRefRequest) As GidenFaturaOkuByErpRefResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByErpRef
            Return MyBase.Channel.GidenFaturaOkuByErpRef(request)
        End Function
        
        ''' <summary>
        ''' Takes the same shape as GidenFaturaOkuByInvoiceRef but uses erpRef as its key. The two
        ''' request types differ, so passing an erpRef value to the invoiceRef method sends it under
        ''' the wrong field.
        ''' </summary>
        Public Function GidenFaturaOkuByErpRef(ByVal token As String, ByVal erpRef As String) As Invoice
            Dim inValue As GidenFaturaOkuByErpRefRequest = New GidenFaturaOkuByErpRefRequest()
            inValue.Body = New GidenFaturaOkuByErpRefRequestBody()
            inValue.Body.token = token
            inValue.Body.erpRef = erpRef
            Dim retVal As GidenFaturaOkuByErpRefResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByErpRef(inValue)
            Return retVal.Body.GidenFaturaOkuByErpRefResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaOkuByErpRefAsync(ByVal request As GidenFaturaOkuByErpRefRequest) As System.Threading.Tasks.Task(Of GidenFaturaOkuByErpRefResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaOkuByErpRefAsync
            Return MyBase.Channel.GidenFaturaOkuByErpRefAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice is at Body.GidenFaturaOkuByErpRefResult.
        ''' </summary>
        Public Function GidenFaturaOkuByErpRefAsync(ByVal token As String, ByVal erpRef As String) As System.Threading.Tasks.Task(Of GidenFaturaOkuByErpRefResponse)
            Dim inValue As GidenFaturaOkuByErpRefRequest = New GidenFaturaOkuByErpRefRequest()
            inValue.Body = New GidenFaturaOkuByErpRefRequestBody()
            inValue.Body.token = token
            inValue.Body.erpRef = erpRef
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaOkuByErpRefAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaPdfAlByErpRefInvoiceRef(ByVal request As GidenFaturaPdfAlByErpRefInvoiceRefRequest) As GidenFaturaPdfAlByErpRefInvoiceRefResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaPdfAlByErpRefInvoiceRef
            Return MyBase.Channel.GidenFaturaPdfAlByErpRefInvoiceRef(request)
        End Function
        
        ''' <summary>
        ''' Sends token, erpRef, invoiceRef and vknOrTckn, all of them Strings, and returns a
        ''' pdfReturnType rather than a raw Byte array. Every field is set even when a caller passes
        ''' Nothing for some of them, and Nothing is then sent as is.
        ''' </summary>
        Public Function GidenFaturaPdfAlByErpRefInvoiceRef(ByVal token As String, ByVal erpRef As String, ByVal invoiceRef As String, ByVal vknOrTckn As String) As pdfReturnType
            Dim inValue As GidenFaturaPdfAlByErpRefInvoiceRefRequest = New GidenFaturaPdfAlByErpRefInvoiceRefRequest()
            inValue.Body = New GidenFaturaPdfAlByErpRefInvoiceRefRequestBody()
            inValue.Body.token = token
            inValue.Body.erpRef = erpRef
            inValue.Body.invoiceRef = invoiceRef
            inValue.Body.vknOrTckn = vknOrTckn
            Dim retVal As GidenFaturaPdfAlByErpRefInvoiceRefResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaPdfAlByErpRefInvoiceRef(inValue)
            Return retVal.Body.GidenFaturaPdfAlByErpRefInvoiceRefResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaPdfAlByErpRefInvoiceRefAsync(ByVal request As GidenFaturaPdfAlByErpRefInvoiceRefRequest) As System.Threading.Tasks.Task(Of GidenFaturaPdfAlByErpRefInvoiceRefResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaPdfAlByErpRefInvoiceRefAsync
            Return MyBase.Channel.GidenFaturaPdfAlByErpRefInvoiceRefAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The pdfReturnType is at Body.GidenFaturaPdfAlByErpRefInvoiceRefResult.
        ''' </summary>
        Public Function GidenFaturaPdfAlByErpRefInvoiceRefAsync(ByVal token As String, ByVal erpRef As String, ByVal invoiceRef As String, ByVal vknOrTckn As String) As System.Threading.Tasks.Task(Of GidenFaturaPdfAlByErpRefInvoiceRefResponse)
            Dim inValue As GidenFaturaPdfAlByErpRefInvoiceRefRequest = New GidenFaturaPdfAlByErpRefInvoiceRefRequest()
            inValue.Body = New GidenFaturaPdfAlByErpRefInvoiceRefRequestBody()
            inValue.Body.token = token
            inValue.Body.erpRef = erpRef
            inValue.Body.invoiceRef = invoiceRef
            inValue.Body.vknOrTckn = vknOrTckn
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaPdfAlByErpRefInvoiceRefAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaArsiveGonder(ByVal request As GidenFaturaArsiveGonderRequest) As GidenFaturaArsiveGonderResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaArsiveGonder
            Return MyBase.Channel.GidenFaturaArsiveGonder(request)
        End Function
        
        ''' <summary>
        ''' Has the same arguments as GelenFaturaArsiveGonder (token and uuid, nothing returned) but
        ''' its own request type. The method name is the only thing selecting between the two
        ''' operations.
        ''' </summary>
        Public Sub GidenFaturaArsiveGonder(ByVal token As String, ByVal uuid As String)
            Dim inValue As GidenFaturaArsiveGonderRequest = New GidenFaturaArsiveGonderRequest()
            inValue.Body = New GidenFaturaArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaArsiveGonder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaArsiveGonderAsync(ByVal request As GidenFaturaArsiveGonderRequest) As System.Threading.Tasks.Task(Of GidenFaturaArsiveGonderResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaArsiveGonderAsync
            Return MyBase.Channel.GidenFaturaArsiveGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task, so completion or failure can be observed by awaiting it.
        ''' </summary>
        Public Function GidenFaturaArsiveGonderAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaArsiveGonderResponse)
            Dim inValue As GidenFaturaArsiveGonderRequest = New GidenFaturaArsiveGonderRequest()
            inValue.Body = New GidenFaturaArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaArsiveGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaArsivdenGeriAl(ByVal request As GidenFaturaArsivdenGeriAlRequest) As GidenFaturaArsivdenGeriAlResponse Implements EFaturaEntegrasyon2Soap.GidenFaturaArsivdenGeriAl
            Return MyBase.Channel.GidenFaturaArsivdenGeriAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and discards the response. It pairs with GidenFaturaArsiveGonder
        ''' just as the Gelen-prefixed pair above do, with matching arguments and no return data.
        ''' </summary>
        Public Sub GidenFaturaArsivdenGeriAl(ByVal token As String, ByVal uuid As String)
            Dim inValue As GidenFaturaArsivdenGeriAlRequest = New GidenFaturaArsivdenGeriAlRequest()
            inValue.Body = New GidenFaturaArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaArsivdenGeriAl(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenFaturaArsivdenGeriAlAsync(ByVal request As GidenFaturaArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of GidenFaturaArsivdenGeriAlResponse) Implements EFaturaEntegrasyon2Soap.GidenFaturaArsivdenGeriAlAsync
            Return MyBase.Channel.GidenFaturaArsivdenGeriAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task that the synchronous Sub drops.
        ''' </summary>
        Public Function GidenFaturaArsivdenGeriAlAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenFaturaArsivdenGeriAlResponse)
            Dim inValue As GidenFaturaArsivdenGeriAlRequest = New GidenFaturaArsivdenGeriAlRequest()
            inValue.Body = New GidenFaturaArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenFaturaArsivdenGeriAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaOnaylaByUUID(ByVal request As TaslakFaturaOnaylaByUUIDRequest) As TaslakFaturaOnaylaByUUIDResponse Implements EFaturaEntegrasyon2Soap.TaslakFaturaOnaylaByUUID
            Return MyBase.Channel.TaslakFaturaOnaylaByUUID(request)
        End Function
        
        ''' <summary>
        ''' Unlike TaslakFaturaOnayla, which is a Sub keyed by a Long, this sends a uuid and returns
        ''' an InvoiceReturnType, so the outcome can be read without relying on exceptions.
        ''' </summary>
        Public Function TaslakFaturaOnaylaByUUID(ByVal token As String, ByVal uuid As String) As InvoiceReturnType
            Dim inValue As TaslakFaturaOnaylaByUUIDRequest = New TaslakFaturaOnaylaByUUIDRequest()
            inValue.Body = New TaslakFaturaOnaylaByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As TaslakFaturaOnaylaByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaOnaylaByUUID(inValue)
            Return retVal.Body.TaslakFaturaOnaylaByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaOnaylaByUUIDAsync(ByVal request As TaslakFaturaOnaylaByUUIDRequest) As System.Threading.Tasks.Task(Of TaslakFaturaOnaylaByUUIDResponse) Implements EFaturaEntegrasyon2Soap.TaslakFaturaOnaylaByUUIDAsync
            Return MyBase.Channel.TaslakFaturaOnaylaByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at
        ''' Body.TaslakFaturaOnaylaByUUIDResult.
        ''' </summary>
        Public Function TaslakFaturaOnaylaByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of TaslakFaturaOnaylaByUUIDResponse)
            Dim inValue As TaslakFaturaOnaylaByUUIDRequest = New TaslakFaturaOnaylaByUUIDRequest()
            inValue.Body = New TaslakFaturaOnaylaByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaOnaylaByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaIptalEtByUUID(ByVal request As TaslakFaturaIptalEtByUUIDRequest) As TaslakFaturaIptalEtByUUIDResponse Implements EFaturaEntegrasyon2Soap.TaslakFaturaIptalEtByUUID
            Return MyBase.Channel.TaslakFaturaIptalEtByUUID(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns an InvoiceReturnType. It is the result-bearing
        ''' counterpart of the TaslakFaturaIptalEt Sub, which takes a Long number.
        ''' </summary>
        Public Function TaslakFaturaIptalEtByUUID(ByVal token As String, ByVal uuid As String) As InvoiceReturnType
            Dim inValue As TaslakFaturaIptalEtByUUIDRequest = New TaslakFaturaIptalEtByUUIDRequest()
            inValue.Body = New TaslakFaturaIptalEtByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As TaslakFaturaIptalEtByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaIptalEtByUUID(inValue)
            Return retVal.Body.TaslakFaturaIptalEtByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakFaturaIptalEtByUUIDAsync(ByVal request As TaslakFaturaIptalEtByUUIDRequest) As System.Threading.Tasks.Task(Of TaslakFaturaIptalEtByUUIDResponse) Implements EFaturaEntegrasyon2Soap.TaslakFaturaIptalEtByUUIDAsync
            Return MyBase.Channel.TaslakFaturaIptalEtByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The InvoiceReturnType is at Body.TaslakFaturaIptalEtByUUIDResult.
        ''' </summary>
        Public Function TaslakFaturaIptalEtByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of TaslakFaturaIptalEtByUUIDResponse)
            Dim inValue As TaslakFaturaIptalEtByUUIDRequest = New TaslakFaturaIptalEtByUUIDRequest()
            inValue.Body = New TaslakFaturaIptalEtByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakFaturaIptalEtByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonder3(ByVal request As UBLFaturaGonder3Request) As UBLFaturaGonder3Response Implements EFaturaEntegrasyon2Soap.UBLFaturaGonder3
            Return MyBase.Channel.UBLFaturaGonder3(request)
        End Function
        
        ''' <summary>
        ''' Takes the six inputs of UBLFaturaGonder2 plus xsltName, and also returns an
        ''' InvoiceReturnType. xsltName is a String that is sent unchanged, and Nothing goes out as
        ''' Nothing, since nothing here supplies a default.
        ''' </summary>
        Public Function UBLFaturaGonder3(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long, ByVal xsltName As String) As InvoiceReturnType
            Dim inValue As UBLFaturaGonder3Request = New UBLFaturaGonder3Request()
            inValue.Body = New UBLFaturaGonder3RequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            ' The only field this request adds over UBLFaturaGonder2. Everything above it is set
            ' exactly as in that method.
            inValue.Body.xsltName = xsltName
            Dim retVal As UBLFaturaGonder3Response = CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonder3(inValue)
            Return retVal.Body.UBLFaturaGonder3Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLFaturaGonder3Async(ByVal request As UBLFaturaGonder3Request) As System.Threading.Tasks.Task(Of UBLFaturaGonder3Response) Implements EFaturaEntegrasyon2Soap.UBLFaturaGonder3Async
            Return MyBase.Channel.UBLFaturaGonder3Async(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceReturnType is at Body.UBLFaturaGonder3Result.
        ''' </summary>
        Public Function UBLFaturaGonder3Async(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean, ByVal isEArchiveInvoice As Boolean, ByVal eArchiveSendMethod As Long, ByVal xsltName As String) As System.Threading.Tasks.Task(Of UBLFaturaGonder3Response)
            Dim inValue As UBLFaturaGonder3Request = New UBLFaturaGonder3Request()
            inValue.Body = New UBLFaturaGonder3RequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            inValue.Body.isEArchiveInvoice = isEArchiveInvoice
            inValue.Body.eArchiveSendMethod = eArchiveSendMethod
            inValue.Body.xsltName = xsltName
            Return CType(Me,EFaturaEntegrasyon2Soap).UBLFaturaGonder3Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function HataliFaturaTekrarGonder(ByVal request As HataliFaturaTekrarGonderRequest) As HataliFaturaTekrarGonderResponse Implements EFaturaEntegrasyon2Soap.HataliFaturaTekrarGonder
            Return MyBase.Channel.HataliFaturaTekrarGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends token and invoiceId as a Long and returns nothing. The response is dropped, so an
        ''' exception is the only failure signal.
        ''' </summary>
        Public Sub HataliFaturaTekrarGonder(ByVal token As String, ByVal invoiceId As Long)
            Dim inValue As HataliFaturaTekrarGonderRequest = New HataliFaturaTekrarGonderRequest()
            inValue.Body = New HataliFaturaTekrarGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceId = invoiceId
            CType(Me,EFaturaEntegrasyon2Soap).HataliFaturaTekrarGonder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function HataliFaturaTekrarGonderAsync(ByVal request As HataliFaturaTekrarGonderRequest) As System.Threading.Tasks.Task(Of HataliFaturaTekrarGonderResponse) Implements EFaturaEntegrasyon2Soap.HataliFaturaTekrarGonderAsync
            Return MyBase.Channel.HataliFaturaTekrarGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task that the synchronous Sub discards.
        ''' </summary>
        Public Function HataliFaturaTekrarGonderAsync(ByVal token As String, ByVal invoiceId As Long) As System.Threading.Tasks.Task(Of HataliFaturaTekrarGonderResponse)
            Dim inValue As HataliFaturaTekrarGonderRequest = New HataliFaturaTekrarGonderRequest()
            inValue.Body = New HataliFaturaTekrarGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceId = invoiceId
            Return CType(Me,EFaturaEntegrasyon2Soap).HataliFaturaTekrarGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaNumarasiSorgula(ByVal request As FaturaNumarasiSorgulaRequest) As FaturaNumarasiSorgulaResponse Implements EFaturaEntegrasyon2Soap.FaturaNumarasiSorgula
            Return MyBase.Channel.FaturaNumarasiSorgula(request)
        End Function
        
        ''' <summary>
        ''' Sends token and invoiceId and returns an InvoiceNumberReturnType. The Long id is copied
        ''' as given, and no mapping between ids and numbers is kept on this side, so each lookup is
        ''' a separate call to the service.
        ''' </summary>
        Public Function FaturaNumarasiSorgula(ByVal token As String, ByVal invoiceId As Long) As InvoiceNumberReturnType
            Dim inValue As FaturaNumarasiSorgulaRequest = New FaturaNumarasiSorgulaRequest()
            inValue.Body = New FaturaNumarasiSorgulaRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceId = invoiceId
            Dim retVal As FaturaNumarasiSorgulaResponse = CType(Me,EFaturaEntegrasyon2Soap).FaturaNumarasiSorgula(inValue)
            Return retVal.Body.FaturaNumarasiSorgulaResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function FaturaNumarasiSorgulaAsync(ByVal request As FaturaNumarasiSorgulaRequest) As System.Threading.Tasks.Task(Of FaturaNumarasiSorgulaResponse) Implements EFaturaEntegrasyon2Soap.FaturaNumarasiSorgulaAsync
            Return MyBase.Channel.FaturaNumarasiSorgulaAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The InvoiceNumberReturnType is at
        ''' Body.FaturaNumarasiSorgulaResult.
        ''' </summary>
        Public Function FaturaNumarasiSorgulaAsync(ByVal token As String, ByVal invoiceId As Long) As System.Threading.Tasks.Task(Of FaturaNumarasiSorgulaResponse)
            Dim inValue As FaturaNumarasiSorgulaRequest = New FaturaNumarasiSorgulaRequest()
            inValue.Body = New FaturaNumarasiSorgulaRequestBody()
            inValue.Body.token = token
            inValue.Body.invoiceId = invoiceId
            Return CType(Me,EFaturaEntegrasyon2Soap).FaturaNumarasiSorgulaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ManuelFaturalariListele(ByVal request As ManuelFaturalariListeleRequest) As ManuelFaturalariListeleResponse Implements EFaturaEntegrasyon2Soap.ManuelFaturalariListele
            Return MyBase.Channel.ManuelFaturalariListele(request)
        End Function
        
        ''' <summary>
        ''' Sends token and two Date bounds and returns an InvoiceListReturnType, a wrapper object
        ''' rather than a bare Invoice array like the other searches, so callers read the list
        ''' through that type's members.
        ''' </summary>
        Public Function ManuelFaturalariListele(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As InvoiceListReturnType
            Dim inValue As ManuelFaturalariListeleRequest = New ManuelFaturalariListeleRequest()
            inValue.Body = New ManuelFaturalariListeleRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As ManuelFaturalariListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).ManuelFaturalariListele(inValue)
            Return retVal.Body.ManuelFaturalariListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function ManuelFaturalariListeleAsync(ByVal request As ManuelFaturalariListeleRequest) As System.Threading.Tasks.Task(Of ManuelFaturalariListeleResponse) Implements EFaturaEntegrasyon2Soap.ManuelFaturalariListeleAsync
            Return MyBase.Channel.ManuelFaturalariListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The InvoiceListReturnType is at Body.ManuelFaturalariListeleResult.
        ''' </summary>
        Public Function ManuelFaturalariListeleAsync(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of ManuelFaturalariListeleResponse)
            Dim inValue As ManuelFaturalariListeleRequest = New ManuelFaturalariListeleRequest()
            inValue.Body = New ManuelFaturalariListeleRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).ManuelFaturalariListeleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function IrsaliyeFaturaGonder(ByVal request As IrsaliyeFaturaGonderRequest) As IrsaliyeFaturaGonderResponse Implements EFaturaEntegrasyon2Soap.IrsaliyeFaturaGonder
            Return MyBase.Channel.IrsaliyeFaturaGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends a caller-built DespatchInvoice together with the token and isDraft, and returns a
        ''' SendDespatchInvoiceReturnType. It follows FaturaGonder2's shape but with DespatchInvoice
        ''' in place of Invoice.
        ''' </summary>
        Public Function IrsaliyeFaturaGonder(ByVal token As String, ByVal invoice As DespatchInvoice, ByVal isDraft As Boolean) As SendDespatchInvoiceReturnType
            Dim inValue As IrsaliyeFaturaGonderRequest = New IrsaliyeFaturaGonderRequest()
            inValue.Body = New IrsaliyeFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Dim retVal As IrsaliyeFaturaGonderResponse = CType(Me,EFaturaEntegrasyon2Soap).IrsaliyeFaturaGonder(inValue)
            Return retVal.Body.IrsaliyeFaturaGonderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function IrsaliyeFaturaGonderAsync(ByVal request As IrsaliyeFaturaGonderRequest) As System.Threading.Tasks.Task(Of IrsaliyeFaturaGonderResponse) Implements EFaturaEntegrasyon2Soap.IrsaliyeFaturaGonderAsync
            Return MyBase.Channel.IrsaliyeFaturaGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The SendDespatchInvoiceReturnType is at
        ''' Body.IrsaliyeFaturaGonderResult.
        ''' </summary>
        Public Function IrsaliyeFaturaGonderAsync(ByVal token As String, ByVal invoice As DespatchInvoice, ByVal isDraft As Boolean) As System.Threading.Tasks.Task(Of IrsaliyeFaturaGonderResponse)
            Dim inValue As IrsaliyeFaturaGonderRequest = New IrsaliyeFaturaGonderRequest()
            inValue.Body = New IrsaliyeFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.invoice = invoice
            inValue.Body.isDraft = isDraft
            Return CType(Me,EFaturaEntegrasyon2Soap).IrsaliyeFaturaGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeFaturaOku(ByVal request As GidenIrsaliyeFaturaOkuRequest) As GidenIrsaliyeFaturaOkuResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeFaturaOku
            Return MyBase.Channel.GidenIrsaliyeFaturaOku(request)
        End Function
        
        ''' <summary>
        ''' Sends token, a type of kind InvoiceQueryType and a value String, and returns a
        ''' DespatchInvoiceReturnType. One method serves several lookup keys: the type argument says
        ''' how value is to be read remotely, and this side passes both through without interpreting
        ''' them.
        ''' </summary>
        Public Function GidenIrsaliyeFaturaOku(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As DespatchInvoiceReturnType
            Dim inValue As GidenIrsaliyeFaturaOkuRequest = New GidenIrsaliyeFaturaOkuRequest()
            inValue.Body = New GidenIrsaliyeFaturaOkuRequestBody()
            inValue.Body.token = token
            ' The enum value is copied as is. A value outside the declared members, created
            ' through a cast, is still assigned here and sent without complaint from this method.
            inValue.Body.type = type
            inValue.Body.value = value
            Dim retVal As GidenIrsaliyeFaturaOkuResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeFaturaOku(inValue)
            Return retVal.Body.GidenIrsaliyeFaturaOkuResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeFaturaOkuAsync(ByVal request As GidenIrsaliyeFaturaOkuRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyeFaturaOkuResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeFaturaOkuAsync
            Return MyBase.Channel.GidenIrsaliyeFaturaOkuAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The DespatchInvoiceReturnType is at Body.GidenIrsaliyeFaturaOkuResult.
        ''' </summary>
        Public Function GidenIrsaliyeFaturaOkuAsync(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As System.Threading.Tasks.Task(Of GidenIrsaliyeFaturaOkuResponse)
            Dim inValue As GidenIrsaliyeFaturaOkuRequest = New GidenIrsaliyeFaturaOkuRequest()
            inValue.Body = New GidenIrsaliyeFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeFaturaOkuAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeFaturaOku(ByVal request As GelenIrsaliyeFaturaOkuRequest) As GelenIrsaliyeFaturaOkuResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeFaturaOku
            Return MyBase.Channel.GelenIrsaliyeFaturaOku(request)
        End Function
        
        ''' <summary>
        ''' Has the same type and value lookup as GidenIrsaliyeFaturaOku but a separate request
        ''' type, so it queries a different operation while returning the same
        ''' DespatchInvoiceReturnType.
        ''' </summary>
        Public Function GelenIrsaliyeFaturaOku(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As DespatchInvoiceReturnType
            Dim inValue As GelenIrsaliyeFaturaOkuRequest = New GelenIrsaliyeFaturaOkuRequest()
            inValue.Body = New GelenIrsaliyeFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Dim retVal As GelenIrsaliyeFaturaOkuResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeFaturaOku(inValue)
            Return retVal.Body.GelenIrsaliyeFaturaOkuResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeFaturaOkuAsync(ByVal request As GelenIrsaliyeFaturaOkuRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyeFaturaOkuResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeFaturaOkuAsync
            Return MyBase.Channel.GelenIrsaliyeFaturaOkuAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The result is at Body.GelenIrsaliyeFaturaOkuResult.
        ''' </summary>
        Public Function GelenIrsaliyeFaturaOkuAsync(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As System.Threading.Tasks.Task(Of GelenIrsaliyeFaturaOkuResponse)
            Dim inValue As GelenIrsaliyeFaturaOkuRequest = New GelenIrsaliyeFaturaOkuRequest()
            inValue.Body = New GelenIrsaliyeFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeFaturaOkuAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLIrsaliyeFaturaGonder(ByVal request As UBLIrsaliyeFaturaGonderRequest) As UBLIrsaliyeFaturaGonderResponse Implements EFaturaEntegrasyon2Soap.UBLIrsaliyeFaturaGonder
            Return MyBase.Channel.UBLIrsaliyeFaturaGonder(request)
        End Function
        
        ''' <summary>
        ''' Sends ublFatura as a String with receiverAlias and isDraft, and returns a
        ''' DespatchInvoiceReturnType. It has no isEArchiveInvoice or eArchiveSendMethod inputs,
        ''' unlike the UBLFaturaGonder family.
        ''' </summary>
        Public Function UBLIrsaliyeFaturaGonder(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean) As DespatchInvoiceReturnType
            Dim inValue As UBLIrsaliyeFaturaGonderRequest = New UBLIrsaliyeFaturaGonderRequest()
            inValue.Body = New UBLIrsaliyeFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            Dim retVal As UBLIrsaliyeFaturaGonderResponse = CType(Me,EFaturaEntegrasyon2Soap).UBLIrsaliyeFaturaGonder(inValue)
            Return retVal.Body.UBLIrsaliyeFaturaGonderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UBLIrsaliyeFaturaGonderAsync(ByVal request As UBLIrsaliyeFaturaGonderRequest) As System.Threading.Tasks.Task(Of UBLIrsaliyeFaturaGonderResponse) Implements EFaturaEntegrasyon2Soap.UBLIrsaliyeFaturaGonderAsync
            Return MyBase.Channel.UBLIrsaliyeFaturaGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The DespatchInvoiceReturnType is at Body.UBLIrsaliyeFaturaGonderResult.
        ''' </summary>
        Public Function UBLIrsaliyeFaturaGonderAsync(ByVal token As String, ByVal ublFatura As String, ByVal receiverAlias As String, ByVal isDraft As Boolean) As System.Threading.Tasks.Task(Of UBLIrsaliyeFaturaGonderResponse)
            Dim inValue As UBLIrsaliyeFaturaGonderRequest = New UBLIrsaliyeFaturaGonderRequest()
            inValue.Body = New UBLIrsaliyeFaturaGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.ublFatura = ublFatura
            inValue.Body.receiverAlias = receiverAlias
            inValue.Body.isDraft = isDraft
            Return CType(Me,EFaturaEntegrasyon2Soap).UBLIrsaliyeFaturaGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeFaturaAra(ByVal request As GidenIrsaliyeFaturaAraRequest) As GidenIrsaliyeFaturaAraResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeFaturaAra
            Return MyBase.Channel.GidenIrsaliyeFaturaAra(request)
        End Function
        
        ''' <summary>
        ''' Takes the same five criteria as GidenFaturaAra but returns a
        ''' DespatchInvoiceListReturnType wrapper instead of an Invoice array.
        ''' </summary>
        Public Function GidenIrsaliyeFaturaAra(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As DespatchInvoiceListReturnType
            Dim inValue As GidenIrsaliyeFaturaAraRequest = New GidenIrsaliyeFaturaAraRequest()
            inValue.Body = New GidenIrsaliyeFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GidenIrsaliyeFaturaAraResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeFaturaAra(inValue)
            Return retVal.Body.GidenIrsaliyeFaturaAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeFaturaAraAsync(ByVal request As GidenIrsaliyeFaturaAraRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyeFaturaAraResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeFaturaAraAsync
            Return MyBase.Channel.GidenIrsaliyeFaturaAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The list wrapper is at Body.GidenIrsaliyeFaturaAraResult.
        ''' </summary>
        Public Function GidenIrsaliyeFaturaAraAsync(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GidenIrsaliyeFaturaAraResponse)
            Dim inValue As GidenIrsaliyeFaturaAraRequest = New GidenIrsaliyeFaturaAraRequest()
            inValue.Body = New GidenIrsaliyeFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeFaturaAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeFaturaAra(ByVal request As GelenIrsaliyeFaturaAraRequest) As GelenIrsaliyeFaturaAraResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeFaturaAra
            Return MyBase.Channel.GelenIrsaliyeFaturaAra(request)
        End Function
        
        ''' <summary>
        ''' Same inputs and result type as GidenIrsaliyeFaturaAra, but its own request type and
        ''' operation. The five values are set in the same order.
        ''' </summary>
        Public Function GelenIrsaliyeFaturaAra(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As DespatchInvoiceListReturnType
            Dim inValue As GelenIrsaliyeFaturaAraRequest = New GelenIrsaliyeFaturaAraRequest()
            inValue.Body = New GelenIrsaliyeFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GelenIrsaliyeFaturaAraResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeFaturaAra(inValue)
            Return retVal.Body.GelenIrsaliyeFaturaAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeFaturaAraAsync(ByVal request As GelenIrsaliyeFaturaAraRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyeFaturaAraResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeFaturaAraAsync
            Return MyBase.Channel.GelenIrsaliyeFaturaAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The list wrapper is at Body.GelenIrsaliyeFaturaAraResult.
        ''' </summary>
        Public Function GelenIrsaliyeFaturaAraAsync(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GelenIrsaliyeFaturaAraResponse)
            Dim inValue As GelenIrsaliyeFaturaAraRequest = New GelenIrsaliyeFaturaAraRequest()
            inValue.Body = New GelenIrsaliyeFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeFaturaAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyePdfHtmlAl(ByVal request As GidenIrsaliyePdfHtmlAlRequest) As GidenIrsaliyePdfHtmlAlResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyePdfHtmlAl
            Return MyBase.Channel.GidenIrsaliyePdfHtmlAl(request)
        End Function
        
        ''' <summary>
        ''' Uses the same type and value lookup as GidenIrsaliyeFaturaOku and returns a
        ''' pdfHtmlReturnType, a single object rather than the separate Byte array and String
        ''' results of the invoice-side PdfAl and HtmlAl methods.
        ''' </summary>
        Public Function GidenIrsaliyePdfHtmlAl(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As pdfHtmlReturnType
            Dim inValue As GidenIrsaliyePdfHtmlAlRequest = New GidenIrsaliyePdfHtmlAlRequest()
            inValue.Body = New GidenIrsaliyePdfHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Dim retVal As GidenIrsaliyePdfHtmlAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyePdfHtmlAl(inValue)
            Return retVal.Body.GidenIrsaliyePdfHtmlAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyePdfHtmlAlAsync(ByVal request As GidenIrsaliyePdfHtmlAlRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyePdfHtmlAlResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyePdfHtmlAlAsync
            Return MyBase.Channel.GidenIrsaliyePdfHtmlAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The pdfHtmlReturnType is at
        ''' Body.GidenIrsaliyePdfHtmlAlResult.
        ''' </summary>
        Public Function GidenIrsaliyePdfHtmlAlAsync(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As System.Threading.Tasks.Task(Of GidenIrsaliyePdfHtmlAlResponse)
            Dim inValue As GidenIrsaliyePdfHtmlAlRequest = New GidenIrsaliyePdfHtmlAlRequest()
            inValue.Body = New GidenIrsaliyePdfHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyePdfHtmlAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyePdfHtmlAl(ByVal request As GelenIrsaliyePdfHtmlAlRequest) As GelenIrsaliyePdfHtmlAlResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyePdfHtmlAl
            Return MyBase.Channel.GelenIrsaliyePdfHtmlAl(request)
        End Function
        
        ''' <summary>
        ''' Counterpart of GidenIrsaliyePdfHtmlAl with the same three inputs and return type, but a
        ''' separate request type.
        ''' </summary>
        Public Function GelenIrsaliyePdfHtmlAl(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As pdfHtmlReturnType
            Dim inValue As GelenIrsaliyePdfHtmlAlRequest = New GelenIrsaliyePdfHtmlAlRequest()
            inValue.Body = New GelenIrsaliyePdfHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Dim retVal As GelenIrsaliyePdfHtmlAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyePdfHtmlAl(inValue)
            Return retVal.Body.GelenIrsaliyePdfHtmlAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyePdfHtmlAlAsync(ByVal request As GelenIrsaliyePdfHtmlAlRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyePdfHtmlAlResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyePdfHtmlAlAsync
            Return MyBase.Channel.GelenIrsaliyePdfHtmlAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The pdfHtmlReturnType is at Body.GelenIrsaliyePdfHtmlAlResult.
        ''' </summary>
        Public Function GelenIrsaliyePdfHtmlAlAsync(ByVal token As String, ByVal type As InvoiceQueryType, ByVal value As String) As System.Threading.Tasks.Task(Of GelenIrsaliyePdfHtmlAlResponse)
            Dim inValue As GelenIrsaliyePdfHtmlAlRequest = New GelenIrsaliyePdfHtmlAlRequest()
            inValue.Body = New GelenIrsaliyePdfHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.type = type
            inValue.Body.value = value
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyePdfHtmlAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_TaslakIrsaliyeAra(ByVal request As TaslakIrsaliyeAraRequest) As TaslakIrsaliyeAraResponse Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeAra
            Return MyBase.Channel.TaslakIrsaliyeAra(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns a DespatchInvoice array. There are no criteria, so the
        ''' result set is chosen entirely by the service.
        ''' </summary>
        Public Function TaslakIrsaliyeAra(ByVal token As String) As DespatchInvoice()
            Dim inValue As TaslakIrsaliyeAraRequest = New TaslakIrsaliyeAraRequest()
            inValue.Body = New TaslakIrsaliyeAraRequestBody()
            inValue.Body.token = token
            Dim retVal As TaslakIrsaliyeAraResponse = CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeAra(inValue)
            Return retVal.Body.TaslakIrsaliyeAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_TaslakIrsaliyeAraAsync(ByVal request As TaslakIrsaliyeAraRequest) As System.Threading.Tasks.Task(Of TaslakIrsaliyeAraResponse) Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeAraAsync
            Return MyBase.Channel.TaslakIrsaliyeAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The array is at Body.TaslakIrsaliyeAraResult.
        ''' </summary>
        Public Function TaslakIrsaliyeAraAsync(ByVal token As String) As System.Threading.Tasks.Task(Of TaslakIrsaliyeAraResponse)
            Dim inValue As TaslakIrsaliyeAraRequest = New TaslakIrsaliyeAraRequest()
            inValue.Body = New TaslakIrsaliyeAraRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakIrsaliyeOnayla(ByVal request As TaslakIrsaliyeOnaylaRequest) As TaslakIrsaliyeOnaylaResponse Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeOnayla
            Return MyBase.Channel.TaslakIrsaliyeOnayla(request)
        End Function
        
        ''' <summary>
        ''' Sends token and irsaliyeNo as a Long and returns nothing. It mirrors TaslakFaturaOnayla,
        ''' with the response discarded and only exceptions reporting failure.
        ''' </summary>
        Public Sub TaslakIrsaliyeOnayla(ByVal token As String, ByVal irsaliyeNo As Long)
            Dim inValue As TaslakIrsaliyeOnaylaRequest = New TaslakIrsaliyeOnaylaRequest()
            inValue.Body = New TaslakIrsaliyeOnaylaRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeNo = irsaliyeNo
            CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeOnayla(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakIrsaliyeOnaylaAsync(ByVal request As TaslakIrsaliyeOnaylaRequest) As System.Threading.Tasks.Task(Of TaslakIrsaliyeOnaylaResponse) Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeOnaylaAsync
            Return MyBase.Channel.TaslakIrsaliyeOnaylaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task that the synchronous Sub drops.
        ''' </summary>
        Public Function TaslakIrsaliyeOnaylaAsync(ByVal token As String, ByVal irsaliyeNo As Long) As System.Threading.Tasks.Task(Of TaslakIrsaliyeOnaylaResponse)
            Dim inValue As TaslakIrsaliyeOnaylaRequest = New TaslakIrsaliyeOnaylaRequest()
            inValue.Body = New TaslakIrsaliyeOnaylaRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeNo = irsaliyeNo
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeOnaylaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeArsivdenGeriAl(ByVal request As GelenIrsaliyeArsivdenGeriAlRequest) As GelenIrsaliyeArsivdenGeriAlResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeArsivdenGeriAl
            Return MyBase.Channel.GelenIrsaliyeArsivdenGeriAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and returns nothing. It is one of four archive operations in this
        ''' group with identical arguments, each with its own request type, so the method name alone
        ''' selects the operation.
        ''' </summary>
        Public Sub GelenIrsaliyeArsivdenGeriAl(ByVal token As String, ByVal uuid As String)
            Dim inValue As GelenIrsaliyeArsivdenGeriAlRequest = New GelenIrsaliyeArsivdenGeriAlRequest()
            inValue.Body = New GelenIrsaliyeArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeArsivdenGeriAl(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeArsivdenGeriAlAsync(ByVal request As GelenIrsaliyeArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyeArsivdenGeriAlResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeArsivdenGeriAlAsync
            Return MyBase.Channel.GelenIrsaliyeArsivdenGeriAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task, so completion can be awaited.
        ''' </summary>
        Public Function GelenIrsaliyeArsivdenGeriAlAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenIrsaliyeArsivdenGeriAlResponse)
            Dim inValue As GelenIrsaliyeArsivdenGeriAlRequest = New GelenIrsaliyeArsivdenGeriAlRequest()
            inValue.Body = New GelenIrsaliyeArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeArsivdenGeriAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeArsiveGonder(ByVal request As GelenIrsaliyeArsiveGonderRequest) As GelenIrsaliyeArsiveGonderResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeArsiveGonder
            Return MyBase.Channel.GelenIrsaliyeArsiveGonder(request)
        End Function
        
        ''' <summary>
        ''' The matching partner of GelenIrsaliyeArsivdenGeriAl: token and uuid in, nothing out,
        ''' response dropped.
        ''' </summary>
        Public Sub GelenIrsaliyeArsiveGonder(ByVal token As String, ByVal uuid As String)
            Dim inValue As GelenIrsaliyeArsiveGonderRequest = New GelenIrsaliyeArsiveGonderRequest()
            inValue.Body = New GelenIrsaliyeArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeArsiveGonder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeArsiveGonderAsync(ByVal request As GelenIrsaliyeArsiveGonderRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyeArsiveGonderResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeArsiveGonderAsync
            Return MyBase.Channel.GelenIrsaliyeArsiveGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task.
        ''' </summary>
        Public Function GelenIrsaliyeArsiveGonderAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenIrsaliyeArsiveGonderResponse)
            Dim inValue As GelenIrsaliyeArsiveGonderRequest = New GelenIrsaliyeArsiveGonderRequest()
            inValue.Body = New GelenIrsaliyeArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeArsiveGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyePdfAl(ByVal request As GelenIrsaliyePdfAlRequest) As GelenIrsaliyePdfAlResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyePdfAl
            Return MyBase.Channel.GelenIrsaliyePdfAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and irsaliyeNo and returns a Byte array. It is keyed by irsaliyeNo, whereas
        ''' GidenIrsaliyePdfAl below uses a field named dispatchId, so the two requests carry their
        ''' Long under different names.
        ''' </summary>
        Public Function GelenIrsaliyePdfAl(ByVal token As String, ByVal irsaliyeNo As Long) As Byte()
            Dim inValue As GelenIrsaliyePdfAlRequest = New GelenIrsaliyePdfAlRequest()
            inValue.Body = New GelenIrsaliyePdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeNo = irsaliyeNo
            Dim retVal As GelenIrsaliyePdfAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyePdfAl(inValue)
            Return retVal.Body.GelenIrsaliyePdfAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyePdfAlAsync(ByVal request As GelenIrsaliyePdfAlRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyePdfAlResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyePdfAlAsync
            Return MyBase.Channel.GelenIrsaliyePdfAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The bytes are at Body.GelenIrsaliyePdfAlResult.
        ''' </summary>
        Public Function GelenIrsaliyePdfAlAsync(ByVal token As String, ByVal irsaliyeNo As Long) As System.Threading.Tasks.Task(Of GelenIrsaliyePdfAlResponse)
            Dim inValue As GelenIrsaliyePdfAlRequest = New GelenIrsaliyePdfAlRequest()
            inValue.Body = New GelenIrsaliyePdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeNo = irsaliyeNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyePdfAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeYanitla(ByVal request As GelenIrsaliyeYanitlaRequest) As GelenIrsaliyeYanitlaResponse Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeYanitla
            Return MyBase.Channel.GelenIrsaliyeYanitla(request)
        End Function
        
        ''' <summary>
        ''' Sends irsaliyeId as a Long plus two Strings, irsaliyeYaniti and yanitAciklamasi, and
        ''' returns nothing. Both strings are passed as given; this side neither validates nor
        ''' restricts irsaliyeYaniti, so any accepted values are determined remotely.
        ''' </summary>
        Public Sub GelenIrsaliyeYanitla(ByVal token As String, ByVal irsaliyeId As Long, ByVal irsaliyeYaniti As String, ByVal yanitAciklamasi As String)
            Dim inValue As GelenIrsaliyeYanitlaRequest = New GelenIrsaliyeYanitlaRequest()
            inValue.Body = New GelenIrsaliyeYanitlaRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeId = irsaliyeId
            inValue.Body.irsaliyeYaniti = irsaliyeYaniti
            inValue.Body.yanitAciklamasi = yanitAciklamasi
            CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeYanitla(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenIrsaliyeYanitlaAsync(ByVal request As GelenIrsaliyeYanitlaRequest) As System.Threading.Tasks.Task(Of GelenIrsaliyeYanitlaResponse) Implements EFaturaEntegrasyon2Soap.GelenIrsaliyeYanitlaAsync
            Return MyBase.Channel.GelenIrsaliyeYanitlaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task that the synchronous Sub discards.
        ''' </summary>
        Public Function GelenIrsaliyeYanitlaAsync(ByVal token As String, ByVal irsaliyeId As Long, ByVal irsaliyeYaniti As String, ByVal yanitAciklamasi As String) As System.Threading.Tasks.Task(Of GelenIrsaliyeYanitlaResponse)
            Dim inValue As GelenIrsaliyeYanitlaRequest = New GelenIrsaliyeYanitlaRequest()
            inValue.Body = New GelenIrsaliyeYanitlaRequestBody()
            inValue.Body.token = token
            inValue.Body.irsaliyeId = irsaliyeId
            inValue.Body.irsaliyeYaniti = irsaliyeYaniti
            inValue.Body.yanitAciklamasi = yanitAciklamasi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenIrsaliyeYanitlaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeArsivdenGeriAl(ByVal request As GidenIrsaliyeArsivdenGeriAlRequest) As GidenIrsaliyeArsivdenGeriAlResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeArsivdenGeriAl
            Return MyBase.Channel.GidenIrsaliyeArsivdenGeriAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and uuid and drops the response. It has the same shape as the Gelen-prefixed
        ''' archive pair, but its own request type.
        ''' </summary>
        Public Sub GidenIrsaliyeArsivdenGeriAl(ByVal token As String, ByVal uuid As String)
            Dim inValue As GidenIrsaliyeArsivdenGeriAlRequest = New GidenIrsaliyeArsivdenGeriAlRequest()
            inValue.Body = New GidenIrsaliyeArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeArsivdenGeriAl(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeArsivdenGeriAlAsync(ByVal request As GidenIrsaliyeArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyeArsivdenGeriAlResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeArsivdenGeriAlAsync
            Return MyBase.Channel.GidenIrsaliyeArsivdenGeriAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task.
        ''' </summary>
        Public Function GidenIrsaliyeArsivdenGeriAlAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenIrsaliyeArsivdenGeriAlResponse)
            Dim inValue As GidenIrsaliyeArsivdenGeriAlRequest = New GidenIrsaliyeArsivdenGeriAlRequest()
            inValue.Body = New GidenIrsaliyeArsivdenGeriAlRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeArsivdenGeriAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeArsiveGonder(ByVal request As GidenIrsaliyeArsiveGonderRequest) As GidenIrsaliyeArsiveGonderResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeArsiveGonder
            Return MyBase.Channel.GidenIrsaliyeArsiveGonder(request)
        End Function
        
        ''' <summary>
        ''' Completes the four token and uuid archive operations in this group. The response is
        ''' discarded, so an exception is the only failure signal.
        ''' </summary>
        Public Sub GidenIrsaliyeArsiveGonder(ByVal token As String, ByVal uuid As String)
            Dim inValue As GidenIrsaliyeArsiveGonderRequest = New GidenIrsaliyeArsiveGonderRequest()
            inValue.Body = New GidenIrsaliyeArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeArsiveGonder(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyeArsiveGonderAsync(ByVal request As GidenIrsaliyeArsiveGonderRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyeArsiveGonderResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyeArsiveGonderAsync
            Return MyBase.Channel.GidenIrsaliyeArsiveGonderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task.
        ''' </summary>
        Public Function GidenIrsaliyeArsiveGonderAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GidenIrsaliyeArsiveGonderResponse)
            Dim inValue As GidenIrsaliyeArsiveGonderRequest = New GidenIrsaliyeArsiveGonderRequest()
            inValue.Body = New GidenIrsaliyeArsiveGonderRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyeArsiveGonderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyePdfAl(ByVal request As GidenIrsaliyePdfAlRequest) As GidenIrsaliyePdfAlResponse Implements EFaturaEntegrasyon2Soap.GidenIrsaliyePdfAl
            Return MyBase.Channel.GidenIrsaliyePdfAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and dispatchId as a Long and returns a Byte array read from
        ''' GidenIrsaliyePdfAlResult. The value is sent unchanged under the dispatchId field.
        ''' </summary>
        Public Function GidenIrsaliyePdfAl(ByVal token As String, ByVal dispatchId As Long) As Byte()
            Dim inValue As GidenIrsaliyePdfAlRequest = New GidenIrsaliyePdfAlRequest()
            inValue.Body = New GidenIrsaliyePdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.dispatchId = dispatchId
            Dim retVal As GidenIrsaliyePdfAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyePdfAl(inValue)
            Return retVal.Body.GidenIrsaliyePdfAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GidenIrsaliyePdfAlAsync(ByVal request As GidenIrsaliyePdfAlRequest) As System.Threading.Tasks.Task(Of GidenIrsaliyePdfAlResponse) Implements EFaturaEntegrasyon2Soap.GidenIrsaliyePdfAlAsync
            Return MyBase.Channel.GidenIrsaliyePdfAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The bytes are at Body.GidenIrsaliyePdfAlResult.
        ''' </summary>
        Public Function GidenIrsaliyePdfAlAsync(ByVal token As String, ByVal dispatchId As Long) As System.Threading.Tasks.Task(Of GidenIrsaliyePdfAlResponse)
            Dim inValue As GidenIrsaliyePdfAlRequest = New GidenIrsaliyePdfAlRequest()
            inValue.Body = New GidenIrsaliyePdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.dispatchId = dispatchId
            Return CType(Me,EFaturaEntegrasyon2Soap).GidenIrsaliyePdfAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_OnayBekleyenGelenIrsaliyeListele(ByVal request As OnayBekleyenGelenIrsaliyeListeleRequest) As OnayBekleyenGelenIrsaliyeListeleResponse Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenIrsaliyeListele
            Return MyBase.Channel.OnayBekleyenGelenIrsaliyeListele(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns a DespatchInvoice array taken straight from the
        ''' response.
        ''' </summary>
        Public Function OnayBekleyenGelenIrsaliyeListele(ByVal token As String) As DespatchInvoice()
            Dim inValue As OnayBekleyenGelenIrsaliyeListeleRequest = New OnayBekleyenGelenIrsaliyeListeleRequest()
            inValue.Body = New OnayBekleyenGelenIrsaliyeListeleRequestBody()
            inValue.Body.token = token
            Dim retVal As OnayBekleyenGelenIrsaliyeListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenIrsaliyeListele(inValue)
            Return retVal.Body.OnayBekleyenGelenIrsaliyeListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_OnayBekleyenGelenIrsaliyeListeleAsync(ByVal request As OnayBekleyenGelenIrsaliyeListeleRequest) As System.Threading.Tasks.Task(Of OnayBekleyenGelenIrsaliyeListeleResponse) Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenIrsaliyeListeleAsync
            Return MyBase.Channel.OnayBekleyenGelenIrsaliyeListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The array is at Body.OnayBekleyenGelenIrsaliyeListeleResult.
        ''' </summary>
        Public Function OnayBekleyenGelenIrsaliyeListeleAsync(ByVal token As String) As System.Threading.Tasks.Task(Of OnayBekleyenGelenIrsaliyeListeleResponse)
            Dim inValue As OnayBekleyenGelenIrsaliyeListeleRequest = New OnayBekleyenGelenIrsaliyeListeleRequest()
            inValue.Body = New OnayBekleyenGelenIrsaliyeListeleRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenIrsaliyeListeleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakIrsaliyeIptalEt(ByVal request As TaslakIrsaliyeIptalEtRequest) As TaslakIrsaliyeIptalEtResponse Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeIptalEt
            Return MyBase.Channel.TaslakIrsaliyeIptalEt(request)
        End Function
        
        ''' <summary>
        ''' Sends token and a Long number and returns nothing. The parameter is spelled IrsaliyeNo
        ''' with a capital I; Visual Basic identifiers are case-insensitive, so this has no effect
        ''' on the call, and the Body member is what determines the sent field.
        ''' </summary>
        Public Sub TaslakIrsaliyeIptalEt(ByVal token As String, ByVal IrsaliyeNo As Long)
            Dim inValue As TaslakIrsaliyeIptalEtRequest = New TaslakIrsaliyeIptalEtRequest()
            inValue.Body = New TaslakIrsaliyeIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.IrsaliyeNo = IrsaliyeNo
            CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeIptalEt(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TaslakIrsaliyeIptalEtAsync(ByVal request As TaslakIrsaliyeIptalEtRequest) As System.Threading.Tasks.Task(Of TaslakIrsaliyeIptalEtResponse) Implements EFaturaEntegrasyon2Soap.TaslakIrsaliyeIptalEtAsync
            Return MyBase.Channel.TaslakIrsaliyeIptalEtAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task that the synchronous Sub discards.
        ''' </summary>
        Public Function TaslakIrsaliyeIptalEtAsync(ByVal token As String, ByVal IrsaliyeNo As Long) As System.Threading.Tasks.Task(Of TaslakIrsaliyeIptalEtResponse)
            Dim inValue As TaslakIrsaliyeIptalEtRequest = New TaslakIrsaliyeIptalEtRequest()
            inValue.Body = New TaslakIrsaliyeIptalEtRequestBody()
            inValue.Body.token = token
            inValue.Body.IrsaliyeNo = IrsaliyeNo
            Return CType(Me,EFaturaEntegrasyon2Soap).TaslakIrsaliyeIptalEtAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_OnayBekleyenGelenFaturaListele(ByVal request As OnayBekleyenGelenFaturaListeleRequest) As OnayBekleyenGelenFaturaListeleResponse Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenFaturaListele
            Return MyBase.Channel.OnayBekleyenGelenFaturaListele(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns an Invoice array. The VknTckn and ByTarih variants
        ''' below narrow the same kind of request by a String or by a date range.
        ''' </summary>
        Public Function OnayBekleyenGelenFaturaListele(ByVal token As String) As Invoice()
            Dim inValue As OnayBekleyenGelenFaturaListeleRequest = New OnayBekleyenGelenFaturaListeleRequest()
            inValue.Body = New OnayBekleyenGelenFaturaListeleRequestBody()
            inValue.Body.token = token
            Dim retVal As OnayBekleyenGelenFaturaListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenFaturaListele(inValue)
            Return retVal.Body.OnayBekleyenGelenFaturaListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_OnayBekleyenGelenFaturaListeleAsync(ByVal request As OnayBekleyenGelenFaturaListeleRequest) As System.Threading.Tasks.Task(Of OnayBekleyenGelenFaturaListeleResponse) Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenFaturaListeleAsync
            Return MyBase.Channel.OnayBekleyenGelenFaturaListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The array is at Body.OnayBekleyenGelenFaturaListeleResult.
        ''' </summary>
        Public Function OnayBekleyenGelenFaturaListeleAsync(ByVal token As String) As System.Threading.Tasks.Task(Of OnayBekleyenGelenFaturaListeleResponse)
            Dim inValue As OnayBekleyenGelenFaturaListeleRequest = New OnayBekleyenGelenFaturaListeleRequest()
            inValue.Body = New OnayBekleyenGelenFaturaListeleRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenFaturaListeleAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OnayBekleyenGelenFaturaListeleVknTckn(ByVal request As OnayBekleyenGelenFaturaListeleVknTcknRequest) As OnayBekleyenGelenFaturaListeleVknTcknResponse Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenFaturaListeleVknTckn
            Return MyBase.Channel.OnayBekleyenGelenFaturaListeleVknTckn(request)
        End Function
        
        ''' <summary>
        ''' Adds taxOrIdNo as a String to the token-only listing above, and returns an Invoice
        ''' array. The string is sent as given, without trimming or a length check.
        ''' </summary>
        Public Function OnayBekleyenGelenFaturaListeleVknTckn(ByVal token As String, ByVal taxOrIdNo As String) As Invoice()
            Dim inValue As OnayBekleyenGelenFaturaListeleVknTcknRequest = New OnayBekleyenGelenFaturaListeleVknTcknRequest()
            inValue.Body = New OnayBekleyenGelenFaturaListeleVknTcknRequestBody()
            inValue.Body.token = token
            inValue.Body.taxOrIdNo = taxOrIdNo
            Dim retVal As OnayBekleyenGelenFaturaListeleVknTcknResponse = CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenFaturaListeleVknTckn(inValue)
            Return retVal.Body.OnayBekleyenGelenFaturaListeleVknTcknResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function OnayBekleyenGelenFaturaListeleVknTcknAsync(ByVal request As OnayBekleyenGelenFaturaListeleVknTcknRequest) As System.Threading.Tasks.Task(Of OnayBekleyenGelenFaturaListeleVknTcknResponse) Implements EFaturaEntegrasyon2Soap.OnayBekleyenGelenFaturaListeleVknTcknAsync
            Return MyBase.Channel.OnayBekleyenGelenFaturaListeleVknTcknAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The array is at
        ''' Body.OnayBekleyenGelenFaturaListeleVknTcknResult.
        ''' </summary>
        Public Function OnayBekleyenGelenFaturaListeleVknTcknAsync(ByVal token As String, ByVal taxOrIdNo As String) As System.Threading.Tasks.Task(Of OnayBekleyenGelenFaturaListeleVknTcknResponse)
            Dim inValue As OnayBekleyenGelenFaturaListeleVknTcknRequest = New OnayBekleyenGelenFaturaListeleVknTcknRequest()
            inValue.Body = New OnayBekleyenGelenFaturaListeleVknTcknRequestBody()
            inValue.Body.token = token
            inValue.Body.taxOrIdNo = taxOrIdNo
            Return CType(Me,EFaturaEntegrasyon2Soap).OnayBekleyenGelenFaturaListeleVknTcknAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function onayBekleyenGelenFaturaListeleByTarih(ByVal request As onayBekleyenGelenFaturaListeleByTarihRequest) As onayBekleyenGelenFaturaListeleByTarihResponse Implements EFaturaEntegrasyon2Soap.onayBekleyenGelenFaturaListeleByTarih
            Return MyBase.Channel.onayBekleyenGelenFaturaListeleByTarih(request)
        End Function
        
        ''' <summary>
        ''' Filters the same listing by two Date bounds. The lowercase start of the name does not
        ''' matter to Visual Basic, which resolves names case-insensitively, but it is kept to match
        ''' the contract member it implements.
        ''' </summary>
        Public Function onayBekleyenGelenFaturaListeleByTarih(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As onayBekleyenGelenFaturaListeleByTarihRequest = New onayBekleyenGelenFaturaListeleByTarihRequest()
            inValue.Body = New onayBekleyenGelenFaturaListeleByTarihRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As onayBekleyenGelenFaturaListeleByTarihResponse = CType(Me,EFaturaEntegrasyon2Soap).onayBekleyenGelenFaturaListeleByTarih(inValue)
            Return retVal.Body.onayBekleyenGelenFaturaListeleByTarihResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function onayBekleyenGelenFaturaListeleByTarihAsync(ByVal request As onayBekleyenGelenFaturaListeleByTarihRequest) As System.Threading.Tasks.Task(Of onayBekleyenGelenFaturaListeleByTarihResponse) Implements EFaturaEntegrasyon2Soap.onayBekleyenGelenFaturaListeleByTarihAsync
            Return MyBase.Channel.onayBekleyenGelenFaturaListeleByTarihAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The array is at Body.onayBekleyenGelenFaturaListeleByTarihResult.
        ''' </summary>
        Public Function onayBekleyenGelenFaturaListeleByTarihAsync(ByVal token As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of onayBekleyenGelenFaturaListeleByTarihResponse)
            Dim inValue As onayBekleyenGelenFaturaListeleByTarihRequest = New onayBekleyenGelenFaturaListeleByTarihRequest()
            inValue.Body = New onayBekleyenGelenFaturaListeleByTarihRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).onayBekleyenGelenFaturaListeleByTarihAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaOku(ByVal request As GelenFaturaOkuRequest) As GelenFaturaOkuResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaOku
            Return MyBase.Channel.GelenFaturaOku(request)
        End Function
        
        ''' <summary>
        ''' Sends token and a Long faturaNo and returns an Invoice. It takes the same inputs as
        ''' GidenFaturaOku but has a separate request type and operation.
        ''' </summary>
        Public Function GelenFaturaOku(ByVal token As String, ByVal faturaNo As Long) As Invoice
            Dim inValue As GelenFaturaOkuRequest = New GelenFaturaOkuRequest()
            inValue.Body = New GelenFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GelenFaturaOkuResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaOku(inValue)
            Return retVal.Body.GelenFaturaOkuResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaOkuAsync(ByVal request As GelenFaturaOkuRequest) As System.Threading.Tasks.Task(Of GelenFaturaOkuResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaOkuAsync
            Return MyBase.Channel.GelenFaturaOkuAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice is at Body.GelenFaturaOkuResult.
        ''' </summary>
        Public Function GelenFaturaOkuAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GelenFaturaOkuResponse)
            Dim inValue As GelenFaturaOkuRequest = New GelenFaturaOkuRequest()
            inValue.Body = New GelenFaturaOkuRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaOkuAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaUblGetirByUUID(ByVal request As GelenFaturaUblGetirByUUIDRequest) As GelenFaturaUblGetirByUUIDResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaUblGetirByUUID
            Return MyBase.Channel.GelenFaturaUblGetirByUUID(request)
        End Function
        
        ''' <summary>
        ''' Mirrors GidenFaturaUblGetirByUUID: token and uuid in, a String out, copied from the Body
        ''' without parsing.
        ''' </summary>
        Public Function GelenFaturaUblGetirByUUID(ByVal token As String, ByVal uuid As String) As String
            Dim inValue As GelenFaturaUblGetirByUUIDRequest = New GelenFaturaUblGetirByUUIDRequest()
            inValue.Body = New GelenFaturaUblGetirByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As GelenFaturaUblGetirByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaUblGetirByUUID(inValue)
            Return retVal.Body.GelenFaturaUblGetirByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaUblGetirByUUIDAsync(ByVal request As GelenFaturaUblGetirByUUIDRequest) As System.Threading.Tasks.Task(Of GelenFaturaUblGetirByUUIDResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaUblGetirByUUIDAsync
            Return MyBase.Channel.GelenFaturaUblGetirByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The String is at Body.GelenFaturaUblGetirByUUIDResult.
        ''' </summary>
        Public Function GelenFaturaUblGetirByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenFaturaUblGetirByUUIDResponse)
            Dim inValue As GelenFaturaUblGetirByUUIDRequest = New GelenFaturaUblGetirByUUIDRequest()
            inValue.Body = New GelenFaturaUblGetirByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaUblGetirByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaOkuByUUID(ByVal request As GelenFaturaOkuByUUIDRequest) As GelenFaturaOkuByUUIDResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaOkuByUUID
            Return MyBase.Channel.GelenFaturaOkuByUUID(request)
        End Function
        
        ''' <summary>
        ''' Reads an Invoice by uuid. Its shape matches GidenFaturaOkuByUUID, but the request type
        ''' and the operation differ.
        ''' </summary>
        Public Function GelenFaturaOkuByUUID(ByVal token As String, ByVal uuid As String) As Invoice
            Dim inValue As GelenFaturaOkuByUUIDRequest = New GelenFaturaOkuByUUIDRequest()
            inValue.Body = New GelenFaturaOkuByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Dim retVal As GelenFaturaOkuByUUIDResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaOkuByUUID(inValue)
            Return retVal.Body.GelenFaturaOkuByUUIDResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaOkuByUUIDAsync(ByVal request As GelenFaturaOkuByUUIDRequest) As System.Threading.Tasks.Task(Of GelenFaturaOkuByUUIDResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaOkuByUUIDAsync
            Return MyBase.Channel.GelenFaturaOkuByUUIDAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice is at Body.GelenFaturaOkuByUUIDResult.
        ''' </summary>
        Public Function GelenFaturaOkuByUUIDAsync(ByVal token As String, ByVal uuid As String) As System.Threading.Tasks.Task(Of GelenFaturaOkuByUUIDResponse)
            Dim inValue As GelenFaturaOkuByUUIDRequest = New GelenFaturaOkuByUUIDRequest()
            inValue.Body = New GelenFaturaOkuByUUIDRequestBody()
            inValue.Body.token = token
            inValue.Body.uuid = uuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaOkuByUUIDAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaYanitla(ByVal request As GelenFaturaYanitlaRequest) As GelenFaturaYanitlaResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaYanitla
            Return MyBase.Channel.GelenFaturaYanitla(request)
        End Function
        
        ''' <summary>
        ''' Sends a Long faturaNo with two Strings, faturaYaniti and yanitAciklamasi, and returns
        ''' nothing. It has the same pattern as GelenIrsaliyeYanitla, and both strings go through
        ''' unchecked.
        ''' </summary>
        Public Sub GelenFaturaYanitla(ByVal token As String, ByVal faturaNo As Long, ByVal faturaYaniti As String, ByVal yanitAciklamasi As String)
            Dim inValue As GelenFaturaYanitlaRequest = New GelenFaturaYanitlaRequest()
            inValue.Body = New GelenFaturaYanitlaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            inValue.Body.faturaYaniti = faturaYaniti
            inValue.Body.yanitAciklamasi = yanitAciklamasi
            CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaYanitla(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaYanitlaAsync(ByVal request As GelenFaturaYanitlaRequest) As System.Threading.Tasks.Task(Of GelenFaturaYanitlaResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaYanitlaAsync
            Return MyBase.Channel.GelenFaturaYanitlaAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. It returns the response Task, which is the only way to learn that the call
        ''' completed.
        ''' </summary>
        Public Function GelenFaturaYanitlaAsync(ByVal token As String, ByVal faturaNo As Long, ByVal faturaYaniti As String, ByVal yanitAciklamasi As String) As System.Threading.Tasks.Task(Of GelenFaturaYanitlaResponse)
            Dim inValue As GelenFaturaYanitlaRequest = New GelenFaturaYanitlaRequest()
            inValue.Body = New GelenFaturaYanitlaRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            inValue.Body.faturaYaniti = faturaYaniti
            inValue.Body.yanitAciklamasi = yanitAciklamasi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaYanitlaAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAra(ByVal request As GelenFaturaAraRequest) As GelenFaturaAraResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaAra
            Return MyBase.Channel.GelenFaturaAra(request)
        End Function
        
        ''' <summary>
        ''' Takes the same five criteria as GidenFaturaAra and returns an Invoice array. The values
        ''' are copied in order and none is validated here.
        ''' </summary>
        Public Function GelenFaturaAra(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As GelenFaturaAraRequest = New GelenFaturaAraRequest()
            inValue.Body = New GelenFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GelenFaturaAraResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAra(inValue)
            Return retVal.Body.GelenFaturaAraResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAraAsync(ByVal request As GelenFaturaAraRequest) As System.Threading.Tasks.Task(Of GelenFaturaAraResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaAraAsync
            Return MyBase.Channel.GelenFaturaAraAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The array is at Body.GelenFaturaAraResult.
        ''' </summary>
        Public Function GelenFaturaAraAsync(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GelenFaturaAraResponse)
            Dim inValue As GelenFaturaAraRequest = New GelenFaturaAraRequest()
            inValue.Body = New GelenFaturaAraRequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAraAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAra2(ByVal request As GelenFaturaAra2Request) As GelenFaturaAra2Response Implements EFaturaEntegrasyon2Soap.GelenFaturaAra2
            Return MyBase.Channel.GelenFaturaAra2(request)
        End Function
        
        ''' <summary>
        ''' Has exactly the same inputs and return type as GelenFaturaAra, but builds
        ''' GelenFaturaAra2Request, so it calls a separate operation. Switching between them changes
        ''' only the remote side.
        ''' </summary>
        Public Function GelenFaturaAra2(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As Invoice()
            Dim inValue As GelenFaturaAra2Request = New GelenFaturaAra2Request()
            inValue.Body = New GelenFaturaAra2RequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Dim retVal As GelenFaturaAra2Response = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAra2(inValue)
            Return retVal.Body.GelenFaturaAra2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAra2Async(ByVal request As GelenFaturaAra2Request) As System.Threading.Tasks.Task(Of GelenFaturaAra2Response) Implements EFaturaEntegrasyon2Soap.GelenFaturaAra2Async
            Return MyBase.Channel.GelenFaturaAra2Async(request)
        End Function
        
        ''' <summary>
        ''' Async form. The array is at Body.GelenFaturaAra2Result.
        ''' </summary>
        Public Function GelenFaturaAra2Async(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date) As System.Threading.Tasks.Task(Of GelenFaturaAra2Response)
            Dim inValue As GelenFaturaAra2Request = New GelenFaturaAra2Request()
            inValue.Body = New GelenFaturaAra2RequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAra2Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAra3(ByVal request As GelenFaturaAra3Request) As GelenFaturaAra3Response Implements EFaturaEntegrasyon2Soap.GelenFaturaAra3
            Return MyBase.Channel.GelenFaturaAra3(request)
        End Function
        
        ''' <summary>
        ''' Adds sayfaNumarasi and faturaSayisi, both Integers, to the five GelenFaturaAra criteria.
        ''' For example, 2 and 50 are placed in the Body as exactly 2 and 50. No offset such as (2 -
        ''' 1) * 50 is computed here, so whatever numbering the service expects must come from the
        ''' caller.
        ''' </summary>
        Public Function GelenFaturaAra3(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date, ByVal sayfaNumarasi As Integer, ByVal faturaSayisi As Integer) As Invoice()
            Dim inValue As GelenFaturaAra3Request = New GelenFaturaAra3Request()
            inValue.Body = New GelenFaturaAra3RequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            ' Both paging-style integers are value types, so they are always sent. An unset
            ' Integer argument would go out as 0 rather than being left out.
            inValue.Body.sayfaNumarasi = sayfaNumarasi
            inValue.Body.faturaSayisi = faturaSayisi
            Dim retVal As GelenFaturaAra3Response = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAra3(inValue)
            Return retVal.Body.GelenFaturaAra3Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaAra3Async(ByVal request As GelenFaturaAra3Request) As System.Threading.Tasks.Task(Of GelenFaturaAra3Response) Implements EFaturaEntegrasyon2Soap.GelenFaturaAra3Async
            Return MyBase.Channel.GelenFaturaAra3Async(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The Invoice array is at Body.GelenFaturaAra3Result after
        ''' awaiting.
        ''' </summary>
        Public Function GelenFaturaAra3Async(ByVal token As String, ByVal baslangicNo As Integer, ByVal kimlikNo As String, ByVal baslangicTarihi As Date, ByVal bitisTarihi As Date, ByVal sayfaNumarasi As Integer, ByVal faturaSayisi As Integer) As System.Threading.Tasks.Task(Of GelenFaturaAra3Response)
            Dim inValue As GelenFaturaAra3Request = New GelenFaturaAra3Request()
            inValue.Body = New GelenFaturaAra3RequestBody()
            inValue.Body.token = token
            inValue.Body.baslangicNo = baslangicNo
            inValue.Body.kimlikNo = kimlikNo
            inValue.Body.baslangicTarihi = baslangicTarihi
            inValue.Body.bitisTarihi = bitisTarihi
            inValue.Body.sayfaNumarasi = sayfaNumarasi
            inValue.Body.faturaSayisi = faturaSayisi
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaAra3Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaPdfAl(ByVal request As GelenFaturaPdfAlRequest) As GelenFaturaPdfAlResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaPdfAl
            Return MyBase.Channel.GelenFaturaPdfAl(request)
        End Function
        
        ''' <summary>
        ''' Sends token and faturaNo and returns a Byte array. It matches GidenFaturaPdfAl in shape,
        ''' but the request type differs.
        ''' </summary>
        Public Function GelenFaturaPdfAl(ByVal token As String, ByVal faturaNo As Long) As Byte()
            Dim inValue As GelenFaturaPdfAlRequest = New GelenFaturaPdfAlRequest()
            inValue.Body = New GelenFaturaPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GelenFaturaPdfAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaPdfAl(inValue)
            Return retVal.Body.GelenFaturaPdfAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaPdfAlAsync(ByVal request As GelenFaturaPdfAlRequest) As System.Threading.Tasks.Task(Of GelenFaturaPdfAlResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaPdfAlAsync
            Return MyBase.Channel.GelenFaturaPdfAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The bytes are at Body.GelenFaturaPdfAlResult.
        ''' </summary>
        Public Function GelenFaturaPdfAlAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GelenFaturaPdfAlResponse)
            Dim inValue As GelenFaturaPdfAlRequest = New GelenFaturaPdfAlRequest()
            inValue.Body = New GelenFaturaPdfAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaPdfAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaHtmlAl(ByVal request As GelenFaturaHtmlAlRequest) As GelenFaturaHtmlAlResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaHtmlAl
            Return MyBase.Channel.GelenFaturaHtmlAl(request)
        End Function
        
        ''' <summary>
        ''' Returns a String for the same inputs that GelenFaturaPdfAl answers with bytes. The
        ''' string is handed back untouched.
        ''' </summary>
        Public Function GelenFaturaHtmlAl(ByVal token As String, ByVal faturaNo As Long) As String
            Dim inValue As GelenFaturaHtmlAlRequest = New GelenFaturaHtmlAlRequest()
            inValue.Body = New GelenFaturaHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Dim retVal As GelenFaturaHtmlAlResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaHtmlAl(inValue)
            Return retVal.Body.GelenFaturaHtmlAlResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaHtmlAlAsync(ByVal request As GelenFaturaHtmlAlRequest) As System.Threading.Tasks.Task(Of GelenFaturaHtmlAlResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaHtmlAlAsync
            Return MyBase.Channel.GelenFaturaHtmlAlAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response Task. The String is at Body.GelenFaturaHtmlAlResult.
        ''' </summary>
        Public Function GelenFaturaHtmlAlAsync(ByVal token As String, ByVal faturaNo As Long) As System.Threading.Tasks.Task(Of GelenFaturaHtmlAlResponse)
            Dim inValue As GelenFaturaHtmlAlRequest = New GelenFaturaHtmlAlRequest()
            inValue.Body = New GelenFaturaHtmlAlRequestBody()
            inValue.Body.token = token
            inValue.Body.faturaNo = faturaNo
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaHtmlAlAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaTumZarflar(ByVal request As GelenFaturaTumZarflarRequest) As GelenFaturaTumZarflarResponse Implements EFaturaEntegrasyon2Soap.GelenFaturaTumZarflar
            Return MyBase.Channel.GelenFaturaTumZarflar(request)
        End Function
        
        ''' <summary>
        ''' Sends token and invuuid and returns an ArrayOfString, like GidenFaturaTumZarflar, with
        ''' its own request type.
        ''' </summary>
        Public Function GelenFaturaTumZarflar(ByVal token As String, ByVal invuuid As String) As ArrayOfString
            Dim inValue As GelenFaturaTumZarflarRequest = New GelenFaturaTumZarflarRequest()
            inValue.Body = New GelenFaturaTumZarflarRequestBody()
            inValue.Body.token = token
            inValue.Body.invuuid = invuuid
            Dim retVal As GelenFaturaTumZarflarResponse = CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaTumZarflar(inValue)
            Return retVal.Body.GelenFaturaTumZarflarResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GelenFaturaTumZarflarAsync(ByVal request As GelenFaturaTumZarflarRequest) As System.Threading.Tasks.Task(Of GelenFaturaTumZarflarResponse) Implements EFaturaEntegrasyon2Soap.GelenFaturaTumZarflarAsync
            Return MyBase.Channel.GelenFaturaTumZarflarAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The ArrayOfString is at Body.GelenFaturaTumZarflarResult.
        ''' </summary>
        Public Function GelenFaturaTumZarflarAsync(ByVal token As String, ByVal invuuid As String) As System.Threading.Tasks.Task(Of GelenFaturaTumZarflarResponse)
            Dim inValue As GelenFaturaTumZarflarRequest = New GelenFaturaTumZarflarRequest()
            inValue.Body = New GelenFaturaTumZarflarRequestBody()
            inValue.Body.token = token
            inValue.Body.invuuid = invuuid
            Return CType(Me,EFaturaEntegrasyon2Soap).GelenFaturaTumZarflarAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_YeniGelenFaturalariListele(ByVal request As YeniGelenFaturalariListeleRequest) As YeniGelenFaturalariListeleResponse Implements EFaturaEntegrasyon2Soap.YeniGelenFaturalariListele
            Return MyBase.Channel.YeniGelenFaturalariListele(request)
        End Function
        
        ''' <summary>
        ''' Sends only the token and returns an Invoice array. Nothing here marks the listed items
        ''' in any way; separate calls such as YeniGelenFaturaAlindiByUUID exist for that, and this
        ''' class never calls them on its own.
        ''' </summary>
        Public Function YeniGelenFaturalariListele(ByVal token As String) As Invoice()
            Dim inValue As YeniGelenFaturalariListeleRequest = New YeniGelenFaturalariListeleRequest()
            inValue.Body = New YeniGelenFaturalariListeleRequestBody()
            inValue.Body.token = token
            Dim retVal As YeniGelenFaturalariListeleResponse = CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturalariListele(inValue)
            Return retVal.Body.YeniGelenFaturalariListeleResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function TurkKepService_EFaturaEntegrasyon2Soap_YeniGelenFaturalariListeleAsync(ByVal request As YeniGelenFaturalariListeleRequest) As System.Threading.Tasks.Task(Of YeniGelenFaturalariListeleResponse) Implements EFaturaEntegrasyon2Soap.YeniGelenFaturalariListeleAsync
            Return MyBase.Channel.YeniGelenFaturalariListeleAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form. The Invoice array is at Body.YeniGelenFaturalariListeleResult once the Task
        ''' completes.
        ''' </summary>
        Public Function YeniGelenFaturalariListeleAsync(ByVal token As String) As System.Threading.Tasks.Task(Of YeniGelenFaturalariListeleResponse)
            Dim inValue As YeniGelenFaturalariListeleRequest = New YeniGelenFaturalariListeleRequest()
            inValue.Body = New YeniGelenFaturalariListeleRequestBody()
            inValue.Body.token = token
            Return CType(Me,EFaturaEntegrasyon2Soap).YeniGelenFaturalariListeleAsync(inValue)
        End Function
    End Class
End Namespace
