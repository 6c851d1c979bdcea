''' <summary>
''' Lists this PC's Z records, newest first, and lets the user pick one. Callers read ZNo after the
''' form closes: it holds the focused row's Z number, or 0 when the user exits or presses Escape.
''' </summary>
Public Class ZListesiFrm
    Public ZNo As Integer = 0
    Private Sub FkFisZListesi_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Using dt = DblLocal.GetDataTable("SELECT ID,Z_NO,TARIH,KULLANICI FROM POS_Z_LISTESI  WHERE PC_ID=" & PcId & " ORDER BY ID DESC").Value
            GRD.DataSource = dt
        End Using
        Dil.Change(Me)
        Application.DoEvents()
        GW.BestFitColumns()
        ' Column 0 is ID, selected first only for ordering, so it is hidden.
        GW.Columns(0).Visible = False
        SesVerEnt.GetInstance.Bep_()

    End Sub

    Private Sub Cikis_Click(sender As Object, e As EventArgs) Handles CIKIS.Click
        ZNo = 0
        Me.Close()
    End Sub

    Private Sub EkranaAl_Click(sender As Object, e As EventArgs) Handles EKRANA_AL.Click
        ZNo = CInt_(GW.GetRowCellValue(GW.FocusedRowHandle, "Z_NO"), 0)
        Me.Close()
    End Sub

    Private Sub FkFisZListesi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CIKIS.PerformClick()
        End If
    End Sub
End Class
