' Groups a document payload string with its reference, branch, mapping, prefix and XSLT code
' fields.
Imports Newtonsoft.Json
Public Class MustahsilSendResponse
    Public Property erpReferenceId As String
    Public Property customerBranchCode As String
    Public Property mappingCode As String
    Public Property documentIdPrefix As String
    Public Property xsltCode As String
    Public Property documentData As String

End Class
