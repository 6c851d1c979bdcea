Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports Devexpress.cip
Imports DevExpress.XtraEditors

''' <summary>
''' Drives the customer screen from calls made by the till. Product rows added to or removed from
''' URUNLER widen or collapse the sales column. The newest row's product image replaces the rotating
''' adverts, and Zamanyayici brings the adverts back when that image goes. Image and scroll work
''' that several calls can ask for in one handler is posted once with BeginInvoke, so it runs after
''' the current batch of changes has settled.
''' </summary>
Partial Public Class IkinciEkranFrm
    ''' <summary>
    ''' Advert index used in the file name REKLAM&lt;_a&gt;.jpg. It starts at 0, counts down, and
    ''' after REKLAM-12 it wraps to 0, so every pass tries REKLAM0 again.
    ''' </summary>
    Dim _a As Integer = 0
    ''' <summary>
    ''' Width the sales column opens to. MeLoad sets it to half the shown form width, or to the full
    ''' width when there is no logo, image or video.
    ''' </summary>
    Dim _ekraninYarisi As Int32
    ''' <summary>
    ''' MeLoad sets these through the Yes/No methods. _isImage False means resim has been disposed,
    ''' and every image path then returns early.
    ''' </summary>
    Dim _isVideo As Boolean = False
    Dim _isImage As Boolean = True
    Dim _isLogo As Boolean = True

    '  SON_SATIR metninde kullanılan para üstü metni.
    '  Her çağrıda Sabitler.Dil.Cevir yeniden çalıştırılmasın diye kurucuda bir kez alınır.
    Private paraUstuDil As String

    '  SON_SATIR font/align durumu için alanlar — sabit fontlar field olarak tutulur,
    '  her atamada yenileri alloc edilmez (GC baskısı azaltılır).
    Private normalFont As New Font("Segoe UI", 15.75!, FontStyle.Bold, GraphicsUnit.Point)
    ''' <summary>
    ''' Used when SON_SATIR starts with the change text.
    ''' </summary>
    Private paraUstuFont As New Font("Segoe UI", 24.0!, FontStyle.Bold, GraphicsUnit.Point)
    ''' <summary>
    ''' Used when SON_SATIR contains the weight (kilo) text.
    ''' </summary>
    Private tartimFont As New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point)

    ''' <summary>
    ''' Records what the current message-loop turn has already done about the product image, so
    ''' IslemSonu knows whether a deferred update still applies.
    ''' </summary>
    Private Enum ResimDuzeyi
        Yok = 0             '  İşlem sonunu bekleyen resim yok.
        Guncelleme          '  Bir ürün için resim yenilemek şartlı istendi.
        YeniSatir           '  Yeni satırın resmi gösterildi; bekleyen güncelleme istenmez.
    End Enum
    ''' <summary>
    ''' IslemSonu resets this to Yok each turn. Because ActivSatirResmiErtele records only while it
    ''' is Yok, the first deferred stock in a turn wins, and YeniSatir blocks deferrals.
    ''' </summary>
    Private _islemResimDuzeyi As ResimDuzeyi = ResimDuzeyi.Yok

    '  Guncelleme düzeyinde, işlem sonunda ürün listesinde olup olmadığı kontrol edilen stok.
    Private _ertelenenResimStok As Int64
    ''' <summary>
    ''' True while an IslemSonu call is queued. It keeps the queue at one call per turn.
    ''' </summary>
    Private _islemSonuBekliyor As Boolean = False

    '  Resmi gösterilen ürünün stoğu; bu ürün silinince reklam resimlerine dönülür.
    Private _gosterilenUrunStok As Int64?
    ''' <summary>
    ''' Set by URUNLER_ControlRemoved when the row of the product being shown goes. IslemSonu reads
    ''' it and clears it.
    ''' </summary>
    Private _silinenResimKontrolu As Boolean = False

    '  ResmiGoster ile son yüklenen resim ve dosya yolu.
    Private _yuklenenResim As Image
    ''' <summary>
    ''' The form owns _yuklenenResim and disposes it when ResmiGoster replaces it. The path is
    ''' compared case-insensitively so the same file is not loaded again.
    ''' </summary>
    Private _yuklenenResimYolu As String

    '  Yüklenemeyen resim dosyaları ve son değişiklik tarihleri; dosya değişene kadar yeniden denenmez.
    Private ReadOnly _basarisizResimler As New Dictionary(Of String, Date)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' When the map is full and a new path fails, the whole map is cleared rather than a single
    ''' entry being removed.
    ''' </summary>
    Private Const AzamiBasarisizResim As Integer = 1024

    '  Üst üste bulunamayan resimlerde UzunCalismaLimit'e göre aralığı uzatmak için sayac.
    Private _bulunamayanReklam As Integer = 0

    '  Toplu işlem derinliği: 0'dan büyükken ürün paneli olayları işlenmez,
    '  TopluIslemBitir() sonunda bir kez uygulanır.
    Private _topluIslemDerinligi As Integer = 0
    ''' <summary>
    ''' Merges many scroll requests made in one turn into a single KonumlanSimdi call.
    ''' </summary>
    Private _konumlanmaBekliyor As Boolean = False


    Public Sub New()
        InitializeComponent()
        KALAN.Font = New Font("Segoe UI Semibold", 40, FontStyle.Bold)
        TOPLAM.Font = New Font("Segoe UI Semibold", 40, FontStyle.Bold)
        ' The change prefix is translated once here. ParaUstu and SON_SATIR_TextChanged both
        ' compare against this same string.
        paraUstuDil = Sabitler.Dil.Cevir("PARAUSTU", False)
        oynaticiPanel.BackColor = If(Sabitler.IkinciEkranZeminRengiBeyazOlsun, Color.White, Color.Black)
    End Sub

    ''' <summary>
    ''' Looks for URUN_RESIM\&lt;stock&gt;.jpg under the startup folder, for example
    ''' URUN_RESIM\1234.jpg for stock 1234. On success it stops the advert timer so no advert
    ''' overwrites the picture, and it records the stock for the removal check. On failure it goes
    ''' back to adverts.
    ''' </summary>
    Public Sub ActivSatirResmi(ByVal activeStok As Int64)
        '  Bekleyen bir güncelleme varsa bu çağrı zaten yenisini gösteriyor.
        If _islemResimDuzeyi = ResimDuzeyi.Guncelleme Then _islemResimDuzeyi = ResimDuzeyi.Yok

        If _isImage Then

            Dim sorgu = System.IO.Path.Combine(
                           Application.StartupPath,
                           "URUN_RESIM",
                           activeStok & ".jpg")

            ' ResmiGoster returns False when the file cannot be decoded, so a missing file and a
            ' broken file both lead to the reset.
            If System.IO.File.Exists(sorgu) AndAlso ResmiGoster(sorgu) Then
                Zamanyayici.Stop()
                _gosterilenUrunStok = activeStok
            Else
                ZamanlayiciReset()
            End If

        End If

    End Sub
    '  Resim güncellemesini işlem sonuna erteler.
    Public Sub ActivSatirResmiErtele(ByVal activeStok As Int64)
        If Not _isImage Then Return
        '  Handle yoksa erteleme yapılamaz, resim hemen gösterilir.
        If Not Me.IsHandleCreated Then
            ' Without a window handle BeginInvoke cannot be used, so the image is shown straight
            ' away.
            ActivSatirResmi(activeStok)
            Return
        End If
        ' A pending update or a new-row image already recorded this turn makes later requests in
        ' the same turn do nothing.
        If _islemResimDuzeyi <> ResimDuzeyi.Yok Then Return
        _islemResimDuzeyi = ResimDuzeyi.Guncelleme
        _ertelenenResimStok = activeStok
        IslemSonunuBekle()

    End Sub
    '  Yeni eklenen satırın resmini gösterir;
    '  aynı işlem içinde istenen ertelenmiş güncellemeler yoksayılır.
    Private Sub YeniSatirResminiGoster(ByVal stok As Int64)
        ' Shows the image now and then marks the turn as YeniSatir. Calling ActivSatirResmi first
        ' also cancels any deferral recorded earlier in the turn.
        If Not _isImage Then Return
        ActivSatirResmi(stok)
        If Me.IsHandleCreated Then
            _islemResimDuzeyi = ResimDuzeyi.YeniSatir
            IslemSonunuBekle()
        End If
    End Sub

    '  IslemSonu'nu işlem sonunda bir kez çalıştırır.
    Private Sub IslemSonunuBekle()
        If _islemSonuBekliyor Then Return
        _islemSonuBekliyor = True
        ' The posted call runs once the current handler and the calls queued before it have
        ' finished. Callers make sure the handle exists before reaching here.
        MyBase.BeginInvoke(New MethodInvoker(AddressOf IslemSonu))
    End Sub

    ''' <summary>
    ''' Copies the flags and clears them before the IsDisposed check, so they never stay set.
    ''' Requests made while this method runs then start a fresh turn.
    ''' </summary>
    Private Sub IslemSonu()
        _islemSonuBekliyor = False
        Dim duzey = _islemResimDuzeyi
        _islemResimDuzeyi = ResimDuzeyi.Yok
        Dim silinenKontrol = _silinenResimKontrolu
        _silinenResimKontrolu = False
        If Me.IsDisposed Then Return
        '  Ertelenen güncelleme, ürün hâlâ listedeyse gösterilir; silinen ürünün resmi kaldırılır.
        If duzey = ResimDuzeyi.Guncelleme AndAlso UrunListede(_ertelenenResimStok) Then ActivSatirResmi(_ertelenenResimStok)
        If silinenKontrol Then SilinenUrununResminiKaldir()
    End Sub

    Private Function UrunListede(ByVal stok As Int64) As Boolean
        ' A linear scan by Stok. Controls that are not IkinciEkranSatir are ignored.
        Return URUNLER.Controls.OfType(Of IkinciEkranSatir)().Any(Function(s) s.Stok = stok)
    End Function


    Private Sub SilinenUrununResminiKaldir()
        If Not _gosterilenUrunStok.HasValue Then Return
        ' When another row still holds the same stock, the picture stays on screen.
        If UrunListede(_gosterilenUrunStok.Value) Then Return
        ZamanlayiciReset()
    End Sub

    '  Ürün resmini kaldırır ve reklam zamanlayıcısını başlatır.
    Private Sub ZamanlayiciReset()
        ' The stock is always forgotten. The picture is cleared and the timer restarted only when
        ' the timer is stopped, so an advert that is already rotating keeps showing. Interval 1
        ' makes the first tick come almost at once.
        If _isImage Then
            _gosterilenUrunStok = Nothing
            If Not Zamanyayici.Enabled Then
                ResmiGoster(Nothing)
                Zamanyayici.Interval = 1
                Zamanyayici.Start()
            End If
        End If
    End Sub
    '  Verilen yoldaki resmi gösterir; Nothing verilirse resmi kaldırır.
    Private Function ResmiGoster(ByVal yol As String) As Boolean
        '  Aynı dosya zaten gösteriliyorsa yeniden yüklenmez.
        If yol Is Nothing Then
            ' Nothing with no picture on screen returns False. Nothing with a picture on screen
            ' falls through and clears it.
            If resim.BackgroundImage Is Nothing Then Return False
        ElseIf String.Equals(yol, _yuklenenResimYolu, StringComparison.OrdinalIgnoreCase) AndAlso
               resim.BackgroundImage IsNot Nothing AndAlso resim.BackgroundImage Is _yuklenenResim Then
            ' Same path, and the control still shows the image loaded from it: returns True
            ' without reading the file.
            Return True
        End If

        Dim yeniResim As Image = Nothing
        If yol IsNot Nothing Then
            '  Daha önce yüklenemeyen dosya değişmediyse yeniden denenmez.
            Dim degisiklikTarihi = IO.File.GetLastWriteTimeUtc(yol)
            Dim basarisizTarih As Date
            ' A file that failed before is retried only after its last-write time changes. For
            ' example, it failed at time T and was later rewritten with a new time, so it is read
            ' again.
            If _basarisizResimler.TryGetValue(yol, basarisizTarih) AndAlso basarisizTarih = degisiklikTarihi Then Return False
            Try
                '  Dosya FileShare.ReadWrite ile açılır, kilitlenmez.
                Using erisim As New IO.FileStream(yol, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    ' GDI+ needs the stream for as long as an image made from a stream lives.
                    ' EkranaSigdir draws it into a new bitmap, which lets the stream and the
                    ' source image be disposed here.
                    Using kaynak = Image.FromStream(erisim)
                        yeniResim = EkranaSigdir(kaynak)
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType().Name).WriteError("İkinci ekran resmi yüklenemedi (dosya değişene kadar yeniden denenmez): " & yol, ex)
                ' The size check applies only to new paths. Updating a path that is already in the
                ' map never clears it.
                If Not _basarisizResimler.ContainsKey(yol) AndAlso _basarisizResimler.Count >= AzamiBasarisizResim Then
                    _basarisizResimler.Clear()
                End If
                _basarisizResimler(yol) = degisiklikTarihi
                Return False
            End Try
            ' A successful load removes any earlier failure recorded for the path.
            _basarisizResimler.Remove(yol)
        End If

        Dim eski = _yuklenenResim
        ' The new image is assigned before the old one is disposed, so the control never paints a
        ' disposed image.
        resim.BackgroundImage = yeniResim
        _yuklenenResim = yeniResim
        _yuklenenResimYolu = yol
        If eski IsNot Nothing Then eski.Dispose()
        ' Returns False when the picture was cleared.
        Return yeniResim IsNot Nothing
    End Function

    ''' <summary>
    ''' Scales the source by min(1, max(widthRatio, heightRatio)) against the screen holding the
    ''' form. Screen 1920x1080 with image 3840x2160 gives 0.5, so the result is 1920x1080. Image
    ''' 3840x1080 gives max(0.5, 1.0), so it is unchanged. Image 800x600 gives 2.4, capped to 1.
    ''' </summary>
    Private Function EkranaSigdir(ByVal kaynak As Image) As Image
        Dim sinir As Size = Screen.FromControl(Me).Bounds.Size
        '  Resim yalnızca küçültülür; ekranı kaplayacak boyutun altına inmez.
        Dim oran = Math.Min(1.0, Math.Max(CDbl(sinir.Width) / kaynak.Width, CDbl(sinir.Height) / kaynak.Height))
        ' Math.Max(1, ...) keeps each bitmap dimension at least 1 pixel, even for extreme aspect
        ' ratios.
        Dim hedef As New Bitmap(Math.Max(1, CInt(kaynak.Width * oran)),
                                Math.Max(1, CInt(kaynak.Height * oran)),
                                PixelFormat.Format32bppPArgb)
        Try
            Using g = Graphics.FromImage(hedef), nitelik As New ImageAttributes
                g.InterpolationMode = InterpolationMode.HighQualityBilinear
                g.PixelOffsetMode = PixelOffsetMode.HighQuality
                '  TileFlipXY kenarlarda renk bulaşmasını önler.
                nitelik.SetWrapMode(WrapMode.TileFlipXY)
                g.DrawImage(kaynak,
                            New Rectangle(0, 0, hedef.Width, hedef.Height),
                            0, 0, kaynak.Width, kaynak.Height,
                            GraphicsUnit.Pixel, nitelik)
            End Using
        Catch
            ' The partial bitmap is disposed before the exception is rethrown, and ResmiGoster's
            ' Catch logs it.
            hedef.Dispose()
            Throw
        End Try
        Return hedef
    End Function

    '  Satır yüksekliği genişliğe göre ayarlanır.
    Private Sub SatirYuksekliginiAyarla(ByVal satir As IkinciEkranSatir)
        satir.Width = URUNLER.Width - 25
        ' Layout runs at the new width first, so the heights of Rkm and Txt reflect the wrapped
        ' text before they are added together.
        satir.PerformLayout()
        satir.Height = satir.Rkm.Height + satir.Txt.Height
    End Sub

    Private Sub UrunlerPanelReset()
        'Diger kısımlar kapatılmışsa ürünler paneli tam olmalı ekranı kaplamalıdır.
        If _isVideo = False AndAlso
           _isImage = False AndAlso
           _isLogo = False Then
            ' With every media part off, column 1 keeps the full form width even when the list is
            ' empty. Otherwise it collapses and adverts resume.
            ANA_PANEL.ColumnStyles(1).Width = Width
        Else
            ANA_PANEL.ColumnStyles(1).Width = 0D
            ZamanlayiciReset()
        End If

    End Sub

    ''' <summary>
    ''' Video takes priority: if the first file in the video folder exists, the logo and images are
    ''' dropped. Otherwise advert images are used when the REKLAM_RESIM folder has any file.
    ''' </summary>
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Using dataLayer = New LocalDataLayer
            dataLayer.PictureToForm(1, LOGO, 0)
        End Using

        If IsNothing(LOGO.Image) Then NoLogo()

        ' URUNLER is undocked but keeps its docked height. Its width is set again once the form
        ' size is known.
        Dim urv As Int32 = URUNLER.Height
        URUNLER.Dock = DockStyle.None
        URUNLER.Height = urv
        URUNLER.Width = 400
        URUNLER.Left = 1

        Dim fileName As String = GetVideoFileName()

        If fileName.ExNotEmpty AndAlso
           IO.File.Exists(fileName) Then

            NoLogo()
            NoImage()

            YesVideo(fileName)
        Else
            NoVideo()

            Using dataLayer = New LocalDataLayer
                dataLayer.ResimReklam()
            End Using

            If IsFindImageReklam() Then
                YesImage()
            Else
                NoImage()
            End If
        End If

        ' The form is shown before Width is read, so _ekraninYarisi is measured on the displayed
        ' window.
        Me.Show()

        _ekraninYarisi = Width / 2

        If _isVideo = False AndAlso
           _isImage = False AndAlso
           _isLogo = False Then

            _ekraninYarisi = Width
            ANA_PANEL.ColumnStyles(1).SizeType = SizeType.Percent
            ANA_PANEL.ColumnStyles(1).Width = 100
            ANA_PANEL.ColumnStyles(0).Width = 0
        ElseIf _isVideo = False AndAlso
               _isImage = False AndAlso
               _isLogo = True Then

            ' Logo only: the logo takes both rows of the left column.
            ANA_PANEL.SetRowSpan(LOGO, 2)
        End If

        ' The totals row is 120 pixels tall in the designer, and that space goes back to the
        ' product list.
        If Sabitler.Yetki.PosEkranindaTutarVeFiyatGorunmez Then
            TOPLAMLAR_PANEL.Visible = False
            SATIS_PANEL.RowStyles(3).Height = 0
            URUNLER.Height += 120
            SATIS_PANEL.Refresh()
        End If

        URUNLER.Width = _ekraninYarisi + 20
        URUNLER.Refresh()
        ANA_PANEL.Refresh()

    End Sub
    Private Sub YesImage()
        _isImage = True
        ' Enabling the timer starts the advert rotation on its first tick.
        Zamanyayici.Enabled = True
        resim.Dock = DockStyle.Fill
        resim.Visible = True
        resim.Text = ""
    End Sub

    Private Sub YesVideo(videoFileName As String)
        _isVideo = True
        video.Dock = DockStyle.Fill
        ' Sets the player to loop before assigning URL.
        video.settings.setMode("loop", True)
        video.URL = videoFileName
    End Sub

    Private Sub NoVideo()
        _isVideo = False

        ANA_PANEL.Controls.Remove(video)
        ' After this the player must not be used. _isVideo False keeps the rest of the code away
        ' from it.
        video.Dispose()
    End Sub

    Private Sub NoImage()
        _isImage = False

        ' The timer is stopped first so no tick reaches the disposed picture control.
        Zamanyayici.Enabled = False
        ANA_PANEL.Controls.Remove(resim)
        resim.Dispose()
    End Sub

    Private Sub NoLogo()
        _isLogo = False

        ANA_PANEL.Controls.Remove(LOGO)
        LOGO.Dispose()

        '  logo silindiğinden dolayı logo (0) satirini sifirlar ki alan diğer objelere kalsın.
        ANA_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0)
    End Sub

    ''' <summary>
    ''' Returns whatever Directory.GetFiles lists first, with no extension filter, or an empty
    ''' string when the folder is missing or empty.
    ''' </summary>
    Private Function GetVideoFileName() As String
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\video") Then
            Dim files As String() = IO.Directory.GetFiles(Application.StartupPath & "\video")

            If files.Length = 0 Then Return String.Empty

            Return files(0).ToString.Trim
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Any file counts, even if none matches REKLAM&lt;n&gt;.jpg. In that case ResimGoster keeps
    ''' missing and slows down.
    ''' </summary>
    Private Function IsFindImageReklam() As Boolean
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\REKLAM_RESIM") Then
            Dim files As String() = IO.Directory.GetFiles(Application.StartupPath & "\REKLAM_RESIM")

            If files.Length = 0 Then Return False

            Return True
        Else
            Return False
        End If
    End Function

    '  Üst üste bu kadar reklam resmi bulunamazsa Zamanyayici.Interval uzatılır.
    Private Const UzunCalismaLimit As Integer = 13

    Private Sub RekamResimZamanlayici(sender As Object, e As EventArgs) Handles Zamanyayici.Tick

        ' A happy-hour picture, when shown, replaces the advert for this tick.
        If HapyHouseGoster() Then Return

        ResimGoster()
    End Sub

    Private Function HapyHouseGoster() As Boolean
        ' The file name is the lowercased ExToDateDayName of the current time plus .jpg.
        Dim dateName As String = DateTime.Now.ExToDateDayName.ToLower
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "HAPY_HOURS_RESIM", dateName & ".jpg")

        If Not System.IO.File.Exists(path) Then Return False

        If HapyHouse.HapyHousVarmiIkinciEkranIcin() Then

            If Not ResmiGoster(path) Then
                ' The interval is dropped to 1 before falling through, so ResimGoster's
                ' raise-to-10000 lands on exactly 10 s instead of keeping 60 s. Example: happy
                ' hour ends at 60000, is set to 1, and the next advert sets 10000.
                Zamanyayici.Interval = 1

                Return False
            Else
                '  Gösterilirken zamanlayıcı en az bir dakika bekler.
                If Zamanyayici.Interval < 60000 Then Zamanyayici.Interval = 60000

                Return True
            End If

        Else
            Zamanyayici.Interval = 1

            Return False
        End If
    End Function

    ''' <summary>
    ''' Each miss sets the next tick to 1 ms, so the following index is tried almost at once. A full
    ''' pass is 13 names (REKLAM0 and REKLAM-1 to REKLAM-12). After 13 misses in a row the interval
    ''' becomes 10000, and any hit resets the count.
    ''' </summary>
    Private Sub ResimGoster()

        Dim sorgu = System.IO.Path.Combine(
                       Application.StartupPath,
                       "REKLAM_RESIM",
                       "REKLAM" & _a & ".jpg")

        If IO.File.Exists(sorgu) AndAlso ResmiGoster(sorgu) Then
            _bulunamayanReklam = 0

            ' An interval already longer than 10 s is kept. That happens when the happy-hour file
            ' disappears while 60000 is set.
            If Zamanyayici.Interval < 10000 Then Zamanyayici.Interval = 10000
        Else
            _bulunamayanReklam += 1
            Zamanyayici.Interval = If(_bulunamayanReklam >= UzunCalismaLimit, 10000, 1)
        End If
        _a -= 1

        ' Trace: 0, -1, ..., -12, then -13 wraps to 0.
        If _a = -(UzunCalismaLimit) Then _a = 0
    End Sub


    '  Ürünler panelindeki işlemleri toplar; TopluIslemBitir ile eşlenir.
    Public Sub TopluIslemBasla()
        ' Calls can nest. Only the outermost TopluIslemBitir applies the changes.
        _topluIslemDerinligi += 1
    End Sub

    '  Toplu işlem sonunda değişiklikler tek seferde uygulanır.
    Public Sub TopluIslemBitir()
        ' The count never goes below zero, so an unmatched TopluIslemBitir still applies the
        ' changes.
        If _topluIslemDerinligi > 0 Then _topluIslemDerinligi -= 1
        If _topluIslemDerinligi > 0 Then Return

        ' Every row is resized under one SuspendLayout. The image goes to the last row that is not
        ' a Garsoniye product, or to the last row if all of them are. For example, rows A,
        ' B(garsoniye) show A.
        If URUNLER.Controls.Count > 0 Then
            UrunlerPaneliniAc()
            '  Garsoniye olmayan son satırın resmi gösterilir, yoksa son satırın.
            Dim birYenilemesi As IkinciEkranSatir = Nothing
            Dim enOnemli As IkinciEkranSatir = Nothing
            URUNLER.SuspendLayout()
            Try
                For Each row In URUNLER.Controls.OfType(Of IkinciEkranSatir)()
                    SatirYuksekliginiAyarla(row)
                    birYenilemesi = row
                    If Not Pos_Ekrani_Method.ExGarsoniyeUrunu(row.Barkod) Then enOnemli = row
                Next
            Finally
                URUNLER.ResumeLayout(True)
            End Try
            If enOnemli IsNot Nothing Then birYenilemesi = enOnemli
            If birYenilemesi IsNot Nothing Then YeniSatirResminiGoster(birYenilemesi.Stok)
            IkincilEkranKonumlan()
        Else
            ' No rows left, for example after UrunlerIptal: the column collapses and adverts
            ' resume.
            URUNLER.PerformLayout()
            UrunlerPanelReset()
        End If
    End Sub

    Private Sub URUNLER_ControlAdded(sender As Object, e As ControlEventArgs) Handles URUNLER.ControlAdded
        '  Toplu işlem sırasında olaylar TopluIslemBitir sonunda işlenir.
        If _topluIslemDerinligi > 0 Then Return

        ' A new control lands at the end of Controls, so the last one is the row just added.
        If URUNLER.Controls.Count > 0 Then
            UrunlerPaneliniAc()
            Dim sonSatir = TryCast(URUNLER.Controls(URUNLER.Controls.Count - 1), IkinciEkranSatir)

            If Not IsNothing(sonSatir) Then
                '  Garsoniye satırlarında resim gösterilmez.
                If Not Pos_Ekrani_Method.ExGarsoniyeUrunu(sonSatir.Barkod) Then YeniSatirResminiGoster(sonSatir.Stok)
                ' The height is set after the image call, with the row already laid out in the
                ' panel.
                SatirYuksekliginiAyarla(sonSatir)
            End If
        Else
            UrunlerPanelReset()
        End If
    End Sub

    '  Ürün listesini en alta kaydırır.
    '  Handle varsa işlem sonuna ertelenir ve bir kez yapılır.
    Public Sub IkincilEkranKonumlan()
        If Not Me.IsHandleCreated Then
            KonumlanSimdi()
            Return
        End If
        If _konumlanmaBekliyor Then Return
        _konumlanmaBekliyor = True
        ' The lambda clears the flag before it checks IsDisposed, so later requests are never
        ' blocked.
        BeginInvoke(New MethodInvoker(Sub()
                                          _konumlanmaBekliyor = False
                                          If Not Me.IsDisposed Then KonumlanSimdi()
                                      End Sub))
    End Sub

    Private Sub KonumlanSimdi()
        ' The AutoScrollPosition getter returns negative offsets, hence Math.Abs. The vertical
        ' value aims past the scroll maximum so the last row comes into view.
        URUNLER.AutoScrollPosition = New Point(Math.Abs(URUNLER.AutoScrollPosition.X), Math.Abs(URUNLER.VerticalScroll.Maximum) + 50)
    End Sub

    Public Sub UrunlerPaneliniAc()
        '  Panel zaten genişse dokunulmaz.
        If ANA_PANEL.ColumnStyles(1).Width < _ekraninYarisi Then
            ANA_PANEL.ColumnStyles(1).Width = _ekraninYarisi
        End If
    End Sub

    Public Sub UrunlerPaneliniKapat()
        ' Does nothing while rows remain.
        If URUNLER.Controls.Count = 0 Then UrunlerPanelReset()
    End Sub

    Private Sub URUNLER_ControlRemoved(sender As Object, e As ControlEventArgs) Handles URUNLER.ControlRemoved
        '  Toplu işlem sırasında olaylar TopluIslemBitir sonunda işlenir.
        If _topluIslemDerinligi > 0 Then Return

        If URUNLER.Controls.Count > 0 Then
            UrunlerPaneliniAc()
            IkincilEkranKonumlan()
            Dim silinen = TryCast(e.Control, IkinciEkranSatir)
            ' The check is deferred to the end of the turn. If a row with the same stock is added
            ' in the same turn, the picture stays.
            If silinen IsNot Nothing AndAlso _gosterilenUrunStok.HasValue AndAlso silinen.Stok = _gosterilenUrunStok.Value Then
                If Me.IsHandleCreated Then
                    _silinenResimKontrolu = True
                    IslemSonunuBekle()
                Else
                    SilinenUrununResminiKaldir()
                End If
            End If
        Else
            UrunlerPanelReset()
        End If
    End Sub


    ''' <summary>
    ''' Scans from the newest row, so with duplicate ids only the latest matching row goes.
    ''' Disposing a control removes it from URUNLER, which raises ControlRemoved.
    ''' </summary>
    Public Sub UrunIptal(ByVal id As Int64)
        '  Son eklenenden başlanarak Tag'i id olan ilk satır silinir.
        If URUNLER.Controls.Count < 1 Then Exit Sub
        For i As Int32 = URUNLER.Controls.Count - 1 To 0 Step -1
            Dim item = URUNLER.Controls(i)
            If IsNothing(item) Then Continue For
            If Sabitler.Clng_(item.Tag, 0) = id Then
                item.Dispose()
                Exit For
            End If
        Next

    End Sub

    Public Sub UrunlerIptal()
        If URUNLER.Controls.Count < 1 Then Exit Sub
        TopluIslemBasla()
        Try
            ' The rows are copied before Clear so they can still be disposed afterwards. The batch
            ' holds back ControlRemoved handling until TopluIslemBitir sees an empty list.
            Dim TempCollection As List(Of Control) = URUNLER.Controls.Cast(Of Control).ToList
            URUNLER.Controls.Clear()

            For Each item In TempCollection
                item.Dispose()
            Next
        Finally
            TopluIslemBitir()
        End Try
    End Sub

    ''' <summary>
    ''' Zero or negative amounts clear only a change message. Other text in SON_SATIR is left alone.
    ''' The font is picked in SON_SATIR_TextChanged.
    ''' </summary>
    Public Sub ParaUstu(ByVal value As Decimal)

        If value > 0 Then
            SON_SATIR.Text = paraUstuDil & " : " & value.ToString & " "
        ElseIf SON_SATIR.Text.StartsWith(paraUstuDil) Then
            SON_SATIR.Text = String.Empty
        End If

    End Sub


    ''' <summary>
    ''' Clearing Text inside this handler raises it once more with empty text, which takes the
    ''' normal-font branch. With no rows, gram text opens the column and empty text collapses it.
    ''' </summary>
    Private Sub SON_SATIR_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged

        If SON_SATIR.Text.Contains(">$ 0<") Then SON_SATIR.Text = ""

        If SON_SATIR.Text.StartsWith(paraUstuDil) Then
            SON_SATIR.Appearance.Font = paraUstuFont
            SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        ElseIf SON_SATIR.Text.Contains(Sabitler.SabitText.Kilo) Then
            SON_SATIR.Appearance.Font = tartimFont
        Else
            SON_SATIR.Appearance.Font = normalFont
            If SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far Then
                SON_SATIR.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Default
            End If
        End If

        If URUNLER.Controls.Count = 0 AndAlso
           ANA_PANEL.ColumnStyles(1).Width < _ekraninYarisi Then

            If SON_SATIR.Text.Contains(Sabitler.SabitText.Gram) Then ANA_PANEL.ColumnStyles(1).Width = _ekraninYarisi

        ElseIf URUNLER.Controls.Count = 0 AndAlso
               ANA_PANEL.ColumnStyles(1).Width >= _ekraninYarisi Then

            If SON_SATIR.Text.ExEmpty Then UrunlerPanelReset()

        End If

        '  Fiyat gör metni gösteriliyorsa panel açılır ve bir süre sonra kapatılır.
        If URUNLER.Controls.Count = 0 AndAlso
            SON_SATIR.Text.ExNotEmpty AndAlso
            SON_SATIR.Text.Contains(":") AndAlso
            SON_SATIR.Text.Contains(Sabitler.Dil.Cevir("FIYAT", False)) AndAlso
            ANA_PANEL.ColumnStyles(1).Width = 0 Then

            UrunlerPaneliniAc()

            FiyatGorKapat.Start()

        End If

    End Sub

    ''' <summary>
    ''' Moves paid rows to the end and keeps their order. sira steps back after each move because
    ''' the next row shifts into the same index. The loop stops at the first paid row already moved,
    ''' which starts the block moved earlier. Example: A(paid), B, C(paid) becomes B, C, A, then B,
    ''' A, C.
    ''' </summary>
    Public Sub TahsilEdilenleriAltaAl()
        Dim sira As Int32 = -1
        Dim UrunSayisi As Int32 = URUNLER.Controls.Count - 1

        For index = 0 To UrunSayisi
            sira += 1

            Dim urunSatiri As IkinciEkranSatir = TryCast(URUNLER.Controls(sira), IkinciEkranSatir)

            If urunSatiri.TahsilEdildi Then

                If Not urunSatiri.TahsilattanSiralandi Then
                    URUNLER.Controls.SetChildIndex(urunSatiri, URUNLER.Controls.Count - 1)
                    urunSatiri.TahsilattanSiralandi = True
                    sira -= 1
                Else
                    Exit For
                End If

            End If

        Next

        '  Tahsil edilmemiş ürünlerin sıralandı işareti kaldırılır.
        For Each item As IkinciEkranSatir In URUNLER.Controls
            ' Unpaid rows lose the mark, so they are moved again if they are paid later.
            If Not item.TahsilEdildi Then item.TahsilattanSiralandi = False
        Next

    End Sub

    Private Sub resim_SizeChanged(sender As Object, e As EventArgs) Handles resim.SizeChanged
        ' A picture narrower than the form width minus 100 is zoomed to keep its aspect ratio.
        ' Otherwise it is stretched.
        If resim.Width < Width - 100 Then
            resim.BackgroundImageLayout = ImageLayout.Zoom
        Else
            resim.BackgroundImageLayout = ImageLayout.Stretch
        End If
    End Sub

    Private Sub FiyatGorKapat_Tick(sender As Object, e As EventArgs) Handles FiyatGorKapat.Tick
        ' Stopped first, so each Start gives a single tick.
        FiyatGorKapat.Stop()

        '  Fiyat gör metni için açılan panel kapatılır.
        If URUNLER.Controls.Count = 0 AndAlso
            SON_SATIR.Text.ExNotEmpty AndAlso
            SON_SATIR.Text.Contains(":") AndAlso
            SON_SATIR.Text.Contains(Sabitler.Dil.Cevir("FIYAT", False)) AndAlso
            ANA_PANEL.ColumnStyles(1).Width > 0 Then

            UrunlerPaneliniKapat()

        End If

    End Sub

End Class
