' Identifies a retail customer from a reader on network port 7005, which opens on load and closes
' with the form. Each door-open log is JSON whose user_id is looked up as a card number in
' CARI_PERAKENDE. A match other than the default customer closes the dialog with OK, leaving
' CariId and KartNo for the caller. The other buttons return Cancel for choosing from a list and
' Ignore for continuing with the default customer.
Imports DevExpress.Data.Helpers
Imports Hugin.POS.CompactPrinter.FP300

Public Class MagicFaceFrm
    Public CariId As Long = 0
    Public KartNo As String
    Private Sub MACIG_FACE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The status text changes only when OpenNetwork returns 1.
        If AX.OpenNetwork(7005) = 1 Then
            DURUMMM.Text = ("Cihaza bağlantı sağlandı").ToString
        End If
        Dil.Change(Me, Nothing, Nothing)
    End Sub

    Private Sub ax_OnReceiveGLogTextOnDoorOpen(sender As Object, e As AxRealSvrOcxTcpLib._DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent) Handles AX.OnReceiveGLogTextOnDoorOpen
        Dim job As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(e.astrLogText)
        Dim Cari As Cari = New Cari()

        Dim UserId As String = job("user_id").ToString().Trim()
        If Not UserId = "" Then

            ' Quotes are doubled so the card number cannot end the SQL literal early.
            Dim CariId = DblLocal.GetId("SELECT CARI FROM CARI_PERAKENDE  WHERE KARTNO ='" & UserId.Replace("'", "''") & "'")
            Cari.Id = CariId
            If Not Cari.Id = VarsayilanCari Then
                YUZ_PARMAK_KART.Text = Cari.Ad
                YUZ_PARMAK_KART.BackColor = Color.ForestGreen


                ' PerformClick does nothing on a disabled button, so OK is enabled first.
                OK.Enabled = True
                KartNo = UserId
                OK.PerformClick()
            Else
                YUZ_PARMAK_KART.Text = "Tanımsız cari".ToString
                YUZ_PARMAK_KART.BackColor = Color.Crimson
            End If
            ' For an unrecognised card, CariId ends up holding the default customer's id.
            Me.CariId = Cari.Id
        End If
    End Sub
    Private Sub MACIG_FACE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AX.CloseNetwork(7005)
    End Sub
    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles OK.Click
        DialogResult = DialogResult.OK
    End Sub
    Private Sub LISTEDEN_SEC_Click(sender As Object, e As EventArgs) Handles LISTEDEN_SEC.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub VARSAYILAN_CARI_DEVAM_Click(sender As Object, e As EventArgs) Handles VARSAYILAN_CARI_DEVAM.Click
        DialogResult = DialogResult.Ignore

    End Sub

End Class
