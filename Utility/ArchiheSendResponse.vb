''' <summary>
''' Archive send request. The flags default to False and the prefix stays Nothing until the caller
''' sets them.
''' </summary>
Public Class ArchiheSendResponse

    ''' <summary>
    ''' Base64 string of zip-encrypted data
    ''' </summary>
    Public Property invoiceData As String

    ''' <summary>
    ''' Indicates whether the invoice will be sent as an online sale or not
    ''' </summary>
    Public Property isOnlineSale As Boolean

    ''' <summary>
    ''' Indicates whether the document data should be included in the response or not
    ''' </summary>
    Public Property includeDocumentData As Boolean

    ''' <summary>
    ''' Optionally the invoiceIdPrefix
    ''' </summary>
    Public Property invoiceIdPrefix As String

End Class
