''' <summary>
''' Holds program-wide shared state: a transaction sequence starting at zero, and SerialNumber,
''' which is Nothing until assigned.
''' </summary>
Module GlobalValue
    Public transactionSequence As Integer = 0
    Public SerialNumber As String
End Module
