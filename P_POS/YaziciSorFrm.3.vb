''' <summary>
''' Asks the user whether to print, closing with OK from the print button or F4 and with Cancel from
''' the close button or Escape. The design menu item also closes with OK but first sets Dizaynmi, so
''' a caller tells design from print by reading that field after the dialog returns.
''' </summary>
Public Class YaziciSorFrm
    Public Dizaynmi As Boolean = False
    Private Sub YAZICI_SOR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Screens 1024 pixels wide or narrower use the shared placement helper, while wider
        ' screens center the form using integer division.
        If Sabitler.ScreenW <= 1024 Then
            Sabitler.SetLocation(Me)
        Else
            Me.Location = New Drawing.Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
            Me.Padding = New Padding(3, 3, 3, 3)
        End If

        Me.TopMost = True
        SplashScreenManagerr.CloseSplashScreen()
        ' Without report permission, the print button's context menu is detached.
        If Not Sabitler.Yetki.Rapor Then YazBtn.ContextMenuStrip = Nothing
        Sabitler.Dil.Change(Me, New ArrayList From {DizaynMenu}, Nothing)
    End Sub
    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub YAZ_Click(sender As Object, e As EventArgs) Handles YazBtn.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub YAZICI_SOR_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' Shortcuts go through PerformClick so they reuse the buttons' DialogResult handlers.
            Case Keys.Escape : Kapat.PerformClick()
            Case Keys.F4 : YazBtn.PerformClick()
        End Select
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        Dizaynmi = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
