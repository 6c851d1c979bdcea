Imports System.Drawing.Drawing2D

''' <summary>
''' A WinForms button for one product on the POS screen: caption, optional picture, stock prefix and
''' a font size cached per Tag and AltUrunSayisi.
''' </summary>
Public Class MyButton : Inherits Button

    Public Ad, Resim As String
    Public Fiyat As Decimal
    Public BckColor As Color
    Public ResimPostaGozukurmu As Boolean
    Public Satilamaz As Boolean
    ''' <summary>
    ''' Starts at 1 and forms the second half of Key, so buttons with the same Tag but different
    ''' values get separate cached fonts.
    ''' </summary>
    Public AltUrunSayisi As Integer = 1
    Public Stok As Long ' TAKİPLİ STOK İÇİN'

#Region "ctor"
    Public Sub New()
        Me.FlatStyle = FlatStyle.Flat
        Me.FlatAppearance.BorderSize = 0
        Me.Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        Me.ImageAlign = ContentAlignment.MiddleCenter
        Me.TextAlign = ContentAlignment.MiddleCenter
        Me.Margin = New Padding(0, 0, 1, 1)
        Me.Padding = New Padding(0)
        Me.TabStop = False
        ' Fill docking makes the host cell set the size, so layout is driven from OnSizeChanged
        ' rather than from here.
        Me.Dock = DockStyle.Fill
    End Sub

#End Region

