''' <summary>
''' Parsed auth/login reply holding restaurantId and token. changedAt defaults to the moment the
''' object is created, so unless the JSON supplies it, GetirLogin's 50-minute reuse window counts
''' from when the reply was deserialized.
''' </summary>
Public Class GetirLoginResult
    Private _restaurantId As String
    Private _token As String
    Private _changedAt As Date = Date.Now

    Public Property restaurantId() As String
        Get
            Return _restaurantId
        End Get
        Set(ByVal value As String)
            _restaurantId = value
        End Set
    End Property

    Public Property token() As String
        Get
            Return _token
        End Get
        Set(ByVal value As String)
            _token = value
        End Set
    End Property
    Public Property changedAt() As Date
        Get
            Return _changedAt
        End Get
        Set(ByVal value As Date)
            _changedAt = value
        End Set
    End Property
End Class
