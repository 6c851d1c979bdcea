Partial Public Class ZListesiFrm
    ''' <summary>
    ''' Holds the caller's result once the form closes, with 0 meaning nothing was chosen.
    ''' </summary>
    Public ZNo As Integer = 0
    Private Sub FkFisZListesi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only this terminal's rows are loaded, and sorting by ID descending puts the newest Z
        ' report first.
        Using dt = Sabitler.DblLocal.GetDataTable("SELECT ID,Z_NO,TARIH,KULLANICI FROM POS_Z_LISTESI  WHERE PC_ID=" & Sabitler.PcId & " ORDER BY ID DESC").Value
            GRD.DataSource = dt
        End Using

        Sabitler.Dil.Change(Me)
        Application.DoEvents()
        GW.BestFitColumns()
        ' Column 0 is ID, which is needed in the query but is hidden from the operator.
        GW.Columns(0).Visible = False
        SesVerEnt.GetInstance.Bep_()
    End Sub
    Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        ZNo = 0
        Close()
    End Sub
    Private Sub EkranaAl_Click(sender As Object, e As EventArgs) Handles EKRANA_AL.Click
        ZNo = Sabitler.CInt_(GW.GetRowCellValue(GW.FocusedRowHandle, "Z_NO"), 0)
        Close()
    End Sub
    Private Sub FkFisZListesi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the exit button so that it also resets ZNo to 0.
            CIKIS.PerformClick()
        End If
    End Sub
End Class
