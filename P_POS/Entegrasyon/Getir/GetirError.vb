Namespace Global.Getir

    ''' <summary>The error body Getir sends with a refused call (code 4: restaurant secret key not active).</summary>
    Public Class GetirError
        Public Property code As Integer
        Public Property message As String
        Public Property [error] As String
    End Class

End Namespace

Namespace Global.Getir

    ''' <summary>
    ''' The login of one Getir integration row: its restaurant secret key is the row's ApiSecret.
    ''' Tanimli is False when the row has none.
    ''' </summary>
    Public Class GetirLoginModel
        Public LoginInfo As Utility.GetirLooginInfo
        Public Tanimli As Boolean

        Public Sub New(entInfo As Entegrasyon.EntFirmaInfo)
            Tanimli = entInfo IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(entInfo.ApiSecret)
            If Tanimli Then LoginInfo = New Utility.GetirLooginInfo With {.restaurantSecretKey = entInfo.ApiSecret}
        End Sub
    End Class

End Namespace
