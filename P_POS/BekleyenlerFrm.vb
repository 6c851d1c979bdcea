Imports Newtonsoft.Json
Imports Extensions
''' <summary>
''' Loads the parked bills for this PC once, through the POS_BEKLEYENLER_ procedure, and keeps them
''' in liste. FisYerlestir turns any list of bills into a grid of buttons inside ANA_GRUPLAR, one
''' button per bill. Typing in txtArama filters the cached liste and passes the matches back to
''' FisYerlestir. A hash of the last rendered list lets that method skip rebuilding when the result
''' has not changed. Clicking a bill hands its Id to Pos_ekrani.BekleyenAl and closes the form.
''' </summary>
Partial Public Class BekleyenlerFrm
    ''' <summary>
    ''' Full result from Load; filtering builds new lists and never replaces this one.
    ''' </summary>
    Dim liste As List(Of BekleyenDto)
    ''' <summary>
    ''' MD5 of the last list that was rendered; it starts as Nothing, so the first non-empty list
    ''' always renders.
    ''' </summary>
    Dim oldListe As String
    Private Sub FK_BEKLEYNLER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sabitler.SetLocationTop(Me, 1)
        Me.Height = Sabitler.ScreenH - 1
        liste = DataDapper.GetList(Of BekleyenDto)("EXEC POS_BEKLEYENLER_ @PC_ID=" & Sabitler.PcId)
        FisYerlestir(liste)

    End Sub

    ''' <summary>
    ''' Serializes the list to JSON and hashes it, returning True only when the hash differs from
    ''' oldListe, and records the new hash.
    ''' </summary>
    Private Function Degistimi(bekleyenler As List(Of BekleyenDto)) As Boolean
        Dim yeniList As String = New JsonHelper().CreateMD5(JsonConvert.SerializeObject(bekleyenler))
        If yeniList = oldListe Then Return False
        oldListe = yeniList
        Return True
    End Function

    Private Sub FisYerlestir(bekleyenler As List(Of BekleyenDto))
        Try
            ' An empty list clears the buttons shown before.
            If (bekleyenler.ExNotEmptyList) Then
                If Not (Degistimi(bekleyenler)) Then Exit Sub

                Dim kayitSayisi = bekleyenler.Count
                ' EnBuyukOrtakBolen returns a "columns-rows" string; any part that will not parse
                ' becomes 0.
                Dim parcala As String() = Split(Sabitler.EnBuyukOrtakBolen(kayitSayisi, False), "-")
                Dim sutunSayisi = Sabitler.CInt_(parcala(0).ToString, 0)
                Dim satirSayisi = Sabitler.CInt_(parcala(1).ToString, 0)

                Dim table As New TableLayoutPanel() With {
                    .BackColor = Color.White,
                    .Dock = DockStyle.Fill,
                    .Margin = New Padding(0),
                    .Padding = New Padding(0),
                    .ColumnCount = sutunSayisi,
                    .TabStop = False
                }
                ' Each column and row gets the same percent weight, so the buttons share the space
                ' evenly.
                For i = 1 To sutunSayisi
                    table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                table.RowCount = satirSayisi

                For i = 1 To satirSayisi
                    table.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next

                GridTemizle()
                ANA_GRUPLAR.Controls.Add(table, 0, 0)
                For Each fis As BekleyenDto In bekleyenler
                    Dim btn As New Button()
                    With btn
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .FlatAppearance.BorderSize = 0
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        ' FisClick reads the bill Id back from here.
                        .Tag = fis.Id
                        .Margin = New Padding(0, 0, 1, 1)
                        .Padding = New Padding(0)
                        .TabStop = False
                    End With
                    ' Added without cell coordinates, so the table fills cells in the order of the
                    ' list.
                    table.Controls.Add(btn)
                    btn.Text = fis.Notu & vbNewLine & Sabitler.YuvarlaSatir(fis.Tutar)
                    btn.Text += vbNewLine & "Prs : " & fis.Personel.ToLower
                    Sabitler.ButonRenklendir(btn, Color.CornflowerBlue)

                    AddHandler btn.Click, AddressOf FisClick
                Next
            Else
                GridTemizle()
                oldListe = Nothing
            End If
        Catch ex As Exception
            Sabitler.GetLog("BekleyenlerFrm / FisYerlestir").WriteError(ex)
        End Try

    End Sub

    Private Sub GridTemizle()
        Dim eskiler(ANA_GRUPLAR.Controls.Count - 1) As Control
        ANA_GRUPLAR.Controls.CopyTo(eskiler, 0)
        ANA_GRUPLAR.Controls.Clear()
        For Each eski As Control In eskiler
            For Each c As Control In eski.Controls
                If TypeOf c Is Button AndAlso c.Font IsNot eski.Font Then c.Font.Dispose()
            Next
            eski.Dispose()
        Next
    End Sub

    Private Sub FisClick(sender As Object, e As EventArgs)
        ' While BekleyenAl runs, the disabled form ignores further taps.
        Me.Enabled = False
        Dim btn As Button = TryCast(sender, Button)
        ' A non-numeric Tag skips reopening the bill, but the form still closes.
        If IsNumeric(btn.Tag.ToString) Then
            Pos_ekrani.BekleyenAl(Sabitler.Clng_(btn.Tag.ToString, 0))
        End If
        Me.Enabled = True
        Me.Close()
    End Sub


    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.Close()
    End Sub

    Private Sub FK_BEKLEYNLER_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Catches Escape even when a child control has focus, because KeyPreview is set on the
        ' form.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub txtArama_TextChanged(sender As Object, e As EventArgs) Handles txtArama.TextChanged
        If (liste.ExEmptyList()) Then Exit Sub
        Dim aranan = txtArama.Text.ToLower.Trim
        Dim oldValue = txtArama.OldEditValue.ToString
        ' Clearing a box that had text restores the full list; otherwise the bills are filtered.
        ' Note and staff are lowered on both sides, but the amount is matched against Tutar's
        ' plain ToString, not the rounded text on the button.
        If oldValue.ExNotEmpty AndAlso aranan.ExEmpty Then
            FisYerlestir(liste)
        Else
            Dim bulunanlar As New List(Of BekleyenDto)
            For Each fis In liste
                If fis.Notu.ToLower.Contains(aranan) OrElse
                  fis.Tutar.ToString.Contains(aranan) OrElse
                  fis.Personel.ToLower.Contains(aranan) Then
                    bulunanlar.Add(fis)
                End If
            Next
            FisYerlestir(bulunanlar)
        End If
    End Sub

End Class
