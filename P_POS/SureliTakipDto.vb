Public Class SureliTakipDto

	Public Property Id As Long
	''' <summary>
	''' Auto-properties: Cari and Masa stay Nothing until assigned.
	''' </summary>
	Public Property Cari As String
	Public Property Masa As String
	Public Property MasaAdiSorulur As Boolean

End Class
