Public Class FK_LokasyonSecimi
    ''' <summary>
    ''' Read by the caller after the form closes: a button click sets it to that location's ID,
    ''' Escape to LokasyonGiris, and a header click to 0; any other close leaves its last value.
    ''' </summary>
    Public SecilenLokasyon As Long
    ''' <summary>
    ''' Must be assigned before the form loads; if it is Nothing, the grid stays empty.
    ''' </summary>
    Public Lokasyonlar As List(Of PaketLokasyonInfo)
    ''' <summary>
    ''' Any location whose ID equals this value gets a crimson button instead of blue.
    ''' </summary>
    Public Aktiflokasyon As Long = 0

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Me.KeyPreview = True
        ' Up to 12 locations use the standard height; more, or a Nothing list, make the form fill
        ' the screen less a 50 pixel border.
        If Not IsNothing(Lokasyonlar) AndAlso Lokasyonlar.Count <= 12 Then
            SetLocationProductListTop(Me)
            Me.Height = AcilanFormHeight
        Else
            Me.Location = New Point(50, 50)
            Me.Height = ScreenH - 100
            Me.Width = ScreenW - 100
        End If
        LokasyonlariListele()
    End Sub

    Private Sub LokasyonlariListele()
        ' A failing step is skipped rather than aborting the build; the error is logged at the
        ' end.
        On Error Resume Next
        If IsNothing(Lokasyonlar) Then Exit Sub
        Dim _LokasyonAdet As Integer = Lokasyonlar.Count
        ' The grid is hidden while it is rebuilt, so it is never drawn half-filled.
        GRP.Visible = False
        GRP.Controls.Clear()
        GRP.ColumnStyles.Clear()
        GRP.RowStyles.Clear()
        GRP.Dock = DockStyle.Fill
        GRP.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The result is read as two dash-separated numbers, columns then rows; an unreadable part
        ' becomes 0.
        Dim outp() As String = Split(EnBuyukOrtakBolen(_LokasyonAdet, False), "-")
        Dim col As Integer = CInt_(outp(0), 0)
        Dim row As Integer = CInt_(outp(1), 0)
        GRP.ColumnCount = col
        For i As Integer = 1 To col
            GRP.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        GRP.RowCount = row
        For i As Integer = 1 To row
            GRP.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        For Each _info In Lokasyonlar
            Dim _Btn As New Button
            With _Btn
                .FlatStyle = FlatStyle.Flat
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.BorderSize = 0
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = _info.AD + vbNewLine + _info.ADRES + vbNewLine + _info.ILLICE
                ' The ID is kept here for Lokasyon_click to read back.
                .Tag = _info.ID
                If Aktiflokasyon = _info.ID Then .BackColor = Color.Crimson
                .Margin = New Padding(0, 0, 1, 1)
            End With
            GRP.Controls.Add(_Btn)
            RemoveHandler _Btn.Click, AddressOf Lokasyon_click
            AddHandler _Btn.Click, AddressOf Lokasyon_click
        Next
        GRP.Visible = True
        If Err.Number Then
            GetLog(GetType(FK_LokasyonSecimi).ToString).WriteError(Err)
        End If
        Err.Clear()
    End Sub
    Private Sub Lokasyon_click(sender As Object, e As EventArgs)
        ' A Tag that does not convert yields 0, the same as a header click.
        SecilenLokasyon = Clng_(TryCast(sender, Button).Tag, 0L)
        Me.Close()
    End Sub

    Private Sub FK_LokasyonSecimi_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            SecilenLokasyon = LokasyonGiris
            Me.Close()
        End If
    End Sub

    Private Sub LokasyonSecimi_Click(sender As Object, e As EventArgs) Handles LokasyonSecimi.Click
        SecilenLokasyon = 0
        Me.Close()
    End Sub
End Class
