' Holds a status outcome and judges success from its status text and document id.
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Public Class MustahsilSendResult
    Property documentId As String
    Property documentUuid As String
    Property status As String
    Property statusDescription As String
    Property statusDetails As String
    Property traceId As String
    Public Function GetErrorMessage() As String
        Return statusDetails
    End Function

    Public Function IsSucces() As Boolean
        If IsNothing(status) Then
            Return False
        End If
        ' Needs a status starting with accepted in any letter case and an id of at least 16
        ' characters; Accepted with a 10-character id fails.
        Return status.ToString.ToLower.StartsWith("accepted") AndAlso Not IsNothing(documentId) AndAlso documentId.Length >= 16
    End Function
End Class
