' Moves open POS_GECICI records from one waiter to another at the current location. Loading fills
' the source and target waiter editors from stored procedures. Choosing a source waiter loads that
' waiter's records into the grid. OK checks both choices and the grid selection, then points each
' selected record and its detail rows at the target waiter, and closes with DialogResult OK.
Imports DevExpress.XtraEditors

Partial Public Class GarsonDevirFrm


    Private Sub FK_GARSON_DEVIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets the form's KeyDown handler see Escape even while an editor has focus.
        Me.KeyPreview = True
        DblLocal.SetControlData("EXEC POS_GARSONLAR_AKTIF @LOKASYON =" & Lokasyon, KIMIN_TXT, Kullanici)
        DblLocal.SetControlData("EXEC POS_GARSONLAR_DEGIS @LOKASYON =" & Lokasyon, KIME_TXT, 0L)
        Dil.Change(Me)
    End Sub

    Private Sub KIMIN_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles KIMIN_TXT.EditValueChanged
        Dim kimin As Long = Conv.Clng_(KIMIN_TXT.EditValue, 0L)
        ' Clng_ falls back to 0 when nothing is chosen, and then the grid keeps whatever it showed
        ' before.
        If kimin <> 0 Then
            GARSON_DEGISIM_GRD.DataSource = DblLocal.GetDataTable("EXEC POS_GARSON_MASALAR @LOKASYON = " & Lokasyon & ",@PERSONEL =" & kimin).Value
            ' The ID column is only hidden, not removed, because OK_Click reads row("ID") to know
            ' which records to update.
            If Not IsNothing(GARSON_DEGISIM_GRD.DataSource) Then
                GARSON_DEGISIM_GW.Columns("ID").Visible = False
            End If
            Dil.Change(GARSON_DEGISIM_GRD)
        End If
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        If Clng_(KIMIN_TXT.EditValue, 0L) = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "KIMIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        If Clng_(KIME_TXT.EditValue, 0L) = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "KIME", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        ' A count of zero means the chosen waiter has no records listed, so there is nothing to
        ' move.
        If GARSON_DEGISIM_GW.RowCount = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_SECIMI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        Dim selectedRowHandles As Integer() = GARSON_DEGISIM_GW.GetSelectedRows()

        Dim pos_geciciId As New ArrayList()

        For Each selectedRowHandle As Integer In selectedRowHandles
            Dim row As DataRow = GARSON_DEGISIM_GW.GetDataRow(selectedRowHandle)
            ' Rows whose ID converts to zero or less are skipped.
            If CDec_(row("ID"), 0D) > 0 Then
                pos_geciciId.Add(row("ID"))
            End If
        Next

        If pos_geciciId.Count = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "MASA_SECIMI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        Else
            ' Each ID produces two updates. For example, IDs 12 and 15 with target waiter 7 run
            ' four statements, setting PERSONEL=7 on both headers and GARSON=7 on their detail
            ' rows.
            For index As Integer = 0 To pos_geciciId.Count - 1
                DblLocal.SaveRow("UPDATE POS_GECICI SET PERSONEL=" & Clng_(KIME_TXT.EditValue, 0L).ToString() & " WHERE ID=" & Clng_(pos_geciciId(index), 0L).ToString(), True)
                DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET GARSON=" & Clng_(KIME_TXT.EditValue, 0L).ToString() & " WHERE POS_GECICI=" & Clng_(pos_geciciId(index), 0L).ToString(), True)
            Next
        End If

        DialogResult = DialogResult.OK
    End Sub

    Private Sub FK_GARSON_DEVIR_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Routes Escape through the Cancel button so it gives the same Cancel result.
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub

End Class
