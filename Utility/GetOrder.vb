''' <summary>
''' Two data holders: GetOrder's only constructor always sets tn to 15 and stores the given id as
''' siparisId, and LoginResult is a plain set of auto-properties.
''' </summary>
Public Class GetOrder
    Public Property tn As Integer
    Public Property siparisId As Long

    Public Sub New(id As Long)
        tn = 15
        siparisId = id
    End Sub

End Class

Public Class LoginResult
    Public Property api As String
    Public Property type As Integer
    Public Property changedAt As DateTime
    Public Property company As String
    Public Property store As String
    Public Property qr As String
    Public Property until As DateTime
    Public Property token As String

End Class
