Imports DevExpress.XtraEditors
Imports Newtonsoft.Json.Linq
Imports Extensions

''' <summary>
''' Caches product descriptions by store, partner and product id in one lazily created shared instance. GetDesciription
''' checks the dictionary first, and on a miss runs a stored procedure with store, partner and id,
''' doubling single quotes, then caches non-empty results through Add.
''' </summary>
Public Class ProductData

    Private Shared ReadOnly Lazy As Lazy(Of ProductData) = New Lazy(Of ProductData)(Function() New ProductData)

    Public Shared ReadOnly Property GetInstance As ProductData
        Get
            Return ProductData.Lazy.Value
        End Get
    End Property
    Private Sub New()
        Liste = New Dictionary(Of String, String)
    End Sub
    Private Property Liste As Dictionary(Of String, String)

    Public Sub Add(key As String, value As String)
        Liste.Add(key, value)
    End Sub


    Public Function GetDesciription(saveProduct As SaveProduct) As String
        ' The key combines store, partner and id, so each store and partner gets its own cached text.
        Dim key As String = saveProduct.Magaza & ChrW(0) & saveProduct.Firma & ChrW(0) & saveProduct.Id
        If Liste.ContainsKey(key) Then
            Return Liste(key)
        Else
            Dim value As String = Sabitler.DblLocal.GetString("EXEC ENT_Product_des @MAGAZA='" & Replace(saveProduct.Magaza, "'", "''") & "', @ENT_NAME = '" & Replace(saveProduct.Firma, "'", "''") & "' , @ID='" & Replace(saveProduct.Id, "'", "''") & "'")

            ' Empty results are not cached, so the next call queries again.
            If value.ExNotEmpty Then
                Add(key, value)
            End If
            Return value
        End If

    End Function

End Class
