''' <summary>
''' Carries an error message; IsError defers to the NotEmpty extension.
''' </summary>
Public Class ResultError

    Public Property ErrorMessage As String

    Public ReadOnly Property IsError As Boolean
        Get
            Return ErrorMessage.NotEmpty
        End Get
    End Property

End Class
