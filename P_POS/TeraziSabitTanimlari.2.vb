' Shows the fixed tare weights stored in POS_SABIT_DARA as a grid of buttons and adds the weights
' of clicked buttons into the public Dara field. Listele rebuilds the grid from the local
' database. It appends a blank zero-weight row, which becomes a red "0" reset button. The search
' box hides buttons whose text does not start with the typed prefix. Entering "@name@kilo" and
' pressing Enter inserts a row, and "@name@DEL" deletes rows with that name; after either, the old
' buttons are disposed and Listele runs again.
Imports DevExpress.Utils
Imports Extensions

Public Class TeraziSabitTanimlari
    ''' <summary>
    ''' Running tare total. A nonzero button click adds its weight, and the zero button resets the
    ''' total to 0.
    ''' </summary>
    Public Dara As Decimal = 0

 

    Private Sub TeraziSabitTanimlari_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Sayi.Mask("MASK_INT")
        SetLocationTop(Me, 1)
        Me.Height = ScreenH - 1
        Listele()

        araKaydet.Focus()

    End Sub

    Private Sub Listele()

        ' If the query gives no table or no rows, no buttons are built and the panel is only made
        ' visible again.
        Using dataTable = DblLocal.GetDataTable("SELECT AD,KILO FROM POS_SABIT_DARA ORDER BY AD").Value

            If Not IsNothing(dataTable) AndAlso dataTable.Rows.Count > 0 Then
                ' The appended blank row is counted in say, so 11 stored weights give 12 buttons,
                ' with the reset button last.
                Dim row As DataRow = dataTable.NewRow
                row("AD") = String.Empty
                row("KILO") = 0
                dataTable.Rows.Add(row)

                Dim say As Integer = dataTable.Rows.Count()
                If say > 12 Then
                    Me.Width = ScreenW - 80
                End If


                Panel.Visible = False
                ButonlariTemizle()
                Panel.Controls.Clear()
                Panel.ColumnStyles.Clear()
                Panel.RowStyles.Clear()
                Panel.Dock = DockStyle.Fill

                Panel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' The returned string is split on "-": the first part is the column count and the
                ' second the row count, and a part that does not convert becomes 0.
                Dim bolen As String = EnBuyukOrtakBolen(say, False)
                Dim BB() As String = Split(bolen, "-")
                Dim kolon As Integer = CInt_(BB(0), 0)
                Dim satir As Integer = CInt_(BB(1), 0)


                Panel.ColumnCount = kolon
                For I As Integer = 1 To kolon
                    Panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next I


                Panel.RowCount = satir
                For I As Integer = 1 To satir
                    Panel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next I


                Dim Kolon_index As Integer = 0
                Dim Satir_index As Integer = -1

                Dim Renk As Color = Color.Black
                Dim Yazi As Color = Color.White

                ' The colour pair flips at the start of each row, and within a row the colours
                ' swap on odd columns, which gives a checkerboard. The first flip turns Renk
                ' white, so row 0 column 0 is white on black text, column 1 is black, and row 1
                ' column 0 is black.
                For I As Integer = 0 To dataTable.Rows.Count - 1
                    Dim Btn As New Button
                    If I Mod kolon = 0 Then
                        Kolon_index = 0
                        Satir_index += 1
                        If Renk = Color.Black Then
                            Renk = Color.White
                            Yazi = Color.Black
                        Else
                            Renk = Color.Black
                            Yazi = Color.White
                        End If
                    End If

                    With Btn
                        .TabStop = False
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .FlatAppearance.MouseOverBackColor = Color.Goldenrod
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        ' BtnClick reads the weight from Tag, not from the button text.
                        .Tag = dataTable.Rows(I)(1)


                        .Margin = New Padding(0, 0, 1, 1)
                        ' Zero-weight rows, including the appended blank row, show a large "0" on
                        ' crimson and act as the reset button.
                        If CDec_(dataTable.Rows(I)(1), 0) = 0 Then
                            .Text = 0.ToString
                            .BackColor = Color.Crimson
                            .Font = New Font("Segoe UI Semibold", 24, FontStyle.Bold)
                            .ForeColor = Color.White
                        Else
                            ' The name sits above the weight, so a search prefix matches on the
                            ' name.
                            .Text = dataTable.Rows(I)(0).ToString & vbCrLf & CDbl_(dataTable.Rows(I)(1), 0).ToString
                            If Kolon_index Mod 2 = 0 Then
                                .BackColor = Renk
                                .ForeColor = Yazi
                            Else
                                .BackColor = Yazi
                                .ForeColor = Renk
                            End If

                            .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        End If

                    End With

                    Panel.Controls.Add(Btn, Kolon_index, Satir_index)
                    Kolon_index += 1

                    ' Removing the handler before adding it keeps a single subscription per
                    ' button.
                    RemoveHandler Btn.Click, AddressOf BtnClick
                    AddHandler Btn.Click, AddressOf BtnClick

                Next I

            End If
            Panel.Visible = True


        End Using


    End Sub


    Private Sub ButonlariTemizle()
        ' The loop runs backwards because disposing a control removes it from Panel.Controls. Each
        ' button got its own Font, so that font is disposed with it.
        For i As Integer = Panel.Controls.Count - 1 To 0 Step -1
            Dim c As Control = Panel.Controls(i)
            If TypeOf c Is Button Then
                Dim f As Font = c.Font
                c.Dispose()
                f.Dispose()
            End If
        Next
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' A Tag that does not convert gives 0, which resets the total. For example, clicking 1.5
        ' and then 2 leaves Dara at 3.5, shown on OK.
        Dim KILO As Decimal = (CDec_(sender.Tag, 0))

        If Not KILO = 0 Then
            Dara += KILO
            OK.Text = Dara.ToString
        Else
            Dara = 0
            OK.Text = String.Empty
        End If

    End Sub

    Private Sub TeraziSabitTanimlari_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        araKaydet.Focus()

    End Sub

    Private Sub AraKaydet_TextChanged(sender As Object, e As EventArgs) Handles araKaydet.TextChanged

        ' An empty search shows every button again.
        If araKaydet.Text.ExEmpty Then
            For Each X As Button In Panel.Controls
                X.Visible = True
            Next
            Return
        End If


        Dim gelen As String = araKaydet.Text.ToString.ToUpper

        ' Text that starts with "@" is a command handled on Enter, so it does not filter the
        ' buttons.
        If gelen.StartsWith("@") Then
            Return
        End If

        For Each X As Button In Panel.Controls
            If X.Text.ToUpper.ToString.StartsWith(gelen) Then
                X.Visible = True
            Else
                ' The "0" reset button is never hidden by a search.
                If Not X.Text.ToString = 0.ToString Then
                    X.Visible = False
                End If
            End If

        Next

    End Sub

    Private Sub AraKaydet_KeyDown(sender As Object, e As KeyEventArgs) Handles araKaydet.KeyDown
        If e.KeyCode = Keys.Enter Then
            If araKaydet.Text.StartsWith("@") Then
                Try

                    ' Appending "@@" makes sure indexes 1 and 2 exist even for input like "@NAME".
                    ' "@Kasa@1,5" splits to "", "KASA", "1,5", so names are stored in upper case.
                    Dim parcalar() As String = Split((araKaydet.Text & "@@").ToUpper, "@")
                    Dim KILO As Decimal = CDec_(VirgulToNokta(parcalar(2)), 0)
                    Dim AD As String = (parcalar(1)).Trim

                    If Not String.IsNullOrWhiteSpace(AD) AndAlso KILO > 0 Then
                        ' Single quotes in the name are doubled, and the weight is written with
                        ' invariant culture so that the decimal separator is a dot. The ID comes
                        ' from the table's sequence.
                        DblLocal.SaveRow($"INSERT INTO POS_SABIT_DARA(ID,AD,KILO)VALUES({DblLocal.GetSequncesNotSqlTransaction("POS_SABIT_DARA")},'{AD.Replace("'", "''")}',{KILO.ToString(Globalization.CultureInfo.InvariantCulture)})", True)
                        araKaydet.Text = String.Empty
                        ButonlariTemizle()
                        Panel.Controls.Clear()
                        Listele()
                    ElseIf Not String.IsNullOrWhiteSpace(AD) AndAlso CStr((parcalar(2))).Trim.ToUpper = "DEL" Then
                        If DblLocal.SaveRow($"DELETE FROM POS_SABIT_DARA WHERE AD='{AD.Replace("'", "''")}'", True) Then
                            araKaydet.Text = String.Empty
                            ButonlariTemizle()
                            Panel.Controls.Clear()
                            Listele()
                        End If
                    End If

                Catch ex As Exception
                    ' Any failure in parsing or saving is shown in a message box, and the grid is
                    ' left as it was.
                    MsgBox(ex.Message)
                End Try
            End If
        End If


    End Sub

    ''' <summary>
    ''' Both this button and OK only close the form. Dara keeps its value on the form object.
    ''' </summary>
    Private Sub POS_SABIT_DARA_Click(sender As Object, e As EventArgs) Handles POS_SABIT_DARA.Click
        Me.Close()

    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Me.Close()
    End Sub

 
End Class
