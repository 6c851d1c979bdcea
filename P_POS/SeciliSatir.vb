''' <summary>
''' Pairs a Varmi flag with a Satir row index that starts at -1.
''' </summary>
Friend Class SeciliSatir
    Public Varmi As Boolean
    Public Satir As Integer = -1
End Class
