''' <summary>
''' Send request for an invoice to a receiver, identified by alias.
''' </summary>
Public Class InvoiceSendResponse

    ''' <summary>
    ''' Unique alias of the sender GIB user
    ''' </summary>
    Public Property senderGbAlias As String

    ''' <summary>
    ''' Unique alias of the receiver PK user
    ''' </summary>
    Public Property receiverPkAlias As String

    ''' <summary>
    ''' optional, If exists must be unique for both sender and receiver
    ''' </summary>
    Public Property erpReferenceId As String

    ''' <summary>
    ''' Branch of the receiver
    ''' </summary>
    Public Property customerBranchCode As String

    ''' <summary>
    ''' Available xslt mapping(s) code.
    ''' txt mapping ile arşiv faturasını da txt yollayabiliriz
    ''' </summary>
    Public Property mappingCode As String

    ''' <summary>
    ''' Optionally the invoiceIdPrefix
    ''' </summary>
    Public Property invoiceIdPrefix As String

    ''' <summary>
    ''' Unique of the Xsl(t)
    ''' </summary>
    Public Property xsltCode As String

    ''' <summary>
    ''' Base64 string of zip-encrypted data
    ''' </summary>
    Public Property invoiceData As String

    ''' <summary>
    ''' This is the only constructor, so every instance starts with a receiver alias. All other
    ''' fields stay Nothing until they are set.
    ''' </summary>
    Public Sub New(receiverPkAlias As String)
        Me.receiverPkAlias = receiverPkAlias
    End Sub


End Class
