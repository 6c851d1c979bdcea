''' <summary>
''' Plain field holder with no validation. Adj stays Nothing unless it is set, so readers must
''' check it before use.
''' </summary>
Public Class HuginUrun
    ''' Ürün Numarası
    Public Id As Integer
    ''' Miktar
    Public Quantity As Decimal
    ''' Birim fiyati
    Public Price As Decimal
    ''' Adı
    Public Name As String
    ''' Departman No
    Public DeptId As Integer
    ''' Durum 1: indirim, 2: ück, 3: iptal
    Public Status As Integer
    ''' Kalem iskontosu
    Public Adj As Adjustment = Nothing
    Public Barcode As String
    Public NoteLine1 As String
End Class
