Imports System.IO
Imports System.Threading
Imports Extensions

''' <summary>
''' A single shared instance asks the local database for prices changed since its last query and
''' raises PriceChanged with a map from barcode to new price. Every MyUrunButon subscribes to this
''' same instance, so one query refreshes all buttons on screen.
''' </summary>
Public Class StateProductPrice
    ''' <summary>
    ''' Guards only the lazy creation in GetInstance. The query flag uses Interlocked instead.
    ''' </summary>
    Private Shared ReadOnly Lock As New Object
    ''' <summary>
    ''' The map is keyed by trimmed barcode. Handlers run on the caller's UI thread when
    ''' PriceControl was called from a thread that had a SynchronizationContext.
    ''' </summary>
    Public Event PriceChanged(ByVal degisenler As Dictionary(Of String, Decimal))

    ''' <summary>
    ''' Lower bound of the change window, sent as TARIH. It starts at the DateTime default until
    ''' SetDate or a finished query moves it forward.
    ''' </summary>
    Private _oldChangeDate As DateTime
    ''' <summary>
    ''' 0 means idle and 1 means a query is running. It is switched with Interlocked, so overlapping
    ''' PriceControl calls are dropped, not queued.
    ''' </summary>
    Private _sorguSuruyor As Integer


    ''' <summary>
    ''' Returns at once. It does nothing when the PosEkranindaFiyat setting is off, and the query
    ''' and notification run on a pool thread.
    ''' </summary>
    Public Sub PriceControl()
        If Not Sabitler.Yetki.PosEkranindaFiyat Then Return

        ' Sets the flag to 1 only if it was 0. If a query is already in flight, this call returns
        ' without starting another.
        If Interlocked.CompareExchange(_sorguSuruyor, 1, 0) <> 0 Then Return

        ' Captured on the calling thread before Task.Run, because inside the pool task Current is
        ' not the UI context.
        Dim uiContext As SynchronizationContext = System.Threading.SynchronizationContext.Current

        Task.Run(Sub()
                     Try
                         Dim degisenler As Dictionary(Of String, Decimal) = DegisenFiyatlariOku()

                         ' Returning here still runs Finally, so the flag is released even when
                         ' nothing changed.
                         If degisenler.Count = 0 Then
                             Return
                         End If

                         ' With no captured context, handlers run directly on the pool thread.
                         If uiContext Is Nothing Then
                             FiyatDegistiBildir(degisenler)
                         Else
                             ' Post is asynchronous. Finally may reset the flag before the
                             ' handlers run, so a new query can start while earlier results are
                             ' still being applied.
                             uiContext.Post(Sub(durum)
                                                FiyatDegistiBildir(degisenler)
                                            End Sub, Nothing)
                         End If
                     Catch ex As Exception
                         ' Errors are logged and swallowed. The flag is still reset, so the next
                         ' call can retry.
                         Sabitler.GetLog(GetType(StateProductPrice).Name).WriteError(ex)
                     Finally
                         Interlocked.Exchange(_sorguSuruyor, 0)
                     End Try
                 End Sub)
    End Sub

    ''' <summary>
    ''' Only positive prices with a non-empty barcode are kept. For a repeated barcode the first row
    ''' wins.
    ''' </summary>
    Private Function DegisenFiyatlariOku() As Dictionary(Of String, Decimal)
        Dim sonuc As New Dictionary(Of String, Decimal)
        Dim parm As New Hashtable From {
        {"TARIH", _oldChangeDate},
        {"STOK_FIYAT_AD", Sabitler.KullaniciFiyatId}
    }

        ' Taken before the query runs, so changes committed while it runs fall inside the next
        ' window instead of being skipped.
        Dim yeniTarih As DateTime = DateTime.Now
        Using result = Sabitler.DblLocal.GetDataTable("POS_DEGISEN_FIYATLAR", parm)
            ' The window moves forward as soon as GetDataTable returns, even when it has no
            ' result. If the call throws, the date stays as it was and the same window is asked
            ' again next time.
            _oldChangeDate = yeniTarih
            If result.NotNothing Then
                For Each dr As DataRow In result.Value.Rows
                    Dim barkod As String = dr("BARKOD").ToString.Trim
                    ' A missing or unreadable price becomes 0, which the next check drops.
                    Dim fiyat As Decimal = Sabitler.Conv.CDec_(dr("FIYAT"), 0)
                    ' Example: rows (" 869 ", 12.5), ("869", 13), ("870", 0) give {"869": 12.5}.
                    ' The duplicate is ignored and 870 is skipped because its price is 0.
                    If fiyat > 0 AndAlso barkod.ExNotEmpty AndAlso Not sonuc.ContainsKey(barkod) Then
                        sonuc.Add(barkod, fiyat)

                    End If
                Next
            End If
        End Using
        Return sonuc

    End Function

    ''' <summary>
    ''' Handlers are invoked in turn. An exception in one stops the rest for this batch, but it is
    ''' logged here instead of reaching the message loop or the task.
    ''' </summary>
    Private Sub FiyatDegistiBildir(ByVal degisenler As Dictionary(Of String, Decimal))
        Try
            RaiseEvent PriceChanged(degisenler)
        Catch ex As Exception
            Sabitler.GetLog(GetType(StateProductPrice).Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the window start to now, so later PriceControl calls report only changes made after
    ''' this moment.
    ''' </summary>
    Public Sub SetDate()
        _oldChangeDate = Date.Now
    End Sub

#Region "Singleton"

    Private Shared _instance As StateProductPrice

    Public Shared ReadOnly Property GetInstance As StateProductPrice
        Get
            SyncLock Lock
                ' Inside the lock, so concurrent first callers still create exactly one instance.
                If IsNothing(_instance) Then _instance = New StateProductPrice
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Private, so GetInstance is the only way to get an instance.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

End Class
''' <summary>
''' A plain data holder. MyUrunButon keeps a reference to it and writes Fiyat and Satilamaz back
''' into it.
''' </summary>
Public Class Urun
    Public Id As Long
    Public Barkod As String
    Public Ad As String
    Public Fiyat As Decimal
    ''' <summary>
    ''' Urun için ayrılmış arka fon rengi
    ''' </summary>
    Public Renk As String
    ''' <summary>
    ''' Ürün resimli postada Gözükurmu
    ''' </summary>
    Public ResimPostaGozukurmu As Boolean
    ''' <summary>
    ''' Part of the font cache key in MyUrunButon.BaseKey.
    ''' </summary>
    Public AlturunSayisi As Integer = 1
    Public BarkodAd As String
    ''' <summary>
    ''' Used as the button background only when Renk is empty.
    ''' </summary>
    Public BckColor As Color
    Public Satilamaz As Boolean
    ''' <summary>
    ''' 0 means no currency symbol is appended to the price.
    ''' </summary>
    Public DovizId As Long = 0L

    ''' <summary>
    ''' The price is rounded with YuvarlaSatir. A symbol is added only when DovizId is positive and
    ''' differs from Sabitler.DovizAdId, and Trim removes the trailing space when the symbol is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property FiyatText As String
        Get
            Dim doviz As String = Nothing
            If DovizId = Sabitler.DovizAdId Then
                Return Sabitler.YuvarlaSatir(Fiyat).ToString
            ElseIf DovizId > 0 Then
                doviz = DovizSembol.GetInstance.GetSembol(DovizId)
            End If
            Return (Sabitler.YuvarlaSatir(Fiyat).ToString & " " & doviz).Trim()
        End Get
    End Property

    ''' <summary>
    ''' Resim yolunu getirir.
    ''' </summary>
    Public Function GetResim() As String
        ' Picture path built from the Id. For example, Id 42 gives StartupPath\URUN_RESIM\42.jpg,
        ' and only the .jpg extension is looked for.
        Return Application.StartupPath & "\URUN_RESIM\" & Id & ".jpg"
    End Function

End Class


''' <summary>
''' A touch-screen button for one Urun. Ekran rebuilds text and colours from the Urun, OnSizeChanged
''' loads a scaled picture or picks a fitting font once the button has a real size, and price
''' updates arrive through the shared StateProductPrice.
''' </summary>
Public Class MyUrunButon
    Inherits Button

#Region "Class Variable"

    ''' <summary>
    ''' The same Urun the caller passed in. The property setters change it in place.
    ''' </summary>
    Private ReadOnly _urun As Urun
    ''' <summary>
    ''' Child label docked at the bottom that shows name and price in picture mode. Ekran creates it
    ''' lazily and reuses it.
    ''' </summary>
    Private _resimVarsaIsim As MyResimliButonYazi
    ''' <summary>
    ''' Last size handled in OnSizeChanged. It starts empty, so the first real resize is always
    ''' processed.
    ''' </summary>
    Private _controlSize As Size = New Size
    ''' <summary>
    ''' Text colour derived from the background. OnPaint also uses it for disabled text.
    ''' </summary>
    Private _hesaplananYaziRenci As Color
    ''' <summary>
    ''' PosEkranindaFiyat value seen at the last Ekran. The Satilamaz setter redraws when this
    ''' setting changed, even if the flag did not.
    ''' </summary>
    Private _ciziliFiyatGosterimi As Boolean

    ''' <summary>
    ''' Tracked quantity, read once in the constructor.
    ''' </summary>
    Private ReadOnly _takipliUrunMiktari As Integer
    Public ReadOnly TakipliUrun As Boolean
#End Region

#Region "N tane stoklar bu bileşeni kullansa her biri kendi değerini Singleton dan alır"
    ''' <summary>
    ''' Set only when prices are shown on the POS screen. Handlers are attached by hand in the
    ''' constructor, not with Handles.
    ''' </summary>
    Private WithEvents SateProductPrice As StateProductPrice
#End Region


#If True Then
#Disable Warning BC40006 ' 'DrawText(IDeviceContext, String, Font, Rectangle, Color, TextFormatFlags)' GDI kullanır ve .NET uygulamasında GDI+ kullanılmasını önerilerle
    ''' <summary>
    ''' Centred, word-wrapped layout, used only when OnPaint redraws disabled text.
    ''' </summary>
    Private flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak
#Enable Warning BC40006 ' 'DrawText(IDeviceContext, String, Font, Rectangle, Color, TextFormatFlags)' GDI kullanır ve .NET uygulamasında GDI+ kullanılmasını önerilerle
#End If
    Public Sub New(ByVal u As Urun)
        _urun = u
        '' Temel renkler
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0

        '' Ebatlar ve diğer özellikler
        Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        ImageAlign = ContentAlignment.MiddleCenter
        TextAlign = ContentAlignment.MiddleCenter
        Margin = New Padding(0, 0, 1, 1)
        Padding = New Padding(0)
        TabStop = False
        Dock = DockStyle.Fill 'içirisine sığdır

        ' For example, Id 42 gives the name "N42".
        Name = "N" & u.Id
        ' Barkod reads _urun, so _urun must be assigned before this line.
        TakipliUrun = TakipliUrunler.GetInstance.IsFind(Me.Barkod)
        _takipliUrunMiktari = TakipliUrunler.GetInstance.GetMiktar(Me.Barkod)
        ' Runs before the price subscription, so the first text uses the price the caller
        ' supplied.
        Ekran()
        If Sabitler.Yetki.PosEkranindaFiyat Then
            SateProductPrice = P_POS.StateProductPrice.GetInstance
            ' Removing first keeps a single subscription. RemoveHandler on a handler that is not
            ' attached does nothing.
            RemoveHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
            AddHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
        End If
    End Sub

    Private Sub StateProductPrice_ChangePrice(ByVal degisenler As Dictionary(Of String, Decimal))
        ' Guards against a notification that reaches a button already disposed.
        If Me.IsDisposed Then Return
        Dim yeniFiyat As Decimal
        ' The lookup uses the trimmed barcode, matching the trimmed keys of the map. Example: map
        ' {"869": 13} with Fiyat 12.5 sets Fiyat to 13 and redraws; an equal price changes
        ' nothing.
        If degisenler.TryGetValue(Me.Barkod, yeniFiyat) Then
            If yeniFiyat <> _urun.Fiyat Then
                _urun.Fiyat = yeniFiyat
                Ekran()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches from the singleton so it stops calling this button. It then detaches and disposes
    ''' the picture, which this button created in KucukResimYukle.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            '' Singleton state eventlerinden de kendimizi kaldırıyoruz
            If SateProductPrice IsNot Nothing Then
                RemoveHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
            End If

            '' Kontrolün tuttuğu resmi bırakıp kendimiz dispose ediyoruz
            Dim img As Image = Me.Image
            Me.Image = Nothing
            If img IsNot Nothing Then
                img.Dispose()
            End If
        End If
        ' The button's own font is disposed only after the base dispose, once the control no
        ' longer uses it. Fonts in the shared HesaplanaFontListesi are not disposed here.
        MyBase.Dispose(disposing)
        If disposing Then
            If _kendiYaziTipi IsNot Nothing Then
                _kendiYaziTipi.Dispose()
                _kendiYaziTipi = Nothing
            End If
        End If
    End Sub
#Region "Interface"

    Public Property Satilamaz() As Boolean
        Get

            Return _urun.Satilamaz
        End Get
        Set(ByVal value As Boolean)
            ' Skips the redraw only when both the flag and the price-display snapshot are
            ' unchanged.
            If _urun.Satilamaz = value AndAlso _ciziliFiyatGosterimi = Sabitler.Yetki.PosEkranindaFiyat Then Return
            _urun.Satilamaz = value
            Ekran()
        End Set
    End Property

    ''' <summary>
    ''' Ürünün fiyatını kendisinde tutar. Düğmeden fiyat çekilmez
    ''' </summary>
    Public Property Fiyat() As Decimal
        Get
            Return _urun.Fiyat
        End Get
        Set(ByVal value As Decimal)
            ' Does not call Ekran, so the button keeps showing the old price until Ekran runs.
            _urun.Fiyat = value
        End Set
    End Property

    Public ReadOnly Property Barkod() As String
        Get
            ' Trimmed on every read. _urun.Barkod must not be Nothing, or Trim throws.
            Return _urun.Barkod.Trim
        End Get
    End Property

    Public ReadOnly Property Stok() As Long
        Get
            Return _urun.Id
        End Get
    End Property

    Public ReadOnly Property Ad() As String
        Get
            Return _urun.Ad
        End Get
    End Property

    Public ReadOnly Property AltUrunSayisi() As Integer
        Get
            Return _urun.AlturunSayisi
        End Get
    End Property

    ''' <summary>
    ''' Picture mode applies when ResimPostaGozukurmu is set and the jpg exists: the button text is
    ''' cleared and the name and price go to the child label. Otherwise the text sits on the button
    ''' itself. Both modes then add the tracked-quantity prefix and set the text and hover colours.
    ''' </summary>
    Public Sub Ekran()
        If _urun.Renk.ExEmpty Then
            BackColor = _urun.BckColor
        Else
            ' A non-empty Renk string wins over BckColor.
            BackColor = RenkDatadan(_urun.Renk, Nothing)
        End If
        If _urun.ResimPostaGozukurmu AndAlso System.IO.File.Exists(_urun.GetResim) Then
            BackColor = Drawing.Color.White
            Text = ""
            If _resimVarsaIsim Is Nothing OrElse _resimVarsaIsim.IsDisposed Then
                _resimVarsaIsim = New MyResimliButonYazi With {.FlatStyle = FlatStyle.Flat,
                                                              .Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold),
                                                              .ForeColor = Drawing.Color.White,
                                                              .TextAlign = ContentAlignment.MiddleCenter,
                                                              .Dock = DockStyle.Bottom,
                                                              .Margin = New Padding(0, 0, 0, 0),
                                                              .Padding = New Padding(0), .TabStop = False,
                                                              .BackColor = Drawing.Color.Black,
                                                              .Visible = True, .AutoEllipsis = True}
                ' A click on the label is forwarded to the button, so the whole surface acts as
                ' one button.
                AddHandler _resimVarsaIsim.Click, Sub(a, b) Me.PerformClick()
            End If
            _resimVarsaIsim.Tag = Tag
            If _urun.Satilamaz Then
                ' Two lines (name plus the marker or price) get a 40-pixel label; the name alone
                ' gets 20.
                _resimVarsaIsim.Size = New Size(Width, 40)
                _resimVarsaIsim.Text = _urun.Ad.Trim & vbCrLf & "**".ToString() & Sabitler.SabitText.Satilamaz & "**".ToString
            Else
                If Sabitler.Yetki.PosEkranindaFiyat Then
                    If _urun.Fiyat > 0 Then
                        _resimVarsaIsim.Size = New Size(Width, 40)
                        _resimVarsaIsim.Text = _urun.Ad.Trim & vbCrLf & _urun.FiyatText
                    Else
                        _resimVarsaIsim.Size = New Size(Width, 20)
                        _resimVarsaIsim.Text = _urun.Ad.Trim
                    End If

                Else
                    _resimVarsaIsim.Size = New Size(Width, 20)
                    _resimVarsaIsim.Text = _urun.Ad.Trim
                End If
            End If

            ' Removes any other child controls once, when the label is first added, so that it is
            ' the only child.
            If Not Controls.Contains(_resimVarsaIsim) Then
                Controls.Clear()
                Controls.Add(_resimVarsaIsim)
            End If
        Else
            If _urun.Satilamaz Then
                Text = _urun.Ad.Trim & vbCrLf & "**".ToString() & Sabitler.SabitText.Satilamaz & "**".ToString
            Else
                If Sabitler.Yetki.PosEkranindaFiyat Then
                    If _urun.Fiyat > 0 Then
                        Text = _urun.Ad.Trim & vbCrLf & _urun.FiyatText
                    Else
                        Text = _urun.Ad.Trim
                    End If
                Else
                    Text = _urun.Ad.Trim
                End If

            End If
            ' A single pass only. "A  B" becomes "A B", but four spaces become two.
            Text = Text.Replace("  ", " ")
        End If
        ' Must run after Text is set, because it prefixes Text. In picture mode Text is empty, so
        ' the button shows only " [n] ".
        TakipliUrunKotrolu()
        ' Snapshot read by the Satilamaz setter.
        _ciziliFiyatGosterimi = Sabitler.Yetki.PosEkranindaFiyat
        _hesaplananYaziRenci = YaziRengi(BackColor)
        ForeColor = _hesaplananYaziRenci

        ' Compares colour names, so only the named Red and Crimson colours get a black hover. Any
        ' other background hovers in Crimson.
        If BackColor.Name = Color.Red.Name OrElse BackColor.Name = Color.Crimson.Name Then
            FlatAppearance.MouseOverBackColor = Color.Black
        Else
            FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub

    ''' <summary>
    ''' Remaining = quantity from the constructor minus the value POS_TAKIPLI_STOK returns for the
    ''' barcode. For example, 50 − 12 turns "Name" into " [38] Name". It runs a query on every Ekran
    ''' call, and single quotes are doubled so the barcode stays inside the string literal.
    ''' </summary>
    Private Sub TakipliUrunKotrolu()
        If TakipliUrun Then
            If Me.Barkod.ExEmpty Then Return
            Dim satilanMiktar As Integer = _takipliUrunMiktari - Sabitler.DblLocal.GetInt("EXEC POS_TAKIPLI_STOK @BARKOD='" & Me.Barkod.Replace("'", "''") & "'")
            Me.Text = " [" & satilanMiktar.ToString & "] " & Me.Text
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        MyBase.OnSizeChanged(e)
        If _controlSize <> Size Then
            ' Works only once the button sits three parents deep. Until then _controlSize is left
            ' unchanged, so a later resize tries again.
            If Not IsNothing(Parent) AndAlso Not IsNothing(Parent.Parent) AndAlso Not IsNothing(Parent.Parent.Parent) Then
                If _urun.ResimPostaGozukurmu Then
                    ' A picture is loaded only above 60 pixels of height. Shorter picture buttons
                    ' fall through to font sizing.
                    If Height > 60 AndAlso System.IO.File.Exists(_urun.GetResim) Then
                        _controlSize = Size
                        If Not IsNothing(_urun.GetResim) Then
                            Dim isTop As Boolean
                            ' isTop reports whether the scaled picture nearly fills the height. If
                            ' so, it is aligned to the top so the bottom label covers less of it.
                            Dim yeniResim As Image = KucukResimYukle(_urun.GetResim, Me.Size, isTop)
                            If yeniResim IsNot Nothing Then
                                ' The old picture is disposed only after the new one is assigned,
                                ' and only when loading succeeded. A failed load keeps the old
                                ' picture.
                                Dim eski As Image = Me.Image
                                Me.Image = yeniResim
                                If eski IsNot Nothing Then
                                    eski.Dispose()
                                End If
                            End If
                            If isTop Then ImageAlign = ContentAlignment.TopCenter
                            ' The name is shown by the child label, not by the button text.
                            Text = ""
                        Else
                            If Controls.Count > 0 Then
                                _controlSize = Size
                                Controls.RemoveAt(0)
                                SizeLabelFont()
                            End If
                        End If
                    Else
                        _controlSize = Size
                        ' Text fitting for buttons too short for a picture or without the image
                        ' file.
                        SizeLabelFont()
                    End If
                Else
                    _controlSize = Size
                    SizeLabelFont()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The base paint runs first. When the button is disabled and has text, the text is drawn again
    ''' on top in the computed colour with the centred, wrapping flags.
    ''' </summary>
    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)

        ' Control is disabled and there is some text
        If Enabled OrElse Text.ExEmpty Then
            Return
        End If

        ' IDeviceContext provides methods for displaying text without causing the .NET Framework to use GDI+.
        ' For example, calling the DrawText method when using Graphics objects causes the .NET Framework to use GDI+.
        TextRenderer.DrawText(pevent.Graphics, Text, Font, ClientRectangle,
                          _hesaplananYaziRenci, flags)
    End Sub

