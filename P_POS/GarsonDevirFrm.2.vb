''' <summary>
''' Moves selected records from one person to another at the current Lokasyon. On load, two lookup
''' controls are filled by stored procedures: KIMIN_TXT is the source and KIME_TXT is the target.
''' Changing the source reloads the grid with that person's records. OK checks that both people and
''' at least one row are chosen, then rewrites the owner fields in POS_GECICI and POS_GECICI_DETAY
''' for each selected ID.
''' </summary>
Public Class GarsonDevirFrm

    Private Sub FK_GARSON_DEVIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lets the form's KeyDown handler see Escape before the focused child control does.
        Me.KeyPreview = True
        DblLocal.SetControlData("EXEC POS_GARSONLAR_AKTIF @LOKASYON =" & Lokasyon, KIMIN_TXT, 0)
        DblLocal.SetControlData("EXEC POS_GARSONLAR_DEGIS @LOKASYON =" & Lokasyon, KIME_TXT, 0)
        Dil.Change(Me, Nothing, Nothing)
    End Sub

    Private Sub KIMIN_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles KIMIN_TXT.EditValueChanged
        grd.DataSource = DblLocal.GetDataTable("EXEC POS_GARSON_MASALAR @LOKASYON = " & Lokasyon & ",@PERSONEL =" & Clng_(KIMIN_TXT.EditValue, 0).ToString)
        ' The ID column is hidden but still read from each row by OK_Click.
        gw.Columns("ID").Visible = False
        Dil.Change(grd)
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        If Clng_(KIMIN_TXT.EditValue, 0) <> 0 Then
            If Clng_(KIME_TXT.EditValue, 0) <> 0 Then
                ' This only checks that the grid has rows; the selection is checked after
                ' filtering.
                If gw.RowCount = 0 Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Diger, "MASA_SECIMI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Exit Sub
                End If
                Dim SELROW As Int32() = gw.GetSelectedRows
                Dim Idler As New ArrayList
                For Each Row As Int32 In SELROW
                    Dim Row_ As DataRow = gw.GetDataRow(Row)
                    ' Only IDs above zero are kept, so a selection with none of these ends with
                    ' the same message below.
                    If CDec_(Row_("ID"), 0D) > 0 Then
                        Idler.Add(Row_("ID"))
                    End If
                Next

                If Idler.Count = 0 Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Diger, "MASA_SECIMI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Exit Sub
                End If
                For i As Int32 = 0 To Idler.Count - 1
                    ' Both updates run for each ID, first the header row, then its detail rows
                    ' matched by POS_GECICI.
                    DblLocal.SaveRow("UPDATE POS_GECICI SET PERSONEL=" & Clng_(KIME_TXT.EditValue, 0).ToString & " WHERE ID=" & Idler(i).ToString, True)
                    DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET GARSON=" & Clng_(KIME_TXT.EditValue, 0).ToString & " WHERE POS_GECICI=" & Idler(i).ToString, True)
                Next
                ' Set only after every update has run; on a modal dialog this closes the form.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "KIME", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Exit Sub
            End If
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "KIMIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Exit Sub
        End If


    End Sub

    Private Sub FK_GARSON_DEVIR_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            CANCEL.PerformClick()
        End If
    End Sub

End Class
