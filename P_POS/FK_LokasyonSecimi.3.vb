' Shows a location-picking dialog and returns the choice in Id. On load, a Dt of 12 rows or fewer
' keeps the standard position and AcilanFormHeight; more rows fill the screen less 50 pixels at
' each edge. A button click stores its Tag, via Clng_ with fallback 0, while Escape stores
' Lokasyon.
Partial Public Class FK_LokasyonSecimi
    Public Id As Long
    Public Dt As DataTable
    Public Aktiflokasyon As Long = 0

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Me.KeyPreview = True
        If Not IsNothing(Dt) AndAlso Dt.Rows.Count <= 12 Then
            SetLocation(Me)
            Me.Height = AcilanFormHeight
        Else
            Me.Location = New Point(50, 50)
            Me.Height = ScreenH - 100
            Me.Width = ScreenW - 100
        End If
        LokasyonlariListele()
    End Sub
    Private Sub Not_click(sender As Object, e As EventArgs)
        Id = Clng_((DirectCast(sender, Button).Tag), 0)
        Me.Close()
    End Sub
    Private Sub FK_LokasyonSecimi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Id = Lokasyon
            Me.Close()
        End If
    End Sub
End Class
