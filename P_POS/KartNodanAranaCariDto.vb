''' <summary>
''' Plain data holder: three auto-properties with no logic or validation.
''' </summary>
Public Class KartNodanAranaCariDto
    Public Property ID As Long
    Public Property AD As String
    Public Property GUNDE_BIR_KEZ_KULLANILIR As Boolean
End Class
