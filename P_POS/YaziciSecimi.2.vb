' Builds a full-screen panel of buttons, one per installed printer, so the user can choose a
' printer by clicking. A click stores that printer's name in SecilenYazici and closes the form.
' The YAZDIRMA button closes the form with an empty name instead. The caller reads SecilenYazici
' after the form closes, and no DialogResult is set on either path.
Imports System.Drawing.Printing

Public Class YaziciSecimi
#Region "Degiskenler"
    ''' <summary>
    ''' Defaults to the first installed printer, or an empty string when none is installed.
    ''' </summary>
    Public SecilenYazici As String = If(Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, Drawing.Printing.PrinterSettings.InstalledPrinters.Item(0).ToString, String.Empty)
#End Region

#Region "Eventler"
    Private Sub YaziciSecimi_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Pos_ekrani.Visible = True AndAlso Pos_ekrani.Enabled = False Then Pos_ekrani.Enabled = True
        WaitingMessage.BekleyiciMessageClose()

        BIR_YAZICI_SECINIZ.Text = Sabitler.Dil.Cevir("BIR_YAZICI_SECINIZ", False)
        Me.TopMost = True
        ' Centres the form using the screen size stored in Sabitler, with integer division for
        ' pixel positions.
        Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        Listele()
    End Sub
#End Region

#Region "Sub/Fonksiyon"
    Private Sub Listele()
        Dim YaziciSayisi As Integer = Drawing.Printing.PrinterSettings.InstalledPrinters.Count
        ' The panel is hidden while it is cleared and refilled, and shown again at the end, so the
        ' new layout appears in one step.
        Yazicilar.Visible = False
        Yazicilar.Controls.Clear()
        Yazicilar.ColumnStyles.Clear()
        Yazicilar.RowStyles.Clear()

        Yazicilar.Dock = DockStyle.Fill
        Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        Dim RowColumnSayisi() As String
        ' The helper returns two numbers joined by "-". The first number sets the column count and
        ' the second sets the row count, even though the variable names say the opposite.
        RowColumnSayisi = Split(Sabitler.EnBuyukOrtakBolen(YaziciSayisi, False), "-")
        Dim RowSayisi As Integer = Sabitler.CInt_(RowColumnSayisi(0), 0)
        Dim ColumnSayisi As Integer = Sabitler.CInt_(RowColumnSayisi(1), 0)

        Yazicilar.ColumnCount = RowSayisi
        For i As Integer = 1 To RowSayisi
            Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        Yazicilar.RowCount = ColumnSayisi
        For i As Integer = 1 To ColumnSayisi
            Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        For Each Yazici In Drawing.Printing.PrinterSettings.InstalledPrinters
            Dim btn As New Button
            With btn
                .Dock = DockStyle.Fill
                .Visible = True
                .BackColor = Color.DodgerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .FlatStyle = FlatStyle.Flat
                .Text = Yazici.ToString
                ' Printer names shorter than four characters get a larger font than longer names.
                If .Text.Length < 4 Then
                    .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                Else
                    .Font = New Font("Segoe UI Semibold", 11, FontStyle.Bold)
                End If
                ' The Tag keeps the printer name so that BtnClick can read it from the clicked
                ' button.
                .Tag = Yazici.ToString
                .Margin = New Padding(0, 0, 1, 1)
            End With
            Yazicilar.Controls.Add(btn)
            ' Removing the handler before adding it guarantees that the button has exactly one
            ' Click handler.
            RemoveHandler btn.Click, AddressOf BtnClick
            AddHandler btn.Click, AddressOf BtnClick
        Next
        Yazicilar.Visible = True
    End Sub
    Private Sub BtnClick(sender As Object, e As EventArgs)
        Dim gelen As Button = TryCast(sender, Button)
        SecilenYazici = gelen.Tag.ToString
        Me.Close()
    End Sub
#End Region

    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' An empty name tells the caller that no printer was chosen.
        SecilenYazici = String.Empty
        Me.Close()
    End Sub
End Class
