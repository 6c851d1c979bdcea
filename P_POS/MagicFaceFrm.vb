Imports AxRealSvrOcxTcpLib
Imports Newtonsoft.Json.Linq

''' <summary>
''' Listens on port 7005 while open; each door-log event carries JSON whose user_id is looked up as
''' a retail card number, and a match other than the default customer confirms the dialog with OK.
''' The caller then reads CariId and KartNo, while Cancel means pick from the list and Ignore means
''' continue with the default customer.
''' </summary>
Public Class MagicFaceFrm
    Public CariId As Long = 0
    Public KartNo As String


    Private Sub MACIG_FACE_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If AX.OpenNetwork(7005) = 1 Then
            DURUMMM.Text = "Cihaza bağlantı sağlandı".ToString
        End If

        Dil.Change(Me)
    End Sub

    Private Sub ax_OnReceiveGLogTextOnDoorOpen(sender As Object, e As _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent) Handles AX.OnReceiveGLogTextOnDoorOpen
        Dim bilgi As JObject = JObject.Parse(e.astrLogText)
        Dim Cari As New Cari
        Dim okunanKartNo As String = bilgi("user_id").ToString.Trim
        If Not String.IsNullOrWhiteSpace(okunanKartNo) Then
            ' Doubling apostrophes keeps the card number inside the SQL string literal.
            Dim Carii = DblLocal.GetId($"SELECT CARI FROM CARI_PERAKENDE  WHERE KARTNO ='{okunanKartNo.Replace("'", "''")}'")
            Cari.Id = Carii
            If Not Cari.Id = VarsayilanCari Then
                YUZ_PARMAK_KART.Text = Cari.Ad
                YUZ_PARMAK_KART.BackColor = Color.ForestGreen
                OK.Enabled = True
                Me.KartNo = okunanKartNo
                ' OK is enabled first because PerformClick does nothing on a disabled button; the
                ' click returns OK and closes the dialog.
                OK.PerformClick()
            Else
                YUZ_PARMAK_KART.Text = "Tanımsız cari".ToString()
                YUZ_PARMAK_KART.BackColor = Color.Crimson
            End If

            ' Set in both branches, so an unknown read leaves the default id here.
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