#End Region

#Region "Image"

    ''' <summary>
    ''' Opens with FileShare.ReadWrite so the file can be read while another process holds it. The
    ''' returned image never depends on the stream: when no scaling happened, a Bitmap copy is made
    ''' before Using disposes the original. Errors are logged and give Nothing.
    ''' </summary>
    Private Function KucukResimYukle(yol As String, butonSize As Size, ByRef isTop As Boolean) As Image
        Try
            Using stream As New IO.FileStream(yol, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

                Using original As Image = Image.FromStream(stream)

                    Dim resized As Image = GetThumbnailImage(original, butonSize, isTop)

                    ' Resize aslında oluştumu
                    If ReferenceEquals(resized, original) Then
                        Return New Bitmap(original)
                    Else
                        Return resized
                    End If

                End Using
            End Using

        Catch ex As Exception
            GetLog(GetType(MyUrunButon).Name).WriteError(yol, ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the original unchanged if both its width and its height already fit. It scales
    ''' when either is larger, using the smaller percentage so both fit. Example: button
    ''' 200×150, image 800×400 gives widthRate 25 and heightRate 37.5, so rate 25 and 200×100; 100
    ''' &lt; 110, so isTop stays False.
    ''' </summary>
    Private Function GetThumbnailImage(originalImage As Image, butonSize As Size, ByRef isTop As Boolean) As Image
        If originalImage.Width <= butonSize.Width AndAlso originalImage.Height <= butonSize.Height Then
            ' Top alignment when less than 40 pixels, the two-line label height, would remain
            ' below the picture. isTop is only ever set to True here; the caller starts it as
            ' False.
            If originalImage.Height >= butonSize.Height - 40 Then
                isTop = True
            End If
            Return originalImage
        End If

        Dim rate As Double
        Dim widthRate As Double = butonSize.Width * 100 / originalImage.Width
        Dim heightRate As Double = butonSize.Height * 100 / originalImage.Height
        If widthRate >= heightRate Then
            rate = heightRate
        Else
            rate = widthRate
        End If
        ' Math.Floor truncates, so the result never exceeds the button in either dimension.
        Dim result As New Bitmap(Convert.ToInt32(Math.Floor(originalImage.Width / 100 * rate)), Convert.ToInt32(Math.Floor(originalImage.Height / 100 * rate)))
        Using g As Graphics = Graphics.FromImage(result)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.High
            g.DrawImage(originalImage, New Rectangle(0, 0, result.Width, result.Height), 0, 0, originalImage.Width, originalImage.Height, GraphicsUnit.Pixel)
        End Using
        If result.Height >= butonSize.Height - 40 Then
            isTop = True
        End If
        Return result
    End Function

#End Region
#Region "Yazı tipini hesaplar"
    Private ReadOnly Property Key As String
        Get
            ' For example, "{Width=120, Height=80}.869.1". Fonts are cached per size, barcode and
            ' sub-item count.
            Return Me.Size.ToString & "." & BaseKey
        End Get
    End Property

    Private ReadOnly Property BaseKey As String
        Get
            Return Barkod & "." & _urun.AlturunSayisi
        End Get
    End Property

    ''' <summary>
    ''' Evicts at most one cached font for this barcode and sub-item count at another size.
    ''' Returning right after Remove stops the loop before the changed dictionary is enumerated
    ''' again.
    ''' </summary>
    Private Sub RemoveHesaplanaFontListesi()
        For Each keyVal As KeyValuePair(Of String, Font) In HesaplanaFontListesi
            If keyVal.Key.EndsWith(BaseKey) AndAlso Not keyVal.Key.StartsWith(Me.Size.ToString) Then
                HesaplanaFontListesi.Remove(keyVal.Key)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' When True, the font is computed for this button alone and owned by it instead of the shared
    ''' cache.
    ''' </summary>
    Public Property KendiYaziTipiniTut As Boolean

    Private _kendiYaziTipi As Font
    Private Sub SizeLabelFont()
        ' Empty text, as in picture mode, leaves the font unchanged.
        If Text.Length > 0 Then
            If KendiYaziTipiniTut Then
                Dim boyut As Integer = UygunYaziBoyutu()
                ' Avoids creating a new Font when the current one already has the fitting size and
                ' bold style.
                If Font.Size = boyut AndAlso Font.Style = FontStyle.Bold Then
                    Return
                Else
                    Dim eski As Font = _kendiYaziTipi
                    _kendiYaziTipi = New Font(Font.FontFamily, boyut, FontStyle.Bold)
                    Font = _kendiYaziTipi
                    If eski IsNot Nothing Then
                        eski.Dispose()
                    End If
                    Return
                End If
            End If

            ' The first button with a given key measures and stores the font. Later buttons with
            ' the same key reuse it, and the entry for this barcode's previous size is dropped
            ' first.
            If Not HesaplanaFontListesi.ContainsKey(Key) Then
                RemoveHesaplanaFontListesi()
                HesaplanaFontListesi.Add(Key, New Font(Font.FontFamily, UygunYaziBoyutu(), FontStyle.Bold))
            End If

            Font = HesaplanaFontListesi(Key)
        End If
    End Sub

    ''' <summary>
    ''' Tries sizes from Sabitler.UrunYaziEnbuyukFont down to 9 and returns the first that fits, or
    ''' 8 if none does. Each space becomes a line break, so every word is measured on its own line.
    ''' A "W" width and 10 pixels of height are added as margin.
    ''' </summary>
    Private Function UygunYaziBoyutu() As Integer
        Using g As System.Drawing.Graphics = Me.CreateGraphics()
            Dim str As String = Me.Text.Replace(" ", vbCrLf)
            For i As Integer = Sabitler.UrunYaziEnbuyukFont To 9 Step -1
                Using f As New Font(Me.Font.FontFamily, i, FontStyle.Bold)
                    Dim size As SizeF = g.MeasureString(str, f)

                    ' Ekstra pay ekle (opsiyonel)
                    size.Width = size.Width + g.MeasureString("W", f).Width
                    size.Height = size.Height + 10

                    If size.Width <= Me.Width AndAlso size.Height <= Me.Height Then
                        ' Sığdı
                        Return i
                    End If
                End Using
            Next
        End Using
        ' Taşma varsa
        Return 8
    End Function

#End Region

End Class

Public Module FastReportCon

    ''' <summary>
    ''' Makes sure the report has an MS SQL connection to the local database. It adds one when the
    ''' report has none, then keeps the first connection's string in line with the local connection
    ''' string.
    ''' </summary>
    Public Sub AddConnectionString(fastReport As FastReport.Report)
        If IsNothing(fastReport) Then Return
        If fastReport.Dictionary.Connections.Count = 0 Then
            ' Bağlantı nesnesi oluştur
            Dim conn As New FastReport.Data.MsSqlDataConnection With {
            .Name = "ERP12ConStr",
            .LoginPrompt = False,          ' Kullanıcı adı/şifre istemesin
            .CommandTimeout = 30           ' Timeout süresi
        }

            ' Bağlantı cümlesi
            conn.ConnectionString = DblLocal.LocalConnectionStringBuilder.ConnectionString

            ' -- Connection'ı ekle

            fastReport.Dictionary.Connections.Add(conn)

        End If


        ' Also applies to a connection already saved in the report, so a report designed against
        ' another database reads from the local one.
        If fastReport.Dictionary.Connections(0).ConnectionString <> DblLocal.LocalConnectionStringBuilder.ConnectionString Then
            fastReport.Dictionary.Connections(0).ConnectionString = DblLocal.LocalConnectionStringBuilder.ConnectionString
        End If

    End Sub
