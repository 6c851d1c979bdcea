' Wraps Parameters in the createDocument operation at version 1. With the constructor private,
' instances come only from the Sale and MoneyBack factories, which attach the matching Parameters.
Imports Newtonsoft.Json

Public Class TokenData

    <JsonProperty("parameters")>
    Public Property Parameters As Parameters

    <JsonProperty("operationId")>
    Public Property OperationId As String
    <JsonProperty("version")>
    Public Property Version As Integer


    ''' <summary>
    ''' Sets the same operation and version that the factories assign again in their initializers.
    ''' </summary>
    Private Sub New()
        OperationId = "createDocument"
        Version = 1
    End Sub

    Public Shared Function Sale() As TokenData
        Return New TokenData With {.OperationId = "createDocument", .Version = 1, .Parameters = P_POS.Parameters.Sale()}
    End Function

    Public Shared Function MoneyBack(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As TokenData
        Return New TokenData With {.OperationId = "createDocument", .Version = 1, .Parameters = P_POS.Parameters.MoneyBack(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
    End Function

End Class