#Region "GörünümDüzenle"
    ''' <summary>
    ''' A caption strip docked at the bottom of the button, created only when a picture is shown; it
    ''' is the child that OnSizeChanged and ButonAyarla remove at index 0.
    ''' </summary>
    Dim _resimVarsaIsim As MyResimliButonYazi
    ''' <summary>
    ''' Must run after Ad, Tag, BckColor and the flags are set: Ad and Tag are read without null
    ''' checks. The caption gets two lines (name plus marker or price) only when not sellable, or
    ''' when prices are shown and Fiyat is above zero; otherwise it is the trimmed name alone.
    ''' </summary>
    Public Sub ButonDuzenle()
        Me.BackColor = BckColor
        If ResimPostaGozukurmu AndAlso Not IsNothing(Resim) AndAlso IO.File.Exists(Resim) Then
            Me.BackColor = Color.White
            _resimVarsaIsim = New MyResimliButonYazi() With {.FlatStyle = FlatStyle.Flat, .Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold),
                                                             .ForeColor = Color.White, .TextAlign = ContentAlignment.MiddleCenter, .Dock = DockStyle.Bottom, .Margin = New Padding(0, 0, 0, 0),
                                                             .Padding = New Padding(0), .TabStop = False, .BackColor = Color.Black, .Visible = True}
            ' Copied so code that reads Tag from the clicked control gets the same product key
            ' from the strip.
            _resimVarsaIsim.Tag = Me.Tag
            If Satilamaz Then
                ' A two-line caption gets a 40 pixel strip and a one-line caption gets 20; the
                ' strip height later sets the threshold for showing the picture.
                _resimVarsaIsim.Size = New Size(Me.Width, 40)
                _resimVarsaIsim.Text = Ad.Trim() & vbNewLine & "**" & SabitText.Satilamaz & "**"
            Else
                If Yetki.PosEkranindaFiyat Then
                    If Fiyat > 0 Then
                        _resimVarsaIsim.Size = New Size(Me.Width, 40)
                        _resimVarsaIsim.Text = Ad.Trim() & vbNewLine & YuvarlaSatir(CDec_(Fiyat, 0D))
                    Else
                        _resimVarsaIsim.Size = New Size(Me.Width, 20)
                        _resimVarsaIsim.Text = Ad.Trim()
                    End If
                Else
                    _resimVarsaIsim.Size = New Size(Me.Width, 20)
                    _resimVarsaIsim.Text = Ad.Trim()
                End If
            End If
            Me.Controls.Add(_resimVarsaIsim)
            ' Clicks on the strip are passed on as a click of this button, so the product is still
            ' chosen.
            AddHandler _resimVarsaIsim.Click, Sub(a, b) Me.PerformClick()
        End If
        If Satilamaz Then
            Me.Text = Ad.Trim() & vbNewLine & "**" & SabitText.Satilamaz & "**"
        Else
            If Yetki.PosEkranindaFiyat Then
                If Fiyat > 0 Then
                    Me.Text = Ad.Trim() & vbNewLine & YuvarlaSatir(CDec_(Fiyat, 0D))
                Else
                    Me.Text = Ad.Trim()
                End If
            Else
                Me.Text = Ad.Trim()
            End If
        End If
        ' Runs after the caption is built so that the stock count is put in front of the full
        ' text.
        StokKotrolluUrun()
        ' Collapses double spaces that can come from the name or from joining the parts.
        Me.Text = Me.Text.Replace("  ", " ")
        hesaplananYaziRenci = YaziRengi(BckColor)
        Me.ForeColor = hesaplananYaziRenci

        ' Compared by Name, so only the named Red or Crimson colors match; a hover color is chosen
        ' that differs from the normal background.
        If BckColor.Name = Color.Red.Name OrElse BckColor.Name = Color.Crimson.Name Then
            Me.FlatAppearance.MouseOverBackColor = Color.Black
        Else
            Me.FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub

    ''' <summary>
    ''' Puts the remaining tracked stock in front of the caption, e.g. start quantity 10 and 3 sold
    ''' gives " [7] Name", which the Text setter trims to "[7] Name".
    ''' </summary>
    Private Sub StokKotrolluUrun()
        Dim barkod As String = Me.Tag.ToString.Trim
        If barkod.IsEmpty Then Exit Sub
        Dim _takipList = TakipliUrunler.GetInstance

        If Not _takipList.IsFind(barkod) Then Exit Sub
        Dim _baslangic As Integer = _takipList.GetMiktar(barkod)
        Dim _satisQuery As String = "EXEC POS_TAKIPLI_STOK @BARKOD='{0}'"
        ' Single quotes in the barcode are doubled before it is placed in the quoted EXEC text.
        Dim _satis As Integer = DblLocal.GetInt(String.Format(_satisQuery, barkod.Replace("'", "''")))
        Dim _kalan As Integer = _baslangic - _satis
        Me.Text = " [" & _kalan.ToString & "] " & Me.Text
    End Sub

    ''' <summary>
    ''' Last size handled; a resize to the same size is ignored so the picture and font work is not
    ''' repeated.
    ''' </summary>
    Dim _controlSize As Size = New Size
    Dim hesaplananYaziRenci As Color
    ''' <summary>
    ''' Keeps the caption that the picture cleared, so ResmiKaldir can bring it back.
    ''' </summary>
    Dim _resimsizYazi As String

    Protected Overrides Sub OnSizeChanged(e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        Dim ustteMi As Boolean
        ' Skipped until the button sits three levels deep in a parent chain, so no layout is done
        ' before it is placed in its final container.
        If _controlSize = Me.Size Then Exit Sub
        If IsNothing(Me.Parent) OrElse IsNothing(Me.Parent.Parent) OrElse IsNothing(Me.Parent.Parent.Parent) Then Exit Sub
        If ResimPostaGozukurmu Then
            If Not IsNothing(_resimVarsaIsim) AndAlso IO.File.Exists(Resim) Then
                _controlSize = Me.Size
                ' The picture is shown only when the button is taller than 1.5 times the strip,
                ' e.g. above 60 pixels for a 40 pixel strip.
                Dim _altSinir As Double = _resimVarsaIsim.Height * 1.5
                Dim buyukButon As Boolean = Me.Size.Height > _altSinir
                If buyukButon AndAlso Not IsNothing(Resim) Then
                    ResmiDosyadanKoy(ustteMi)
                    If ustteMi Then
                        Me.ImageAlign = ContentAlignment.TopCenter
                    End If
                    If Not Me.Text.IsEmpty Then _resimsizYazi = Me.Text
                    ' With a picture the button text is emptied; the strip shows the name instead.
                    Me.Text = ""
                    Exit Sub
                ElseIf Me.Controls.Count > 0 Then
                    _controlSize = Me.Size
                    Me.Controls.RemoveAt(0)
                    Me.BackColor = BckColor
                    ResmiKaldir()
                    SizeLabelFont()
                    Exit Sub
                End If
            Else
                _controlSize = Me.Size
                SizeLabelFont()
                Exit Sub
            End If
        Else
            _controlSize = Me.Size
            SizeLabelFont()
        End If
    End Sub

    ''' <summary>
    ''' When disabled the base drawing greys the text, so it is drawn again on top in the computed
    ''' text color.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        If Me.Enabled = False AndAlso Not Me.Text.IsEmpty Then
            System.Windows.Forms.TextRenderer.DrawText(pevent.Graphics, Me.Text, MyBase.Font, Me.ClientRectangle, hesaplananYaziRenci, flags)
        End If
    End Sub

    Dim flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak
    ''' <summary>
    ''' Same steps as OnSizeChanged but without the same-size and parent checks, so it can be called
    ''' to apply the layout on demand.
    ''' </summary>
    Public Sub ButonAyarla()
        Dim ustteMi As Boolean
        If ResimPostaGozukurmu Then
            If Not IsNothing(_resimVarsaIsim) AndAlso IO.File.Exists(Resim) Then
                _controlSize = Me.Size
                Dim _altSinir As Double = _resimVarsaIsim.Height * 1.5
                Dim buyukButon As Boolean = Me.Size.Height > _altSinir
                If buyukButon AndAlso Not IsNothing(Resim) Then
                    ResmiDosyadanKoy(ustteMi)
                    If ustteMi Then
                        Me.ImageAlign = ContentAlignment.TopCenter
                    End If
                    If Not Me.Text.IsEmpty Then _resimsizYazi = Me.Text
                    Me.Text = ""
                    Exit Sub
                ElseIf Me.Controls.Count > 0 Then
                    _controlSize = Me.Size
                    Me.Controls.RemoveAt(0)
                    Me.BackColor = BckColor
                    ResmiKaldir()
                    SizeLabelFont()
                    Exit Sub
                End If
            Else
                _controlSize = Me.Size
                SizeLabelFont()
                Exit Sub
            End If
        Else
            _controlSize = Me.Size
            SizeLabelFont()
        End If
    End Sub

    ''' <summary>
    ''' Shows the picture file scaled to the button. The file is copied, so it is not kept open,
    ''' and the picture shown before is released.
    ''' </summary>
    Private Sub ResmiDosyadanKoy(ByRef ustteMi As Boolean)
        ' The old picture is kept until the new one is set, then released, so the button never
        ' holds a disposed image.
        Dim _eskiResim As Image = Me.Image
        Using _dosyaResim As Image = Image.FromFile(Resim)
            ' The Bitmap copy of the file image is passed on; GetThumbnailImage either returns it
            ' or disposes it after scaling.
            Me.Image = GetThumbnailImage(New Bitmap(_dosyaResim), Me.Size, ustteMi)
        End Using
        If Not IsNothing(_eskiResim) Then _eskiResim.Dispose()
    End Sub

    ''' <summary>
    ''' Releases the picture shown and gives back the text that the picture had cleared.
    ''' </summary>
    Private Sub ResmiKaldir()
        Dim _eskiResim As Image = Me.Image
        Me.Image = Nothing
        If Not IsNothing(_eskiResim) Then _eskiResim.Dispose()
        If Me.Text.IsEmpty AndAlso Not IsNothing(_resimsizYazi) Then Me.Text = _resimsizYazi
    End Sub

    ''' <summary>
    ''' Fits the image inside the button keeping its aspect ratio, and sets isTop when the result
    ''' leaves under 40 pixels of height for the caption.
    ''' </summary>
    Private Function GetThumbnailImage(ByRef originalImage As Image, ByVal butonSize As Size, ByRef isTop As Boolean) As Image
        Dim oraniYuzdeYuz As Double
        Dim _thumbnail As Bitmap
        Dim _graphics As Graphics

        ' An image no wider and no taller than the button is returned unscaled.
        If originalImage.Width <= butonSize.Width AndAlso originalImage.Height <= butonSize.Height Then
            ' E.g. a 100x60 image in a 120x80 button: 60 >= 80-40, so the picture is top-aligned.
            If originalImage.Height >= butonSize.Height - 40 Then isTop = True
            Return originalImage
        Else
            'Eğer originalImage den size büyükse altakiler işleyecek

            'Yüzdelik oranı hesaplıyoruz orjinal resmin kutuya göre kaç kat küçültülmesi gerektiğini buluyoruz
            Dim yuzdeSonucWidth As Double = (butonSize.Width * 100) / originalImage.Width
            Dim yuzdeSonucHeight As Double = (butonSize.Height * 100) / originalImage.Height

            'Hangi yüzde daha küçükse ona göre hesapla larsak tüm resim kutuya girer 
            If yuzdeSonucWidth >= yuzdeSonucHeight Then
                oraniYuzdeYuz = yuzdeSonucHeight
            Else
                oraniYuzdeYuz = yuzdeSonucWidth
            End If

            'Oranlayarak resmi küçült ve çiz
            _thumbnail = New Bitmap(System.Convert.ToInt32(Math.Floor(originalImage.Width / 100 * oraniYuzdeYuz)), System.Convert.ToInt32(Math.Floor(originalImage.Height / 100 * oraniYuzdeYuz)))

            _graphics = Graphics.FromImage(_thumbnail)
            _graphics.SmoothingMode = SmoothingMode.HighQuality
            _graphics.CompositingQuality = CompositingQuality.HighQuality
            _graphics.InterpolationMode = InterpolationMode.High
            _graphics.DrawImage(originalImage, New Rectangle(0, 0, _thumbnail.Width, _thumbnail.Height), 0, 0, originalImage.Width, originalImage.Height, GraphicsUnit.Pixel)
            _graphics.Dispose()

            'orjinal resmin rame serbest bırak
            originalImage.Dispose()
            originalImage = Nothing
            If _thumbnail.Height >= butonSize.Height - 40 Then
                isTop = True
            End If
            Return _thumbnail
        End If
    End Function

    ''' <summary>
    ''' Cache key for the fitted font, e.g. Tag "123" and AltUrunSayisi 1 give "123.1"; Tag must be
    ''' set.
    ''' </summary>
    Private ReadOnly Property Key As String
        Get
            Return Me.Tag.ToString & "." & AltUrunSayisi.ToString
        End Get
    End Property

    ''' <summary>
    ''' Looks up the font for Key and measures only on a miss, so once a key has a font it is reused
    ''' for later sizes and texts of that key.
    ''' </summary>
    Private Sub SizeLabelFont()
        'Font
        If Not KisayolUrunleriFontList.ContainsKey(Key) AndAlso Me.Text.Length > 0 Then
            Using _Newgrafik As Graphics = Me.CreateGraphics
                ' Each word is measured on its own line, so the size chosen must fit the longest
                ' word across the width.
                Dim _yeniYazi As String = Me.Text.Replace(" ", vbNewLine)
                'enbuyuk dan kücüğe
                For i As Integer = UrunYaziEnbuyukFont To 9 Step -1
                    Using _newFont As New Font(Me.Font.FontFamily, i, FontStyle.Bold)
                        Dim _fontsize As SizeF = _Newgrafik.MeasureString(_yeniYazi, _newFont)
                        ' One "W" width of horizontal room and 10 pixels of vertical room are
                        ' added before the fit test.
                        _fontsize.Width += _Newgrafik.MeasureString("W", _newFont).Width
                        _fontsize.Height = _fontsize.Height + 10
                        If _fontsize.Width <= Me.Width AndAlso _fontsize.Height <= Me.Height Then
                            KisayolUrunleriFontList.Add(Key, New Font(Me.Font.FontFamily, i, FontStyle.Bold))
                            Exit For
                        End If
                    End Using
                Next
            End Using
        End If
        If Not KisayolUrunleriFontList.ContainsKey(Key) Then
            ' Used when the text is empty or no size from the largest down to 9 fits.
            KisayolUrunleriFontList.Add(Key, New Font(Me.Font.FontFamily, 8, FontStyle.Bold))
        End If
        Me.Font = KisayolUrunleriFontList.Item(Key)

    End Sub

#End Region

#Region "DecreaseMemoryUsage"
    ''' <summary>
    ''' Frees the shown picture when the button is disposed, since the picture is created here.
    ''' </summary>
    Private Sub MyButton_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If Not IsNothing(Me.Image) Then Me.Image.Dispose()
        Me.Image = Nothing
    End Sub
#End Region

    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Every text is trimmed, including the stock prefix and the captions built above.
            MyBase.Text = value.Trim()
        End Set
    End Property
End Class
