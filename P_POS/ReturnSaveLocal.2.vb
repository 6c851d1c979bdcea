''' <summary>
''' Carries a save result: a success flag, an error code and a message that starts empty rather than
''' Nothing.
''' </summary>
Public Class ReturnSaveLocal
    Public IsSave As Boolean
    Public ErrorKod As int32
    Public ErrorMessage As String = String.Empty
End Class
