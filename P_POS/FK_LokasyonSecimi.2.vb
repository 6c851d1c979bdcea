' Shows the caller's locations as a grid of equal-sized buttons and reports which one the user
' picked. The caller fills Lokasyonlar and optionally Aktiflokasyon before showing the form, then
' reads SecilenLokasyon after it closes. Load sizes the window and then builds the grid. Each
' button click, the Escape key and the LokasyonSecimi control set SecilenLokasyon and close the
' form.
Imports System.Windows.Forms

Public Class FK_LokasyonSecimi
    Public SecilenLokasyon As Long
    Public Lokasyonlar As List(Of PaketLokasyonInfo)
    Public Aktiflokasyon As Long = 0

    Private Sub Me_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Me.KeyPreview = True

        ' Up to 12 locations use the compact helper-driven placement. More locations get a window
        ' 50 pixels in from each screen edge.
        If IsNothing(Lokasyonlar) = False AndAlso Lokasyonlar.Count <= 12 Then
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
        ' Any failure below resumes at the next statement. A pending error is logged once at the
        ' end and then cleared.
        On Error Resume Next

        If IsNothing(Lokasyonlar) Then Exit Sub

        Dim LokasyonCount As Integer = Lokasyonlar.Count

        GRP.Visible = False
        GRP.Controls.Clear()
        GRP.ColumnStyles.Clear()
        GRP.RowStyles.Clear()

        GRP.Dock = DockStyle.Fill
        GRP.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' The result is a "columns-rows" string split on the dash. Either part that fails to parse
        ' becomes 0.
        Dim sutun As String = EnBuyukOrtakBolen(LokasyonCount, False)
        Dim kolonSayisi As Integer
        Dim satirSayisi As Integer

        Dim sutunGrup() As String
        sutunGrup = Split(sutun, "-")
        kolonSayisi = CInt_(sutunGrup(0), 0)
        satirSayisi = CInt_(sutunGrup(1), 0)
        GRP.ColumnCount = kolonSayisi

        For i As Integer = 1 To kolonSayisi
            ' Equal 100 percent styles make every column, and below every row, share the space
            ' evenly.
            GRP.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        GRP.RowCount = satirSayisi
        For i As Integer = 1 To satirSayisi
            GRP.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each ayr In Lokasyonlar
            Dim Button As New Windows.Forms.Button
            With Button
                .FlatStyle = Windows.Forms.FlatStyle.Flat
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.BorderSize = 0
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = ayr.AD & vbCrLf & ayr.ADRES & vbCrLf & ayr.ILLICE
                ' The location ID stored in Tag is what Lokasyon_click reads back.
                .Tag = ayr.ID

                If Aktiflokasyon = ayr.ID Then .BackColor = Color.Crimson

                .Margin = New Padding(0, 0, 1, 1)
            End With

            GRP.Controls.Add(Button)
            ' Removing before adding keeps exactly one click handler per button.
            RemoveHandler Button.Click, AddressOf Lokasyon_click
            AddHandler Button.Click, AddressOf Lokasyon_click
        Next

        GRP.Visible = True
        If Err.Number <> 0 Then
            GetLog(GetType(FK_LokasyonSecimi).ToString).WriteError(Err)
        End If
        Err.Clear()
    End Sub

    Private Sub Lokasyon_click(sender As Object, e As EventArgs)
        SecilenLokasyon = Clng_((TryCast(sender, Button)).Tag, 0)
        Me.Close()
    End Sub

    Private Sub FK_LokasyonSecimi_KeyDown(sender As Object,
                                               e As System.Windows.Forms.KeyEventArgs) _
                                        Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape reports LokasyonGiris rather than a clicked location.
            SecilenLokasyon = LokasyonGiris
            Me.Close()
        End If
    End Sub

    Private Sub LokasyonSecimi_Click(sender As Object, e As EventArgs) Handles LokasyonSecimi.Click
        ' Reports 0 instead of a location ID.
        SecilenLokasyon = 0
        Me.Close()
    End Sub
End Class
