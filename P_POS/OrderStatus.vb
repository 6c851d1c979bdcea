Public Class CancelBody
    Public Property cancelNote As String
    Public Property cancelReasonId As String
End Class

Public Class OrderStatus
    Public Property Status As Entegrasyon.EntStatus
    Public Property Millisecond As Long
    Public Property IleriTarihli As Boolean
    Public Property DeliveryType As String

    ''' <summary>
    ''' True only when Millisecond lies strictly between 0 and 60000; for example 59999 gives True,
    ''' while 0, negatives or 60000 give False.
    ''' </summary>
    Public ReadOnly Property HasChangeAtt As Boolean
        Get
            Return Millisecond > 0 AndAlso Millisecond < 60000
        End Get
    End Property
End Class
