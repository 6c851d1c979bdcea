''' <summary>
''' Holds a three-state flag in an integer: -1 means unset, both at creation and after SetNothing, 1
''' means true and 0 means false. Value returns True only for 1, so an unset flag reads as False.
''' IsNotting, IsTrue and IsFalse tell the three states apart.
''' </summary>
Public Class ExBool
    Private _value As Integer = -1

    Public Property Value As Boolean
        Get
            Return If(_value = 1, True, False)
        End Get
        Set(value As Boolean)
            _value = If(value, 1, 0)
        End Set
    End Property

    Public ReadOnly Property IsNotting As Boolean
        Get
            Return _value = -1
        End Get
    End Property

    Public Sub SetNothing()
        _value = -1
    End Sub

    Public ReadOnly Property IsTrue As Boolean
        Get
            Return _value = 1
        End Get
    End Property

    Public ReadOnly Property IsFalse As Boolean
        Get
            Return _value = 0
        End Get
    End Property
End Class
