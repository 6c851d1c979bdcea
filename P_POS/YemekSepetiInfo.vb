Imports Extensions

Public Class YemekSepetiInfo
    Public DunkanIndex As Long
    Public Order As YemekSepetiDto.Order

    Public Sub New(dukkanIndexi As Long)
        Me.DunkanIndex = dukkanIndexi
    End Sub

    ''' <summary>
    ''' Order must be assigned before this is called. Parts are joined with " / ", and the address
    ''' description, with its own trailing "/", is added only when it is non-empty.
    ''' </summary>
    Public Function GetAddress() As String
        Dim address = (Order.Address & " / " & (If(Order.AddressDescription.ExNotEmpty, Order.AddressDescription & "/", "")) & Order.Region & " / " & Order.City).Trim()
        Return address
    End Function

    Public Function GetTahsilatTipi() As String
        ' Removes the receipt note and keeps the trimmed text before the first "(". For example,
        ' "X (Y)" becomes "X".
        Dim TahsilatTipi = Order.PaymentNote.Replace("- Lütfen fiş getiriniz.", "").Split("("c)(0).Trim
        Return TahsilatTipi
    End Function
End Class
