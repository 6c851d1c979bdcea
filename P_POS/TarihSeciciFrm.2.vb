' A dialog for picking a date range. On load, the start editor is set to the first day of the
' current month and the end editor to now. The three buttons close the dialog with OK, Cancel or
' Abort for the caller to read.
Imports DevExpress.XtraEditors
Public Class TarihSeciciFrm

    Private Sub TarihSecici_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load



        ' The date is built as a day.month.year string, so how CDate parses it depends on the
        ' current culture's date order.
        Baslangic.EditValue = CDate("01." & DateTime.Now.Month & "." & DateTime.Now.Year)
        Bitis.EditValue = DateTime.Now
        AddHandler klvy.Click, AddressOf KlavyeYerlestir.KalKlavyeClick2
        Sabitler.Dil.Change(Me, Nothing, Nothing)
    End Sub


    Private Sub YAZ_xx_Click(sender As System.Object, e As System.EventArgs) Handles SECILEN_TARIH.Click
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub KAPAT_Click(sender As System.Object, e As System.EventArgs) Handles TUMU.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles kapatBtn.Click
        Me.DialogResult = DialogResult.Abort
    End Sub
End Class
