' Date-range picker that defaults to the first of the current month through now and reports the
' user's choice through DialogResult.
Partial Public Class TarihSeciciFrm

    Private Sub TarihSecici_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' CDate parses this day.month.year string under the current culture.
        Baslangic.EditValue = CDate("01." & DateTime.Now.Month & "." & DateTime.Now.Year)
        Bitis.EditValue = DateTime.Now
        AddHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub YAZ_xx_Click(sender As Object, e As EventArgs) Handles SECILEN_TARIH.Click
        ' Setting DialogResult closes the modal form, and callers tell the three buttons apart by
        ' OK, Cancel and Abort.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles TUMU.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles kapatBtn.Click
        DialogResult = DialogResult.Abort
    End Sub

    Private Sub MutfagaNotGonder_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Undoes the handler attached in Load.
        RemoveHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
