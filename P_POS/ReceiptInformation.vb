''' <summary>
''' Boolean image flag plus a width stored as a string, not numeric.
''' </summary>
Public Class ReceiptInformation
    Public Property ReceiptImageEnabled As Boolean
    Public Property ReceiptWidth As String
End Class
