' Shows the rows of POS_SABIT_DARA as a grid of buttons; clicking one stores its KILO in the
' public dara field and closes the form, so callers read dara after the form closes. A search box
' hides buttons whose caption does not start with the typed text. On Enter, text of the form
' @name@kilo inserts a row and @name@DEL deletes rows by name, and either one rebuilds the grid.
' MyButton is a product button that takes its fields first, builds its caption in ButonDuzenle,
' and then lays out an optional image and a cached font when shown or when ButonAyarla is called.
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Public Class TeraziSabitTanimlari
    ''' <summary>
    ''' Keeps its starting 0 unless BtnClick sets it, so closing without a click and picking the
    ''' zero button look the same to the caller.
    ''' </summary>
    Public dara As Decimal = 0
    Private Sub TeraziSabitTanimlari_Load(sender As Object, e As EventArgs) Handles Me.Load
        Sabitler.Dil.Change(Me)
        Sabitler.SetLocationTop(Me, 1)
        Me.Height = Sabitler.ScreenH - 1
        Listele()
        araKaydet.Focus()
    End Sub
    Private Sub Listele()
        ' Each button's Tag receives the cell's value object rather than the row, so disposing the
        ' table after the loop leaves the tags usable.
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("SELECT AD,KILO FROM POS_SABIT_DARA ORDER BY AD")
            ' When the query returns no rows or nothing, no buttons are created, not even the zero
            ' button.
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

                ' The extra row lives only in this in-memory table and, being added after the
                ' ORDER BY rows, always becomes the last button, with a KILO of 0.
                Dim drow As DataRow = dt.NewRow
                drow("AD") = ""
                drow("KILO") = 0
                dt.Rows.Add(drow)

                Dim rowLength As Integer = dt.Rows.Count
                ' The count includes the added zero row, so 12 stored rows give 13 buttons and
                ' widen the form.
                If rowLength > 12 Then
                    Me.Width = Sabitler.ScreenW - 80
                End If
                Panel.Visible = False
                Panel.Controls.Clear()
                Panel.ColumnStyles.Clear()
                Panel.RowStyles.Clear()
                Panel.Dock = DockStyle.Fill
                Panel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
                ' The helper's string is read as columns-rows, split on "-", with each part
                ' falling back to 0 through CInt_.
                Dim sizedeger() As String = Split(EnBuyukOrtakBolen(rowLength, False), "-")
                Dim columnNumber As Integer = CInt_(sizedeger(0), 0)
                Dim rowNumber As Integer = CInt_(sizedeger(1), 0)
                Panel.ColumnCount = columnNumber
                ' Equal percent styles are relative weights, so every column, and every row below,
                ' gets the same share of the panel.
                For i As Integer = 1 To columnNumber
                    Panel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                Panel.RowCount = rowNumber
                For i As Integer = 1 To rowNumber
                    Panel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next
                Dim col As Integer = 0
                ' Starts at -1 because the first pass, r = 0, always satisfies r Mod columnNumber
                ' = 0 and moves it to row 0.
                Dim row As Integer = -1
                Dim rbColor1 As Color = Color.Black
                Dim rbColor2 As Color = Color.White
                For r As Integer = 0 To dt.Rows.Count - 1
                    Dim Buton As New Button
                    If (r Mod columnNumber) = 0 Then
                        col = 0
                        row = row + 1
                        If rbColor1 = Color.Black Then
                            rbColor1 = Color.White
                            rbColor2 = Color.Black
                        Else
                            rbColor1 = Color.Black
                            rbColor2 = Color.White
                        End If
                    End If
                    With Buton
                        .TabStop = False
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .FlatAppearance.MouseOverBackColor = Color.Goldenrod
                        .FlatAppearance.MouseDownBackColor = Color.Black '--30-05-2022
                        .FlatAppearance.BorderSize = 0
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        ' BtnClick later converts this raw KILO value, falling back to 0 when it
                        ' cannot be read.
                        .Tag = dt.Rows(r)(1)
                        .Margin = New Padding(0, 0, 1, 1)

                        ' Any row whose KILO converts to 0, the appended blank row included, shows
                        ' just "0" in large white text on crimson and skips the checkerboard
                        ' colours.
                        If CDec_(dt.Rows(r)(1), 0) = 0 Then
                            .Text = 0.ToString
                            .BackColor = Color.Crimson
                            .Font = New Font("Segoe UI Semibold", 24, FontStyle.Bold)
                            .ForeColor = Color.White
                        Else
                            ' Caption is the name, a line break, then KILO as a Double in the
                            ' current culture, for example a row BOX with 1.5 reads BOX, then 1.5
                            ' or 1,5.
                            .Text = dt.Rows(r)(0).ToString & vbCrLf & CDbl_(dt.Rows(r)(1), 0).ToString
                            If col Mod 2 = 0 Then
                                .BackColor = rbColor1
                                .ForeColor = rbColor2
                            Else
                                .BackColor = rbColor2
                                .ForeColor = rbColor1
                            End If
                            .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        End If
                    End With
                    ' Placed at an explicit cell, so the order of rows in the table fixes each
                    ' button's position.
                    Panel.Controls.Add(Buton, col, row)
                    col = col + 1
                    ' Removing before adding keeps exactly one Click subscription per button.
                    RemoveHandler Buton.Click, AddressOf BtnClick
                    AddHandler Buton.Click, AddressOf BtnClick
                Next
            End If
            Panel.Visible = True
        End Using
    End Sub
    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' Tag is reached late-bound through Object, turned to text and converted by CDec_, with 0
        ' when conversion fails.
        dara = CDec_(sender.Tag.ToString, 0)
        Close()
    End Sub

    Private Sub PanelTemizle()
        ' Runs backwards because disposing a control removes it from Panel.Controls, which would
        ' shift later indexes in a forward loop; each button's own font is disposed with it.
        For i As Integer = Panel.Controls.Count - 1 To 0 Step -1
            Dim ctl As Control = Panel.Controls(i)
            Dim fnt As Font = ctl.Font
            ctl.Dispose()
            fnt.Dispose()
        Next
    End Sub

    Private Sub TeraziSabitTanimlari_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Refocused on every activation so keystrokes always land in the search box.
        araKaydet.Focus()
    End Sub

    Private Sub AraKaydet_TextChanged(sender As Object, e As EventArgs) Handles araKaydet.TextChanged
        ' Clearing the box shows every button again.
        If araKaydet.Text.Trim = String.Empty Then
            For Each btn As Button In Panel.Controls
                btn.Visible = True
            Next
            Exit Sub
        End If
        Dim sonuc As String = araKaydet.Text.ToString.ToUpper
        ' Text starting with @ is a command for the KeyDown handler and leaves the current filter
        ' as it is.
        If sonuc.StartsWith("@") Then Exit Sub
        For Each btn As Button In Panel.Controls
            ' Matching is an uppercase prefix test on the whole caption, which starts with the
            ' name: typing ka keeps a button captioned KASA and hides one captioned BOX.
            If Not btn.Text.ToUpper.ToString.StartsWith(sonuc) Then
                ' The zero button, captioned just "0", is never hidden by the filter.
                If Not btn.Text.ToString = 0.ToString Then
                    btn.Visible = False
                End If
            Else
                btn.Visible = True
            End If
        Next

    End Sub

    Private Sub AraKaydet_KeyDown(sender As Object, e As KeyEventArgs) Handles araKaydet.KeyDown
        If e.KeyCode = Keys.Enter AndAlso araKaydet.Text.StartsWith("@") Then
            Try
                ' Appending @@ guarantees at least three parts: @BOX@1,5 becomes "", "BOX", "1,5",
                ' ... and @BOX becomes "", "BOX", "", "", so drm(2) is empty, kilo is 0 and
                ' nothing happens.
                Dim drm As String() = Split((araKaydet.Text + "@@").ToUpper, "@")
                ' drm(2) passes through VirgulToNokta and then CDec_, with 0 on failure, so a DEL
                ' command also yields 0 here and skips the insert branch.
                Dim kilo As Decimal = CDec_(VirgulToNokta(drm(2)), 0)
                Dim ad As String = drm(1).Trim
                If Not ad = "" And kilo > 0 Then
                    Sabitler.DblLocal.SaveRow("INSERT INTO POS_SABIT_DARA(ID,AD,KILO)VALUES(" + Sabitler.DblLocal.GetSequnces("POS_SABIT_DARA").ToString + ",'" + ad.Replace("'", "''") + "'," + kilo.ToString(System.Globalization.CultureInfo.InvariantCulture) + ")", True)
                    araKaydet.Text = ""
                    ' Rebuild order: dispose the old buttons and their fonts, clear the panel,
                    ' then query and lay out again.
                    PanelTemizle()
                    Panel.Controls.Clear()
                    Listele()
                ElseIf Not ad = "" And drm(2).Trim.ToUpper = "DEL" Then
                    If Sabitler.DblLocal.SaveRow("DELETE FROM POS_SABIT_DARA WHERE AD='" + ad.Replace("'", "''") + "'", True) Then
                        araKaydet.Text = ""
                        PanelTemizle()
                        Panel.Controls.Clear()
                        Listele()
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Closes without touching dara.
    ''' </summary>
    Private Sub POS_SABIT_DARA_DoubleClick(sender As Object, e As EventArgs) Handles POS_SABIT_DARA.DoubleClick
        Close()
    End Sub
End Class

''' <summary>
''' Callers set Ad, Fiyat, Resim, BckColor, the flags and Tag before ButonDuzenle. Tag's text serves
''' both as a barcode for the stock lookup and as the font cache key, so Tag must not be Nothing.
''' </summary>
Public Class MyButton : Inherits Button
    Public Ad As String
    Public Fiyat As Decimal
    Public Resim As String
    Public BckColor As Color
    Public ResimPostaGozukurmu As Boolean
    Public Satilamaz As Boolean
    Public AltUrunSayisi As Integer = 1
    Public Stok As Long
    ''' <summary>
    ''' Bottom strip that carries the caption when an image is shown. ButonDuzenle creates it only
    ''' when ResimPostaGozukurmu is set and the file exists.
    ''' </summary>
    Private _resimVarsaIsim As Button
    ''' <summary>
    ''' Size at which layout last ran; it starts empty, so the first OnVisibleChanged always acts.
    ''' </summary>
    Private _controlSize As New Size

    Public Sub New()
        MyBase.New()
        Me.FlatStyle = FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        Me.ImageAlign = ContentAlignment.MiddleCenter
        Me.TextAlign = ContentAlignment.MiddleCenter
        Me.Margin = New Padding(0, 0, 1, 1)
        Me.Padding = New Padding(0)
        Me.TabStop = False
        Me.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Caption rules: a Satilamaz button shows the name plus the starred text, otherwise the price
    ''' is added only when the permission is on and Fiyat is above 0. The strip and the button
    ''' itself follow the same rules.
    ''' </summary>
    Public Sub ButonDuzenle()
        Me.BackColor = BckColor
        If Me.ResimPostaGozukurmu Then
            If Not IsNothing(Me.Resim) AndAlso File.Exists(Me.Resim) Then
                Me.BackColor = Color.White
                _resimVarsaIsim = New Button With {.FlatStyle = FlatStyle.Flat, .Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold), .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter, .Dock = DockStyle.Bottom, .Margin = New Padding(0, 0, 0, 0), .Padding = New Padding(0), .TabStop = False, .BackColor = Color.Black, .Visible = True}
                _resimVarsaIsim.FlatAppearance.MouseOverBackColor = Color.Crimson
                _resimVarsaIsim.FlatAppearance.BorderSize = 0
                _resimVarsaIsim.Tag = Me.Tag
                ' The fixed 40 px height is what OnVisibleChanged's 1.5 ratio and
                ' GetThumbnailImage's 40 px margin are measured against.
                _resimVarsaIsim.Size = New Size(Me.Width, 40)
                If Me.Satilamaz Then
                    _resimVarsaIsim.Text = Me.Ad.Trim & vbCrLf & "**".ToString & Sabitler.SabitText.Satilamaz & "**".ToString
                Else
                    If Sabitler.Yetki.PosEkranindaFiyat Then
                        If Me.Fiyat > 0 Then
                            _resimVarsaIsim.Text = Me.Ad.Trim & vbCrLf & Sabitler.YuvarlaSatir(CDec_(Fiyat, 0))
                        Else
                            _resimVarsaIsim.Text = Me.Ad.Trim
                        End If
                    Else
                        _resimVarsaIsim.Text = Me.Ad.Trim
                    End If
                End If
                Me.Controls.Add(_resimVarsaIsim)
                ' A click on the strip raises the outer button's Click, so handlers see one button
                ' either way.
                AddHandler _resimVarsaIsim.Click, AddressOf PerformClick
            End If
        End If
        If Me.Satilamaz Then
            Me.Text = Me.Ad.Trim & vbCrLf & "**".ToString & Sabitler.SabitText.Satilamaz & "**".ToString
        Else
            If Sabitler.Yetki.PosEkranindaFiyat Then
                If Me.Fiyat > 0 Then
                    Me.Text = Me.Ad.Trim & vbCrLf & Sabitler.YuvarlaSatir(CDec_(Fiyat, 0))
                Else
                    Me.Text = Me.Ad.Trim
                End If
            Else
                Me.Text = Me.Ad.Trim
            End If
        End If
        StokKotrolluUrun()
        ' One pass only halves runs of spaces: four spaces become two.
        Me.Text = Me.Text.Replace("  ", " ")
        Me.ForeColor = YaziRengi(Me.BckColor)
        ' Comparing by Name matches only named colours; an ARGB-built red has a hex name and takes
        ' the crimson hover.
        If Me.BckColor.Name = Color.Red.Name OrElse Me.BckColor.Name = Color.Crimson.Name Then
            Me.FlatAppearance.MouseOverBackColor = Color.Black
        Else
            Me.FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub

    Private Sub StokKotrolluUrun()
        Dim barkod As String = Me.Tag.ToString.Trim
        If Not barkod = String.Empty Then
            Dim urun As TakipUrun = TakipliUrunler.GetInstance().IsFind(barkod)
            If Not IsNothing(urun) Then
                ' Stock is the tracked Miktar minus the stored procedure's result, kept as an
                ' Integer: Miktar 10 with 3 returned gives the prefix " [7] ".
                Dim stok As Integer = urun.Miktar - Sabitler.DblLocal.GetInt("EXEC POS_TAKIPLI_STOK @BARKOD='" + barkod.Replace("'", "''") + "'")
                Me.Text = " [" + stok.ToString + "] " + Me.Text
            End If
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
            ' Acts only when the button becomes visible at a size other than the last one laid
            ' out, and only when it sits under a great-grandparent container.
            If _controlSize <> Me.Size Then
                If Not IsNothing(Me.Parent.Parent.Parent) Then
                    If Me.ResimPostaGozukurmu Then
                        If Not IsNothing(_resimVarsaIsim) AndAlso File.Exists(Me.Resim) Then
                            _controlSize = Me.Size
                            ' With the 40 px strip the threshold is 60: an 80 px tall button shows
                            ' the image, while a 50 px one drops the strip, restores BckColor and
                            ' sizes a text font.
                            Dim buttonOran As Double = (_resimVarsaIsim.Height * 1.5)
                            If Me.Size.Height > buttonOran AndAlso Not IsNothing(Me.Resim) Then
                                Dim isTop As Boolean
                                Dim eskiResim As Image = Me.Image
                                ' The file is reloaded each time; the previous image is disposed
                                ' only after the new one is assigned.
                                Me.Image = GetThumbnailImage(Image.FromFile(Me.Resim), Me.Size, isTop)
                                If eskiResim IsNot Nothing Then eskiResim.Dispose()
                                If isTop Then Me.ImageAlign = ContentAlignment.TopCenter
                                ' Text is cleared because the strip now carries the caption.
                                Me.Text = ""
                            Else
                                If Me.Controls.Count > 0 Then
                                    _controlSize = Me.Size
                                    ' Removes index 0, which relies on the strip being the
                                    ' button's only child.
                                    Me.Controls.RemoveAt(0)
                                    Me.BackColor = Me.BckColor
                                    SizeLabelFont()
                                End If
                            End If
                        Else
                            _controlSize = Me.Size
                            SizeLabelFont()
                        End If
                    Else
                        _controlSize = Me.Size
                        SizeLabelFont()
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub ButonAyarla()
        ' Same branches as OnVisibleChanged, but without the visibility, size and parent checks,
        ' so callers can force a layout; recording _controlSize stops a later show at the same
        ' size from redoing it.
        If Me.ResimPostaGozukurmu Then
            If Not IsNothing(_resimVarsaIsim) AndAlso File.Exists(Me.Resim) Then
                _controlSize = Me.Size
                Dim buttonOran As Double = (_resimVarsaIsim.Height * 1.5)
                If Me.Size.Height > buttonOran AndAlso Not IsNothing(Me.Resim) Then
                    Dim isTop As Boolean
                    Dim eskiResim As Image = Me.Image
                    Me.Image = GetThumbnailImage(Image.FromFile(Me.Resim), Me.Size, isTop)
                    If eskiResim IsNot Nothing Then eskiResim.Dispose()
                    If isTop Then Me.ImageAlign = ContentAlignment.TopCenter
                    Me.Text = ""
                Else
                    If Me.Controls.Count > 0 Then
                        _controlSize = Me.Size
                        Me.Controls.RemoveAt(0)
                        Me.BackColor = Me.BckColor
                        SizeLabelFont()
                    End If
                End If
            Else
                _controlSize = Me.Size
                SizeLabelFont()
            End If
        Else
            _controlSize = Me.Size
            SizeLabelFont()
        End If

    End Sub
    ''' <summary>
    ''' Returns the image unscaled when it fits both width and height; otherwise shrinks it by the
    ''' smaller ratio, keeping its aspect.
    ''' </summary>
    Private Function GetThumbnailImage(ByRef originalImage As Image, ButonSize As Size, ByRef isTop As Boolean) As Image
        If originalImage.Width <= ButonSize.Width AndAlso originalImage.Height <= ButonSize.Height Then
            ' isTop is set when the image comes within 40 px of the button's height, where it
            ' would run under the strip.
            If originalImage.Height >= ButonSize.Height - 40 Then
                isTop = True
            End If
            Return originalImage
        End If

        ' Button 120x100 with image 300x150 gives 40% and 66.7%; the smaller wins, giving 120x60,
        ' and 60 >= 100 - 40 sets isTop.
        Dim AcilanResimWidthPercent As Double = (ButonSize.Width * 100.0) / originalImage.Width
        Dim AcilanResimHeightPercent As Double = (ButonSize.Height * 100.0) / originalImage.Height
        Dim mulPercent As Double
        If AcilanResimWidthPercent >= AcilanResimHeightPercent Then
            mulPercent = AcilanResimHeightPercent
        Else
            mulPercent = AcilanResimWidthPercent
        End If

        ' Flooring keeps the thumbnail from exceeding the button in either dimension.
        Dim thumbBit = New Bitmap(Convert.ToInt32(Math.Floor(originalImage.Width / 100 * mulPercent)), Convert.ToInt32(Math.Floor(originalImage.Height / 100 * mulPercent)))
        Dim gra As Graphics = Graphics.FromImage(thumbBit)
        gra.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        gra.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
        gra.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
        gra.DrawImage(originalImage, New Rectangle(0, 0, thumbBit.Width, thumbBit.Height), 0, 0, originalImage.Width, originalImage.Height, GraphicsUnit.Pixel)
        gra.Dispose()
        ' The loaded image is disposed here, so callers must use only the returned bitmap.
        originalImage.Dispose()
        originalImage = Nothing
        If thumbBit.Height >= ButonSize.Height - 40 Then
            isTop = True
        End If
        Return thumbBit
    End Function
    Private Sub SizeLabelFont()
        Dim buttonKey As String = Me.Tag.ToString.Trim
        If buttonKey = String.Empty Then
            ' With no Tag text the key is the name plus the size, such as Cola-W120-H80, so a
            ' resize gets its own entry.
            buttonKey = Ad & "-W" & Me.Width & "-H" & Me.Height
        End If
        ' Cached fonts are shared by every button with the same key and are never remeasured, so a
        ' Tag-keyed button keeps its first font after resizing.
        If Sabitler.KisayolUrunleriFontList.ContainsKey(buttonKey) Then GoTo devam
        If Me.Text.Length > 0 Then
            Using ghj As Graphics = Me.CreateGraphics
                For i = 14 To 10 Step -1
                    Using font As Font = New Font(Me.Font.FontFamily, i, FontStyle.Bold)
                        ' Spaces become line breaks, so the widest word decides the width that is
                        ' measured.
                        Dim newText = Sabitler.TemizleGetsize(Me.Text).Replace(" ", vbCrLf) '--01-02-2022
                        Dim ss As SizeF = ghj.MeasureString(newText, font) '--01-02-2022
                        ' Fits when width leaves room for one average character plus 5 px:
                        ' measured 70 px over 10 characters on a 100 px button gives a limit of
                        ' 88, which passes.
                        If ss.Width <= Me.Width - ((ss.Width / newText.Length) + 5) Then '--01-02-2022
                            ' A fresh Font is cached because the loop's font is disposed when its
                            ' Using block ends.
                            Sabitler.KisayolUrunleriFontList.Add(buttonKey, New Font(Me.Font.FontFamily, i, FontStyle.Bold))
                            Exit For
                        End If
                    End Using
                Next
            End Using
        End If
devam:
        ' Size 12 is the fallback when no size from 14 down to 10 fits or the text is empty.
        If Not Sabitler.KisayolUrunleriFontList.ContainsKey(buttonKey) Then
            Sabitler.KisayolUrunleriFontList.Add(buttonKey, New Font(Me.Font.FontFamily, 12, FontStyle.Bold))
        End If
        Me.Font = Sabitler.KisayolUrunleriFontList(buttonKey)
    End Sub

    Private Sub MyButton_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Me.Image IsNot Nothing Then Me.Image.Dispose()
        Me.Image = Nothing
    End Sub
End Class
