''' <summary>
''' Holds the outcome of a save: a success flag, an error code and an error message that defaults to
''' empty.
''' </summary>
Public Class ReturnSaveLocal
    Public IsSave As Boolean
    Public ErrorKod As Integer
    Public ErrorMessage As String = String.Empty
End Class
