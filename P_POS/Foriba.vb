' Implements IEfatura as a singleton: the private constructor leaves the shared instance returned
' by GetInstance as the only one.
Partial Public Class Foriba
    Implements IEfatura
    Private Shared ReadOnly Instance As New Foriba
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property GetInstance As Foriba
        Get
            Return Instance
        End Get
    End Property

End Class
