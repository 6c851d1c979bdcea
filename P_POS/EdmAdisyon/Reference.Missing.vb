' Completes the EdmAdisyon service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace EdmAdisyon

    ''' <summary>
    ''' ConfigurationName is the name that the contract setting of a client endpoint in the
    ''' configuration file must match. A WCF channel or client built on this interface sends each
    ''' call as a SOAP message with the Action given on that operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="EdmAdisyon.IEAdisyonEDM")>  _
    Public Interface IEAdisyonEDM
        ''' <summary>
        ''' These operations have no serializer attribute, so WCF uses its default data contract
        ''' serializer. The argument is wrapped in an element named after the operation, and its
        ''' child element takes the parameter name loginRequest, so renaming the parameter changes
        ''' the message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/Login", ReplyAction:="http://tempuri.org/IEAdisyonEDM/LoginResponse")>  _
        Function Login(ByVal loginRequest As AdisyonLoginRequest) As AdisyonLoginResponse

        ''' <summary>
        ''' WCF pairs this Task-returning method with Login by name as one operation, so its Action
        ''' and ReplyAction must stay identical to Login's. Awaiting the task gives the same
        ''' AdisyonLoginResponse that the blocking call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/Login", ReplyAction:="http://tempuri.org/IEAdisyonEDM/LoginResponse")>  _
        Function LoginAsync(ByVal loginRequest As AdisyonLoginRequest) As System.Threading.Tasks.Task(Of AdisyonLoginResponse)

        ''' <summary>
        ''' Has the same request and reply shape as Login: one AdisyonLogoutRequest argument sent
        ''' under the element name logoutRequest, and one AdisyonLogoutResponse back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/Logout", ReplyAction:="http://tempuri.org/IEAdisyonEDM/LogoutResponse")>  _
        Function Logout(ByVal logoutRequest As AdisyonLogoutRequest) As AdisyonLogoutResponse

        ''' <summary>
        ''' Asynchronous twin of Logout; the attributes of the two methods must agree for WCF to
        ''' load the contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/Logout", ReplyAction:="http://tempuri.org/IEAdisyonEDM/LogoutResponse")>  _
        Function LogoutAsync(ByVal logoutRequest As AdisyonLogoutRequest) As System.Threading.Tasks.Task(Of AdisyonLogoutResponse)

        ''' <summary>
        ''' The request travels under the element name sendRequest, taken from the parameter name
        ''' rather than the type name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/SendAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/SendAdisyonResponse")>  _
        Function SendAdisyon(ByVal sendRequest As AdisyonSendRequest) As AdisyonSendResponse

        ''' <summary>
        ''' Task form of SendAdisyon, sharing its Action and ReplyAction so both map to the same
        ''' service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/SendAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/SendAdisyonResponse")>  _
        Function SendAdisyonAsync(ByVal sendRequest As AdisyonSendRequest) As System.Threading.Tasks.Task(Of AdisyonSendResponse)

        ''' <summary>
        ''' This parameter is named AdisyonCancelRequest, like its type, and that exact name is the
        ''' body element the service receives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/CancelAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/CancelAdisyonResponse")>  _
        Function CancelAdisyon(ByVal AdisyonCancelRequest As AdisyonCancelRequest) As AdisyonCancelResponse

        ''' <summary>
        ''' Task form of CancelAdisyon; the parameter name must match the synchronous method so both
        ''' produce the same message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/CancelAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/CancelAdisyonResponse")>  _
        Function CancelAdisyonAsync(ByVal AdisyonCancelRequest As AdisyonCancelRequest) As System.Threading.Tasks.Task(Of AdisyonCancelResponse)

        ''' <summary>
        ''' Unlike the other operations, GetAdisyon returns an array, so one reply can carry several
        ''' AdisyonGetResponse entries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/GetAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/GetAdisyonResponse")>  _
        Function GetAdisyon(ByVal AdisyonGetRequest As AdisyonGetRequest) As AdisyonGetResponse()

        ''' <summary>
        ''' Task form of GetAdisyon; the task's result is the whole array, not a single response.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IEAdisyonEDM/GetAdisyon", ReplyAction:="http://tempuri.org/IEAdisyonEDM/GetAdisyonResponse")>  _
        Function GetAdisyonAsync(ByVal AdisyonGetRequest As AdisyonGetRequest) As System.Threading.Tasks.Task(Of AdisyonGetResponse())

    End Interface

End Namespace
