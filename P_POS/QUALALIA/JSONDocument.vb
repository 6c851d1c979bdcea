Imports P_POS
Imports QUALALIA
Namespace Global.QUALALIA
''' <summary>
''' Serialized whole for PrintJSONDocumentDeptOnly; lists start empty so callers can Add directly.
''' </summary>
Public Class JSONDocument
    Public FiscalItems As New List(Of JSONItem) 'satış ürünlerini içeren dizidir
    Public Adjustments As New List(Of Adjustment) 'İskonto veya indirim
    Public Payments As New List(Of PaymentInfo) 'Tüm ödeme yöntemleri
    Public FooterNotes As New List(Of String) 'belgenin altına yazılmak istenen notlar
End Class
End Namespace
