' Opens a device connection on port 7005 when the form loads and closes it when the form closes.
' Each door-open log from the device is read as JSON. Its user_id is looked up as a card number to
' find a customer id, and any match other than the default customer closes the dialog with OK. The
' three buttons return OK, Cancel or Ignore to the caller, which can then read CariId and KartNo.
Imports AxRealSvrOcxTcpLib
Imports log4net
Imports Newtonsoft.Json.Linq

Partial Public Class MagicFaceFrm
    Public CariId As Int64 = 0
    Public KartNo As String


    Private Sub MACIG_FACE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (AX.OpenNetwork(7005) = 1) Then
            DURUMMM.Text = "Cihaza bağlantı sağlandı"
        End If
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub ax_OnReceiveGLogTextOnDoorOpen(sender As Object, e As _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent) Handles AX.OnReceiveGLogTextOnDoorOpen
        Dim jsonData As JObject = JObject.Parse(e.astrLogText)
        Dim cari = New Cari()
        Dim field = jsonData("user_id").ToString().Trim()
        If Not String.IsNullOrWhiteSpace(field) Then

            ' Single quotes are doubled so the card number stays inside the SQL string literal.
            Dim Id = Sabitler.DblLocal.GetId("SELECT CARI FROM CARI_PERAKENDE  WHERE KARTNO ='" & field.Replace("'", "''") & "'")

            cari.Id = Id
            If cari.Id <> Sabitler.VarsayilanCari Then
                YUZ_PARMAK_KART.Text = cari.Ad
                YUZ_PARMAK_KART.BackColor = Color.ForestGreen

                OK.Enabled = True
                KartNo = field
                ' Clicking OK runs SEC_Click, which sets DialogResult to OK and closes the modal
                ' form.
                OK.PerformClick()
            Else
                YUZ_PARMAK_KART.Text = "Tanımsız cari"
                YUZ_PARMAK_KART.BackColor = Color.Crimson
            End If
            ' This runs on both branches, so an unmatched card leaves CariId equal to the default
            ' customer id.
            CariId = cari.Id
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
