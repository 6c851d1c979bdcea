''' <summary>
''' Dialog that renames a table row in POS_MASA, identified by MasaId, using the name typed into AD.
''' Rename-and-open requires a non-empty name, saves it and returns OK. Rename-only saves and
''' returns Cancel, and it is enabled only when MasaDolumu is True. VAZGEC returns Cancel without
''' saving. Callers set MasaId and MasaDolumu before showing the dialog.
''' </summary>
Public Class MasaAdi
    Public MasaId As Long
    Public MasaDolumu As Boolean
    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " + Me.Name)
        AD.Focus()
    End Sub

    Private Sub SADECE_ISIM_DEGIS_Click(sender As Object, e As EventArgs) Handles SADECE_ISIM_DEGIS.Click
        KaydetMasaAdi()
        ' Cancel is returned even after saving, which lets the caller tell a rename-only from a
        ' rename-and-open.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles ISMI_DEGIS_MASAYI_AC.Click
        Select Case AD.Text.Trim
            Case ""
                ' An empty or whitespace-only name shows a message, and DialogResult stays unset,
                ' so the dialog remains open.
                Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "AD", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Case Else
                KaydetMasaAdi()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Select
    End Sub
    Private Sub SandalyeAdi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Rename-only is offered just when MasaDolumu is True.
        If MasaDolumu = False Then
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
        Select Case AD.Text.Trim
            ' An empty name saves nothing, so rename-only can close the dialog without touching
            ' the row.
            Case String.Empty

            Case Else
                ' Doubling single quotes keeps a name that contains an apostrophe inside the SQL
                ' string literal.
                DblLocal.SaveRow("UPDATE POS_MASA SET AD ='" & AD.Text.Trim.Replace("'", "''") & "' WHERE ID=" & MasaId, True)
        End Select
    End Sub
End Class
