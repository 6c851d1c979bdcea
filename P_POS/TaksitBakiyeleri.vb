Imports DevExpress.Utils
Imports Utility
''' <summary>
''' Lists a customer's instalments in a checkbox grid and totals the remaining balance of the rows
''' the cashier ticks.
''' </summary>
Partial Public Class TaksitBakiyeleri
    ''' <summary>
    ''' Must be set before the form loads, because Load runs the CARI_TAKSIT query with this value
    ''' appended as its ID.
    ''' </summary>
    Public Cari As Long
    ''' <summary>
    ''' Read by the caller after the dialog returns OK; it holds the summed KALAN_TUTAR of the
    ''' checked rows.
    ''' </summary>
    Public SecilenTutar As Decimal
    Private Sub Taksitleri_Listele()
        Using dt As ResultDataTable = DblLocal.GetDataTable("EXEC CARI_TAKSIT @ID =" & Cari)
            ' When no table comes back, the grid stays unbound, so OK finds no checked rows and
            ' shows the message.
            If Not IsNothing(dt.Value) Then
                taksit.DataSource = dt.Value
                Dil.Change(taksit)
            End If
        End Using
    End Sub

    Private Sub TaksitBakiyeleri_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load resets the total so that every showing starts from zero.
        SecilenTutar = 0.0
        Taksitleri_Listele()
    End Sub

    Private Sub urunAdi_Click(sender As Object, e As EventArgs) Handles closee.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        For Each x In taksit_gw.GetSelectedRows()
            ' Adds the remaining balance of each checked row; for example, rows of 150.50 and
            ' 49.50 give 200.00.
            SecilenTutar = (SecilenTutar + CDec_(taksit_gw.GetRowCellValue(x, taksit_gw.Columns("KALAN_TUTAR")), 0))
        Next
        ' The dialog closes with OK only for a positive total, so no selection or zero balances
        ' keep it open.
        If SecilenTutar > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KALAN_TUTARI_OLAN_TAKSITLER_SECILMELI")
        End If
    End Sub
End Class
