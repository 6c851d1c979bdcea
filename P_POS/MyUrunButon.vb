' Keeps a shared cache of changed product prices and draws each product as a flat button on the
' POS screen. StateProductPrice reads prices changed since its last check from the local database,
' stores them by barcode and raises PriceChanged. When price display is allowed, each MyUrunButon
' subscribes to that event, takes its own barcode's price out of the cache on the UI thread and
' redraws itself through Ekran. Ekran builds either an image button with a black caption label or
' a text-only button, then adds tracked stock and picks text and hover colours; OnSizeChanged
' scales the product image or fits a cached font. The remaining types set up FastReport
' connections, read happy-hour pricing rules and hold small results.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports P_POS.Sabitler.SabitText.Uyari
''' <summary>
''' A single shared instance is reached through GetInstance, because the constructor is private.
''' _list maps a trimmed barcode to a pending positive price. GetPrice hands each entry out once,
''' and every subscribed button asks only for its own barcode, so a price stays in _list until the
''' button for that barcode takes it.
''' </summary>
Public Class StateProductPrice
    Public Event PriceChanged()
    Private ReadOnly _list As Dictionary(Of String, Decimal)
    Private Shared _instance As StateProductPrice
    Private Shared ReadOnly [Lock] As New Object
    ''' <summary>
    ''' This is the lower bound sent as TARIH. It holds the default Date value until SetDate runs or
    ''' a first load finishes.
    ''' </summary>
    Private _oldChangeDate As Date
    Public Sub PriceControl()
        ' The query runs on a thread-pool task, so the caller returns at once. For the same
        ' reason, PriceChanged handlers must marshal back to the UI thread themselves.
        If Yetki.PosEkranindaFiyat Then Task.Run(Async Sub() _priceControl())
    End Sub
    Public Sub _priceControl()
        Dim ht As New Hashtable From {
            {"TARIH", _oldChangeDate},
            {"STOK_FIYAT_AD", KullaniciFiyatId}
                                     }
        ' The time is taken before the query runs, so a price changed while the query is running
        ' is not left behind the next lower bound.
        Dim loadTime = Date.Now
        Dim tbl = DblLocal.GetDataTable("POS_DEGISEN_FIYATLAR", ht)
        ' The bound moves forward even when the query returns no table.
        _oldChangeDate = loadTime
        If tbl.NotNothing Then
            Dim seen As New HashSet(Of String)
            For Each row As DataRow In tbl.Value.Rows
                Dim barkod = row("BARKOD").ToString.Trim
                Dim fiyat = Conv.CDec_(row("FIYAT"))
                ' Rows with a zero or negative price, or with a blank barcode, are skipped and
                ' never reach _list.
                If fiyat > 0 AndAlso barkod.ExNotEmpty Then
                    ' Within one load the first row for a barcode wins. A later load replaces a
                    ' price that is still waiting until GetPrice takes it out.
                    If seen.Add(barkod) Then _list(barkod) = fiyat
                End If
            Next
            ' The event fires whenever _list holds any entry, including entries left over from
            ' earlier loads. Handlers therefore also run when this load added nothing, and they
            ' run on the task's thread.
            If _list.Count > 0 Then RaiseEvent PriceChanged()
        End If
    End Sub
    ''' <summary>
    ''' Moving the bound to now means the next PriceControl only picks up changes made after this
    ''' call.
    ''' </summary>
    Public Sub SetDate()
        _oldChangeDate = Date.Now
    End Sub
    ''' <summary>
    ''' Each price is handed out once and then removed, and -1 means nothing is pending. For
    ''' example, with "A" mapped to 12.50, the first call returns 12.50 and a second call returns
    ''' -1.
    ''' </summary>
    Public Function GetPrice(barcode As String) As Decimal
        If _list.ContainsKey(barcode) Then
            Dim result As Decimal = _list.Item(barcode)
            _list.Remove(barcode)
            Return result
        End If
        Return -1
    End Function
    Public Shared ReadOnly Property GetInstance As StateProductPrice
        Get
            ' The lock ensures that two threads asking for the instance for the first time still
            ' get the same object.
            SyncLock [Lock]
                If IsNothing(_instance) Then _instance = New StateProductPrice
            End SyncLock
            Return _instance
        End Get
    End Property
    Private Sub New()
        _list = New Dictionary(Of String, Decimal)
    End Sub
End Class
Public Class Urun
    Public Id As Long
    Public Barkod As String
    Public Ad As String
    Public Fiyat As Decimal
    Public Renk As String
    Public ResimPostaGozukurmu As Boolean
    Public AlturunSayisi As Integer = 1
    Public BarkodAd As String
    Public BckColor As Color
    Public Satilamaz As Boolean
    Public DovizId As Long = 0
    ''' <summary>
    ''' The price is rounded by YuvarlaSatir, and a currency symbol is added unless DovizId equals
    ''' DovizAdId. When DovizId is 0 and differs from DovizAdId, no symbol is looked up and Trim
    ''' removes the trailing space.
    ''' </summary>
    Public ReadOnly Property FiyatText As String
        Get
            Dim doviz As String = Nothing
            If DovizId = DovizAdId Then
                Return YuvarlaSatir(Fiyat).ToString
            Else
                If DovizId > 0 Then doviz = DovizSembol.GetInstance.GetSembol(DovizId)
                Return (YuvarlaSatir(Fiyat).ToString() & " " & doviz).Trim
            End If
        End Get
    End Property
    ''' <summary>
    ''' The image path comes from Id under the application folder. Callers check whether the file
    ''' exists before using it.
    ''' </summary>
    Public Function GetResim() As String
        Return Application.StartupPath & "\URUN_RESIM\" & Id & ".jpg"
    End Function
