' Edits the free-text note kept for one stock item in the ISTIHBARAT table, keyed by the public
' stok field, which must hold the item's ID before saving. Saving replaces the note, reloads the
' cached list through SabitleriDatadanOku and closes the form.
Imports Dapper
Imports DevExpress.Utils.MVVM
Imports Extensions
Imports ERP.Yazilim.Talimatlar
Partial Public Class StokIstihbaratDegis
    Public stok As Long

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Me.KeyPreview = True
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        Try
            ' Deleting first means an empty entry removes the note, and a non-empty one replaces
            ' it rather than adding a second row.
            DblLocal.SaveRow("DELETE FROM ISTIHBARAT WHERE ID=" & stok, True)
            If Value.Text.ExNotEmpty() Then
                ' Doubling single quotes keeps text such as O'Neil inside the SQL string literal.
                DblLocal.SaveRow("INSERT INTO ISTIHBARAT (ID,AD) VALUES (" & stok & ",'" & Value.Text.Replace("'", "''") & "')", True)
            End If
            SabitleriDatadanOku.IstihbaratliUrunleriAl()
            Me.Close()
        Finally
            Value.Focus()
            Value.SelectAll()
        End Try
    End Sub

    Private Sub Klavye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
        Value.Focus()
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the on-screen keyboard that the keyboard button may have launched.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Me.Close()
    End Sub


    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub

    Private Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then SEC.PerformClick()
    End Sub

    Private Sub Me_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Value.Focus()
    End Sub
End Class
