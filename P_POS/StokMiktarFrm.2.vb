''' <summary>
''' Shows stock quantities per location for one barcode, filled when the form loads; a grid
''' double-click or Cancel closes it.
''' </summary>
Public Class StokMiktarFrm
    Public Barkod As String = ""
    Public Ad As String = ""

    Private Sub StokMiktar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Barkod and Ad must be set before the form loads; without a connection the grid stays
        ' empty, but the caption is still set.
        If DblServer.IsConnetDatabase() Then
            If PosRenkBeden Then
                ' Doubling single quotes keeps the barcode inside the SQL string literal.
                GRD.DataSource = DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR_RENK_BEDEN @BARKOD = '" & Replace(Barkod, "'", "''") & "'")
            Else
                GRD.DataSource = DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR @BARKOD = '" & Replace(Barkod, "'", "''") & "'")
            End If
        End If
        GW.ViewCaption = Ad & " / ".ToString() & Barkod

        Sabitler.Dil.Change(Me, Nothing, Nothing)
    End Sub
    Private Sub GRD_DoubleClick(sender As Object, e As EventArgs) Handles GRD.DoubleClick
        Me.Close()
    End Sub
    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub
End Class
