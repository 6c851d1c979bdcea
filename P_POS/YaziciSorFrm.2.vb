''' <summary>
''' Modal dialog that returns OK through YazBtn, F4 or DIZAYN, and Cancel through Kapat or Escape,
''' with IsDizayn telling the caller which OK path was taken; while it is open, the CallerManeger
''' instance's TopMost is switched off, and it is switched back on when the form closes.
''' </summary>
Public Class YaziciSorFrm
    ''' <summary>
    ''' Stays False unless DIZAYN was clicked, so the caller can read it after an OK result.
    ''' </summary>
    Public IsDizayn As Boolean = False
    Private Sub YAZICI_SOR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CallerManeger.GetInstance.TopMost(False)
        ' Screens up to 1024 wide use the shared placement; wider ones center the form with
        ' integer division.
        If Sabitler.ScreenW <= 1024 Then
            Sabitler.SetLocationProductListTop(Me)
        Else
            Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
            Me.Padding = New Padding(3, 3, 3, 3)
        End If

        Me.TopMost = True
        Call WaitingMessage.BekleyiciMessageClose()

        ' Users without Rapor permission lose YazBtn's context menu.
        If Sabitler.Yetki.Rapor = False Then
            YazBtn.ContextMenuStrip = Nothing
        End If

        Sabitler.Dil.Change(Me, New ArrayList From {DizaynMenu})
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub YAZ_Click(sender As Object, e As EventArgs) Handles YazBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub YAZICI_SOR_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F4
                YazBtn.PerformClick()
            Case Keys.Escape
                Kapat.PerformClick()
        End Select
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        IsDizayn = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub YaziciSorFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CallerManeger.GetInstance.TopMost(True)
    End Sub
End Class
