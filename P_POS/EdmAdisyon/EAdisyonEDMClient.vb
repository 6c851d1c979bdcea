' Calls the adisyon web service through a WCF ClientBase proxy. Each public method hands its
' request to the channel for IEAdisyonEDM and returns the reply unchanged. Login, logout, send,
' cancel and get each come in a blocking form and a Task-returning form. The constructors choose
' how the endpoint is found: from the application configuration, by entry name, with an overriding
' address, or from a binding and address built in code. Service faults and transport errors
' surface as exceptions from these calls, and a client whose channel has faulted cannot be reused.
Option Explicit On
Option Infer Off
Option Strict On


Namespace EdmAdisyon
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
Public Class EAdisyonEDMClient
    Inherits System.ServiceModel.ClientBase(Of IEAdisyonEDM)
    Implements IEAdisyonEDM
    
    ''' <summary>
    ''' Uses the single endpoint configured for IEAdisyonEDM; construction fails if the
    ''' configuration has none or several.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' The address given here replaces the one in the named configuration entry.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Builds the endpoint entirely in code, so no configuration entry is needed.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    Public Function Login(ByVal loginRequest As AdisyonLoginRequest) As AdisyonLoginResponse Implements IEAdisyonEDM.Login
        Return MyBase.Channel.Login(loginRequest)
    End Function
    
    Public Function LoginAsync(ByVal loginRequest As AdisyonLoginRequest) As System.Threading.Tasks.Task(Of AdisyonLoginResponse) Implements IEAdisyonEDM.LoginAsync
        Return MyBase.Channel.LoginAsync(loginRequest)
    End Function
    
    Public Function Logout(ByVal logoutRequest As AdisyonLogoutRequest) As AdisyonLogoutResponse Implements IEAdisyonEDM.Logout
        Return MyBase.Channel.Logout(logoutRequest)
    End Function
    
    Public Function LogoutAsync(ByVal logoutRequest As AdisyonLogoutRequest) As System.Threading.Tasks.Task(Of AdisyonLogoutResponse) Implements IEAdisyonEDM.LogoutAsync
        Return MyBase.Channel.LogoutAsync(logoutRequest)
    End Function
    
    Public Function SendAdisyon(ByVal sendRequest As AdisyonSendRequest) As AdisyonSendResponse Implements IEAdisyonEDM.SendAdisyon
        Return MyBase.Channel.SendAdisyon(sendRequest)
    End Function
    
    Public Function SendAdisyonAsync(ByVal sendRequest As AdisyonSendRequest) As System.Threading.Tasks.Task(Of AdisyonSendResponse) Implements IEAdisyonEDM.SendAdisyonAsync
        Return MyBase.Channel.SendAdisyonAsync(sendRequest)
    End Function
    
    Public Function CancelAdisyon(ByVal AdisyonCancelRequest As AdisyonCancelRequest) As AdisyonCancelResponse Implements IEAdisyonEDM.CancelAdisyon
        Return MyBase.Channel.CancelAdisyon(AdisyonCancelRequest)
    End Function
    
    Public Function CancelAdisyonAsync(ByVal AdisyonCancelRequest As AdisyonCancelRequest) As System.Threading.Tasks.Task(Of AdisyonCancelResponse) Implements IEAdisyonEDM.CancelAdisyonAsync
        Return MyBase.Channel.CancelAdisyonAsync(AdisyonCancelRequest)
    End Function
    
    ''' <summary>
    ''' Unlike the other operations, returns an array of AdisyonGetResponse records rather than a
    ''' single reply message.
    ''' </summary>
    Public Function GetAdisyon(ByVal AdisyonGetRequest As AdisyonGetRequest) As AdisyonGetResponse() Implements IEAdisyonEDM.GetAdisyon
        Return MyBase.Channel.GetAdisyon(AdisyonGetRequest)
    End Function
    
    Public Function GetAdisyonAsync(ByVal AdisyonGetRequest As AdisyonGetRequest) As System.Threading.Tasks.Task(Of AdisyonGetResponse()) Implements IEAdisyonEDM.GetAdisyonAsync
        Return MyBase.Channel.GetAdisyonAsync(AdisyonGetRequest)
    End Function
End Class
End Namespace
