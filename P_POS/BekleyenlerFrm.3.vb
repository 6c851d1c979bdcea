''' <summary>
''' Sizes the form to the screen height and lets the user pick a pending entry; the clicked button's
''' numeric Tag goes to Pos_ekrani.BekleyenAl before the form closes, while KAPAT or Escape close it
''' without passing anything.
''' </summary>
Public Class BekleyenlerFrm
    Private Sub FK_BEKLEYNLER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        FisYerlestir()

    End Sub
    Private Sub FisClick(sender As Object, e As EventArgs)
        ' The form is disabled during the hand-over so a second click can't fire; a non-numeric
        ' Tag skips BekleyenAl and just closes.
        Me.Enabled = False
        Dim myBt As Button = TryCast(sender, Button)
        If IsNumeric(myBt.Tag.ToString()) Then
            Pos_ekrani.BekleyenAl(Clng_(myBt.Tag.ToString, 0))
        End If
        Me.Enabled = True
        Me.Close()
    End Sub
    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.Close()
    End Sub

    Private Sub FK_BEKLEYNLER_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
