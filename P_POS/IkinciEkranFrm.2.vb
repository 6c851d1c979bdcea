' Drives a secondary, customer-facing display. It shows the sale's item rows in URUNLER next to an
' advertising area, which holds a looping video, a cycling slideshow or a logo. MeLoad checks
' which of these media exist on disk, removes the controls of the missing ones, and records the
' outcome in _isVideo, _isImage and _isLogo, which later layout calls read. The Zamanyayici timer
' runs the slideshow, and ActivSatirResmi can interrupt it with the picture of the product just
' added. Row add and remove events widen or collapse the product column, and SON_SATIR switches
' fonts for change-due and weighing text.
Imports System.Drawing.Imaging
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Windows.Forms

Public Class IkinciEkranFrm
    ''' <summary>
    ''' Index of the next advert file. ResimGoster counts it down from 0 to -12 and then wraps back
    ''' to 0.
    ''' </summary>
    Private _a As Integer = 0
    ''' <summary>
    ''' Width the products column is widened to: half the form width, or the full width when no
    ''' media is present.
    ''' </summary>
    Private _ekraninYarisi As Integer
    Private _isVideo As Boolean = False
    ''' <summary>
    ''' Both flags start True and are only cleared by NoImage and NoLogo during load.
    ''' </summary>
    Private _isImage As Boolean = True
    Private _isLogo As Boolean = True

    Private paraUstuDil As String
    Private normalFont As Font = New Font("Segoe UI", 15.75!, FontStyle.Bold, GraphicsUnit.Point)
    Private paraUstuFont As Font = New Font("Segoe UI", 24.0!, FontStyle.Bold, GraphicsUnit.Point)
    Private tartimFont As Font = New Font("Segoe UI", 12.0!, FontStyle.Bold, GraphicsUnit.Point)

    Public Sub New()
        InitializeComponent()
        KALAN.Font = New Font("Segoe UI Semibold", 40.0!, FontStyle.Bold)
        TOPLAM.Font = New Font("Segoe UI Semibold", 40.0!, FontStyle.Bold)

        paraUstuDil = Sabitler.Dil.Cevir("PARAUSTU", False)

        oynaticiPanel.BackColor = If(Sabitler.IkinciEkranZeminRengiBeyazOlsun, Color.White, Color.Black)

    End Sub

    ''' <summary>
    ''' Builds URUN_RESIM\&lt;stock&gt;.jpg, so stock 1502 gives URUN_RESIM\1502.jpg. Stopping the
    ''' timer keeps the slideshow from replacing that picture. When the file is missing, the
    ''' slideshow resumes.
    ''' </summary>
    Public Sub ActivSatirResmi(activeStok As Long)
        If _isImage Then
            Dim resimPath As String = Path.Combine(Application.StartupPath, "URUN_RESIM", CStr(activeStok) & ".jpg")
            If File.Exists(resimPath) Then
                Zamanyayici.Stop()
                ResimDegistir(Image.FromFile(resimPath))
            Else
                ZamanlayiciReset()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restarts only a stopped timer, so a running slideshow is not reset on each call. An interval
    ''' of 1 makes the first Tick come almost at once, and the tick handlers raise it after a
    ''' picture is shown.
    ''' </summary>
    Private Sub ZamanlayiciReset()
        If _isImage AndAlso Not Zamanyayici.Enabled Then
            ResimDegistir(Nothing)
            Zamanyayici.Interval = 1
            Zamanyayici.Start()
        End If
    End Sub

    ''' <summary>
    ''' The new image is assigned before the old one is disposed, so the control never holds a
    ''' disposed image. Disposing also releases the file lock that Image.FromFile keeps.
    ''' </summary>
    Private Sub ResimDegistir(yeniResim As Image)
        Dim eskiResim As Image = resim.BackgroundImage
        resim.BackgroundImage = yeniResim
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
    End Sub

    ''' <summary>
    ''' With no media, column 1 is set to the form width. Otherwise column 1 is collapsed to 0 and
    ''' the slideshow restarts.
    ''' </summary>
    Private Sub UrunlerPanelReset()
        If Not _isVideo AndAlso Not _isImage AndAlso Not _isLogo Then
            ANA_PANEL.ColumnStyles.Item(1).Width = Width
        Else
            ANA_PANEL.ColumnStyles.Item(1).Width = 0
            ZamanlayiciReset()
        End If
    End Sub

    Private Sub MeLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Using dt = New LocalDataLayer
            Dim logo As PictureEdit = LOGO
            dt.PictureToForm(1, logo, 0)
            LOGO = logo
        End Using

        ' If PictureToForm left no image, the logo control is removed.
        If IsNothing(LOGO.Image) Then
            NoLogo()
        End If

        ' URUNLER is undocked but keeps the height it had while docked, so its size can then be
        ' set by hand.
        Dim okunanUrunHeight = URUNLER.Height

        URUNLER.Dock = DockStyle.None
        URUNLER.Height = okunanUrunHeight
        URUNLER.Width = 400
        URUNLER.Left = 1

        ' A video, when found, takes priority, and the logo and image controls are removed.
        ' Otherwise ResimReklam runs before the REKLAM_RESIM folder is checked.
        Dim videoPath As String = GetVideoFileName()
        If videoPath.ExNotEmpty AndAlso File.Exists(videoPath) Then
            NoLogo()
            NoImage()
            YesVideo(videoPath)
        Else
            NoVideo()
            Using xx = New LocalDataLayer()
                xx.ResimReklam()
            End Using
            If IsFindImageReklam() Then
                YesImage()
            Else
                NoImage()
            End If
        End If


        Show()

        ' Width / 2 is a Double that is rounded into the Integer. For example, 1366 gives 683, and
        ' 1025 gives 512.5, which rounds to 512.
        _ekraninYarisi = Me.Width / 2
        ' With no media, column 0 collapses and column 1 takes 100 percent. With only a logo, the
        ' logo spans two rows.
        If Not _isVideo AndAlso Not _isImage AndAlso Not _isLogo Then
            _ekraninYarisi = Me.Width
            ANA_PANEL.ColumnStyles.Item(1).SizeType = SizeType.Percent
            ANA_PANEL.ColumnStyles.Item(1).Width = 100
            ANA_PANEL.ColumnStyles.Item(0).Width = 0
        ElseIf Not _isVideo AndAlso Not _isImage AndAlso _isLogo Then
            ANA_PANEL.SetRowSpan(LOGO, 2)
        End If

        ' When amounts must be hidden, the totals row collapses and the product list gains its 120
        ' pixels.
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
        Zamanyayici.Enabled = True
        resim.Dock = DockStyle.Fill


        resim.Visible = True
        resim.Text = ""
    End Sub


    Private Sub YesVideo(videoFileName As String)
        _isVideo = True
        video.Dock = DockStyle.Fill
        video.settings.setMode("loop", True)
        video.URL = videoFileName
    End Sub


    Private Sub NoVideo()
        _isVideo = False
        ANA_PANEL.Controls.Remove(video)
        video.Dispose()
    End Sub

    Private Sub NoImage()
        _isImage = False
        Zamanyayici.Enabled = False
        ANA_PANEL.Controls.Remove(resim)
        resim.Dispose()
    End Sub

    Private Sub NoLogo()
        _isLogo = False
        ANA_PANEL.Controls.Remove(LOGO)
        LOGO.Dispose()
        ANA_PANEL.RowStyles.Item(0) = New RowStyle(SizeType.Absolute, 0.0!)
    End Sub

    ''' <summary>
    ''' Returns the first file GetFiles lists in the video folder, whatever its extension. Returns
    ''' an empty string when the folder is missing or empty.
    ''' </summary>
    Private Function GetVideoFileName() As String
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\video") = True Then
            Dim videoDizisi As String()
            videoDizisi = Directory.GetFiles(Application.StartupPath & "\video")
            If videoDizisi.Length = 0 Then
                Return String.Empty
            Else
                Return videoDizisi(0).ToString.Trim
            End If
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Only checks that the folder holds some file, while ResimGoster looks only for
    ''' REKLAM&lt;n&gt;.jpg names.
    ''' </summary>
    Private Function IsFindImageReklam() As Boolean
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\REKLAM_RESIM") = True Then
            Dim resimDizisi As String()
            resimDizisi = Directory.GetFiles(Application.StartupPath & "\REKLAM_RESIM")
            If resimDizisi.Length = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    Private Sub RekamResimZamanlayici(sender As Object, e As EventArgs) Handles Zamanyayici.Tick
        ' The weekday image takes priority over the numbered adverts.
        If Not HapyHouseGoster() Then ResimGoster()
    End Sub

    Private Function HapyHouseGoster() As Boolean
        ' The file name comes from the lower-cased day name.
        Dim mDay As String = DateTime.Now.ExToDateDayName().ToLower()
        Dim hHouseResimPath As String = Path.Combine(Application.StartupPath, "HAPY_HOURS_RESIM", mDay & ".jpg")

        ' A missing weekday file leaves the interval unchanged.
        If Not File.Exists(hHouseResimPath) Then Return False

        ' The weekday image is held for at least 60 seconds. When the flag is off, the interval
        ' drops to 1 so an advert follows on the next tick.
        If HapyHouse.HapyHousVarmiIkinciEkranIcin Then
            ResimDegistir(Image.FromFile(hHouseResimPath))
            If Zamanyayici.Interval < 60000 Then
                Zamanyayici.Interval = 60000
            End If
            Return True
        Else
            Zamanyayici.Interval = 1
            Return False
        End If
    End Function

    Private Sub ResimGoster()
        ' With _a = 0 this is REKLAM0.jpg, and the next tick tries REKLAM-1.jpg.
        Dim resimPath As String = Path.Combine(Application.StartupPath, "REKLAM_RESIM", "REKLAM" & CStr(_a) & ".jpg")
        If File.Exists(resimPath) Then
            ResimDegistir(Image.FromFile(resimPath))
            ' The interval is only raised, so a 60 second interval left by the weekday image
            ' stays. A missing file sets the interval to 1 so the next index is tried quickly.
            If Zamanyayici.Interval < 10000 Then
                Zamanyayici.Interval = 10000
            End If
        Else
            Zamanyayici.Interval = 1
        End If
        _a -= 1
        ' Names run REKLAM0.jpg, then REKLAM-1.jpg down to REKLAM-12.jpg, then back to
        ' REKLAM0.jpg.
        If _a = -13 Then
            _a = 0
        End If
    End Sub


    ''' <summary>
    ''' Each new row opens the product column and shows its stock picture. DoEvents then processes
    ''' pending messages before the row height is set to the sum of the Rkm and Txt heights.
    ''' </summary>
    Private Sub URUNLER_ControlAdded(sender As Object, e As ControlEventArgs) Handles URUNLER.ControlAdded
        If URUNLER.Controls.Count > 0 Then
            UrunlerPaneliniAc()
            Dim latestRow As IkinciEkranSatir = TryCast(URUNLER.Controls.Item(URUNLER.Controls.Count - 1), IkinciEkranSatir)
            If Not IsNothing(latestRow) Then
                ActivSatirResmi(latestRow.Stok)
                Application.DoEvents()
                latestRow.Height = latestRow.Rkm.Height + latestRow.Txt.Height
            End If
        Else
            UrunlerPanelReset()
        End If
    End Sub


    Public Sub IkincilEkranKonumlan()
        ' AutoScrollPosition reads back negative but is set with positive values, hence Math.Abs.
        ' Going past the vertical maximum scrolls to the bottom.
        Me.URUNLER.AutoScrollPosition = New Point(Math.Abs(URUNLER.AutoScrollPosition.X), Math.Abs(URUNLER.VerticalScroll.Maximum) + 50)
    End Sub

    Public Sub UrunlerPaneliniAc()
        ' Only widens the column and never narrows it.
        If ANA_PANEL.ColumnStyles.Item(1).Width < _ekraninYarisi Then
            ANA_PANEL.ColumnStyles.Item(1).Width = _ekraninYarisi
        End If
    End Sub
    Public Sub UrunlerPaneliniKapat()
        If URUNLER.Controls.Count = 0 Then UrunlerPanelReset()
    End Sub

    Private Sub URUNLER_ControlRemoved(sender As Object, e As ControlEventArgs) Handles URUNLER.ControlRemoved
        If URUNLER.Controls.Count > 0 Then
            UrunlerPaneliniAc()
            IkincilEkranKonumlan()
        Else
            UrunlerPanelReset()
        End If
    End Sub

    ''' <summary>
    ''' Searches from the newest row back and disposes only the first row whose Tag converts to id.
    ''' Disposing removes the row from URUNLER, which raises ControlRemoved.
    ''' </summary>
    Public Sub UrunIptal(id As Long)
        If URUNLER.Controls.Count < 1 Then Exit Sub
        For i = URUNLER.Controls.Count - 1 To 0 Step -1
            Dim row As Control = URUNLER.Controls.Item(i)
            If Not IsNothing(row) Then
                If Sabitler.Clng_(row.Tag, 0L) = id Then
                    row.Dispose()
                    Exit For
                End If
            End If
        Next
    End Sub

    Public Sub UrunlerIptal()
        If URUNLER.Controls.Count < 1 Then Exit Sub
        ' Clear raises ControlRemoved for each row but does not dispose them, so they are disposed after.
        Dim satirlar(URUNLER.Controls.Count - 1) As Control
        URUNLER.Controls.CopyTo(satirlar, 0)
        URUNLER.Controls.Clear()
        For Each satir As Control In satirlar
            satir.Dispose()
        Next
    End Sub

    Public Sub ParaUstu(value As Decimal)
        ' Zero or negative clears the line only when it shows the change text, so other messages
        ' remain.
        If value > 0 Then
            SON_SATIR.Text = paraUstuDil + " : " + value.ToString + " "
        Else
            If SON_SATIR.Text.StartsWith(paraUstuDil) Then SON_SATIR.Text = String.Empty
        End If
    End Sub

    Private Sub SON_SATIR_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged
        ' The change-text test comes first, so it wins over weight text.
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

        ' With no rows, text containing the gram marker opens the column. An open column with no
        ' rows and empty text collapses.
        If URUNLER.Controls.Count = 0 AndAlso ANA_PANEL.ColumnStyles.Item(1).Width < _ekraninYarisi Then
            If SON_SATIR.Text.Contains(Sabitler.SabitText.Gram) Then
                ANA_PANEL.ColumnStyles.Item(1).Width = _ekraninYarisi
            End If
        ElseIf URUNLER.Controls.Count = 0 AndAlso ANA_PANEL.ColumnStyles.Item(1).Width >= _ekraninYarisi AndAlso SON_SATIR.Text.ExEmpty Then
            UrunlerPanelReset()
        End If

    End Sub

    ''' <summary>
    ''' Moves each paid row to the end once. After a move the next row shifts into the same index,
    ''' so RowIndex steps back. The walk stops at the first paid row already moved, because the rows
    ''' after it were sorted earlier. For example, A(paid) B C becomes B C A, and the walk ends at
    ''' A.
    ''' </summary>
    Public Sub TahsilEdilenleriAltaAl()
        Dim RowIndex As Integer = -1
        For i = 0 To URUNLER.Controls.Count - 1
            RowIndex += 1
            Dim eRow As IkinciEkranSatir = TryCast(URUNLER.Controls.Item(RowIndex), IkinciEkranSatir)
            If eRow.TahsilEdildi Then
                If eRow.TahsilattanSiralandi Then
                    Exit For
                Else
                    URUNLER.Controls.SetChildIndex(eRow, URUNLER.Controls.Count - 1)
                    eRow.TahsilattanSiralandi = True
                    RowIndex -= 1
                End If
            End If
        Next i

        ' Clears the flag on unpaid rows so they can be moved again once paid.
        For Each eRow As IkinciEkranSatir In URUNLER.Controls
            If Not eRow.TahsilEdildi Then
                eRow.TahsilattanSiralandi = False
            End If
        Next
    End Sub
    Private Sub resim_SizeChanged(sender As Object, e As EventArgs) Handles resim.SizeChanged
        ' Uses Zoom when the picture area is narrower than the form width minus 100, and Stretch
        ' otherwise.
        If resim.Width < Width - 100 Then
            resim.BackgroundImageLayout = ImageLayout.Zoom
        Else
            resim.BackgroundImageLayout = ImageLayout.Stretch
        End If
    End Sub
End Class
