' Builds the body for a sale or refund request, embedding the shared instance's current access
' token, so LoginInfo must be set beforehand.
Imports Newtonsoft.Json

Public Class OmniSaleModel

    Private _RequestData As Object
    <JsonProperty("requestData")>
    Public Property RequestData() As Object
        Get
            Return _RequestData
        End Get
        Set(ByVal value As Object)
            _RequestData = value
        End Set
    End Property
    Public Sub New()
        RequestData = New With {Key .access_token = ManageOmni.GetInstance.LoginInfo.AccessToken, Key .checkData = New With {Key .check_type = 1, Key .payment_change = 0.0}, Key .tokenData = TokenData.Sale()}
    End Sub
    Public Sub New(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String)
        ' The refund body differs from the sale body only in check_type 100 instead of 1 and in
        ' refund token data.
        RequestData = New With {Key .access_token = ManageOmni.GetInstance.LoginInfo.AccessToken, Key .checkData = New With {Key .check_type = 100, Key .payment_change = 0.0}, Key .tokenData = TokenData.MoneyBack(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
    End Sub
End Class
