' Defines the SOAP message contracts and a WCF client proxy for an SMS web service. Each insert
' operation has a request class and a response class. The request class wraps credentials,
' optional send and expiry dates, recipients and message text in one wrapper element, and the
' response class carries a string array. The client class derives from ClientBase and exposes each
' insert operation in two forms. One takes a prebuilt request object and forwards it straight to
' the channel. The other takes plain arguments, builds the request, and calls back through the
' interface implementation. Status, credit and id-check operations pass their arguments to the
' channel directly, with no message wrappers.
Option Strict On
Option Explicit On


Namespace SMS
    
    ''' <summary>
    ''' Because IsWrapped is True, the body members below are serialized as children of one wrapper
    ''' element with this name and namespace, not as separate top-level body parts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SmsInsert_1_N", WrapperNamespace:="http://83.66.137.24/PgApiWs", IsWrapped:=true)>  _
    Public Class SmsInsert_1_NRequest
        
        ''' <summary>
        ''' Order fixes each element's position inside the wrapper, running 0 through 5 here, so
        ''' renumbering or reordering members changes the XML the service receives.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=0)>  _
        Public Username As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=1)>  _
        Public Password As String
        
        ''' <summary>
        ''' IsNullable lets Nothing serialize as an explicit nil element instead of being left out;
        ''' SendDate and ExpireDate are the only nullable members of this request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=2), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public SendDate As Date?
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=3), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public ExpireDate As Date?
        
        ''' <summary>
        ''' Recepients is an array, so one request can target several recipients, while this
        ''' contract carries a single Message string for all of them.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=4)>  _
        Public Recepients() As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=5)>  _
        Public Message As String
        
        ''' <summary>
        ''' The parameterless constructor leaves every member at Nothing, so the serializer can
        ''' create the instance first and fill the members afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Each argument is assigned to the same-named field; arrays are reference types, so the
        ''' request shares the caller's array rather than holding its own copy.
        ''' </summary>
        Public Sub New(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Message As String)
            MyBase.New
            Me.Username = Username
            Me.Password = Password
            Me.SendDate = SendDate
            Me.ExpireDate = ExpireDate
            Me.Recepients = Recepients
            Me.Message = Message
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SmsInsert_1_NResponse", WrapperNamespace:="http://83.66.137.24/PgApiWs", IsWrapped:=true)>  _
    Public Class SmsInsert_1_NResponse
        
        ''' <summary>
        ''' Holds the service's reply as a string array; nothing in this file reads or interprets
        ''' its entries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=0)>  _
        Public SmsInsert_1_NResult() As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal SmsInsert_1_NResult() As String)
            MyBase.New
            Me.SmsInsert_1_NResult = SmsInsert_1_NResult
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SmsInsert_N_N", WrapperNamespace:="http://83.66.137.24/PgApiWs", IsWrapped:=true)>  _
    Public Class SmsInsert_N_NRequest
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=0)>  _
        Public Username As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=1)>  _
        Public Password As String
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=2), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public SendDate As Date?
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=3), _
         System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public ExpireDate As Date?
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=4)>  _
        Public Recepients() As String
        
        ''' <summary>
        ''' This contract carries an array of messages beside the recipient array, and nothing here
        ''' checks that the two arrays have the same length.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=5)>  _
        Public Messages() As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Messages() As String)
            MyBase.New
            Me.Username = Username
            Me.Password = Password
            Me.SendDate = SendDate
            Me.ExpireDate = ExpireDate
            Me.Recepients = Recepients
            Me.Messages = Messages
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="SmsInsert_N_NResponse", WrapperNamespace:="http://83.66.137.24/PgApiWs", IsWrapped:=true)>  _
    Public Class SmsInsert_N_NResponse
        
        <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://83.66.137.24/PgApiWs", Order:=0)>  _
        Public SmsInsert_N_NResult() As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal SmsInsert_N_NResult() As String)
            MyBase.New
            Me.SmsInsert_N_NResult = SmsInsert_N_NResult
        End Sub
    End Class
    
    ''' <summary>
    ''' Every operation runs through MyBase.Channel, which ClientBase opens from the endpoint
    ''' configuration or binding given to the constructor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class smsserviceSoapClient
        Inherits System.ServiceModel.ClientBase(Of smsserviceSoap)
        Implements smsserviceSoap
        
        ''' <summary>
        ''' Uses the default endpoint configuration for this contract from the application's
        ''' configuration file.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' remoteAddress replaces the address in the named endpoint configuration, while the
        ''' binding settings still come from that configuration.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely from code, with no configuration-file lookup, using the
        ''' supplied binding and address.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' This overload takes a prebuilt request contract; the flattened overload below also ends
        ''' up here through the interface cast.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SmsInsert_1_N(ByVal request As SmsInsert_1_NRequest) As SmsInsert_1_NResponse Implements smsserviceSoap.SmsInsert_1_N
            Return MyBase.Channel.SmsInsert_1_N(request)
        End Function
        
        ''' <summary>
        ''' Packs the six arguments into a request, calls the typed overload, and unwraps the
        ''' response so the caller gets only the result array. Faults and communication exceptions
        ''' from the channel reach the caller unchanged.
        ''' </summary>
        Public Function SmsInsert_1_N(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Message As String) As String()
            Dim inValue As SmsInsert_1_NRequest = New SmsInsert_1_NRequest()
            inValue.Username = Username
            inValue.Password = Password
            inValue.SendDate = SendDate
            inValue.ExpireDate = ExpireDate
            inValue.Recepients = Recepients
            inValue.Message = Message
            ' The cast to the interface selects the Implements method that takes a request object,
            ' not this flattened overload with the same name.
            Dim retVal As SmsInsert_1_NResponse = CType(Me,smsserviceSoap).SmsInsert_1_N(inValue)
            Return retVal.SmsInsert_1_NResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SmsInsert_1_NAsync(ByVal request As SmsInsert_1_NRequest) As System.Threading.Tasks.Task(Of SmsInsert_1_NResponse) Implements smsserviceSoap.SmsInsert_1_NAsync
            Return MyBase.Channel.SmsInsert_1_NAsync(request)
        End Function
        
        ''' <summary>
        ''' Builds the same request as the synchronous form but returns a task of the whole response
        ''' object, so after awaiting, callers read SmsInsert_1_NResult themselves.
        ''' </summary>
        Public Function SmsInsert_1_NAsync(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Message As String) As System.Threading.Tasks.Task(Of SmsInsert_1_NResponse)
            Dim inValue As SmsInsert_1_NRequest = New SmsInsert_1_NRequest()
            inValue.Username = Username
            inValue.Password = Password
            inValue.SendDate = SendDate
            inValue.ExpireDate = ExpireDate
            inValue.Recepients = Recepients
            inValue.Message = Message
            Return CType(Me,smsserviceSoap).SmsInsert_1_NAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SmsInsert_N_N(ByVal request As SmsInsert_N_NRequest) As SmsInsert_N_NResponse Implements smsserviceSoap.SmsInsert_N_N
            Return MyBase.Channel.SmsInsert_N_N(request)
        End Function
        
        ''' <summary>
        ''' Follows the same pattern as the single-message overload, except that Messages is an
        ''' array; the response is unwrapped to its result array before returning.
        ''' </summary>
        Public Function SmsInsert_N_N(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Messages() As String) As String()
            Dim inValue As SmsInsert_N_NRequest = New SmsInsert_N_NRequest()
            inValue.Username = Username
            inValue.Password = Password
            inValue.SendDate = SendDate
            inValue.ExpireDate = ExpireDate
            inValue.Recepients = Recepients
            inValue.Messages = Messages
            Dim retVal As SmsInsert_N_NResponse = CType(Me,smsserviceSoap).SmsInsert_N_N(inValue)
            Return retVal.SmsInsert_N_NResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function SmsInsert_N_NAsync(ByVal request As SmsInsert_N_NRequest) As System.Threading.Tasks.Task(Of SmsInsert_N_NResponse) Implements smsserviceSoap.SmsInsert_N_NAsync
            Return MyBase.Channel.SmsInsert_N_NAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the task of the full response rather than the result array, so the unwrapping is
        ''' left to the caller.
        ''' </summary>
        Public Function SmsInsert_N_NAsync(ByVal Username As String, ByVal Password As String, ByVal SendDate As Date?, ByVal ExpireDate As Date?, ByVal Recepients() As String, ByVal Messages() As String) As System.Threading.Tasks.Task(Of SmsInsert_N_NResponse)
            Dim inValue As SmsInsert_N_NRequest = New SmsInsert_N_NRequest()
            inValue.Username = Username
            inValue.Password = Password
            inValue.SendDate = SendDate
            inValue.ExpireDate = ExpireDate
            inValue.Recepients = Recepients
            inValue.Messages = Messages
            Return CType(Me,smsserviceSoap).SmsInsert_N_NAsync(inValue)
        End Function
        
        ''' <summary>
        ''' The interface declares status, credit and id-check operations with plain parameters, so
        ''' they go to the channel as they are, without request or response wrappers.
        ''' </summary>
        Public Function SmsStatus(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As String() Implements smsserviceSoap.SmsStatus
            Return MyBase.Channel.SmsStatus(Username, Password, MessageIDs)
        End Function
        
        Public Function SmsStatusAsync(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As System.Threading.Tasks.Task(Of String()) Implements smsserviceSoap.SmsStatusAsync
            Return MyBase.Channel.SmsStatusAsync(Username, Password, MessageIDs)
        End Function
        
        ''' <summary>
        ''' The balance comes back as an Integer taken directly from the service reply.
        ''' </summary>
        Public Function CreditBalance(ByVal Username As String, ByVal Password As String) As Integer Implements smsserviceSoap.CreditBalance
            Return MyBase.Channel.CreditBalance(Username, Password)
        End Function
        
        Public Function CreditBalanceAsync(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of Integer) Implements smsserviceSoap.CreditBalanceAsync
            Return MyBase.Channel.CreditBalanceAsync(Username, Password)
        End Function
        
        Public Function IdCheck(ByVal Username As String, ByVal Password As String) As String Implements smsserviceSoap.IdCheck
            Return MyBase.Channel.IdCheck(Username, Password)
        End Function
        
        Public Function IdCheckAsync(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of String) Implements smsserviceSoap.IdCheckAsync
            Return MyBase.Channel.IdCheckAsync(Username, Password)
        End Function
        
        Public Function IdCheck2(ByVal Username As String, ByVal Password As String) As String Implements smsserviceSoap.IdCheck2
            Return MyBase.Channel.IdCheck2(Username, Password)
        End Function
        
        Public Function IdCheck2Async(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of String) Implements smsserviceSoap.IdCheck2Async
            Return MyBase.Channel.IdCheck2Async(Username, Password)
        End Function
        
        ''' <summary>
        ''' Takes the same arguments and returns the same string-array shape as SmsStatus, but calls
        ''' a separate service operation.
        ''' </summary>
        Public Function SmsStatus2(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As String() Implements smsserviceSoap.SmsStatus2
            Return MyBase.Channel.SmsStatus2(Username, Password, MessageIDs)
        End Function
        
        Public Function SmsStatus2Async(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As System.Threading.Tasks.Task(Of String()) Implements smsserviceSoap.SmsStatus2Async
            Return MyBase.Channel.SmsStatus2Async(Username, Password, MessageIDs)
        End Function
    End Class
    
End Namespace
