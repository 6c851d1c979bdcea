''' <summary>
''' Three plain result and settings classes: SendBelgeResult carries a success flag, message, error
''' code and a Data payload, and reads the document number and ETTN from that payload; the other two
''' hold string settings and a list-of-strings result.
''' </summary>
Public Class SendBelgeResult
    Public Property data As Data
    Public Property succeed As Boolean
    Public Property message As String
    Public Property errorCode As String
    Public Property afterValue As Integer

    Public ReadOnly Property invoiceId() As String
        Get
            ' Yields Nothing rather than throwing when no payload is present; invoiceUUID does the
            ' same.
            Return If(data Is Nothing, Nothing, data.docNo)
        End Get
    End Property

    Public ReadOnly Property invoiceUUID() As String
        Get
            Return If(data Is Nothing, Nothing, data.invoiceETTN)
        End Get
    End Property

    Public Function GetErrorMessage() As String
        ' VB concatenation treats a Nothing message or code as empty, so this never throws.
        Return message & " " & errorCode
    End Function

    ''' <summary>
    ''' Returns exactly the succeed property.
    ''' </summary>
    Public Function IsSucces() As Boolean
        Return succeed
    End Function
End Class

Public Class SendBelgeResponse
    Public Property invoiceTypeUblString As String
    Public Property eDocumentType As String
    Public Property prefix As String
    Public Property pkAlias As String
    Public Property gbAlias As String
    Public Property xsltName As String
    Public Property tenantIdentifierNumber As String
End Class

Public Class InvoiceGetDocumentResult
    Public Property data As List(Of String)
    Public Property succeed As Boolean
    Public Property message As String
    Public Property errorCode As String
    Public Property afterValue As Integer
End Class
