' Carries an e-invoice user check reply, judging success from its status text.
Imports Utils
Imports Newtonsoft.Json

Public Class InvoiceIsCustomerResult
    Public Property isEInvoiceUser As Boolean
    Public Property status As String
    Public Property statusDescription As String
    Public Property traceId As String
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        ' Case-insensitive, so "SUCCESS" passes; null was rejected above.
        Return status.ToString.ToLower = "success"
    End Function
End Class
