Public Class NumberValueButton
    Inherits Button
    Private _Value As Integer

    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal value As Integer)
            _Value = value
        End Set
    End Property


End Class
