' Completes the EdmWebService service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace EdmWebService

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ArchiveInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ArchiveInvoiceResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelInvoiceResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCounterRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCounterResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckUserRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CurrencyCodeContentType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_ArchiveInvoiceRequestMessage
        ''' <summary>
        ''' Sole body part of the message that ArchiveInvoice sends. With IsWrapped false there is
        ''' no operation wrapper element, so the element for this field, named after the field, sits
        ''' directly in the SOAP body in the given namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public ArchiveInvoiceRequest As ArchiveInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_ArchiveInvoiceResponseMessage
        ''' <summary>
        ''' Reply body of ArchiveInvoice. WCF reads the first body element into this field, and
        ''' Order 0 puts it first because it is the only body member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public ArchiveInvoiceResponse As ArchiveInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CancelInvoiceRequestMessage
        ''' <summary>
        ''' Request body for CancelInvoice and CancelInvoiceAsync. The attribute gives no Name, so
        ''' the element takes the field name, and renaming this field renames the element sent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CancelInvoiceRequest As CancelInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CancelInvoiceResponseMessage
        ''' <summary>
        ''' Filled from the CancelInvoice reply by the XmlSerializer that the operation's
        ''' XmlSerializerFormat attribute selects.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CancelInvoiceResponse As CancelInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CheckCounterRequestMessage
        ''' <summary>
        ''' Body of the CheckCounter request; callers wrap a CheckCounterRequest here before calling
        ''' CheckCounter or CheckCounterAsync.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CheckCounterRequest As CheckCounterRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CheckCounterResponse
        ''' <summary>
        ''' This reply class name ends in Response rather than ResponseMessage, and that is the name
        ''' the CheckCounter signatures return; code reading the result takes it from this field.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CheckCounterResponse As CheckCounterResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CheckUserRequestMessage
        ''' <summary>
        ''' Request body for CheckUser; the message carries only this one element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CheckUserRequest As CheckUserRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_CheckUserResponse
        ''' <summary>
        ''' The CheckUser reply is an array. Because the contract is unwrapped, the GIBUSER entries
        ''' are read straight from the body into this field rather than from a named wrapper object.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public CheckUserResponse As GIBUSER()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_EmailInvoiceRequestMessage
        ''' <summary>
        ''' Request body for EmailInvoice, placed unwrapped in the SOAP body like every other
        ''' message here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public EmailInvoiceRequest As EmailInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_EmailInvoiceResponseMessage
        ''' <summary>
        ''' Reply body of EmailInvoice, read back into an EmailInvoiceResponse object.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public EmailInvoiceResponse As EmailInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetEnvelopeRequestMessage
        ''' <summary>
        ''' Request body for GetEnvelope and its Task form.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetEnvelopeRequest As GetEnvelopeRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetEnvelopeResponse
        ''' <summary>
        ''' GetEnvelope answers with an ENVELOPE array, so callers loop over this field rather than
        ''' read a single object.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetEnvelopeResponse As ENVELOPE()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetEnvelopeStatusRequestMessage
        ''' <summary>
        ''' Request body for GetEnvelopeStatus.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetEnvelopeStatusRequest As GetEnvelopeStatusRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetEnvelopeStatusResponse
        ''' <summary>
        ''' GetEnvelopeStatus uses the same ENVELOPE array type as GetEnvelope, so the same reading
        ''' code can handle both replies.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetEnvelopeStatusResponse As ENVELOPE()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetInvoiceRequestMessage
        ''' <summary>
        ''' Request body for GetInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetInvoiceRequest As GetInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetInvoiceResponse
        ''' <summary>
        ''' GetInvoice returns INVOICE entries, each carrying the HEADER, CONTENT, ID and UUID
        ''' members that INVOICE declares.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetInvoiceResponse As INVOICE()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetInvoiceStatusRequestMessage
        ''' <summary>
        ''' Request body for GetInvoiceStatus.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetInvoiceStatusRequest As GetInvoiceStatusRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetInvoiceStatusResponseMessage
        ''' <summary>
        ''' Reply body of GetInvoiceStatus; it is a single object, unlike the array replies of
        ''' GetInvoice and GetEnvelopeStatus.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetInvoiceStatusResponse As GetInvoiceStatusResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetSessionInfoRequestMessage
        ''' <summary>
        ''' Request body for GetSessionInfo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetSessionInfoRequest As GetSessionInfoRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetSessionInfoResponseMessage
        ''' <summary>
        ''' Reply body of GetSessionInfo, read into one GetSessionInfoResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetSessionInfoResponse As GetSessionInfoResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetUserListBinaryRequestMessage
        ''' <summary>
        ''' Request body for GetUserListBinary.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetUserListBinaryRequest As GetUserListBinaryRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetUserListBinaryResponseMessage
        ''' <summary>
        ''' Reply body of GetUserListBinary.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetUserListBinaryResponse As GetUserListBinaryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetUserListRequestMessage
        ''' <summary>
        ''' Request body for GetUserList; it is a separate message type from the binary variant
        ''' above.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetUserListRequest As GetUserListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_GetUserListResponseMessage
        ''' <summary>
        ''' Reply body of GetUserList.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public GetUserListResponse As GetUserListResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LoadInvoiceRequestMessage
        ''' <summary>
        ''' Request body for LoadInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LoadInvoiceRequest As LoadInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LoadInvoiceResponseMessage
        ''' <summary>
        ''' Reply body of LoadInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LoadInvoiceResponse As LoadInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LoginRequestMessage
        ''' <summary>
        ''' Login request body. The LoginRequest it holds carries REQUEST_HEADER and the login
        ''' fields, which are written in the Order set on its properties.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LoginRequest As LoginRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LoginResponseMessage
        ''' <summary>
        ''' Reply body of Login; the caller reads the LoginResponse object from this field.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LoginResponse As LoginResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LogoutRequestMessage
        ''' <summary>
        ''' Request body for Logout.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LogoutRequest As LogoutRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_LogoutResponseMessage
        ''' <summary>
        ''' Reply body of Logout.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public LogoutResponse As LogoutResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_MarkEnvelopeRequestMessage
        ''' <summary>
        ''' Request body for MarkEnvelope.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public MarkEnvelopeRequest As MarkEnvelopeRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_MarkEnvelopeResponseMessage
        ''' <summary>
        ''' Reply body of MarkEnvelope.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public MarkEnvelopeResponse As MarkEnvelopeResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_MarkInvoiceRequestMessage
        ''' <summary>
        ''' Request body for MarkInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public MarkInvoiceRequest As MarkInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_MarkInvoiceResponseMessage
        ''' <summary>
        ''' Reply body of MarkInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public MarkInvoiceResponse As MarkInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_PrepareInvoiceResponseRequestMessage
        ''' <summary>
        ''' Request body for PrepareInvoiceResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public PrepareInvoiceResponseRequest As PrepareInvoiceResponseRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_PrepareInvoiceResponseResponse
        ''' <summary>
        ''' PrepareInvoiceResponse replies with an array of base64Binary objects, each wrapping a
        ''' byte array in its Value property, rather than with one raw byte array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public PrepareInvoiceResponseResponse As base64Binary()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceRequestMessage
        ''' <summary>
        ''' SendInvoice request body. Its SendInvoiceRequest holds the INVOICE array first and the
        ''' REQUEST_HEADER second.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceRequest As SendInvoiceRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceResponseMessage
        ''' <summary>
        ''' SendInvoice reply. The SendInvoiceResponse inside returns an INVOICE array in the same
        ''' shape used by the request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceResponse As SendInvoiceResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceResponseRequestMessage
        ''' <summary>
        ''' Request body for the SendInvoiceResponse operation, which is distinct from the
        ''' SendInvoiceResponse data class used by SendInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceResponseRequest As SendInvoiceResponseRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceResponseResponseMessage
        ''' <summary>
        ''' Reply body of the SendInvoiceResponse operation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceResponseResponse As SendInvoiceResponseResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceResponseWithServerSignRequestMessage
        ''' <summary>
        ''' Request body for SendInvoiceResponseWithServerSign.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceResponseWithServerSignRequest As SendInvoiceResponseWithServerSignRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EDM_SendInvoiceResponseWithServerSignResponseMessage
        ''' <summary>
        ''' Reply body of SendInvoiceResponseWithServerSign.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public SendInvoiceResponseWithServerSignResponse As SendInvoiceResponseWithServerSignResponse
    End Class

    ''' <summary>
    ''' ConfigurationName is matched against the contract named on a client endpoint in
    ''' configuration. Every operation takes and returns a message contract object, so callers wrap
    ''' the data object in a request message and read the reply's single field.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="EdmWebService.EFaturaEDMPort")>  _
    Public Interface EFaturaEDMPort
        ''' <summary>
        ''' XmlSerializerFormat makes WCF serialize this operation's messages with XmlSerializer,
        ''' which follows the Xml attributes on the data classes in this namespace. SupportFaults
        ''' true extends that serializer to fault details.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function Login(ByVal request As EDM_LoginRequestMessage) As EDM_LoginResponseMessage

        ''' <summary>
        ''' Task-returning form of Login. WCF pairs it with Login by name, so its Action and
        ''' ReplyAction must stay the same as Login's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function LoginAsync(ByVal request As EDM_LoginRequestMessage) As System.Threading.Tasks.Task(Of EDM_LoginResponseMessage)

        ''' <summary>
        ''' Logout takes and returns message contracts in the same way as Login.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function Logout(ByVal request As EDM_LogoutRequestMessage) As EDM_LogoutResponseMessage

        ''' <summary>
        ''' Task form of Logout, paired with it by name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function LogoutAsync(ByVal request As EDM_LogoutRequestMessage) As System.Threading.Tasks.Task(Of EDM_LogoutResponseMessage)

        ''' <summary>
        ''' LoadInvoice sends an EDM_LoadInvoiceRequestMessage and gets an
        ''' EDM_LoadInvoiceResponseMessage back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function LoadInvoice(ByVal request As EDM_LoadInvoiceRequestMessage) As EDM_LoadInvoiceResponseMessage

        ''' <summary>
        ''' Task form of LoadInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function LoadInvoiceAsync(ByVal request As EDM_LoadInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_LoadInvoiceResponseMessage)

        ''' <summary>
        ''' SendInvoice carries an INVOICE array inside its request message and gets an INVOICE
        ''' array back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoice(ByVal request As EDM_SendInvoiceRequestMessage) As EDM_SendInvoiceResponseMessage

        ''' <summary>
        ''' Task form of SendInvoice; awaiting it yields the same reply message as the blocking
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function SendInvoiceAsync(ByVal request As EDM_SendInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_SendInvoiceResponseMessage)

        ''' <summary>
        ''' GetInvoice's reply type is EDM_GetInvoiceResponse, whose single field is an INVOICE
        ''' array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInvoice(ByVal request As EDM_GetInvoiceRequestMessage) As EDM_GetInvoiceResponse

        ''' <summary>
        ''' Task form of GetInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetInvoiceAsync(ByVal request As EDM_GetInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetInvoiceResponse)

        ''' <summary>
        ''' MarkInvoice exchanges MarkInvoiceRequest and MarkInvoiceResponse through their message
        ''' wrappers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MarkInvoice(ByVal request As EDM_MarkInvoiceRequestMessage) As EDM_MarkInvoiceResponseMessage

        ''' <summary>
        ''' Task form of MarkInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function MarkInvoiceAsync(ByVal request As EDM_MarkInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_MarkInvoiceResponseMessage)

        ''' <summary>
        ''' GetUserList is a separate operation from GetUserListBinary and has its own request and
        ''' reply types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserList(ByVal request As EDM_GetUserListRequestMessage) As EDM_GetUserListResponseMessage

        ''' <summary>
        ''' Task form of GetUserList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetUserListAsync(ByVal request As EDM_GetUserListRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetUserListResponseMessage)

        ''' <summary>
        ''' GetUserListBinary returns its reply in a GetUserListBinaryResponse wrapped in the reply
        ''' message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserListBinary(ByVal request As EDM_GetUserListBinaryRequestMessage) As EDM_GetUserListBinaryResponseMessage

        ''' <summary>
        ''' Task form of GetUserListBinary.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetUserListBinaryAsync(ByVal request As EDM_GetUserListBinaryRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetUserListBinaryResponseMessage)

        ''' <summary>
        ''' CheckUser's reply message holds a GIBUSER array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CheckUser(ByVal request As EDM_CheckUserRequestMessage) As EDM_CheckUserResponse

        ''' <summary>
        ''' Task form of CheckUser; its result type is the same array-bearing reply message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function CheckUserAsync(ByVal request As EDM_CheckUserRequestMessage) As System.Threading.Tasks.Task(Of EDM_CheckUserResponse)

        ''' <summary>
        ''' GetInvoiceStatus returns a single status object, not an array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInvoiceStatus(ByVal request As EDM_GetInvoiceStatusRequestMessage) As EDM_GetInvoiceStatusResponseMessage

        ''' <summary>
        ''' Task form of GetInvoiceStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetInvoiceStatusAsync(ByVal request As EDM_GetInvoiceStatusRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetInvoiceStatusResponseMessage)

        ''' <summary>
        ''' PrepareInvoiceResponse's reply holds an array of base64Binary objects.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function PrepareInvoiceResponse(ByVal request As EDM_PrepareInvoiceResponseRequestMessage) As EDM_PrepareInvoiceResponseResponse

        ''' <summary>
        ''' Task form of PrepareInvoiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function PrepareInvoiceResponseAsync(ByVal request As EDM_PrepareInvoiceResponseRequestMessage) As System.Threading.Tasks.Task(Of EDM_PrepareInvoiceResponseResponse)

        ''' <summary>
        ''' The SendInvoiceResponse operation has its own request and reply message classes, which
        ''' carry the SendInvoiceResponseRequest and SendInvoiceResponseResponse types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoiceResponse(ByVal request As EDM_SendInvoiceResponseRequestMessage) As EDM_SendInvoiceResponseResponseMessage

        ''' <summary>
        ''' Task form of SendInvoiceResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function SendInvoiceResponseAsync(ByVal request As EDM_SendInvoiceResponseRequestMessage) As System.Threading.Tasks.Task(Of EDM_SendInvoiceResponseResponseMessage)

        ''' <summary>
        ''' SendInvoiceResponseWithServerSign has request and reply types separate from
        ''' SendInvoiceResponse, although the two operations have similar names.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoiceResponseWithServerSign(ByVal request As EDM_SendInvoiceResponseWithServerSignRequestMessage) As EDM_SendInvoiceResponseWithServerSignResponseMessage

        ''' <summary>
        ''' Task form of SendInvoiceResponseWithServerSign.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function SendInvoiceResponseWithServerSignAsync(ByVal request As EDM_SendInvoiceResponseWithServerSignRequestMessage) As System.Threading.Tasks.Task(Of EDM_SendInvoiceResponseWithServerSignResponseMessage)

        ''' <summary>
        ''' GetEnvelope returns an ENVELOPE array inside EDM_GetEnvelopeResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEnvelope(ByVal request As EDM_GetEnvelopeRequestMessage) As EDM_GetEnvelopeResponse

        ''' <summary>
        ''' Task form of GetEnvelope.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetEnvelopeAsync(ByVal request As EDM_GetEnvelopeRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetEnvelopeResponse)

        ''' <summary>
        ''' MarkEnvelope exchanges MarkEnvelopeRequest and MarkEnvelopeResponse through their
        ''' message wrappers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MarkEnvelope(ByVal request As EDM_MarkEnvelopeRequestMessage) As EDM_MarkEnvelopeResponseMessage

        ''' <summary>
        ''' Task form of MarkEnvelope.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function MarkEnvelopeAsync(ByVal request As EDM_MarkEnvelopeRequestMessage) As System.Threading.Tasks.Task(Of EDM_MarkEnvelopeResponseMessage)

        ''' <summary>
        ''' GetEnvelopeStatus returns the same ENVELOPE array shape as GetEnvelope.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEnvelopeStatus(ByVal request As EDM_GetEnvelopeStatusRequestMessage) As EDM_GetEnvelopeStatusResponse

        ''' <summary>
        ''' Task form of GetEnvelopeStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetEnvelopeStatusAsync(ByVal request As EDM_GetEnvelopeStatusRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetEnvelopeStatusResponse)

        ''' <summary>
        ''' Unlike the other operations, getApplicationResponse uses message classes without the
        ''' EDM_ prefix, whose body members are getAppRespRequest and getAppRespResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getApplicationResponse(ByVal request As getApplicationResponseRequest) As getApplicationResponseResponse

        ''' <summary>
        ''' Task form of getApplicationResponse; its name differs from the synchronous method only
        ''' by the Async suffix, which WCF needs to pair the two.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function getApplicationResponseAsync(ByVal request As getApplicationResponseRequest) As System.Threading.Tasks.Task(Of getApplicationResponseResponse)

        ''' <summary>
        ''' CancelInvoice wraps a CancelInvoiceRequest and returns a CancelInvoiceResponse inside
        ''' its reply message.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelInvoice(ByVal request As EDM_CancelInvoiceRequestMessage) As EDM_CancelInvoiceResponseMessage

        ''' <summary>
        ''' Task form of CancelInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function CancelInvoiceAsync(ByVal request As EDM_CancelInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_CancelInvoiceResponseMessage)

        ''' <summary>
        ''' GetSessionInfo wraps a GetSessionInfoRequest and returns one GetSessionInfoResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSessionInfo(ByVal request As EDM_GetSessionInfoRequestMessage) As EDM_GetSessionInfoResponseMessage

        ''' <summary>
        ''' Task form of GetSessionInfo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function GetSessionInfoAsync(ByVal request As EDM_GetSessionInfoRequestMessage) As System.Threading.Tasks.Task(Of EDM_GetSessionInfoResponseMessage)

        ''' <summary>
        ''' EmailInvoice exchanges EmailInvoiceRequest and EmailInvoiceResponse through their
        ''' message wrappers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function EmailInvoice(ByVal request As EDM_EmailInvoiceRequestMessage) As EDM_EmailInvoiceResponseMessage

        ''' <summary>
        ''' Task form of EmailInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function EmailInvoiceAsync(ByVal request As EDM_EmailInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_EmailInvoiceResponseMessage)

        ''' <summary>
        ''' ArchiveInvoice exchanges ArchiveInvoiceRequest and ArchiveInvoiceResponse through their
        ''' message wrappers.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ArchiveInvoice(ByVal request As EDM_ArchiveInvoiceRequestMessage) As EDM_ArchiveInvoiceResponseMessage

        ''' <summary>
        ''' Task form of ArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function ArchiveInvoiceAsync(ByVal request As EDM_ArchiveInvoiceRequestMessage) As System.Threading.Tasks.Task(Of EDM_ArchiveInvoiceResponseMessage)

        ''' <summary>
        ''' CheckCounter returns EDM_CheckCounterResponse, whose field holds the
        ''' CheckCounterResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CheckCounter(ByVal request As EDM_CheckCounterRequestMessage) As EDM_CheckCounterResponse

        ''' <summary>
        ''' Task form of CheckCounter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="", ReplyAction:="*")>  _
        Function CheckCounterAsync(ByVal request As EDM_CheckCounterRequestMessage) As System.Threading.Tasks.Task(Of EDM_CheckCounterResponse)

    End Interface

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ENVELOPE
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EmailInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EmailInvoiceResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEnvelopeRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEnvelopeStatusRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceStatusRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceStatusResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetSessionInfoRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetSessionInfoResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetUserListBinaryRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetUserListBinaryResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetUserListRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetUserListResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class INVOICE
        Inherits Object
        ''' <summary>
        ''' Once any member has an Order, XmlSerializer requires an Order on every serialized
        ''' member, so a property added to this class needs its own Order. Unqualified form writes
        ''' these child elements without a namespace, and Order 0 writes HEADER first.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property HEADER() As INVOICEHEADER
        ''' <summary>
        ''' CONTENT is a base64Binary object rather than a Byte array; its bytes are held in the
        ''' object's Value property.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property CONTENT() As base64Binary
        ''' <summary>
        ''' ID is written third, after HEADER and CONTENT.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property ID() As String
        ''' <summary>
        ''' UUID is the last element of an INVOICE.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property UUID() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class INVOICEHEADER
        Inherits Object
        ''' <summary>
        ''' INTERNETSALES is a Boolean with no Specified companion, so XmlSerializer always writes
        ''' it, as false when it was never set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property INTERNETSALES() As Boolean
        ''' <summary>
        ''' SENDER follows INTERNETSALES, as Order 1 sets.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property SENDER() As String
        ''' <summary>
        ''' FROM is the third element of the header.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property FROM() As String
        ''' <summary>
        ''' RECEIVER is written after FROM.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property RECEIVER() As String
        ''' <summary>
        ''' TO is bracketed because To is a Visual Basic keyword; the element is still written as
        ''' TO.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property [TO]() As String
        ''' <summary>
        ''' INVOICESERIAL_REQUESTED is the last header element; a Nothing string is left out of the
        ''' XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property INVOICESERIAL_REQUESTED() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LoadInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LoadInvoiceResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LoginRequest
        Inherits Object
        ''' <summary>
        ''' REQUEST_HEADER comes first in a LoginRequest, before the three string fields.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property REQUEST_HEADER() As REQUEST_HEADERType
        ''' <summary>
        ''' USER_NAME is written second.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property USER_NAME() As String
        ''' <summary>
        ''' PASSWORD is written third.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property PASSWORD() As String
        ''' <summary>
        ''' SECRET_KEY is the last element of a LoginRequest.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property SECRET_KEY() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogoutRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogoutResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MarkEnvelopeRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MarkEnvelopeResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MarkInvoiceRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MarkInvoiceResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PrepareInvoiceResponseRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class REQUEST_HEADERType
        Inherits Object
        ''' <summary>
        ''' DataType token makes XmlSerializer treat SESSION_ID as xs:token rather than as a plain
        ''' string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="token", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property SESSION_ID() As String
        ''' <summary>
        ''' CLIENT_TXN_ID is also typed as xs:token and is written second.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="token", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property CLIENT_TXN_ID() As String
        ''' <summary>
        ''' APPLICATION_NAME has no DataType, so it is written as an ordinary string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property APPLICATION_NAME() As String
        ''' <summary>
        ''' CHANNEL_NAME is the fourth header element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property CHANNEL_NAME() As String
        ''' <summary>
        ''' HOSTNAME is the fifth header element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property HOSTNAME() As String
        ''' <summary>
        ''' ACTION_DATE is written only when ACTION_DATESpecified is True. A Date cannot be Nothing,
        ''' so that flag is the only way to leave the element out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property ACTION_DATE() As Date
        ''' <summary>
        ''' REASON follows ACTION_DATE, at Order 6.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property REASON() As String
        ''' <summary>
        ''' COMPRESSED is a string, not a Boolean, so whatever text the caller sets is sent as it
        ''' is.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property COMPRESSED() As String
        ''' <summary>
        ''' XmlSerializer treats a Boolean named after a member plus Specified as that member's
        ''' presence flag. When it is False, ACTION_DATE is left out on write, and on read the flag
        ''' is set True when the element is present. XmlIgnore keeps the flag itself out of the XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ACTION_DATESpecified() As Boolean
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceRequest
        Inherits Object
        ''' <summary>
        ''' XmlArray writes one INVOICE wrapper element with one child element per array item, so
        ''' two invoices give one wrapper and two children. A Nothing array writes no wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property INVOICE() As INVOICE()
        ''' <summary>
        ''' REQUEST_HEADER comes after the invoices in a send request, while in LoginRequest it
        ''' comes first.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property REQUEST_HEADER() As REQUEST_HEADERType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceResponse
        Inherits Object
        ''' <summary>
        ''' The reply's INVOICE array uses the same wrapper-and-items layout as the request's.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property INVOICE() As INVOICE()
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceResponseRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceResponseResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceResponseWithServerSignRequest
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceResponseWithServerSignResponse
    End Class

