''' <summary>
''' Holds two Int64 values, Id and EntId, in plain get/set properties with no validation; both stay
''' zero until set.
''' </summary>
Public Class EntKart
#Region "Altyapi"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    Private _Id As Int64
    Public Property Id() As Int64
        Get
            Return _Id
        End Get
        Set(ByVal Value As Int64)
            _Id = Value
        End Set
    End Property

    Private _EntId As Int64
    Public Property EntId() As Int64
        Get
            Return _EntId
        End Get
        Set(ByVal Value As Int64)
            _EntId = Value
        End Set
    End Property

#End Region

End Class
