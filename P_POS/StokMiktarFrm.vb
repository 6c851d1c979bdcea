''' <summary>
''' Barkod and Ad must be set before the form is shown, because Load reads them once.
''' </summary>
Public Class StokMiktarFrm
    Public Barkod As String = ""
    Public Ad As String = ""

    Private Sub StokMiktar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DblServer.HasConnectDatabase() Then
            ' Doubling single quotes keeps the barcode inside the T-SQL string literal, so AB'1
            ' becomes 'AB''1'.
            Dim guvenliBarkod As String = Replace(Barkod, "'", "''")
            ' PosRenkBeden picks which stored procedure lists the quantities; both take the same
            ' @BARKOD parameter.
            If PosRenkBeden Then
                GRD.DataSource = DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR_RENK_BEDEN @BARKOD = '" & guvenliBarkod & "'").Value
            Else
                GRD.DataSource = DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR @BARKOD = '" & guvenliBarkod & "'").Value
            End If
        End If
        ' The caption is set even without a database connection, which leaves the grid with no
        ' data.
        GW.ViewCaption = Ad & " / " & Barkod
        Dil.Change(Me)
    End Sub

    Private Sub GRD_DoubleClick(sender As Object, e As EventArgs) Handles GRD.DoubleClick
        Close()
    End Sub


    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Close()
    End Sub
End Class
