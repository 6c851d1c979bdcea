''' <summary>
''' Small form whose result is the text left in AD when it closes. VAZGEC clears AD first so the
''' caller reads an empty value, while SEC closes with the text kept. The keyboard button opens the
''' on-screen keyboard, and closing the form always shuts that keyboard down.
''' </summary>
Public Class EtiketAd
    Public PosGecici As Long

    Private Sub Klavye_Click(sender As Object, e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        AD.Focus()
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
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
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
