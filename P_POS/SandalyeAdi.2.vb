''' <summary>
''' Dialog that saves the text typed in AD to POS_GECICI_SANDALYE for the Sandalye and PosGecici
''' values the caller sets before showing it.
''' </summary>
Public Class SandalyeAdi
    Public PosGecici As Long
    Public Sandalye As Integer

    Private Sub Klavye_Click(sender As System.Object, e As System.EventArgs) Handles klavye.Click
        Call KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        AD.Focus()
    End Sub

    Private Sub VAZGEC_Click(sender As System.Object, e As System.EventArgs) Handles VAZGEC.Click
        Me.Close()
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        If Sandalye > 0 Then
            ' A PosGecici of zero or less falls back to PcId, and doubling single quotes keeps the
            ' name inside the SQL literal.
            DblLocal.SaveRow("INSERT INTO POS_GECICI_SANDALYE (POS_GECICI,SANDALYE,AD) VALUES (" & If(PosGecici > 0, PosGecici, PcId) & "," & Sandalye & ",'" & AD.Text.Trim.Replace("'", "''") & "')", True)
        End If
        Me.Close()
    End Sub

    Private Sub SandalyeAdi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLocation(Me)
        Dil.Change(Me)
    End Sub

    Private Sub SandalyeAdi_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the osk on-screen keyboard that the klavye button may have opened.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
