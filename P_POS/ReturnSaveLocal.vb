''' <summary>
''' Carries a local save outcome: flag, error code, message defaulting empty.
''' </summary>
Public Class ReturnSaveLocal
    Public IsSave As Boolean
    Public ErrorKod As Integer
    Public ErrorMessage As String = String.Empty
End Class
