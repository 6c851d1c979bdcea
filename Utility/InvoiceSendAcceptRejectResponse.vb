''' <summary>
''' The sender and receiver aliases start as empty strings, not Nothing.
''' </summary>
Public Class InvoiceSendAcceptRejectResponse

    ''' <summary>
    ''' Unique alias of the sender GIB user
    ''' </summary>
    Public Property senderGbAlias As String = ""

    ''' <summary>
    ''' Unique alias of the receiver PK user
    ''' </summary>
    Public Property receiverPkAlias As String = ""

    ''' <summary>
    ''' Invoice UUID
    ''' </summary>
    Public Property invoiceUUID As String

    ''' <summary>
    ''' Response type
    ''' </summary>
    Public Property responseType As String

    ''' <summary>
    ''' Response message
    ''' </summary>
    Public Property responseMessage As String

    ''' <summary>
    ''' Accept leaves responseMessage as Nothing.
    ''' </summary>
    Public Shared Function Accept(uid As String) As InvoiceSendAcceptRejectResponse
        Return New InvoiceSendAcceptRejectResponse With {.invoiceUUID = uid, .responseType = "Accept"}
    End Function

    ''' <summary>
    ''' When no message is passed, a fixed Turkish default is sent with the rejection.
    ''' </summary>
    Public Shared Function Reject(uid As String, Optional responseMessage As String = "Fatura kabul edilmemiştir.") As InvoiceSendAcceptRejectResponse
        Return New InvoiceSendAcceptRejectResponse With {.invoiceUUID = uid, .responseType = "Reject", .responseMessage = responseMessage}
    End Function


End Class
