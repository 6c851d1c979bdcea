' Dialog for choosing a staff member. Dt must be assigned before the form loads, because its row
' count decides the window size. A button click stores the button's Tag as Id and its text as Ad,
' then closes. Cancel or Escape sets Id to 0, so callers read Id and Ad after the dialog closes.
Partial Public Class PersonelSecimiFrm
    Public Dt As DataTable

    Public Property Id As Long
        Get
            Return _id
        End Get
        Private Set(value As Long)
            _id = value
        End Set
    End Property

    Public Property Ad As String
        Get
            Return _ad
        End Get
        Private Set(value As String)
            _ad = value
        End Set
    End Property

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles Me.Load
        Dil.Change(Me)
        ' Up to 12 rows keep the normal size, and more rows stretch the form to the screen less a
        ' 50-pixel margin on each side.
        If Dt.Rows.Count <= 12 Then
            If IsCenter Then
                StartPosition = FormStartPosition.CenterParent
            Else
                SetLocation(Me)
                Height = AcilanFormHeight
            End If
        Else
            Location = New Point(50, 50)
            Height = ScreenH - 100
            Width = ScreenW - 100
        End If

        SesVer("ding.wav")
        Garsonlari_listele()
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' Expects sender to be a Button whose Tag holds the staff id.
        Id = Clng_(btn.Tag, 0L)
        Ad = btn.Text
        Me.Close()
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Ad = Dil.Cevir("PERSONEL", False)
        Id = 0
        Me.Close()
    End Sub

    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            KAPAT.PerformClick()
        End If
    End Sub

    Private Sub PersonelSecimiFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Clears IsCenter so the next opening is not centred unless a caller sets it again.
        IsCenter = False
    End Sub
End Class