''' <summary>
''' DebuggerStepThrough makes the debugger step over these accessors. The DataContract Name and
''' Namespace fix the XML name that the data contract serializer uses, whatever the class is called.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="base64Binary", [Namespace]:="http://schemas.datacontract.org/2004/07/EFaturaEDMAdisyonService.Models"),  _
 System.SerializableAttribute()>  _
Public Class base64Binary
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' NonSerialized keeps the extension data out of the binary serialization that the Serializable
    ''' attribute enables; the data contract serializer fills it through ExtensionData instead.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization succeed when the stream lacks this field, leaving
    ''' it Nothing.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ValueField() As Byte
    
    ''' <summary>
    ''' Holds XML that the data contract serializer received but could not map to a member, so it is
    ''' written back on the next serialization. Browsable false hides it from property grids.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            ' Returns the stored extension data unchanged; it is Nothing until the serializer or a
            ' caller sets it.
            Return Me.extensionDataField
        End Get
        Set
            ' No change notification is raised here, unlike the Value setter.
            Me.extensionDataField = value
        End Set
    End Property
    ''' <summary>
    ''' DataMember without a Name serializes this property under the name Value.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Value() As Byte()
        Get
            ' Returns the same array instance that was stored, so changes made through the
            ' returned array show up in this object.
            Return Me.ValueField
        End Get
        Set
            ' The check compares references, not contents. Assigning the array already held raises
            ' no event even if its bytes were changed, while assigning a new array with equal
            ' bytes does raise it.
            If (Object.ReferenceEquals(Me.ValueField, value) <> true) Then
                Me.ValueField = value
                ' Raised only after the field is updated, so handlers that read Value see the new
                ' array.
                Me.RaisePropertyChanged("Value")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Raised through RaisePropertyChanged; in this class only the Value setter raises it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected, so a derived class can raise the event for its own properties.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so setting Value before anyone
        ' subscribes raises nothing.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class getAppRespRequestType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class getAppRespResponseType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class getApplicationResponseRequest
        ''' <summary>
        ''' The only body part of the getApplicationResponse request; the element takes the field
        ''' name getAppRespRequest, not the type name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public getAppRespRequest As getAppRespRequestType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class getApplicationResponseResponse
        ''' <summary>
        ''' The getApplicationResponse reply is read into this field as a getAppRespResponseType,
        ''' under the element name getAppRespResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public getAppRespResponse As getAppRespResponseType
    End Class

End Namespace
