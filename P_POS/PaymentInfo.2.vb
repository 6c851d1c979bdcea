' Holds one payment: type, index, amount paid, EFT flag and sequence number.
Imports System

Public Class PaymentInfo

	Public Type As Integer = 0
	Public Index As Integer = 0
	Public PaidTotal As Decimal = 0
	Public viaByEFT As Boolean = False
	Public SequenceNo As Integer

End Class
