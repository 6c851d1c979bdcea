''' <summary>
''' Holds the data of one order line: barcode, name, quantity, price, totals, missing quantity and
''' amount, and the time it was added, linked by siparisId and ustId.
''' </summary>
Public Class RowBirlikteSatilanlar
    Public Property id As Integer
    Public Property siparisId As Integer
    Public Property ustId As Integer
    Public Property stokkartbirimbarkodId As Integer
    Public Property barkod As String
    Public Property adi As String

    Public Property miktar As Decimal
    Public Property fiyat As Decimal
    Public Property notlarToplam As Decimal
    Public Property tutar As Decimal
    Public Property eksikMiktar As Decimal
    Public Property eksikTutar As Decimal
    Public Property eklemeZamani As DateTime

End Class
