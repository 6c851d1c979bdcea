' Holds a request's document type and data. With the constructor private, instances come only from
' Sale, which sets doc_type "sale", and MoneyBack, which sets "money_back" with the refund ids.
Imports Newtonsoft.Json

Public Class Parameters

    <JsonProperty("doc_type")>
    Public Property DocType As String

    <JsonProperty("data")>
    Public Property Data As Data

    Private Sub New()
    End Sub
    Public Shared Function Sale() As Parameters
        Return New Parameters With {.DocType = "sale", .Data = New Data()}
    End Function

    Public Shared Function MoneyBack(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As Parameters
        Return New Parameters With {.DocType = "money_back", .Data = New Data(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
    End Function
End Class
