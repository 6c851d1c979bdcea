''' <summary>
''' Data holder for an ID, a name in AD, and the GUNDE_BIR_KEZ_KULLANILIR flag.
''' </summary>
Public Class KartNodanAranaCariDto
    Public Property ID As Long
    Public Property AD As String
    Public Property GUNDE_BIR_KEZ_KULLANILIR As Boolean
End Class
