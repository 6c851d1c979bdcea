' Shows one button per row of Dt as a seat grid and reports the choice through Sandalye after the
' form closes. The caller sets Dt (with AD and SANDALYE columns) and Baslik before showing the
' form, and Load shows the title and builds the grid. Sandalye ends as the clicked row's SANDALYE
' value, -100 after KAPAT or Escape, or -1 after OK.
Imports System.ComponentModel
Imports Extensions

Partial Public Class MasaSandalyeleri
    ''' <summary>
    ''' Stays -1 if the form closes another way, such as the window's close box.
    ''' </summary>
    Public Sandalye As Integer = -1
    Public Dt As DataTable
    Public Baslik As String
    Private Sub MeLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MASA_SANDALYE.Text = Baslik
        StartPosition = FormStartPosition.CenterParent
        KeyPreview = True
        SesVerEnt.GetInstance.SesVerDing()
        SandalyeleriListele()
    End Sub
    Private Sub SandalyeleriListele()
        ' Each failing step is skipped, and the last error is logged and cleared at the end.
        On Error Resume Next
        Dim nSandalye As Integer = Dt.Rows.Count
        ' The panel is hidden while it is rebuilt and shown again once all buttons are added.
        GRP.Visible = False
        GRP.Controls.Clear()
        GRP.ColumnStyles.Clear()
        GRP.RowStyles.Clear()
        GRP.Dock = DockStyle.Fill
        GRP.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The helper's result is split on "-" into a column count and a row count, and a missing
        ' or non-numeric part becomes 0.
        Dim Arr() As String = Split(Sabitler.EnBuyukOrtakBolen(nSandalye, False), "-")
        Dim Col As Integer = Sabitler.CInt_(Arr(0), 0)
        Dim Row As Integer = Sabitler.CInt_(Arr(1), 0)
        GRP.ColumnCount = Col
        For i As Integer = 1 To Col
            GRP.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0))
        Next
        GRP.RowCount = Row
        For i As Integer = 1 To Row
            GRP.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0))
        Next
        For i As Integer = 0 To Dt.Rows.Count - 1
            Dim b As New Button
            With b
                .FlatStyle = FlatStyle.Flat
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.BorderSize = 0
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                ' Shows AD when it is not empty, otherwise the seat number, while Tag always keeps
                ' SANDALYE for BtnClick.
                .Text = If(Dt.Rows(i)("AD").ToString.ExNotEmpty, Dt.Rows(i)("AD").ToString, Dt.Rows(i)("SANDALYE").ToString)
                .Tag = Dt.Rows(i)("SANDALYE")
                .TabStop = False
                .Margin = New Padding(0, 0, 1, 1)
                ' Labels of up to three characters get the larger font.
                .Font = If(.Text.Length <= 3, New Font("Segoe UI Semibold", 20, FontStyle.Bold), New Font("Segoe UI Semibold", 12, FontStyle.Bold))
            End With
            GRP.Controls.Add(b)
            ' Removing the handler before adding it keeps exactly one Click handler per button.
            RemoveHandler b.Click, AddressOf BtnClick
            AddHandler b.Click, AddressOf BtnClick
        Next
        GRP.Visible = True
        If Err.Number Then
            Sabitler.GetLog(GetType(MasaSandalyeleri).ToString()).WriteError(Err)
        End If
        Err.Clear()
    End Sub
    Private Sub BtnClick(ByVal sender As Object, ByVal e As EventArgs)
        ' A Tag that cannot be converted gives seat 0.
        Sandalye = Sabitler.CInt_((TryCast(sender, Button)).Tag, 0)
        Close()
    End Sub
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Sandalye = -100
        Close()
    End Sub
    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then KAPAT.PerformClick()
    End Sub

    Private Sub MasaSandalyeleri_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dt = Nothing
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Sandalye = -1
        Close()
    End Sub
End Class
