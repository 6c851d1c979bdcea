' Plain data holders: JSONItem carries a line's quantity, price, name, department, status and
' optional adjustment; PaymentInfo carries a payment's type, index, amount and EFT flag.
Imports P_POS
Namespace Global.QUALALIA
Public Class JSONItem
    Public Id As Integer
    Public Quantity As Decimal
    Public Price As Decimal
    Public Name As String
    Public DeptId As Integer
    Public Status As Integer
    Public Adj As Adjustment = Nothing
End Class
Public Class PaymentInfo
    Public Type As Integer = 0
    Public Index As Integer = 0
    Public PaidTotal As Decimal = 0
    Public viaByEFT As Boolean = False
    Public SequenceNo As Integer

End Class
End Namespace
