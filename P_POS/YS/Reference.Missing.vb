' Completes the YS service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace YS

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllMessages", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetAllMessagesRequest
        ''' <summary>
        ''' The request sends no body values, only this field, and it goes as a SOAP header element
        ''' in the service namespace rather than inside the GetAllMessages wrapper. Every request
        ''' type here that carries AuthHeader marks it the same way.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllMessagesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetAllMessagesResponse
        ''' <summary>
        ''' IsWrapped puts this value inside a GetAllMessagesResponse element. The result arrives as
        ''' one string, and nothing in this type parses it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetAllMessagesResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllMessagesV2", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetAllMessagesV2Request
        ''' <summary>
        ''' The V2 request has the same shape as GetAllMessagesRequest, only the header. Only the
        ''' wrapper name, and with it the operation, tells the two apart on the wire.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetAllMessagesV2Response", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetAllMessagesV2Response
        ''' <summary>
        ''' The V2 result is also plain text. A caller switching between V1 and V2 sees no type
        ''' difference, only whatever the service puts in the string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetAllMessagesV2Result As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMenu", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMenuRequest
        ''' <summary>
        ''' The menu request carries only the header, so the service has to work out which menu to
        ''' return from the header contents alone.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMenuResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMenuResponse
        ''' <summary>
        ''' The menu comes back as a DataSet. XmlSerializer reads it through DataSet's own
        ''' IXmlSerializable support, so its tables and columns come from the schema in the reply,
        ''' not from this class.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetMenuResult As System.Data.DataSet
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMessage", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMessageRequest
        ''' <summary>
        ''' GetMessage sends only the header. No message id or count goes in the body.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMessageResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMessageResponse
        ''' <summary>
        ''' The single message comes back as one string in the GetMessageResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetMessageResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMessageV2", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMessageV2Request
        ''' <summary>
        ''' The request shape is identical to GetMessageRequest. The wrapper name GetMessageV2 is
        ''' what selects the other operation.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetMessageV2Response", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetMessageV2Response
        ''' <summary>
        ''' Order 0 is the only body member, so there is nothing for the order to arrange. It is
        ''' kept so the shape matches the other responses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetMessageV2Result As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetPaymentTypes", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetPaymentTypesRequest
        ''' <summary>
        ''' Payment types need only the header. The body stays empty inside the GetPaymentTypes
        ''' wrapper.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetPaymentTypesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetPaymentTypesResponse
        ''' <summary>
        ''' Like the menu, payment types arrive as a DataSet whose layout is defined by the
        ''' service's reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetPaymentTypesResult As System.Data.DataSet
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetRestaurantList", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetRestaurantListRequest
        ''' <summary>
        ''' The restaurant list request is header only.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetRestaurantListResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetRestaurantListResponse
        ''' <summary>
        ''' The list is a DataSet, so a caller reads rows by table and column names taken from the
        ''' reply schema.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetRestaurantListResult As System.Data.DataSet
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetRestaurantPointsAndCommentsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetRestaurantPointsAndCommentsResponse
        ''' <summary>
        ''' This result is a DataTable rather than a DataSet. Code that reads it must not expect a
        ''' Tables collection.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetRestaurantPointsAndCommentsResult As System.Data.DataTable
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetRestaurantPromotions", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetRestaurantPromotionsRequest
        ''' <summary>
        ''' The promotions request is header only, like the other Get calls without parameters.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetRestaurantPromotionsResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetRestaurantPromotionsResponse
        ''' <summary>
        ''' Promotions arrive as a DataSet in the GetRestaurantPromotionsResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetRestaurantPromotionsResult As System.Data.DataSet
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetTopMessages", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetTopMessagesRequest
        ''' <summary>
        ''' The header goes out next to a body value here, so this request is split across the SOAP
        ''' header and the body.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' count is the only body element. For example, count = 5 sends a count element holding 5
        ''' inside the GetTopMessages wrapper, with AuthHeader in the header. As an Integer it is
        ''' always sent, and 0 is sent as 0, not left out.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public count As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetTopMessagesResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetTopMessagesResponse
        ''' <summary>
        ''' However many messages count asks for, the reply is still a single string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetTopMessagesResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetTopMessagesV2", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetTopMessagesV2Request
        ''' <summary>
        ''' The header is placed the same way as in GetTopMessagesRequest. Only the V2 wrapper name
        ''' differs.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' This count is serialized the same way as the V1 count. A value of 10 goes out as a count
        ''' element holding 10 inside the GetTopMessagesV2 wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public count As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetTopMessagesV2Response", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class GetTopMessagesV2Response
        ''' <summary>
        ''' The V2 top-messages result is one string in the GetTopMessagesV2Response wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetTopMessagesV2Result As String
    End Class

    ''' <summary>
    ''' ConfigurationName is the name a client endpoint in the application configuration must use as
    ''' its contract to bind to this interface. Renaming the interface alone does not change it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="YS.IntegrationSoap")>  _
    Public Interface IntegrationSoap
        ''' <summary>
        ''' Action must match the SOAP action the service expects for the call to be routed.
        ''' ReplyAction "*" accepts a reply whatever action it carries. XmlSerializerFormat makes
        ''' WCF use XmlSerializer for these message types and for faults.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetPaymentTypes", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetPaymentTypes(ByVal request As GetPaymentTypesRequest) As GetPaymentTypesResponse

        ''' <summary>
        ''' This Task-returning member shares GetPaymentTypes' Action, so WCF treats it as the
        ''' asynchronous form of the same wire operation, not as a second operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetPaymentTypes", ReplyAction:="*")>  _
        Function GetPaymentTypesAsync(ByVal request As GetPaymentTypesRequest) As System.Threading.Tasks.Task(Of GetPaymentTypesResponse)

        ''' <summary>
        ''' Sends GetRestaurantListRequest and returns the wrapped DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantList", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetRestaurantList(ByVal request As GetRestaurantListRequest) As GetRestaurantListResponse

        ''' <summary>
        ''' This is the async pair of GetRestaurantList. The shared Action keeps both on one
        ''' operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantList", ReplyAction:="*")>  _
        Function GetRestaurantListAsync(ByVal request As GetRestaurantListRequest) As System.Threading.Tasks.Task(Of GetRestaurantListResponse)

        ''' <summary>
        ''' Returns IsRestaurantOpenResponse, whose only member is a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IsRestaurantOpen", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsRestaurantOpen(ByVal request As IsRestaurantOpenRequest) As IsRestaurantOpenResponse

        ''' <summary>
        ''' This is the awaitable form of IsRestaurantOpen, using the same Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IsRestaurantOpen", ReplyAction:="*")>  _
        Function IsRestaurantOpenAsync(ByVal request As IsRestaurantOpenRequest) As System.Threading.Tasks.Task(Of IsRestaurantOpenResponse)

        ''' <summary>
        ''' The response carries a DataTable, unlike the other list calls, which return DataSets.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantPointsAndComments", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetRestaurantPointsAndComments(ByVal request As GetRestaurantPointsAndCommentsRequest) As GetRestaurantPointsAndCommentsResponse

        ''' <summary>
        ''' This is the async twin of GetRestaurantPointsAndComments, paired through the identical
        ''' Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantPointsAndComments", ReplyAction:="*")>  _
        Function GetRestaurantPointsAndCommentsAsync(ByVal request As GetRestaurantPointsAndCommentsRequest) As System.Threading.Tasks.Task(Of GetRestaurantPointsAndCommentsResponse)

        ''' <summary>
        ''' Returns UpdateRestaurantStateResponse, whose result is a string, not a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateRestaurantState", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UpdateRestaurantState(ByVal request As UpdateRestaurantStateRequest) As UpdateRestaurantStateResponse

        ''' <summary>
        ''' This is the awaitable form of UpdateRestaurantState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateRestaurantState", ReplyAction:="*")>  _
        Function UpdateRestaurantStateAsync(ByVal request As UpdateRestaurantStateRequest) As System.Threading.Tasks.Task(Of UpdateRestaurantStateResponse)

        ''' <summary>
        ''' Sends a header-only request and returns one message string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMessage", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetMessage(ByVal request As GetMessageRequest) As GetMessageResponse

        ''' <summary>
        ''' This is the async pair of GetMessage.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMessage", ReplyAction:="*")>  _
        Function GetMessageAsync(ByVal request As GetMessageRequest) As System.Threading.Tasks.Task(Of GetMessageResponse)

        ''' <summary>
        ''' This is a separate operation from GetMessage. Its Action differs only by the V2 suffix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMessageV2", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetMessageV2(ByVal request As GetMessageV2Request) As GetMessageV2Response

        ''' <summary>
        ''' This is the async form of GetMessageV2, sharing its Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMessageV2", ReplyAction:="*")>  _
        Function GetMessageV2Async(ByVal request As GetMessageV2Request) As System.Threading.Tasks.Task(Of GetMessageV2Response)

        ''' <summary>
        ''' Returns all messages as a single string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllMessages", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllMessages(ByVal request As GetAllMessagesRequest) As GetAllMessagesResponse

        ''' <summary>
        ''' This is the awaitable GetAllMessages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllMessages", ReplyAction:="*")>  _
        Function GetAllMessagesAsync(ByVal request As GetAllMessagesRequest) As System.Threading.Tasks.Task(Of GetAllMessagesResponse)

        ''' <summary>
        ''' This is the V2 variant of GetAllMessages, reached through its own Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllMessagesV2", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetAllMessagesV2(ByVal request As GetAllMessagesV2Request) As GetAllMessagesV2Response

        ''' <summary>
        ''' This is the async pair of GetAllMessagesV2.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAllMessagesV2", ReplyAction:="*")>  _
        Function GetAllMessagesV2Async(ByVal request As GetAllMessagesV2Request) As System.Threading.Tasks.Task(Of GetAllMessagesV2Response)

        ''' <summary>
        ''' The number of messages is chosen by the count field of the request body.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTopMessages", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetTopMessages(ByVal request As GetTopMessagesRequest) As GetTopMessagesResponse

        ''' <summary>
        ''' This is the async form of GetTopMessages.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTopMessages", ReplyAction:="*")>  _
        Function GetTopMessagesAsync(ByVal request As GetTopMessagesRequest) As System.Threading.Tasks.Task(Of GetTopMessagesResponse)

        ''' <summary>
        ''' This is the V2 top-messages operation, with the same request shape and a different
        ''' Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTopMessagesV2", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetTopMessagesV2(ByVal request As GetTopMessagesV2Request) As GetTopMessagesV2Response

        ''' <summary>
        ''' This is the awaitable form of GetTopMessagesV2.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTopMessagesV2", ReplyAction:="*")>  _
        Function GetTopMessagesV2Async(ByVal request As GetTopMessagesV2Request) As System.Threading.Tasks.Task(Of GetTopMessagesV2Response)

        ''' <summary>
        ''' Sends a messageId and gets back a response with no members, so success is known only by
        ''' the call returning without a fault.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/MessageSuccessful", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MessageSuccessful(ByVal request As MessageSuccessfulRequest) As MessageSuccessfulResponse

        ''' <summary>
        ''' This is the async pair of MessageSuccessful. Its Task completes with an empty response
        ''' object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/MessageSuccessful", ReplyAction:="*")>  _
        Function MessageSuccessfulAsync(ByVal request As MessageSuccessfulRequest) As System.Threading.Tasks.Task(Of MessageSuccessfulResponse)

        ''' <summary>
        ''' Sends orderId, orderState and reason in that body order, and returns the service's
        ''' answer as a string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateOrder", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function UpdateOrder(ByVal request As UpdateOrderRequest) As UpdateOrderResponse

        ''' <summary>
        ''' This is the awaitable form of UpdateOrder.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UpdateOrder", ReplyAction:="*")>  _
        Function UpdateOrderAsync(ByVal request As UpdateOrderRequest) As System.Threading.Tasks.Task(Of UpdateOrderResponse)

        ''' <summary>
        ''' Sends catalog, category and time values and returns a Boolean result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SetRestaurantServiceTime", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetRestaurantServiceTime(ByVal request As SetRestaurantServiceTimeRequest) As SetRestaurantServiceTimeResponse

        ''' <summary>
        ''' This is the async twin of SetRestaurantServiceTime.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SetRestaurantServiceTime", ReplyAction:="*")>  _
        Function SetRestaurantServiceTimeAsync(ByVal request As SetRestaurantServiceTimeRequest) As System.Threading.Tasks.Task(Of SetRestaurantServiceTimeResponse)

        ''' <summary>
        ''' Sends an orderId and a categoryName and returns a Boolean.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SetRestaurantForOrder", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetRestaurantForOrder(ByVal request As SetRestaurantForOrderRequest) As SetRestaurantForOrderResponse

        ''' <summary>
        ''' This is the async form of SetRestaurantForOrder, on the same Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SetRestaurantForOrder", ReplyAction:="*")>  _
        Function SetRestaurantForOrderAsync(ByVal request As SetRestaurantForOrderRequest) As System.Threading.Tasks.Task(Of SetRestaurantForOrderResponse)

        ''' <summary>
        ''' Returns the menu DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMenu", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetMenu(ByVal request As GetMenuRequest) As GetMenuResponse

        ''' <summary>
        ''' This is the awaitable form of GetMenu.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMenu", ReplyAction:="*")>  _
        Function GetMenuAsync(ByVal request As GetMenuRequest) As System.Threading.Tasks.Task(Of GetMenuResponse)

        ''' <summary>
        ''' Returns the promotions DataSet.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantPromotions", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetRestaurantPromotions(ByVal request As GetRestaurantPromotionsRequest) As GetRestaurantPromotionsResponse

        ''' <summary>
        ''' This is the async pair of GetRestaurantPromotions.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantPromotions", ReplyAction:="*")>  _
        Function GetRestaurantPromotionsAsync(ByVal request As GetRestaurantPromotionsRequest) As System.Threading.Tasks.Task(Of GetRestaurantPromotionsResponse)

        ''' <summary>
        ''' This operation takes plain parameters instead of a message contract, so the call carries
        ''' no AuthHeader field. trackingNo and password go into the body under those names.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantOrderString", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetRestaurantOrderString(ByVal trackingNo As String, ByVal password As String) As String

        ''' <summary>
        ''' This is the async form of GetRestaurantOrderString. Its parameters have the same names
        ''' and order as the synchronous call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetRestaurantOrderString", ReplyAction:="*")>  _
        Function GetRestaurantOrderStringAsync(ByVal trackingNo As String, ByVal password As String) As System.Threading.Tasks.Task(Of String)

    End Interface

    <System.ServiceModel.MessageContractAttribute(WrapperName:="IsRestaurantOpenResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class IsRestaurantOpenResponse
        ''' <summary>
        ''' As a Boolean value field, a reply without this element leaves it at its default, False.
        ''' A caller cannot tell "closed" from "missing".
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public IsRestaurantOpenResult As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="MessageSuccessful", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class MessageSuccessfulRequest
        ''' <summary>
        ''' The header travels next to the body member below.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' messageId is the only body element. For example, 42 goes out as a messageId element
        ''' holding 42 inside the MessageSuccessful wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public messageId As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="MessageSuccessfulResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class MessageSuccessfulResponse
    End Class

    ''' <summary>
    ''' XmlSerializer writes and reads these members by name, so the names must match the service's
    ''' values exactly. Renaming a member changes what goes on the wire.
    ''' </summary>
    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum OrderStates
        ''' <summary>
        ''' The numeric value is 0, which is what an unset OrderStates field holds. A request built
        ''' without setting orderState sends Accepted.
        ''' </summary>
        Accepted
        ''' <summary>
        ''' The numeric value is 1.
        ''' </summary>
        Rejected
        ''' <summary>
        ''' The numeric value is 2.
        ''' </summary>
        OnDelivery
        ''' <summary>
        ''' The numeric value is 3. Reordering the members changes these numbers for local code but
        ''' not the names sent.
        ''' </summary>
        Delivered
    End Enum

    ''' <summary>
    ''' This enum is serialized by name, like OrderStates. No operation in this interface takes it
    ''' as a parameter.
    ''' </summary>
    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum RestaurantStates
        ''' <summary>
        ''' The numeric value is 0, and it is the default for an unset field.
        ''' </summary>
        Open
        ''' <summary>
        ''' The numeric value is 1.
        ''' </summary>
        Closed
        ''' <summary>
        ''' The numeric value is 2.
        ''' </summary>
        HugeDemand
    End Enum

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetRestaurantForOrder", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SetRestaurantForOrderRequest
        ''' <summary>
        ''' The header is separate from the two ordered body members below.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' orderId is a Decimal and is serialized as an xs:decimal element. It uses the same type
        ''' as UpdateOrderRequest.orderId, so one id can be passed to both calls.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public orderId As Decimal
        ''' <summary>
        ''' Order 1 puts categoryName after orderId in the body. For example, the wrapper holds
        ''' orderId 1001 followed by the category name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
        Public categoryName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetRestaurantForOrderResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SetRestaurantForOrderResponse
        ''' <summary>
        ''' A reply without this element leaves the result False.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SetRestaurantForOrderResult As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetRestaurantServiceTime", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SetRestaurantServiceTimeRequest
        ''' <summary>
        ''' The header is sent outside the three ordered body elements.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' Order 0 makes catalogName the first body element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public catalogName As String
        ''' <summary>
        ''' Order 1 makes categoryName the second body element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
        Public categoryName As String
        ''' <summary>
        ''' Order 2 makes serviceTime the last body element. For example, catalogName, then
        ''' categoryName, then 30 gives three child elements in that sequence inside the
        ''' SetRestaurantServiceTime wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
        Public serviceTime As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetRestaurantServiceTimeResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class SetRestaurantServiceTimeResponse
        ''' <summary>
        ''' The Boolean result defaults to False when the element is absent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SetRestaurantServiceTimeResult As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateOrder", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class UpdateOrderRequest
        ''' <summary>
        ''' The header goes out with three body members.
        ''' </summary>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
        Public AuthHeader As AuthHeader
        ''' <summary>
        ''' Order 0 makes orderId the first body element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public orderId As Decimal
        ''' <summary>
        ''' orderState goes second and is written by member name. For example, OnDelivery is sent as
        ''' the text OnDelivery, not as 2.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=1)>  _
        Public orderState As OrderStates
        ''' <summary>
        ''' reason goes last. Order 2 keeps it after orderState in the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=2)>  _
        Public reason As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateOrderResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class UpdateOrderResponse
        ''' <summary>
        ''' The reply to an order update is free text, not a Boolean or an enum.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public UpdateOrderResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="UpdateRestaurantStateResponse", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class UpdateRestaurantStateResponse
        ''' <summary>
        ''' The reply for UpdateRestaurantState is a string in its own response wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public UpdateRestaurantStateResult As String
    End Class

End Namespace
