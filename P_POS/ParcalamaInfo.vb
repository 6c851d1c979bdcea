Public Class ParcalamaInfo

	''' <summary>
	''' Each list starts empty, never Nothing, so callers can add at once.
	''' </summary>
	Public Silinecekler As New List(Of Long)
	Public SecilMEyecekler As New List(Of Satir)
	Public Secilecekler As New List(Of Satir)
	Public IsMasaBol As Boolean = False

End Class
