''' <summary>
''' Lists the rows of the caller-supplied Dt in a grid so the user can pick lines and return them
''' through Arr. The caller sets BelgeNo and Dt before showing the form. Clicking a row toggles its
''' selection, and OK is enabled only while a row is selected. On OK, each selected row becomes an
''' IadeSecim added to Arr and the dialog returns OK. Escape and CANCEL return Cancel.
''' </summary>
Public Class IadeSecimiFrm
    Public BelgeNo As String
    Public Arr As New ArrayList
    Public Dt As DataTable
    Private Sub BirlikteSatilanUrunler_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        AD.Text = BelgeNo

        Sabitler.SetLocationTop(Me, 1)
        Height = Sabitler.ScreenH - 1
        ' The column lookups below go by name, so Dt must contain BARKOD, FIYAT, ISKONTO_HESAP,
        ' ISKONTOLU_FIYAT and AD.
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

        Sabitler.Bep_()
    End Sub


    Private Sub Vazgec_Click(sender As System.Object, e As System.EventArgs) Handles CANCEL.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub Sec_Click(sender As System.Object, e As System.EventArgs) Handles OK.Click
        Dim FocRow As Integer
        ' Arr is not cleared here, so items are appended after anything it already holds.
        For Each FocRow In GW.GetSelectedRows
            Dim Item As New IadeSecim
            Item.Barkod = GW.GetRowCellValue(FocRow, GW.Columns("BARKOD")).ToString
            ' Fiyat takes the discounted price ISKONTOLU_FIYAT, not FIYAT, with Decimal.Zero
            ' passed as the fallback.
            Item.Fiyat = Sabitler.CDec_(GW.GetRowCellValue(FocRow, GW.Columns("ISKONTOLU_FIYAT")), Decimal.Zero)
            Item.Miktar = Sabitler.CDec_(GW.GetRowCellValue(FocRow, GW.Columns("MIKTAR")), Decimal.Zero)

            Arr.Add(Item)

        Next

        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub



    Private Sub Notlar_Click(sender As System.Object, e As System.EventArgs) Handles GW.Click
        ' Clicks on the last two columns return early. With 8 columns, handles 6 and 7 don't
        ' toggle selection.
        If GW.FocusedColumn.ColumnHandle >= GW.Columns.Count - 2 Then Exit Sub
        If GW.IsRowSelected(GW.FocusedRowHandle) Then
            GW.UnselectRow(GW.FocusedRowHandle)
        Else
            GW.SelectRow(GW.FocusedRowHandle)
        End If
    End Sub

    Private Sub Notlar_SelectionChanged(sender As System.Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles GW.SelectionChanged
        If GW.GetSelectedRows.Count > 0 Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub

    Private Sub Iade_Secimi_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            CANCEL.PerformClick()
        End If
    End Sub

End Class
