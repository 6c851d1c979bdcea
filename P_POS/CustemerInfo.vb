''' <summary>
''' Plain holder for an order's customer contact, address and card fields.
''' </summary>
Public Class CustemerInfo
    Public Adres As String
    Public CustomerPhone As String
    Public CustomerName As String
    Public CustomerPhone2 As String
    Public CardNumber As String
    Public AdressName As String
End Class
