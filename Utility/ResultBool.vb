''' <summary>
''' Boolean outcome plus an inherited error message; its empty Dispose lets SetConfig hold it in a
''' Using block.
''' </summary>
Public NotInheritable Class ResultBool
    Inherits ResultError
    Implements IDisposable

    Public Overloads ReadOnly Property IsError As Boolean
        Get
            Return ErrorMessage.NotEmpty
        End Get
    End Property

    Public Property Value As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub
End Class
