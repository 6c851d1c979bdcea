''' <summary>
''' Asks whether to print and returns the answer through DialogResult: OK from the print button, F4
''' or the design item, and Cancel from the close button or Escape. Load takes TopMost from the
''' caller and FormClosing gives it back. The design item also sets IsDizayn, so the caller can tell
''' design from a plain print.
''' </summary>
Partial Public Class YaziciSorFrm

    Public IsDizayn As Boolean = False

    Private Sub YAZICI_SOR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CallerManeger.GetInstance.TopMost(False)
        ' At 1024 pixels wide or less, the shared product-list placement is used; otherwise the
        ' form is centred by integer division, e.g. a 1920-wide screen and a 385-wide form give x
        ' = 767.
        If (Sabitler.ScreenW <= 1024) Then
            Sabitler.SetLocationProductListTop(Me)
        Else
            Me.Location = New Point(((Sabitler.ScreenW - Me.Width) \ 2), ((Sabitler.ScreenH - Me.Height) \ 2))
            Me.Padding = New Padding(3, 3, 3, 3)
        End If
        Me.TopMost = True
        WaitingMessage.BekleyiciMessageClose()

        ' Without report rights the design menu never opens, so IsDizayn stays False.
        If Sabitler.Yetki.Rapor = False Then
            Me.YazBtn.ContextMenuStrip = Nothing
        End If

        Sabitler.Dil.Change(Me, New ArrayList From {Me.DizaynMenu})
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub YAZ_Click(sender As Object, e As EventArgs) Handles YazBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub YAZICI_SOR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Kapat.PerformClick()
            Case Keys.F4
                Me.YazBtn.PerformClick()
        End Select
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        IsDizayn = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub YaziciSorFrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CallerManeger.GetInstance.TopMost(True)
    End Sub
End Class