End Module

''' <summary>
''' HAPPY HOUR objesi
''' </summary>
Public Class HapyHouse
    ''' <summary>
    ''' Together with the other defaults, this describes the state where no happy hour applies.
    ''' </summary>
    Public Property Oran As Integer = 0
    Public Property IsPuanKazanma As Boolean = True
    Public Property IsTanimliIndirimleriAlirmi As Boolean = True
    Public Property IsCariSecilirseUygulanirmi As Boolean
    Public Property FiyatId As Long = 0L
    Public Property IsVarmi As Boolean = False
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Asks POS_HAPY_HOURS_UYGULA for the current Lokasyon and barcode and reads only the first
    ''' row. With no result, the defaults stay in place.
    ''' </summary>
    Public Sub New(barkod As String, cariId As Long)

        Dim parm As New Hashtable From {
            {"LOKASYON", Lokasyon},
            {"BARKOD", barkod}
        }

        Using result = DblLocal.GetDataTable("POS_HAPY_HOURS_UYGULA", parm)
            If result.NotNothing Then
                IsCariSecilirseUygulanirmi = CBool_(result.Value.Rows(0)("CARI_SECILIRSE_UYGULANIRMI"), False)
                ' A customer other than VarsayilanCari is selected and the rule does not apply to
                ' selected customers, so everything goes back to the no-happy-hour defaults.
                If Not cariId = VarsayilanCari AndAlso Not IsCariSecilirseUygulanirmi Then
                    Me.FiyatId = 0
                    Me.Oran = 0
                    Me.IsPuanKazanma = True
                    Me.IsTanimliIndirimleriAlirmi = True
                    Me.IsVarmi = False
                Else
                    ' Reached for the default customer, or when the rule also applies to selected
                    ' customers.
                    Me.FiyatId = Clng_(result.Value.Rows(0)("STOK_FIYAT_AD"), 0)
                    Me.Oran = CInt_(result.Value.Rows(0)("ORAN"), 0)
                    Me.IsPuanKazanma = CBool_(result.Value.Rows(0)("PUAN_KAZANMA"), False)
                    Me.IsTanimliIndirimleriAlirmi = CBool_(result.Value.Rows(0)("INDIRIMLER_ALMA"), False)
                    Me.IsVarmi = True
                End If
            End If
        End Using
    End Sub

    Public Shared Function HapyHousVarmiIkinciEkranIcin() As Boolean
        ' Whether any happy hour exists for the current location, used for the second screen.
        Return DblLocal.Has("EXEC POS_HAPY_HOURS_VARMI @LOKASYON =" & Lokasyon, True, 1, "LOCAL")
    End Function
End Class

''' <summary>
''' Data holder with no logic of its own.
''' </summary>
Public Class HediyeCekibilgi
    Public UretimLimiti As Decimal
    Public UretilecekTutar As Decimal
End Class

''' <summary>
''' Data holder: whether the coupon can be used, and the message to show.
''' </summary>
Public Class KuponDurumu
    Public Kullanilir As Boolean
    Public Uyari As String
End Class
