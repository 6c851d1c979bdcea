''' <summary>
''' Bundles an error flag, untyped Object message, transaction handle and sale data.
''' </summary>
Public Class SaleResult
    Public Property HasError As Boolean
    Public Property Message As Object
    Public Property TransactionHandle As TransactionHandle
    Public Property Data As SaleComplate
End Class
