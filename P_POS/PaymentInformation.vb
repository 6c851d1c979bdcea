''' <summary>
''' Holds an integer mediator code and a decimal amount, nothing more.
''' </summary>
Public Class PaymentInformation
    Public Property Mediator As Integer
    Public Property Amount As Decimal
End Class
