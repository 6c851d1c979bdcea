Partial Public Class EtiketAd
    Public PosGecici As Long
    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        ' AD is refocused after launching the keyboard so its keystrokes land in the name box.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        AD.Focus()
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Cancel and confirm both just close the form and differ only in that cancel empties
        ' AD.Text first.
        AD.Text = ""
        Me.Close()
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        Me.Close()
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetLocationProductListTop(Me)
        Dil.Change(Me)
    End Sub

    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, whether through the buttons or otherwise.
        ProgramKapat("osk")
    End Sub
End Class
