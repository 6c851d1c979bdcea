''' <summary>
''' Holds one member record from the remote API's JSON list; ObbevexManage reads its status, name,
''' discount and dues fields.
''' </summary>
Public Class ObbevexDto
	Public Property UYEID As Double
	Public Property UYENO As Double
	Public Property ADISOYADI As String
	Public Property ADI As String
	Public Property SOYAD As String
	Public Property DOGUMTARIH As String
	Public Property MEZUNYILI As Integer
	Public Property AIDATBORCU As Decimal
	Public Property INDIRIMORAN As Decimal
	Public Property UYEDURUM As String
End Class
