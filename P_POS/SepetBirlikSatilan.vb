''' <summary>
''' Two property-only classes describe rows attached to an order. RowNotlar holds a note on an order
''' item, and RowBirlikteSatilanlar holds an item sold together with another. Both carry order IDs,
''' quantity, price, amount and an added time.
''' </summary>
Public Class RowNotlar
    Public Property id As Integer
    Public Property siparisId As Integer
    Public Property siparisurunId As Integer
    Public Property notId As Integer
    Public Property adi As String
    Public Property miktar As Decimal
    Public Property fiyat As Decimal
    Public Property tutar As Decimal
    Public Property eklemeZamani As Date

End Class

''' <summary>
''' Has no behaviour of its own. Every property is auto-implemented, so callers or serializers set
''' it by name.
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
    Public Property eklemeZamani As Date
End Class
