' Holds one sale line: quantity, price, department, barcode, optional adjustment and note.
Imports System

Public Class HuginUrun

	Public Id As Integer
	Public Quantity As Decimal
	Public Price As Decimal
	Public Name As String
	Public DeptId As Integer
	Public Status As Integer
	Public Adj As Adjustment = Nothing
	Public Barcode As String

	Public NoteLine1 As String

End Class
