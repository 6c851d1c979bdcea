''' <summary>
''' Plain data holder pairing two string properties, AD and ACIKLAMA, with no behavior.
''' </summary>
Public Class AdAciklamaDto
    Public Property AD As String
    Public Property ACIKLAMA As String
End Class
