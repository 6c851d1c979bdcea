''' <summary>
''' Plain payment record whose fields stay at zero or False, SequenceNo included, until the
''' caller fills them.
''' </summary>
Public Class PaymentInfo
    Public Type As Integer = 0
    Public Index As Integer = 0
    Public PaidTotal As Decimal = 0
    Public viaByEFT As Boolean = False
    Public SequenceNo As Integer

End Class
