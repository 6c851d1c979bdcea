''' <summary>
''' Lists this PC's Z records, newest ID first, and leaves the chosen Z_NO in ZNo for the caller to
''' read after Close; ZNo stays 0 when the user leaves through CIKIS or Escape.
''' </summary>
Public Class ZListesiFrm
    Public ZNo As Integer = 0
    Private Sub FkFisZListesi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Using Tablo = DblLocal.GetDataTable("SELECT ID,Z_NO,TARIH,KULLANICI FROM POS_Z_LISTESI  WHERE PC_ID=" & PcId & " ORDER BY ID DESC")
            GRD.DataSource = Tablo
        End Using
        Dil.Change(Me, Nothing, Nothing)
        Application.DoEvents()
        GW.BestFitColumns()
        ' The ID column is used only for ordering, so it is hidden.
        GW.Columns(0).Visible = False
        Bep_()
    End Sub

    Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        ' Reset so the caller always reads 0 as "no selection", even if ZNo was set beforehand.
        ZNo = 0
        Close()
    End Sub

    Private Sub EkranaAl_Click(sender As Object, e As EventArgs) Handles EKRANA_AL.Click
        ZNo = CInt_(GW.GetRowCellValue(GW.FocusedRowHandle, "Z_NO"), 0)

        Close()
    End Sub

    Private Sub FkFisZListesi_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            CIKIS.PerformClick()
        End If
    End Sub
End Class
