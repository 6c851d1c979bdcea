''' <summary>
''' One product line of an order, filled by JSON deserialization in GetRows. It holds scalar fields
''' such as miktar, fiyat and tutar plus the nested birlikteSatilanlar and notlar lists, each mapped
''' from the response's JSON members by name.
''' </summary>
Public Class OrderRow

    Public Property id As Int32
    Public Property siparisId As Int32
    Public Property stokkartbirimbarkodId As Int32
    Public Property barkod As String
    Public Property adi As String
    Public Property miktar As Decimal
    Public Property fiyat As Decimal
    Public Property notlarToplam As Decimal
    Public Property tutar As Decimal
    Public Property eksikMiktar As Decimal
    Public Property eksikTutar As Decimal
    Public Property eklemeZamani As DateTime
    Public Property musteriNotu As String
    Public Property birlikteSatilanlar As List(Of RowBirlikteSatilanlar)
    Public Property notlar As List(Of RowNotlar)

End Class
