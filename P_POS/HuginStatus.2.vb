''' <summary>
''' Result of parsing a device reply; HasError looks only at the error code, ignoring Status.
''' </summary>
Public Class HuginStatus

	Public Property FisNo As Integer
	Public Property Errorr As Integer
	Public Property Status As Integer
	Public Property ErrorMessage As String
	Public ReadOnly Property HasError As Boolean
		Get
			If Errorr = 0 Then
				Return False
			End If
			Return True
		End Get
	End Property

End Class
