' Shows the remaining installment balances of the customer held in Cari and, on OK, adds up the
' remaining amounts of the selected rows into SecilenTutar. The caller sets Cari before the form
' loads and reads SecilenTutar once the dialog returns OK. The dialog returns OK only when that
' sum is positive.
Imports DevExpress.XtraGrid.Views.Grid

Public Class TaksitBakiyeleri
#Region "Degiskenler"
    Public Cari As Long
    Public SecilenTutar As Decimal
#End Region
#Region "Sub/Fonksiyon"
    Private Sub Taksitleri_Listele()
        Using CariTaksit = Sabitler.DblLocal.GetDataTable("EXEC CARI_TAKSIT @ID =" & Cari)
            ' When the query yields no table, the grid keeps whatever data source it already had.
            If IsNothing(CariTaksit.Value) = False Then
                taksit.DataSource = CariTaksit.Value
                Sabitler.Dil.Change(taksit)
            End If
        End Using
    End Sub
#End Region

#Region "Event"
    Private Sub TaksitBakiyeleri_Load(sender As Object, e As EventArgs) Handles Me.Load
        SecilenTutar = 0
        Taksitleri_Listele()
    End Sub
    Private Sub urunAdi_Click(sender As Object, e As EventArgs) Handles closee.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Dim rowIndex() As Integer
        rowIndex = taksit_gw.GetSelectedRows()

        For Each lRow In rowIndex
            ' Reads each selected row's KALAN_TUTAR by handle, with 0 passed as the fallback
            ' value.
            SecilenTutar += Sabitler.CDec_(taksit_gw.GetRowCellValue(lRow, taksit_gw.Columns("KALAN_TUTAR")), 0)
        Next

        ' Selecting rows with 150 and 0 left gives 150 and closes with OK, while selecting nothing
        ' keeps the sum at 0, shows a warning and leaves the dialog open.
        If SecilenTutar <= 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KALAN_TUTARI_OLAN_TAKSITLER_SECILMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
    End Sub
#End Region
End Class
