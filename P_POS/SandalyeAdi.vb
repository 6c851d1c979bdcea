' Saves a name for one Sandalye of a POS_GECICI record in POS_GECICI_SANDALYE. The caller sets
' PosGecici and Sandalye before showing the form, SEC writes the name, and every button closes the
' form, whose closing handler ends the on-screen keyboard.
Partial Public Class SandalyeAdi

    ''' <summary>
    ''' A value of zero or less makes SEC use Sabitler.PcId instead.
    ''' </summary>
    Public PosGecici As Long
    ''' <summary>
    ''' A value of zero or less makes SEC skip saving and just close.
    ''' </summary>
    Public Sandalye As Integer

    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
        AD.Focus()
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Close()
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        If Sandalye > 0 Then
            Dim _posGecici As Long = If(PosGecici > 0, PosGecici, Sabitler.PcId)
            ' Single quotes are doubled so the name stays inside the quoted SQL literal, e.g.
            ' O'Neil becomes O''Neil.
            Dim _ad As String = AD.Text.Trim.Replace("'", "''")
            ' Yields the existing row's ID, or 0 when none, so one value both picks insert versus
            ' update and keys the update.
            Dim cnt As Integer = Sabitler.DblLocal.GetInt("SELECT ID FROM POS_GECICI_SANDALYE WHERE POS_GECICI=" & _posGecici & " AND Sandalye=" & Sandalye)
            If cnt = 0 Then
                Sabitler.DblLocal.SaveRow("INSERT INTO POS_GECICI_SANDALYE (POS_GECICI,SANDALYE,AD) VALUES (" & _posGecici & "," & Sandalye & ",'" & _ad & "')", True)
            Else
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_SANDALYE SET AD='" & _ad & "' WHERE ID=" & cnt, True)
            End If
        End If
        Close()
    End Sub

    Private Sub SandalyeAdi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.SetLocationProductListTop(Me)
        Sabitler.Dil.Change(Me)
    End Sub

    Private Sub SandalyeAdi_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
