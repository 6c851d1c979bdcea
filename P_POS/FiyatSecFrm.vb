Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.Windows.Forms

Partial Public Class FiyatSecFrm
    Private Sub cariSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call SetLocationProductListTop(Me)
        Me.Height = ScreenH - AcilanFormTop

        Call Dil.Change(Me)

        Call fiyatlari_listele()
    End Sub

    Private Sub fiyatlari_listele()
        On Error GoTo Hata
        Dim dt As DataTable
        Dim toplamkayit As Integer, reminder, ikiBölümBöl() As String
        Dim H, W As Integer

        dt = DblLocal.GetDataTableWithCache(New QueryParameter With {.Sql = "EXEC POS_FIYAT_SEC", .GetCache = True, .SetCache = True}).Value

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

            toplamkayit = dt.Rows.Count

            ' The panel stays hidden while it is rebuilt, and all earlier buttons, column styles
            ' and row styles are cleared so each run starts from an empty grid.
            ugrp.Visible = False
            ugrp.Controls.Clear()
            ugrp.ColumnStyles.Clear()
            ugrp.RowStyles.Clear()
            ugrp.Dock = DockStyle.Fill
            ugrp.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

            ' The result is read as "H-W": the first part becomes the column count, the second the
            ' row count.
            reminder = EnBuyukOrtakBolen(toplamkayit, False)

            ikiBölümBöl = Split(reminder, "-")

            ' If the split result has fewer than two parts, reading the second part raises an
            ' error and control jumps to Hata.
            H = CInt_(ikiBölümBöl(0), 0)
            W = CInt_(ikiBölümBöl(1), 0)

            ' Every column and row gets the same 100 percent, so they share the panel's space
            ' equally.
            ugrp.ColumnCount = H
            For index = 1 To H
                ugrp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next

            ugrp.RowCount = W
            For index = 1 To W
                ugrp.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next


            ' Each row of the result becomes one button, and buttons fill the table cells in the
            ' order they are added.
            For Index = 0 To dt.Rows.Count - 1
                Dim btn As Button = New Button
                With btn
                    .FlatStyle = FlatStyle.Flat
                    .ForeColor = Color.White
                    .BackColor = Color.CornflowerBlue
                    .FlatAppearance.BorderSize = 0
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                    .Text = dt.Rows(Index).Item(1).ToString
                    ' Column 0 goes into Tag and is read back as the price list id on click;
                    ' column 1 is the label.
                    .Tag = dt.Rows(Index).Item(0)
                    .Margin = New Padding(0, 0, 1, 1)
                End With

                ugrp.Controls.Add(btn)
                ' Removing first keeps at most one Click handler per button.
                RemoveHandler btn.Click, AddressOf Not_click
                AddHandler btn.Click, AddressOf Not_click
            Next
        End If

        ' Reached whether or not any rows came back, so the panel is shown again even when it is
        ' left empty.
        ugrp.Visible = True


        ' Exit Sub keeps the normal path from running into the error handler below.
        Err.Clear()
        Exit Sub

Hata:
        ' Any runtime error while listing lands here; the panel is made visible again and the
        ' error text is shown under the form's title.
        ugrp.Visible = True
        MessageBox.Show(Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Err.Clear()

    End Sub


    ''' <summary>
    ''' All price buttons share this handler; it passes the chosen id and label to Pos_ekrani before
    ''' closing.
    ''' </summary>
    Private Sub Not_click(sender As Object, e As EventArgs)

        Dim btn As Button = TryCast(sender, Button)
        ' A Tag that does not convert gives id 0.
        Pos_ekrani.GeciciFiyatId = Clng_(btn.Tag, 0)
        Pos_ekrani.FIYAT_SEC.Text = btn.Text
        Me.Close()
    End Sub

    Private Sub Fiyat_sec_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form without changing the selected price id or label.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
