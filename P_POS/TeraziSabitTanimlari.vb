Imports Extensions

Partial Public Class TeraziSabitTanimlari
    ''' <summary>
    ''' Running total of the tapped weights; only the zero button resets it to 0.
    ''' </summary>
    Public Dara As Decimal = 0
    Private Sub TeraziSabitTanimlari_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Sayi.Mask("MASK_INT")
        Sabitler.SetLocationTop(Me, 1)
        Me.Height = Sabitler.ScreenH - 1
        Listele()
        araKaydet.Focus()
    End Sub
    Private Sub Listele()
        ' Using disposes the table afterwards. When it is Nothing or has no rows, the old buttons
        ' stay and only Panel.Visible is set.
        Using dt = Sabitler.DblLocal.GetDataTable("SELECT AD,KILO FROM POS_SABIT_DARA ORDER BY AD").Value
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                ' An extra empty row with KILO 0 is added after the ordered rows, so the red reset
                ' button is always the last cell.
                Dim dr = dt.NewRow
                dr("AD") = String.Empty
                dr("KILO") = 0
                dt.Rows.Add(dr)
                Dim SayacToplam As Integer = dt.Rows.Count
                ' The count includes the reset row, so 12 stored weights plus reset (13) widens
                ' the form.
                If (SayacToplam > 12) Then
                    Me.Width = Sabitler.ScreenW - 80
                End If
                Panel.Visible = False
                TemizlePanel() : Panel.ColumnStyles.Clear() : Panel.RowStyles.Clear()
                Panel.Dock = DockStyle.Fill : Panel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' The returned text is split on "-". The first part becomes the column count and
                ' the second part the row count.
                Dim gen_bol = Split(Sabitler.EnBuyukOrtakBolen(SayacToplam, False), "-")
                Dim sutun = Sabitler.CInt_(gen_bol(0), 0)
                Dim satir = Sabitler.CInt_(gen_bol(1), 0)
                Panel.ColumnCount = sutun
                For Funkey = 1 To sutun
                    Panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                Panel.RowCount = satir
                For Funkey = 1 To satir
                    Panel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next
                ' SrSt is the column and SrSy the row; SrSy starts at -1 because the first row
                ' start raises it to 0. Colours flip at each row start and swap on odd columns,
                ' giving a checkerboard. Row 0 begins white-on-black text reversed (white
                ' background), column 1 black, and row 1 begins black.
                Dim SrSt = 0, SrSy = -1, ArkaPlanRenk = Color.Black, YaziRenk = Color.White
                For Funkey = 0 To dt.Rows.Count - 1
                    Dim Btn = New Button
                    If Funkey Mod sutun = 0 Then
                        SrSt = 0
                        SrSy += 1
                        If ArkaPlanRenk = Color.Black Then
                            ArkaPlanRenk = Color.White
                            YaziRenk = Color.Black
                        Else
                            ArkaPlanRenk = Color.Black
                            YaziRenk = Color.White
                        End If
                    End If
                    With Btn
                        .TabStop = False : .Dock = DockStyle.Fill
                        .Visible = True
                        .FlatAppearance.MouseOverBackColor = Color.Goldenrod
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .FlatStyle = FlatStyle.Flat : .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        ' The raw KILO value travels on the button and is read back in BtnClick.
                        .Tag = dt.Rows(Funkey).Item(1)
                        .Margin = New Padding(0, 0, 1, 1)
                        ' A zero weight becomes the "0" reset button. The filter never hides it
                        ' because its text is exactly "0".
                        If Sabitler.CDec_(dt.Rows(Funkey).Item(1), 0) = 0 Then
                            .Text = 0.ToString
                            .BackColor = Color.Crimson
                            .Font = New Font("Segoe UI Semibold", 24, FontStyle.Bold)
                            .ForeColor = Color.White
                        Else
                            ' Name first, so the prefix filter matches on the name.
                            .Text = dt.Rows(Funkey).Item(0).ToString + vbNewLine + Sabitler.CDbl_(dt.Rows(Funkey).Item(1), 0).ToString
                            If SrSt Mod 2 = 0 Then
                                .BackColor = ArkaPlanRenk
                                .ForeColor = YaziRenk
                            Else
                                .BackColor = YaziRenk
                                .ForeColor = ArkaPlanRenk
                            End If
                            .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)

                        End If
                        Panel.Controls.Add(Btn, SrSt, SrSy) : SrSt += 1
                        ' Each button is new, and removing first keeps one handler per button.
                        RemoveHandler .Click, AddressOf BtnClick
                        AddHandler .Click, AddressOf BtnClick
                    End With
                Next
            End If
            Panel.Visible = True
        End Using
    End Sub

    Private Sub TemizlePanel()
        For i = Panel.Controls.Count - 1 To 0 Step -1
            Dim Ctl = Panel.Controls(i)
            Dim F = Ctl.Font
            Ctl.Dispose()
            If F IsNot Panel.Font Then F.Dispose()
        Next
        Panel.Controls.Clear()
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' An unreadable Tag counts as 0 and so resets. For example, taps of 0.5 and 1.2 give Dara
        ' 1.7 on OK.
        Dim DaraFiyat As Decimal = Sabitler.CDec_(sender.Tag, 0D)
        If DaraFiyat <> 0 Then
            Dara += DaraFiyat
            OK.Text = Dara.ToString()
        Else
            Dara = 0
            OK.Text = String.Empty
        End If

    End Sub
    Private Sub TeraziSabitTanimlari_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        ' Keeps typing going to the filter box whenever the form is reactivated.
        araKaydet.Focus()
    End Sub

    Private Sub AraKaydet_TextChanged(sender As Object, e As EventArgs) Handles araKaydet.TextChanged
        If araKaydet.Text.ExEmpty Then
            For Each Button As Button In Panel.Controls
                Button.Visible = True
            Next
        Else
            Dim Filtre = araKaydet.Text.ToString.ToUpper
            ' Command text starting with "@" leaves the grid as it is.
            If Not Filtre.StartsWith("@") Then
                For Each Button As Button In Panel.Controls
                    If Button.Text.ToUpper.ToString.StartsWith(Filtre) Then
                        Button.Visible = True
                    Else
                        If Not Button.Text.ToString = 0.ToString Then
                            Button.Visible = False
                        End If

                    End If
                Next

            End If

        End If
    End Sub

    Private Sub AraKaydet_KeyDown(sender As Object, e As KeyEventArgs) Handles araKaydet.KeyDown
        If e.KeyCode = Keys.Enter Then
            If araKaydet.Text.StartsWith("@") Then
                Try
                    ' Appending "@@" guarantees Deger(2) exists. "@kasa@1,5" becomes "", "KASA",
                    ' "1,5", "", "". Because of ToUpper, names are stored in upper case.
                    Dim Deger = Split((araKaydet.Text + "@@").ToUpper(), "@")
                    Dim Kilo As Decimal = Sabitler.CDec_(Sabitler.VirgulToNokta(Deger(2)), 0D)
                    Dim Ad As String = Deger(1).Trim
                    ' Add needs a non-blank name and a positive weight. A weight of 0 or text that
                    ' does not convert falls through to the delete check.
                    If (Not String.IsNullOrWhiteSpace(Ad)) AndAlso (Kilo > 0D) Then
                        ' The ID comes from the table's sequence, quotes in the name are doubled,
                        ' and the weight is written with the invariant culture so it keeps a "."
                        ' separator.
                        Sabitler.DblLocal.SaveRow("INSERT INTO POS_SABIT_DARA(ID,AD,KILO)VALUES(" + Sabitler.DblLocal.GetSequncesNotSqlTransaction("POS_SABIT_DARA").ToString + ",'" + Ad.Replace("'", "''") + "'," + Kilo.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")", True)
                        araKaydet.Text = String.Empty
                        TemizlePanel()
                        Listele()
                    ElseIf (Not String.IsNullOrWhiteSpace(Ad)) AndAlso Deger(2).Trim.ToUpper = "DEL" Then
                        ' Deletes every row with that name; the grid is rebuilt only when SaveRow
                        ' reports success.
                        If Sabitler.DblLocal.SaveRow("DELETE FROM POS_SABIT_DARA WHERE AD='" + Ad.Replace("'", "''") + "'", True) Then
                            araKaydet.Text = String.Empty
                            TemizlePanel()
                            Listele()
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            End If

        End If
    End Sub

    Private Sub POS_SABIT_DARA_Click(sender As Object, e As EventArgs) Handles POS_SABIT_DARA.Click
        Me.Close()
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Me.Close()
    End Sub
End Class
