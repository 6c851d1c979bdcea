' Shows the return lines of one document from the caller-supplied table Dt, lets the user pick
' rows by clicking them, and on OK turns each selected row into an IadeSecim added to Arr. The
' caller sets BelgeNo and Dt before the form loads and reads Arr once DialogResult is OK.
Partial Public Class IadeSecimiFrm
    Public BelgeNo As String
    ''' <summary>
    ''' Only ever appended to, so pressing OK again on the same instance adds the selected rows a
    ''' second time.
    ''' </summary>
    Public Arr As New ArrayList
    ''' <summary>
    ''' Load expects the columns BARKOD, FIYAT, ISKONTO_HESAP, ISKONTOLU_FIYAT, AD and MIKTAR to be
    ''' present.
    ''' </summary>
    Public Dt As DataTable

    Private Sub BirlikteSatilanUrunler_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        AD.Text = BelgeNo
        SetLocation()
        ' Bound before the column settings below, since the grid columns come from the table's
        ' columns.
        GRD.DataSource = Dt
        GW.Columns("BARKOD").Visible = False
        GW.Columns("FIYAT").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        GW.Columns("FIYAT").DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
        GW.Columns("ISKONTO_HESAP").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        GW.Columns("ISKONTO_HESAP").DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
        GW.Columns("ISKONTOLU_FIYAT").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        GW.Columns("ISKONTOLU_FIYAT").DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
        GW.Columns("AD").Width = 270
        GW.Appearance.Row.Font = Sabitler.FontBuyuk
        Sabitler.Dil.Change(GRD)
        SesVerEnt.GetInstance.Bep_()
    End Sub

    Private Sub SetLocation()
        If Me.Top <> 0 Then Me.Top = 0
        If Me.Left <> Sabitler.AcilanFormLeft Then Me.Left = Sabitler.AcilanFormLeft
        ' The width is only changed on screens narrower than 1024.
        If Sabitler.ScreenW < 1024 Then Me.Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
        If Me.Height <> Sabitler.ScreenH Then Me.Height = Sabitler.ScreenH
    End Sub

    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles OK.Click

        For Each Row As Integer In GW.GetSelectedRows
            ' The price taken is the discounted one, and an empty price or quantity cell becomes
            ' 0.
            Dim Secilen As New IadeSecim With {.Barkod = GW.GetRowCellValue(Row, GW.Columns("BARKOD")).ToString(),
                                               .Fiyat = Sabitler.CDec_(GW.GetRowCellValue(Row, GW.Columns("ISKONTOLU_FIYAT")), 0D),
                                               .Miktar = Sabitler.CDec_(GW.GetRowCellValue(Row, GW.Columns("MIKTAR")), 0D)}
            Arr.Add(Secilen)
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub Notlar_Click(sender As Object, e As EventArgs) Handles GW.Click
        ' Clicks on the last two columns leave the selection unchanged; with six columns, handles
        ' 4 and 5 are excluded.
        If GW.FocusedColumn.ColumnHandle < GW.Columns.Count - 2 Then
            If GW.IsRowSelected(GW.FocusedRowHandle) Then
                GW.UnselectRow(GW.FocusedRowHandle)
            Else
                GW.SelectRow(GW.FocusedRowHandle)
            End If
        End If
    End Sub

    Private Sub Notlar_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GW.SelectionChanged
        ' OK is enabled only while at least one row is selected.
        If GW.GetSelectedRows.Count > 0 Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub

    Private Sub Iade_Secimi_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub
End Class
