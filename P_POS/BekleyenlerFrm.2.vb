Imports Extensions

Public Class BekleyenlerFrm
    Private liste As List(Of BekleyenDto)
    Private oldListe As String
    Private Sub FK_BEKLEYNLER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        liste = DataDapper.GetList(Of BekleyenDto)("EXEC POS_BEKLEYENLER_ @PC_ID=" & PcId)
        FisYerlestir(liste)
    End Sub
    Private Function Degistimi(bekleyenler As List(Of BekleyenDto)) As Boolean
        Dim helper As New JsonHelper
        ' The list is hashed as JSON so the button grid is only rebuilt when the content differs
        ' from the last one drawn. On the first call oldListe is Nothing, so any list counts as
        ' changed.
        Dim createMD5 As String = helper.CreateMD5(Newtonsoft.Json.JsonConvert.SerializeObject(bekleyenler))
        If createMD5 = oldListe Then Return False
        oldListe = createMD5
        Return True
    End Function
    Private Sub FisYerlestir(ByVal bekleyenler As List(Of BekleyenDto))
        Try
            If ExNotEmptyList(Of BekleyenDto)(bekleyenler) = False Then
                GridTemizle()
                oldListe = Nothing
                Return
            End If
            If Not Degistimi(bekleyenler) Then Return
            ' The helper's text is split on "-": the first part is the column count and the second
            ' the row count. A part that does not parse gives 0.
            Dim str = Split(EnBuyukOrtakBolen(bekleyenler.Count, False), "-")
            Dim sutunSayisi As Integer = CInt_(str(0).ToString, 0)
            Dim satirSayisi As Integer = CInt_(str(1).ToString, 0)

            Dim tbl As New TableLayoutPanel With {
                    .BackColor = Color.White,
                    .Dock = DockStyle.Fill,
                    .Margin = New Padding(0),
                    .Padding = New Padding(0),
                    .ColumnCount = sutunSayisi,
                    .TabStop = False
                }
            For i As Integer = 1 To sutunSayisi
                tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next
            tbl.RowCount = satirSayisi
            For i As Integer = 1 To satirSayisi
                tbl.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            GridTemizle()
            ANA_GRUPLAR.Controls.Add(tbl, 0, 0)
            For Each row As BekleyenDto In bekleyenler
                Dim btn As New Button
                With btn
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .FlatAppearance.BorderSize = 0
                    .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    ' FisClick reads the ticket Id back from Tag, so Tag must stay numeric.
                    .Tag = row.Id
                    .Margin = New Padding(0, 0, 1, 1)
                    .Padding = New Padding(0)
                    .TabStop = False
                End With
                tbl.Controls.Add(btn)
                btn.Text = row.Notu & vbNewLine & YuvarlaSatir(row.Tutar)
                btn.Text &= vbNewLine & "Prs : " & row.Personel.ToLower
                ButonRenklendir(btn, Color.CornflowerBlue)
                AddHandler btn.Click, AddressOf FisClick
            Next
        Catch ex As Exception
            GetLog("BekleyenlerFrm / FisYerlestir").WriteError(ex)
        End Try
    End Sub
    Private Sub GridTemizle()
        Dim eskiler(ANA_GRUPLAR.Controls.Count - 1) As Control
        ANA_GRUPLAR.Controls.CopyTo(eskiler, 0)
        ANA_GRUPLAR.Controls.Clear()
        For Each eski As Control In eskiler
            Dim fontlar As New List(Of Font)
            For Each alt As Control In eski.Controls
                If TypeOf alt Is Button Then fontlar.Add(alt.Font)
            Next
            eski.Dispose()
            For Each f As Font In fontlar
                f.Dispose()
            Next
        Next
    End Sub
    Private Sub FisClick(sender As Object, e As EventArgs)
        ' The form is disabled while the ticket is reopened so that a second tap cannot start
        ' another load.
        Me.Enabled = False
        Dim btn As Button = TryCast(sender, Button)
        If IsNumeric(btn.Tag.ToString) Then Pos_ekrani.BekleyenAl(Clng_(btn.Tag.ToString, 0L))
        Me.Enabled = True
        Me.Close()
    End Sub
    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.Close()
    End Sub
    Private Sub FK_BEKLEYNLER_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub txtArama_TextChanged(sender As Object, e As EventArgs) Handles txtArama.TextChanged
        If ExEmptyList(Of BekleyenDto)(liste) Then Return
        Dim aranan As String = txtArama.Text.ToLower.Trim
        ' Clearing a box that held text redraws the full list loaded at startup.
        If ExNotEmpty(txtArama.OldEditValue.ToString) AndAlso ExEmpty(aranan) Then
            FisYerlestir(liste)
            Return
        End If
        Dim tmpListe As New List(Of BekleyenDto)
        For Each row As BekleyenDto In liste
            ' The search text is lowercased and trimmed. The note and staff name are lowercased
            ' too, and the amount is matched as plain text.
            If Not (row.Notu.ToLower.Contains(aranan) OrElse row.Tutar.ToString.Contains(aranan) OrElse row.Personel.ToLower.Contains(aranan)) Then Continue For
            tmpListe.Add(row)
        Next
        FisYerlestir(tmpListe)
    End Sub
End Class
