''' <summary>
''' Plain data holder pairing three integer codes with amount, card number and authorization code.
''' </summary>
Public Class ExternalPayment
    Public Property Type As Integer
    Public Property Mediator As Integer
    Public Property Brand As Integer
    Public Property Amount As Decimal
    Public Property CardNo As String
    Public Property AuthorizationCode As String
End Class
