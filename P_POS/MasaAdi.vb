' A dialog for renaming one table, the POS_MASA row whose ID is MasaId, with an option to open it
' afterwards. The caller sets MasaId and MasaDolumu before showing the form. Both save buttons
' write the trimmed name through KaydetMasaAdi. The DialogResult is OK only when the table should
' also be opened. Closing the form by any route shuts the on-screen keyboard.
Imports Extensions
Partial Public Class MasaAdi
    Public MasaId As Long
    Public MasaDolumu As Boolean
    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        AD.Focus()
    End Sub

    Private Sub SADECE_ISIM_DEGIS_Click(sender As Object, e As EventArgs) Handles SADECE_ISIM_DEGIS.Click
        KaydetMasaAdi()
        ' Returns Cancel even after saving, so the caller can tell a rename-only close from the OK
        ' path.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles ISMI_DEGIS_MASAYI_AC.Click
        If Not String.IsNullOrWhiteSpace(AD.Text) Then
            KaydetMasaAdi()
            Me.DialogResult = DialogResult.OK
        Else
            ' A blank or whitespace-only name keeps the dialog open and shows a two-second message
            ' instead of saving.
            Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "AD", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub
    Private Sub SandalyeAdi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Rename-only is offered only when the caller marked the table as occupied.
        If Not MasaDolumu Then
            SADECE_ISIM_DEGIS.Enabled = False
        Else
            SADECE_ISIM_DEGIS.Enabled = True
        End If
        Dil.Change(Me)
    End Sub

    Private Sub MasaAdi_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub KaydetMasaAdi()
        Dim _ad As String = AD.Text.Trim
        If _ad.ExNotEmpty Then
            ' Single quotes are doubled so the name stays inside the SQL string literal. A trimmed
            ' empty name skips the update.
            DblLocal.SaveRow("UPDATE POS_MASA SET AD ='" & _ad.Replace("'", "''") & "' WHERE ID=" & MasaId, True)
        End If
    End Sub

End Class