End Class
Public Class MyUrunButon
    Inherits Button
    Private ReadOnly _urun As Urun
    Private _resimVarsaIsim As MyResimliButonYazi
    Private _controlSize As Size = New Size()
    Private _hesaplananYaziRenci As Color
    Private ReadOnly _takipliUrunMiktari As Integer
    Public ReadOnly TakipliUrun As Boolean
    Private WithEvents SateProductPrice As StateProductPrice
    Public Sub New(u As Urun)
        _urun = u
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        ImageAlign = ContentAlignment.MiddleCenter
        TextAlign = ContentAlignment.MiddleCenter
        Margin = New Padding(0, 0, 1, 1)
        Padding = New Padding(0)
        TabStop = False
        Dock = DockStyle.Fill
        Name = "N" & u.Id
        ' The tracked flag and quota must be read before Ekran, because Ekran calls
        ' TakipliUrunKotrolu, which uses both. Barkod reads _urun, so _urun has to be assigned
        ' first.
        TakipliUrun = TakipliUrunler.GetInstance.IsFind(Barkod)
        _takipliUrunMiktari = TakipliUrunler.GetInstance.GetMiktar(Barkod)
        Ekran()
        If Yetki.PosEkranindaFiyat Then
            SateProductPrice = StateProductPrice.GetInstance
            ' Removing the handler before adding it keeps this instance subscribed at most once.
            ' Dispose removes the handler again, so the singleton stops calling a disposed button.
            RemoveHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
            AddHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
        End If
    End Sub
    Private Sub StateProductPrice_ChangePrice()
        ' PriceChanged arrives on the background task's thread, so the call is posted again to the
        ' UI thread and this pass returns.
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf StateProductPrice_ChangePrice))
            Return
        End If
        Dim price = SateProductPrice.GetPrice(Barkod)
        ' A result of -1 means no pending price. A pending price equal to the current one is still
        ' taken out of the cache, but no redraw happens.
        If price >= 0 AndAlso price <> _urun.Fiyat Then
            _urun.Fiyat = price
            Ekran()
        End If
    End Sub
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso SateProductPrice IsNot Nothing Then
            RemoveHandler SateProductPrice.PriceChanged, AddressOf StateProductPrice_ChangePrice
        End If
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' Setting this property redraws the button at once. The Fiyat setter below does not redraw, so
    ''' callers must call Ekran themselves after changing the price.
    ''' </summary>
    Public Property Satilamaz As Boolean
        Get
            Return _urun.Satilamaz
        End Get
        Set(value As Boolean)
            _urun.Satilamaz = value
            Ekran()
        End Set
    End Property
    Public Property Fiyat As Decimal
        Get
            Return _urun.Fiyat
        End Get
        Set(value As Decimal)
            _urun.Fiyat = value
        End Set
    End Property
    Public ReadOnly Property Barkod As String
        Get
            Return _urun.Barkod.Trim
        End Get
    End Property
    Public ReadOnly Property Stok As Long
        Get
            Return _urun.Id
        End Get
    End Property
    Public ReadOnly Property Ad As String
        Get
            Return _urun.Ad
        End Get
    End Property
    Public ReadOnly Property AltUrunSayisi As Integer
        Get
            Return _urun.AlturunSayisi
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the button's look from _urun. If an image should be shown and its file exists, the
    ''' button turns white with no Text, and the name and price go into a caption label docked at
    ''' the bottom. The label is 40 px high for two lines and 20 px for one. Otherwise the same text
    ''' rules are applied to the button's own Text.
    ''' </summary>
    Public Sub Ekran()
        If _urun.Renk.ExEmpty Then BackColor = _urun.BckColor Else BackColor = RenkDatadan(_urun.Renk)
        If _urun.ResimPostaGozukurmu AndAlso File.Exists(_urun.GetResim) Then
            BackColor = Color.White
            Text = ""
            ' The old caption label and its font are disposed before a new label replaces them,
            ' since Ekran runs again on every price or Satilamaz change.
            If _resimVarsaIsim IsNot Nothing Then
                Dim eskiFont = _resimVarsaIsim.Font
                _resimVarsaIsim.Dispose()
                eskiFont.Dispose()
            End If
            _resimVarsaIsim = New MyResimliButonYazi With {
                .FlatStyle = FlatStyle.Flat,
                .Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold),
                .ForeColor = Color.White,
                .TextAlign = ContentAlignment.MiddleCenter,
                .Dock = DockStyle.Bottom,
                .Margin = New Padding(0, 0, 0, 0),
                .Padding = New Padding(0),
                .TabStop = False,
                .BackColor = Color.Black,
                .Visible = True,
                .AutoEllipsis = True,
                .Tag = Tag
            }
            If _urun.Satilamaz Then
                _resimVarsaIsim.Size = New Size(Width, 40)
                _resimVarsaIsim.Text = _urun.Ad.Trim & vbNewLine & "**".ToString & SabitText.Satilamaz & "**".ToString()
            ElseIf Yetki.PosEkranindaFiyat Then
                If _urun.Fiyat > 0 Then
                    _resimVarsaIsim.Size = New Size(Width, 40)
                    _resimVarsaIsim.Text = _urun.Ad.Trim & vbNewLine & _urun.FiyatText
                Else
                    _resimVarsaIsim.Size = New Size(Width, 20)
                    _resimVarsaIsim.Text = _urun.Ad.Trim
                End If
            Else
                _resimVarsaIsim.Size = New Size(Width, 20)
                _resimVarsaIsim.Text = _urun.Ad.Trim
            End If
            ' Clear removes any earlier label. The Click handler forwards clicks on the label so
            ' the caption area acts like the button.
            Controls.Clear()
            Controls.Add(_resimVarsaIsim)
            AddHandler _resimVarsaIsim.Click, Sub() PerformClick()
        Else
            If _urun.Satilamaz Then
                Text = _urun.Ad.Trim & vbNewLine & "**".ToString & SabitText.Satilamaz & "**".ToString()
            ElseIf Yetki.PosEkranindaFiyat Then
                If _urun.Fiyat > 0 Then
                    Text = _urun.Ad.Trim & vbNewLine & _urun.FiyatText
                Else
                    Text = _urun.Ad.Trim
                End If
            Else
                Text = _urun.Ad.Trim
            End If
            ' One pass turns each pair of spaces into one space. For example, "a" followed by
            ' three spaces and then "b" ends up with two spaces.
            Text = Text.Replace("  ", " ")
        End If
        ' This runs after Text is set so the stock prefix is not overwritten. In the image branch,
        ' Text is empty, so only the bracketed count is shown.
        TakipliUrunKotrolu()
        ' The text colour is derived from the final background. The hover colour is normally
        ' Crimson, but red or crimson backgrounds use black so the hover still shows.
        _hesaplananYaziRenci = YaziRengi(BackColor)
        ForeColor = _hesaplananYaziRenci
        Select Case BackColor.Name

            Case Color.Red.Name, Color.Crimson.Name : FlatAppearance.MouseOverBackColor = Color.Black
            Case Else
                FlatAppearance.MouseOverBackColor = Color.Crimson
        End Select
    End Sub
    Private Sub TakipliUrunKotrolu()
        If TakipliUrun AndAlso Not Barkod.ExEmpty Then
            ' Remaining stock is the quota minus the value POS_TAKIPLI_STOK returns for this
            ' barcode. Single quotes are doubled to keep the SQL literal intact. For example, a
            ' quota of 10 and a result of 3 give the prefix " [7] ".
            Dim stok = Me._takipliUrunMiktari - DblLocal.GetInt($"EXEC POS_TAKIPLI_STOK @BARKOD='{Barkod.Replace("'", "''")}'")
            Text = " [" & stok.ToString & "] " & Text
        End If
    End Sub
    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ' Work is done only when the size really changed and the button sits three parents deep.
        ' _controlSize records the last size that was handled.
        If _controlSize <> Size AndAlso Not IsNothing(Parent) AndAlso Not IsNothing(Parent.Parent) AndAlso Not IsNothing(Parent.Parent.Parent) Then
            Dim isTop As Boolean
            If _urun.ResimPostaGozukurmu Then
                ' The image is loaded only when the button is taller than 60 px and the file
                ' exists. Otherwise the button falls back to fitting the font for its text.
                If Height > 60 AndAlso File.Exists(_urun.GetResim) Then
                    _controlSize = Size
                    If Not IsNothing(_urun.GetResim) Then
                        Dim eskiResim = Image
                        ' The file image is disposed at End Using. If GetThumbnailImage returned
                        ' that same object, it is copied into a new Bitmap first. The previous
                        ' Image is disposed only after the new one is assigned.
                        Using dosyaResim = Image.FromFile(_urun.GetResim)
                            Dim kaynak As Image = dosyaResim
                            Dim yeniResim = GetThumbnailImage(kaynak, Size, isTop)
                            If yeniResim Is dosyaResim Then yeniResim = New Bitmap(dosyaResim)
                            Image = yeniResim
                        End Using
                        If eskiResim IsNot Nothing Then eskiResim.Dispose()
                        ' A top-aligned image leaves the bottom strip free for the caption label
                        ' of up to 40 px.
                        If isTop Then ImageAlign = ContentAlignment.TopCenter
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
                    SizeLabelFont()
                End If
            Else
                _controlSize = Size
                SizeLabelFont()
            End If
        End If
    End Sub
    Private ReadOnly flags As TextFormatFlags = TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak
    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        MyBase.OnPaint(pevent)
        If Enabled = False AndAlso Not Text.ExEmpty Then
            TextRenderer.DrawText(pevent.Graphics, Text, MyBase.Font, ClientRectangle, _hesaplananYaziRenci, flags)
        End If
    End Sub
    ''' <summary>
    ''' The image is scaled only when it is both wider and taller than the button; otherwise it is
    ''' returned as is. Scaling uses the smaller of the two percentages, which keeps the aspect
    ''' ratio. For example, a 400x300 image in a 200x200 button gives 50% and 66.67%, so the result
    ''' is 200x150. isTop stays false there, because 150 is less than 200 - 40.
    ''' </summary>
    Private Function GetThumbnailImage(ByRef originalImage As Image, butonSize As Size, ByRef isTop As Boolean) As Image
        If originalImage.Width <= butonSize.Width Then
            If originalImage.Height >= butonSize.Height - 40 Then isTop = True
            Return originalImage
        ElseIf originalImage.Height <= butonSize.Height Then
            If originalImage.Height >= butonSize.Height - 40 Then isTop = True
            Return originalImage
        End If
        Dim widthPercent As Double = butonSize.Width * 100 / originalImage.Width
        Dim heightPercent As Double = butonSize.Height * 100 / originalImage.Height
        Dim Percent As Double = 0
        If widthPercent >= heightPercent Then Percent = heightPercent Else Percent = widthPercent
        Dim newWidth = originalImage.Width / 100 * Percent
        Dim newHeight = originalImage.Height / 100 * Percent
        Dim myThumbnail As New Bitmap(Convert.ToInt32(Math.Floor(newWidth)), Convert.ToInt32(Math.Floor(newHeight)))
        Dim g = Graphics.FromImage(myThumbnail)
        g.SmoothingMode = SmoothingMode.HighQuality
        g.CompositingQuality = CompositingQuality.HighQuality
        g.InterpolationMode = InterpolationMode.High
        Dim rectDestination As New Rectangle(0, 0, myThumbnail.Width, myThumbnail.Height)
        g.DrawImage(originalImage, rectDestination, 0, 0, originalImage.Width, originalImage.Height, GraphicsUnit.Pixel)
        ' originalImage is passed ByRef, so this clears the caller's variable. The Using block
        ' still disposes the file image.
        originalImage = Nothing
        If myThumbnail.Height >= butonSize.Height - 40 Then isTop = True
        Return myThumbnail
    End Function
    ''' <summary>
    ''' Cached fonts are keyed by button size plus barcode and sub-product count. Buttons with the
    ''' same product and size therefore share one Font object.
    ''' </summary>
    Private ReadOnly Property Key As String
        Get
            Return Size.ToString & "." & BaseKey
        End Get
    End Property
    Private ReadOnly Property BaseKey As String
        Get
            Return Barkod & "." & _urun.AlturunSayisi
        End Get
    End Property
    ''' <summary>
    ''' At most one cached entry is removed: one for the same product at a different size. The
    ''' method exits right after Remove, because continuing a For Each over a Dictionary after
    ''' changing it throws InvalidOperationException.
    ''' </summary>
    Private Sub RemoveHesaplanaFontListesi()
        For Each htf In HesaplanaFontListesi
            If htf.Key.EndsWith(BaseKey) AndAlso htf.Key.StartsWith(Size.ToString) = False Then
                HesaplanaFontListesi.Remove(htf.Key)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Tries bold sizes from UrunYaziEnbuyukFont down to 9. Each space becomes a line break, so the
    ''' measured width is that of the longest word. One "W" width and 10 px of height are added as
    ''' padding. The first size that fits is cached; if none fits, size 8 is cached. Cached fonts
    ''' are shared and are not disposed here.
    ''' </summary>
    Private Sub SizeLabelFont()
        If Text.Length > 0 Then

            If HesaplanaFontListesi.ContainsKey(Key) = False Then
                Using g = CreateGraphics()
                    Dim xTextSize = Text.Replace(" ", vbCrLf)
                    For sayac = UrunYaziEnbuyukFont To 9 Step -1
                        Using f = New Font(Font.FontFamily, sayac, FontStyle.Bold)
                            Dim textSize = g.MeasureString(xTextSize, f)
                            textSize.Width += g.MeasureString("W", f).Width
                            textSize.Height += 10
                            If textSize.Width <= Width AndAlso textSize.Height <= Height Then
                                RemoveHesaplanaFontListesi()
                                HesaplanaFontListesi.Add(Key, New Font(Font.FontFamily, sayac, FontStyle.Bold))
                                Exit For
                            End If
                        End Using
                    Next
                End Using
            End If
            If HesaplanaFontListesi.ContainsKey(Key) = False Then
                RemoveHesaplanaFontListesi()
                HesaplanaFontListesi.Add(Key, New Font(Font.FontFamily, 8, FontStyle.Bold))
            End If
            Font = HesaplanaFontListesi(Key)
        End If
    End Sub

End Class
Public Module FastReportCon
    ''' <summary>
    ''' A null report is ignored. A report with no connections gets an MS SQL connection, and then
    ''' the first connection's string is always reset to the local connection string.
    ''' </summary>
    Public Sub AddConnectionString(fastReport As FastReport.Report)
        If Not IsNothing(fastReport) Then
            If fastReport.Dictionary.Connections.Count = 0 Then
                Dim c = New FastReport.Data.MsSqlDataConnection With {
                    .Name = "ERP12ConStr",
                    .LoginPrompt = False,
                    .CommandTimeout = 30,
                    .ConnectionString = DblLocal.LocalConnectionStringBuilder.ConnectionString
                }
                fastReport.Dictionary.Connections.Add(c)
            End If
            If fastReport.Dictionary.Connections.Item(0).ConnectionString <> DblLocal.LocalConnectionStringBuilder.ConnectionString Then
                fastReport.Dictionary.Connections.Item(0).ConnectionString = DblLocal.LocalConnectionStringBuilder.ConnectionString
            End If

        End If

    End Sub
End Module
''' <summary>
''' Holds the happy-hour rule for a barcode at the current Lokasyon. The defaults mean no rule is in
''' force, and IsVarmi reports whether a rule was applied.
''' </summary>
Public Class HapyHouse
    Public Property Oran As Integer = 0
    Public Property IsPuanKazanma As Boolean = True
    Public Property IsTanimliIndirimleriAlirmi As Boolean = True
    Public Property IsCariSecilirseUygulanirmi As Boolean
    Public Property FiyatId As Long = 0
    Public Property IsVarmi As Boolean = False
    Public Sub New()

    End Sub
    Public Sub New(barkod As String, cariId As Long)
        Dim ht As New Hashtable From {{"LOKASYON", Lokasyon},
                                      {"BARKOD", barkod}}
        ' Only the first returned row is read. When a non-default customer is chosen and the rule
        ' does not apply to chosen customers, every field is reset to its default and IsVarmi
        ' stays false.
        Using tbl = DblLocal.GetDataTable("POS_HAPY_HOURS_UYGULA", ht)
            If tbl.NotNothing Then
                IsCariSecilirseUygulanirmi = CBool_(tbl.Value.Rows(0)("CARI_SECILIRSE_UYGULANIRMI"))
                If cariId <> VarsayilanCari AndAlso Not IsCariSecilirseUygulanirmi Then
                    FiyatId = 0
                    Oran = 0
                    IsPuanKazanma = True
                    IsTanimliIndirimleriAlirmi = True
                    IsVarmi = False
                    Exit Sub
                End If
                FiyatId = Clng_(tbl.Value.Rows(0)("STOK_FIYAT_AD"))
                ' A missing or unreadable ORAN becomes 0.
                Oran = CInt_(tbl.Value.Rows(0)("ORAN"), 0)
                IsPuanKazanma = CBool_(tbl.Value.Rows(0)("PUAN_KAZANMA"))
                IsTanimliIndirimleriAlirmi = CBool_(tbl.Value.Rows(0)("INDIRIMLER_ALMA"))
                IsVarmi = True
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Checks only whether any happy-hour rule exists for this location; this is used by the second
    ''' screen.
    ''' </summary>
    Public Shared Function HapyHousVarmiIkinciEkranIcin() As Boolean
        Return DblLocal.Has($"EXEC POS_HAPY_HOURS_VARMI @LOKASYON ={Lokasyon}")
    End Function
End Class
''' <summary>
''' ///HEDİYE MENU YEMEK SEPETİ GETİR BEDAVA MENU
''' </summary>
''' <remarks></remarks>
Public Class HediyeCekibilgi
    Public UretimLimiti As Decimal
    Public UretilecekTutar As Decimal
End Class
''' <summary>
''' Result of a coupon check: whether the coupon can be used, plus the warning text to show.
''' </summary>
Public Class KuponDurumu
    Public Kullanilir As Boolean
    Public Uyari As String
End Class
