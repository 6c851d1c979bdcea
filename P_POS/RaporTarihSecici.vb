' Shows a dialog for choosing a report date range and, optionally, a long or short report type. On
' load, it sets the range from the first of the current month to the end of today and attaches the
' on-screen keyboard click handler, which is detached when the form closes. The caller reads
' DialogResult and RaporTuru afterwards.
Partial Public Class RaporTarihSecici
    Public RaporTuru As Integer
    Public UzunKisaSecimi As Boolean = True
    Private Sub TarihSecici_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim d As DateTime = DateTime.Now()
        baslangicTarihi.EditValue = New DateTime(d.Year, d.Month, 1, 0, 0, 0)
        ' Ending at 23:59:59 puts all of today inside the range.
        bitisTarihi.EditValue = New DateTime(d.Year, d.Month, d.Day, 23, 59, 59)
        AddHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        Sabitler.Dil.Change(Me)
        KISA.Text = Sabitler.Dil.Cevir("KISA", False)
        UZUN.Text = Sabitler.Dil.Cevir("UZUN", False)
        If UzunKisaSecimi = False Then
            KISA.Visible = False
            UZUN.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles kapatBtn.Click
        ' Abort, rather than OK, tells the caller no report was requested.
        DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub RAPORLA_Click(sender As Object, e As EventArgs) Handles RAPORLA.Click
        If UZUN.Checked Then
            ' UZUN maps to 1, and any other state maps to 0.
            RaporTuru = 1
        Else
            RaporTuru = 0
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub MutfagaNotGonder_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' This undoes the AddHandler in Load, so the form is not left subscribed after it closes.
        RemoveHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
