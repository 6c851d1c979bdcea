' Calls a remote SOAP integration service through WCF, and exposes most operations in two layers.
' An explicit implementation of the IntegrationSoap contract passes a request message object
' straight to the channel that ClientBase manages. A public overload with plain parameters builds
' that request, copies the caller's AuthHeader and arguments into it, and calls back through the
' contract; most synchronous overloads then return just the result field. Except for the final
' order-string pair, credentials are supplied on every call rather than stored on the client.
' Synchronous and Task-based forms come in pairs, and the async overloads return the whole
' response message.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization

Namespace YS
    
    ''' <summary>
    ''' Marked DebuggerStepThrough, so the debugger steps over these members instead of into them;
    ''' breakpoints for service calls belong in the callers. The class is both the ClientBase over
    ''' the contract and an implementation of that same contract, which lets its convenience methods
    ''' call themselves through the interface.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class IntegrationSoapClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.YS.IntegrationSoap)
        Implements P_POS.YS.IntegrationSoap
        
        ''' <summary>
        ''' Relies on the application configuration holding exactly one client endpoint for this
        ''' contract; ClientBase raises an error at construction when it finds none or several.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects a named endpoint element from configuration, which then supplies both the
        ''' binding and the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes binding and behaviours from the named configuration element but replaces its
        ''' address with the one given, so one configuration can target several servers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, for callers that already hold an EndpointAddress, which can
        ''' carry more than a bare URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the client entirely in code and reads no configuration, so binding settings such
        ''' as timeouts and message size limits must already be set on the binding passed in.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Explicit contract member: hands the request message straight to the channel that
        ''' ClientBase keeps, with no checks or changes. The Advanced browsable state hides it from
        ''' the default member list, so callers see the simpler overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetPaymentTypes(ByVal request As P_POS.YS.GetPaymentTypesRequest) As P_POS.YS.GetPaymentTypesResponse Implements P_POS.YS.IntegrationSoap.GetPaymentTypes
            Return MyBase.Channel.GetPaymentTypes(request)
        End Function
        
        ''' <summary>
        ''' Returns the service's DataSet unwrapped from the response message, so the caller gets
        ''' the tables exactly as the service serialised them.
        ''' </summary>
        Public Function GetPaymentTypes(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Data.DataSet
            ' A fresh request object for each call keeps concurrent calls on this client from
            ' sharing message state.
            Dim inValue As P_POS.YS.GetPaymentTypesRequest = New P_POS.YS.GetPaymentTypesRequest()
            inValue.AuthHeader = AuthHeader
            ' The cast binds the call to the interface member, which dispatches to the explicit
            ' implementation above whatever that method is named. Nothing here catches exceptions,
            ' so communication errors and service faults reach the caller.
            Dim retVal As P_POS.YS.GetPaymentTypesResponse = CType(Me,P_POS.YS.IntegrationSoap).GetPaymentTypes(inValue)
            Return retVal.GetPaymentTypesResult
        End Function
        
        ''' <summary>
        ''' Task-based counterpart of the explicit member above; the returned task completes when
        ''' the reply arrives.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetPaymentTypesAsync(ByVal request As P_POS.YS.GetPaymentTypesRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetPaymentTypesResponse) Implements P_POS.YS.IntegrationSoap.GetPaymentTypesAsync
            Return MyBase.Channel.GetPaymentTypesAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the synchronous overload, this does not unwrap: after awaiting, read
        ''' GetPaymentTypesResult on the response to get the DataSet.
        ''' </summary>
        Public Function GetPaymentTypesAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetPaymentTypesResponse)
            Dim inValue As P_POS.YS.GetPaymentTypesRequest = New P_POS.YS.GetPaymentTypesRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetPaymentTypesAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetRestaurantList(ByVal request As P_POS.YS.GetRestaurantListRequest) As P_POS.YS.GetRestaurantListResponse Implements P_POS.YS.IntegrationSoap.GetRestaurantList
            Return MyBase.Channel.GetRestaurantList(request)
        End Function
        
        ''' <summary>
        ''' Same shape as GetPaymentTypes: only the AuthHeader goes out, and the DataSet result
        ''' comes back without inspection.
        ''' </summary>
        Public Function GetRestaurantList(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Data.DataSet
            Dim inValue As P_POS.YS.GetRestaurantListRequest = New P_POS.YS.GetRestaurantListRequest()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetRestaurantListResponse = CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantList(inValue)
            Return retVal.GetRestaurantListResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetRestaurantListAsync(ByVal request As P_POS.YS.GetRestaurantListRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantListResponse) Implements P_POS.YS.IntegrationSoap.GetRestaurantListAsync
            Return MyBase.Channel.GetRestaurantListAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the wrapped response task; the list is in its GetRestaurantListResult once
        ''' awaited.
        ''' </summary>
        Public Function GetRestaurantListAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantListResponse)
            Dim inValue As P_POS.YS.GetRestaurantListRequest = New P_POS.YS.GetRestaurantListRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantListAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Here the explicit member shares its name with the public overload below. The two are
        ''' told apart only by their parameter lists, so passing a request object resolves to this
        ''' one.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function IsRestaurantOpen(ByVal request As P_POS.YS.IsRestaurantOpenRequest) As P_POS.YS.IsRestaurantOpenResponse Implements P_POS.YS.IntegrationSoap.IsRestaurantOpen
            Return MyBase.Channel.IsRestaurantOpen(request)
        End Function
        
        ''' <summary>
        ''' Sends AuthHeader plus the two name strings exactly as given, with no trimming or empty
        ''' checks, so an empty or Nothing name reaches the service unchanged. The Boolean comes
        ''' straight from the response field.
        ''' </summary>
        Public Function IsRestaurantOpen(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String) As Boolean
            Dim inValue As P_POS.YS.IsRestaurantOpenRequest = New P_POS.YS.IsRestaurantOpenRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            Dim retVal As P_POS.YS.IsRestaurantOpenResponse = CType(Me,P_POS.YS.IntegrationSoap).IsRestaurantOpen(inValue)
            Return retVal.IsRestaurantOpenResult
        End Function
        
        ''' <summary>
        ''' Returns the channel's task without awaiting it, so errors from the call are observed
        ''' through that task by whoever awaits it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function IsRestaurantOpenAsync(ByVal request As P_POS.YS.IsRestaurantOpenRequest) As System.Threading.Tasks.Task(Of P_POS.YS.IsRestaurantOpenResponse) Implements P_POS.YS.IntegrationSoap.IsRestaurantOpenAsync
            Return MyBase.Channel.IsRestaurantOpenAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form of the open check; the Boolean is in IsRestaurantOpenResult of the awaited
        ''' response.
        ''' </summary>
        Public Function IsRestaurantOpenAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String) As System.Threading.Tasks.Task(Of P_POS.YS.IsRestaurantOpenResponse)
            Dim inValue As P_POS.YS.IsRestaurantOpenRequest = New P_POS.YS.IsRestaurantOpenRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            Return CType(Me,P_POS.YS.IntegrationSoap).IsRestaurantOpenAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Pass-through to the channel; the request already carries the date range set by the
        ''' overload below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetRestaurantPointsAndComments(ByVal request As P_POS.YS.GetRestaurantPointsAndCommentsRequest) As P_POS.YS.GetRestaurantPointsAndCommentsResponse Implements P_POS.YS.IntegrationSoap.GetRestaurantPointsAndComments
            Return MyBase.Channel.GetRestaurantPointsAndComments(request)
        End Function
        
        ''' <summary>
        ''' Copies all five arguments into the request and returns a single DataTable rather than a
        ''' DataSet. The date range is not validated, so a start after the end is sent as is, and a
        ''' default Date argument goes out as the minimum Date value.
        ''' </summary>
        Public Function GetRestaurantPointsAndComments(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal startDate As Date, ByVal endDate As Date) As System.Data.DataTable
            Dim inValue As P_POS.YS.GetRestaurantPointsAndCommentsRequest = New P_POS.YS.GetRestaurantPointsAndCommentsRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.startDate = startDate
            inValue.endDate = endDate
            Dim retVal As P_POS.YS.GetRestaurantPointsAndCommentsResponse = CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantPointsAndComments(inValue)
            Return retVal.GetRestaurantPointsAndCommentsResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetRestaurantPointsAndCommentsAsync(ByVal request As P_POS.YS.GetRestaurantPointsAndCommentsRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantPointsAndCommentsResponse) Implements P_POS.YS.IntegrationSoap.GetRestaurantPointsAndCommentsAsync
            Return MyBase.Channel.GetRestaurantPointsAndCommentsAsync(request)
        End Function
        
        ''' <summary>
        ''' Mirrors the synchronous overload field for field; the awaited response carries the table
        ''' in GetRestaurantPointsAndCommentsResult.
        ''' </summary>
        Public Function GetRestaurantPointsAndCommentsAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal startDate As Date, ByVal endDate As Date) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantPointsAndCommentsResponse)
            Dim inValue As P_POS.YS.GetRestaurantPointsAndCommentsRequest = New P_POS.YS.GetRestaurantPointsAndCommentsRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.startDate = startDate
            inValue.endDate = endDate
            Return CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantPointsAndCommentsAsync(inValue)
        End Function
        
        ''' <summary>
        ''' Reaches the channel with the enum value already placed in the request by the overload
        ''' below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UpdateRestaurantState(ByVal request As P_POS.YS.UpdateRestaurantStateRequest) As P_POS.YS.UpdateRestaurantStateResponse Implements P_POS.YS.IntegrationSoap.UpdateRestaurantState
            Return MyBase.Channel.UpdateRestaurantState(request)
        End Function
        
        ''' <summary>
        ''' restaurantState is a RestaurantStates enum value serialised by the contract. The
        ''' service's reply comes back as a raw String that is neither parsed nor checked here.
        ''' </summary>
        Public Function UpdateRestaurantState(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal restaurantState As P_POS.YS.RestaurantStates) As String
            Dim inValue As P_POS.YS.UpdateRestaurantStateRequest = New P_POS.YS.UpdateRestaurantStateRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.restaurantState = restaurantState
            Dim retVal As P_POS.YS.UpdateRestaurantStateResponse = CType(Me,P_POS.YS.IntegrationSoap).UpdateRestaurantState(inValue)
            Return retVal.UpdateRestaurantStateResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UpdateRestaurantStateAsync(ByVal request As P_POS.YS.UpdateRestaurantStateRequest) As System.Threading.Tasks.Task(Of P_POS.YS.UpdateRestaurantStateResponse) Implements P_POS.YS.IntegrationSoap.UpdateRestaurantStateAsync
            Return MyBase.Channel.UpdateRestaurantStateAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills the same four fields as the synchronous form; read UpdateRestaurantStateResult
        ''' from the awaited response.
        ''' </summary>
        Public Function UpdateRestaurantStateAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal restaurantState As P_POS.YS.RestaurantStates) As System.Threading.Tasks.Task(Of P_POS.YS.UpdateRestaurantStateResponse)
            Dim inValue As P_POS.YS.UpdateRestaurantStateRequest = New P_POS.YS.UpdateRestaurantStateRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.restaurantState = restaurantState
            Return CType(Me,P_POS.YS.IntegrationSoap).UpdateRestaurantStateAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMessage(ByVal request As P_POS.YS.GetMessageRequest) As P_POS.YS.GetMessageResponse Implements P_POS.YS.IntegrationSoap.GetMessage
            Return MyBase.Channel.GetMessage(request)
        End Function
        
        ''' <summary>
        ''' Returns the service payload as a plain String; any parsing of its content is left to the
        ''' caller.
        ''' </summary>
        Public Function GetMessage(ByVal AuthHeader As P_POS.YS.AuthHeader) As String
            Dim inValue As P_POS.YS.GetMessageRequest = New P_POS.YS.GetMessageRequest()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetMessageResponse = CType(Me,P_POS.YS.IntegrationSoap).GetMessage(inValue)
            Return retVal.GetMessageResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMessageAsync(ByVal request As P_POS.YS.GetMessageRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetMessageResponse) Implements P_POS.YS.IntegrationSoap.GetMessageAsync
            Return MyBase.Channel.GetMessageAsync(request)
        End Function
        
        ''' <summary>
        ''' The awaited response exposes the same string as GetMessageResult.
        ''' </summary>
        Public Function GetMessageAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetMessageResponse)
            Dim inValue As P_POS.YS.GetMessageRequest = New P_POS.YS.GetMessageRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetMessageAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMessageV2(ByVal request As P_POS.YS.GetMessageV2Request) As P_POS.YS.GetMessageV2Response Implements P_POS.YS.IntegrationSoap.GetMessageV2
            Return MyBase.Channel.GetMessageV2(request)
        End Function
        
        ''' <summary>
        ''' Takes and returns the same shapes as GetMessage but uses its own request and response
        ''' contract, so the two calls travel as distinct SOAP operations.
        ''' </summary>
        Public Function GetMessageV2(ByVal AuthHeader As P_POS.YS.AuthHeader) As String
            Dim inValue As P_POS.YS.GetMessageV2Request = New P_POS.YS.GetMessageV2Request()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetMessageV2Response = CType(Me,P_POS.YS.IntegrationSoap).GetMessageV2(inValue)
            Return retVal.GetMessageV2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMessageV2Async(ByVal request As P_POS.YS.GetMessageV2Request) As System.Threading.Tasks.Task(Of P_POS.YS.GetMessageV2Response) Implements P_POS.YS.IntegrationSoap.GetMessageV2Async
            Return MyBase.Channel.GetMessageV2Async(request)
        End Function
        
        ''' <summary>
        ''' Read GetMessageV2Result from the awaited response to get the string.
        ''' </summary>
        Public Function GetMessageV2Async(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetMessageV2Response)
            Dim inValue As P_POS.YS.GetMessageV2Request = New P_POS.YS.GetMessageV2Request()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetMessageV2Async(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetAllMessages(ByVal request As P_POS.YS.GetAllMessagesRequest) As P_POS.YS.GetAllMessagesResponse Implements P_POS.YS.IntegrationSoap.GetAllMessages
            Return MyBase.Channel.GetAllMessages(request)
        End Function
        
        ''' <summary>
        ''' Sends only the credentials; the whole result arrives as one String, which the caller
        ''' must split or parse.
        ''' </summary>
        Public Function GetAllMessages(ByVal AuthHeader As P_POS.YS.AuthHeader) As String
            Dim inValue As P_POS.YS.GetAllMessagesRequest = New P_POS.YS.GetAllMessagesRequest()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetAllMessagesResponse = CType(Me,P_POS.YS.IntegrationSoap).GetAllMessages(inValue)
            Return retVal.GetAllMessagesResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetAllMessagesAsync(ByVal request As P_POS.YS.GetAllMessagesRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetAllMessagesResponse) Implements P_POS.YS.IntegrationSoap.GetAllMessagesAsync
            Return MyBase.Channel.GetAllMessagesAsync(request)
        End Function
        
        ''' <summary>
        ''' The awaited response holds the String in GetAllMessagesResult.
        ''' </summary>
        Public Function GetAllMessagesAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetAllMessagesResponse)
            Dim inValue As P_POS.YS.GetAllMessagesRequest = New P_POS.YS.GetAllMessagesRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetAllMessagesAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetAllMessagesV2(ByVal request As P_POS.YS.GetAllMessagesV2Request) As P_POS.YS.GetAllMessagesV2Response Implements P_POS.YS.IntegrationSoap.GetAllMessagesV2
            Return MyBase.Channel.GetAllMessagesV2(request)
        End Function
        
        ''' <summary>
        ''' Same input and String result as GetAllMessages, sent through its own operation contract.
        ''' </summary>
        Public Function GetAllMessagesV2(ByVal AuthHeader As P_POS.YS.AuthHeader) As String
            Dim inValue As P_POS.YS.GetAllMessagesV2Request = New P_POS.YS.GetAllMessagesV2Request()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetAllMessagesV2Response = CType(Me,P_POS.YS.IntegrationSoap).GetAllMessagesV2(inValue)
            Return retVal.GetAllMessagesV2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetAllMessagesV2Async(ByVal request As P_POS.YS.GetAllMessagesV2Request) As System.Threading.Tasks.Task(Of P_POS.YS.GetAllMessagesV2Response) Implements P_POS.YS.IntegrationSoap.GetAllMessagesV2Async
            Return MyBase.Channel.GetAllMessagesV2Async(request)
        End Function
        
        ''' <summary>
        ''' GetAllMessagesV2Result on the awaited response carries the String.
        ''' </summary>
        Public Function GetAllMessagesV2Async(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetAllMessagesV2Response)
            Dim inValue As P_POS.YS.GetAllMessagesV2Request = New P_POS.YS.GetAllMessagesV2Request()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetAllMessagesV2Async(inValue)
        End Function
        
        ''' <summary>
        ''' Forwards the request holding count to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetTopMessages(ByVal request As P_POS.YS.GetTopMessagesRequest) As P_POS.YS.GetTopMessagesResponse Implements P_POS.YS.IntegrationSoap.GetTopMessages
            Return MyBase.Channel.GetTopMessages(request)
        End Function
        
        ''' <summary>
        ''' count is passed through unchecked, so zero or negative values go to the service, and how
        ''' the service handles them decides the result.
        ''' </summary>
        Public Function GetTopMessages(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal count As Integer) As String
            Dim inValue As P_POS.YS.GetTopMessagesRequest = New P_POS.YS.GetTopMessagesRequest()
            inValue.AuthHeader = AuthHeader
            inValue.count = count
            Dim retVal As P_POS.YS.GetTopMessagesResponse = CType(Me,P_POS.YS.IntegrationSoap).GetTopMessages(inValue)
            Return retVal.GetTopMessagesResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetTopMessagesAsync(ByVal request As P_POS.YS.GetTopMessagesRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetTopMessagesResponse) Implements P_POS.YS.IntegrationSoap.GetTopMessagesAsync
            Return MyBase.Channel.GetTopMessagesAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form; the String is in GetTopMessagesResult after awaiting.
        ''' </summary>
        Public Function GetTopMessagesAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal count As Integer) As System.Threading.Tasks.Task(Of P_POS.YS.GetTopMessagesResponse)
            Dim inValue As P_POS.YS.GetTopMessagesRequest = New P_POS.YS.GetTopMessagesRequest()
            inValue.AuthHeader = AuthHeader
            inValue.count = count
            Return CType(Me,P_POS.YS.IntegrationSoap).GetTopMessagesAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetTopMessagesV2(ByVal request As P_POS.YS.GetTopMessagesV2Request) As P_POS.YS.GetTopMessagesV2Response Implements P_POS.YS.IntegrationSoap.GetTopMessagesV2
            Return MyBase.Channel.GetTopMessagesV2(request)
        End Function
        
        ''' <summary>
        ''' Parallels GetTopMessages with the same count argument but a separate operation contract.
        ''' </summary>
        Public Function GetTopMessagesV2(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal count As Integer) As String
            Dim inValue As P_POS.YS.GetTopMessagesV2Request = New P_POS.YS.GetTopMessagesV2Request()
            inValue.AuthHeader = AuthHeader
            inValue.count = count
            Dim retVal As P_POS.YS.GetTopMessagesV2Response = CType(Me,P_POS.YS.IntegrationSoap).GetTopMessagesV2(inValue)
            Return retVal.GetTopMessagesV2Result
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function GetTopMessagesV2Async(ByVal request As P_POS.YS.GetTopMessagesV2Request) As System.Threading.Tasks.Task(Of P_POS.YS.GetTopMessagesV2Response) Implements P_POS.YS.IntegrationSoap.GetTopMessagesV2Async
            Return MyBase.Channel.GetTopMessagesV2Async(request)
        End Function
        
        ''' <summary>
        ''' GetTopMessagesV2Result on the awaited response holds the String; count again goes
        ''' unchecked.
        ''' </summary>
        Public Function GetTopMessagesV2Async(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal count As Integer) As System.Threading.Tasks.Task(Of P_POS.YS.GetTopMessagesV2Response)
            Dim inValue As P_POS.YS.GetTopMessagesV2Request = New P_POS.YS.GetTopMessagesV2Request()
            inValue.AuthHeader = AuthHeader
            inValue.count = count
            Return CType(Me,P_POS.YS.IntegrationSoap).GetTopMessagesV2Async(inValue)
        End Function
        
        ''' <summary>
        ''' The explicit member still returns the response message, even though the public overload
        ''' below discards it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function MessageSuccessful(ByVal request As P_POS.YS.MessageSuccessfulRequest) As P_POS.YS.MessageSuccessfulResponse Implements P_POS.YS.IntegrationSoap.MessageSuccessful
            Return MyBase.Channel.MessageSuccessful(request)
        End Function
        
        ''' <summary>
        ''' A Sub: it builds the request from the credentials and messageId, waits for the reply and
        ''' throws it away, so success shows only as the absence of an exception.
        ''' </summary>
        Public Sub MessageSuccessful(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal messageId As Integer)
            Dim inValue As P_POS.YS.MessageSuccessfulRequest = New P_POS.YS.MessageSuccessfulRequest()
            inValue.AuthHeader = AuthHeader
            inValue.messageId = messageId
            CType(Me,P_POS.YS.IntegrationSoap).MessageSuccessful(inValue)
        End Sub
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function MessageSuccessfulAsync(ByVal request As P_POS.YS.MessageSuccessfulRequest) As System.Threading.Tasks.Task(Of P_POS.YS.MessageSuccessfulResponse) Implements P_POS.YS.IntegrationSoap.MessageSuccessfulAsync
            Return MyBase.Channel.MessageSuccessfulAsync(request)
        End Function
        
        ''' <summary>
        ''' Unlike the Sub, this hands back the response task, so callers can await completion and
        ''' observe faults.
        ''' </summary>
        Public Function MessageSuccessfulAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal messageId As Integer) As System.Threading.Tasks.Task(Of P_POS.YS.MessageSuccessfulResponse)
            Dim inValue As P_POS.YS.MessageSuccessfulRequest = New P_POS.YS.MessageSuccessfulRequest()
            inValue.AuthHeader = AuthHeader
            inValue.messageId = messageId
            Return CType(Me,P_POS.YS.IntegrationSoap).MessageSuccessfulAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UpdateOrder(ByVal request As P_POS.YS.UpdateOrderRequest) As P_POS.YS.UpdateOrderResponse Implements P_POS.YS.IntegrationSoap.UpdateOrder
            Return MyBase.Channel.UpdateOrder(request)
        End Function
        
        ''' <summary>
        ''' orderId is a Decimal and orderState an OrderStates enum value. reason is copied as given
        ''' and may be Nothing or empty, and the String reply is returned unparsed.
        ''' </summary>
        Public Function UpdateOrder(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal orderId As Decimal, ByVal orderState As P_POS.YS.OrderStates, ByVal reason As String) As String
            Dim inValue As P_POS.YS.UpdateOrderRequest = New P_POS.YS.UpdateOrderRequest()
            inValue.AuthHeader = AuthHeader
            inValue.orderId = orderId
            inValue.orderState = orderState
            inValue.reason = reason
            Dim retVal As P_POS.YS.UpdateOrderResponse = CType(Me,P_POS.YS.IntegrationSoap).UpdateOrder(inValue)
            Return retVal.UpdateOrderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function UpdateOrderAsync(ByVal request As P_POS.YS.UpdateOrderRequest) As System.Threading.Tasks.Task(Of P_POS.YS.UpdateOrderResponse) Implements P_POS.YS.IntegrationSoap.UpdateOrderAsync
            Return MyBase.Channel.UpdateOrderAsync(request)
        End Function
        
        ''' <summary>
        ''' Fills orderId, orderState and reason just like the synchronous form; the reply is in
        ''' UpdateOrderResult of the awaited response.
        ''' </summary>
        Public Function UpdateOrderAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal orderId As Decimal, ByVal orderState As P_POS.YS.OrderStates, ByVal reason As String) As System.Threading.Tasks.Task(Of P_POS.YS.UpdateOrderResponse)
            Dim inValue As P_POS.YS.UpdateOrderRequest = New P_POS.YS.UpdateOrderRequest()
            inValue.AuthHeader = AuthHeader
            inValue.orderId = orderId
            inValue.orderState = orderState
            inValue.reason = reason
            Return CType(Me,P_POS.YS.IntegrationSoap).UpdateOrderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SetRestaurantServiceTime(ByVal request As P_POS.YS.SetRestaurantServiceTimeRequest) As P_POS.YS.SetRestaurantServiceTimeResponse Implements P_POS.YS.IntegrationSoap.SetRestaurantServiceTime
            Return MyBase.Channel.SetRestaurantServiceTime(request)
        End Function
        
        ''' <summary>
        ''' serviceTime is an Integer forwarded without range checks; the Boolean result is taken
        ''' directly from the response.
        ''' </summary>
        Public Function SetRestaurantServiceTime(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal serviceTime As Integer) As Boolean
            Dim inValue As P_POS.YS.SetRestaurantServiceTimeRequest = New P_POS.YS.SetRestaurantServiceTimeRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.serviceTime = serviceTime
            Dim retVal As P_POS.YS.SetRestaurantServiceTimeResponse = CType(Me,P_POS.YS.IntegrationSoap).SetRestaurantServiceTime(inValue)
            Return retVal.SetRestaurantServiceTimeResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SetRestaurantServiceTimeAsync(ByVal request As P_POS.YS.SetRestaurantServiceTimeRequest) As System.Threading.Tasks.Task(Of P_POS.YS.SetRestaurantServiceTimeResponse) Implements P_POS.YS.IntegrationSoap.SetRestaurantServiceTimeAsync
            Return MyBase.Channel.SetRestaurantServiceTimeAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form of the service-time update; serviceTime is again sent unchecked.
        ''' </summary>
        Public Function SetRestaurantServiceTimeAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal catalogName As String, ByVal categoryName As String, ByVal serviceTime As Integer) As System.Threading.Tasks.Task(Of P_POS.YS.SetRestaurantServiceTimeResponse)
            Dim inValue As P_POS.YS.SetRestaurantServiceTimeRequest = New P_POS.YS.SetRestaurantServiceTimeRequest()
            inValue.AuthHeader = AuthHeader
            inValue.catalogName = catalogName
            inValue.categoryName = categoryName
            inValue.serviceTime = serviceTime
            Return CType(Me,P_POS.YS.IntegrationSoap).SetRestaurantServiceTimeAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SetRestaurantForOrder(ByVal request As P_POS.YS.SetRestaurantForOrderRequest) As P_POS.YS.SetRestaurantForOrderResponse Implements P_POS.YS.IntegrationSoap.SetRestaurantForOrder
            Return MyBase.Channel.SetRestaurantForOrder(request)
        End Function
        
        ''' <summary>
        ''' Sends orderId with a category name only, unlike the restaurant-level calls that also
        ''' need catalogName, and returns the Boolean result field.
        ''' </summary>
        Public Function SetRestaurantForOrder(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal orderId As Decimal, ByVal categoryName As String) As Boolean
            Dim inValue As P_POS.YS.SetRestaurantForOrderRequest = New P_POS.YS.SetRestaurantForOrderRequest()
            inValue.AuthHeader = AuthHeader
            inValue.orderId = orderId
            inValue.categoryName = categoryName
            Dim retVal As P_POS.YS.SetRestaurantForOrderResponse = CType(Me,P_POS.YS.IntegrationSoap).SetRestaurantForOrder(inValue)
            Return retVal.SetRestaurantForOrderResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function SetRestaurantForOrderAsync(ByVal request As P_POS.YS.SetRestaurantForOrderRequest) As System.Threading.Tasks.Task(Of P_POS.YS.SetRestaurantForOrderResponse) Implements P_POS.YS.IntegrationSoap.SetRestaurantForOrderAsync
            Return MyBase.Channel.SetRestaurantForOrderAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form; the Boolean is in SetRestaurantForOrderResult after awaiting.
        ''' </summary>
        Public Function SetRestaurantForOrderAsync(ByVal AuthHeader As P_POS.YS.AuthHeader, ByVal orderId As Decimal, ByVal categoryName As String) As System.Threading.Tasks.Task(Of P_POS.YS.SetRestaurantForOrderResponse)
            Dim inValue As P_POS.YS.SetRestaurantForOrderRequest = New P_POS.YS.SetRestaurantForOrderRequest()
            inValue.AuthHeader = AuthHeader
            inValue.orderId = orderId
            inValue.categoryName = categoryName
            Return CType(Me,P_POS.YS.IntegrationSoap).SetRestaurantForOrderAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMenu(ByVal request As P_POS.YS.GetMenuRequest) As P_POS.YS.GetMenuResponse Implements P_POS.YS.IntegrationSoap.GetMenu
            Return MyBase.Channel.GetMenu(request)
        End Function
        
        ''' <summary>
        ''' Fetches a DataSet using only the credentials as input; its tables are returned exactly
        ''' as received.
        ''' </summary>
        Public Function GetMenu(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Data.DataSet
            Dim inValue As P_POS.YS.GetMenuRequest = New P_POS.YS.GetMenuRequest()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetMenuResponse = CType(Me,P_POS.YS.IntegrationSoap).GetMenu(inValue)
            Return retVal.GetMenuResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetMenuAsync(ByVal request As P_POS.YS.GetMenuRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetMenuResponse) Implements P_POS.YS.IntegrationSoap.GetMenuAsync
            Return MyBase.Channel.GetMenuAsync(request)
        End Function
        
        ''' <summary>
        ''' Async form; the DataSet is in GetMenuResult of the awaited response.
        ''' </summary>
        Public Function GetMenuAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetMenuResponse)
            Dim inValue As P_POS.YS.GetMenuRequest = New P_POS.YS.GetMenuRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetMenuAsync(inValue)
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetRestaurantPromotions(ByVal request As P_POS.YS.GetRestaurantPromotionsRequest) As P_POS.YS.GetRestaurantPromotionsResponse Implements P_POS.YS.IntegrationSoap.GetRestaurantPromotions
            Return MyBase.Channel.GetRestaurantPromotions(request)
        End Function
        
        ''' <summary>
        ''' Same shape as GetMenu: credentials go out, a DataSet comes back, and nothing is
        ''' inspected.
        ''' </summary>
        Public Function GetRestaurantPromotions(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Data.DataSet
            Dim inValue As P_POS.YS.GetRestaurantPromotionsRequest = New P_POS.YS.GetRestaurantPromotionsRequest()
            inValue.AuthHeader = AuthHeader
            Dim retVal As P_POS.YS.GetRestaurantPromotionsResponse = CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantPromotions(inValue)
            Return retVal.GetRestaurantPromotionsResult
        End Function
        
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function YS_IntegrationSoap_GetRestaurantPromotionsAsync(ByVal request As P_POS.YS.GetRestaurantPromotionsRequest) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantPromotionsResponse) Implements P_POS.YS.IntegrationSoap.GetRestaurantPromotionsAsync
            Return MyBase.Channel.GetRestaurantPromotionsAsync(request)
        End Function
        
        ''' <summary>
        ''' Returns the response task; the promotions are in GetRestaurantPromotionsResult once
        ''' awaited.
        ''' </summary>
        Public Function GetRestaurantPromotionsAsync(ByVal AuthHeader As P_POS.YS.AuthHeader) As System.Threading.Tasks.Task(Of P_POS.YS.GetRestaurantPromotionsResponse)
            Dim inValue As P_POS.YS.GetRestaurantPromotionsRequest = New P_POS.YS.GetRestaurantPromotionsRequest()
            inValue.AuthHeader = AuthHeader
            Return CType(Me,P_POS.YS.IntegrationSoap).GetRestaurantPromotionsAsync(inValue)
        End Function
        
        ''' <summary>
        ''' This and its async partner are the only operations without a request message or
        ''' AuthHeader. trackingNo and password go to the channel as direct arguments, and this
        ''' public method is itself the interface implementation, with no separate convenience
        ''' overload.
        ''' </summary>
        Public Function GetRestaurantOrderString(ByVal trackingNo As String, ByVal password As String) As String Implements P_POS.YS.IntegrationSoap.GetRestaurantOrderString
            Return MyBase.Channel.GetRestaurantOrderString(trackingNo, password)
        End Function
        
        ''' <summary>
        ''' Returns Task(Of String) directly, so unlike the other async forms there is no response
        ''' wrapper to unwrap after awaiting.
        ''' </summary>
        Public Function GetRestaurantOrderStringAsync(ByVal trackingNo As String, ByVal password As String) As System.Threading.Tasks.Task(Of String) Implements P_POS.YS.IntegrationSoap.GetRestaurantOrderStringAsync
            Return MyBase.Channel.GetRestaurantOrderStringAsync(trackingNo, password)
        End Function
    End Class
End Namespace
