' Caches product descriptions by ID in one shared instance, querying the database on a miss.
Imports Extensions

Public Class ProductData
    Private _Liste As Dictionary(Of String, String)

    ''' <summary>
    ''' Built once on the first GetInstance read; all callers share its dictionary.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ProductData) = New Lazy(Of ProductData)(Function() New ProductData())

    Public Shared ReadOnly Property GetInstance As ProductData
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        Liste = New Dictionary(Of String, String)
    End Sub

    Private Property Liste As Dictionary(Of String, String)
        Set(value As Dictionary(Of String, String))
            _Liste = value
        End Set
        Get
            Return _Liste
        End Get
    End Property

    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Public Sub Add(key As String, value As String)
        Liste.Add(key, value)
    End Sub

    Public Function GetDesciription(productId As String) As String
        If Liste.ContainsKey(productId) Then
            Return Liste(productId)
        Else
            ' Doubling single quotes keeps the ID inside the SQL literal, e.g. O'B becomes O''B.
            Dim entUrun As String = Sabitler.DblLocal.GetString("SELECT DESCRIPTION FROM Pos_Ent_Products WHERE ID_X='" & productId.Replace("'", "''") & "'")
            ' Empty results aren't cached, so a missing product is queried again on each call.
            If entUrun.ExNotEmpty() Then
                Add(productId, entUrun)
            End If
            Return entUrun
        End If
    End Function

End Class
