' Runs a second display form that shows one media area (a looping video, a timed rotation of
' advert images, or a logo) beside a product list, URUNLER, which other code fills with
' IkinciEkranSatir rows. The load handler picks the media and removes and disposes the controls it
' does not use. The flags _isVideo, _isImage and _isLogo then record what remains, and they decide
' how wide the product column may grow. The add and remove handlers and the SON_SATIR handler
' widen that column to at least half the screen or reset it. Public methods remove a row by its
' Tag id and move paid rows to the end.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.IO

Public Class IkinciEkranFrm
    ''' <summary>
    ''' Index into the REKLAM file names, counting down from 0 and used by the timer tick.
    ''' </summary>
    Private _a As Integer = 0
    ''' <summary>
    ''' Minimum width of the product column once rows exist. When no media remains, it is the full
    ''' form width.
    ''' </summary>
    Private _ekraninYarisi As Integer
    ''' <summary>
    ''' The image and logo flags start True and are cleared only when their controls are removed
    ''' during load.
    ''' </summary>
    Private _isVideo As Boolean = False
    Private _isImage As Boolean = True
    Private _isLogo As Boolean = True

    Private Sub MeLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Using dal As New DataLayer
            dal.PictureToForm(1, LOGO, 0)
        End Using

        If IsNothing(LOGO.Image) Then
            NoLogo()
        End If

        ' Undocking can restore the control's earlier bounds, so the docked height is saved first
        ' and reapplied.
        Dim urunlerHeight = URUNLER.Height

        URUNLER.Dock = DockStyle.None
        URUNLER.Height = urunlerHeight
        URUNLER.Width = 400
        URUNLER.Left = 1

        Dim mediaFileName = GetVideoFileName()
        ' A video wins over everything else: the logo and image controls are removed even when
        ' content for them exists.
        If mediaFileName <> String.Empty AndAlso File.Exists(mediaFileName) Then
            NoLogo()
            NoImage()
            YesVideo(mediaFileName)
        Else
            NoVideo()

            Using dal As New DataLayer
                dal.PicttureToDisk()
            End Using

            If IsFindImage() Then
                YesImage()
            Else
                NoImage()
            End If
        End If

        Me.Show()


        ' The form width is read only after Show. Assigning a Double to an Integer rounds to even,
        ' so a width of 1025 gives 512.
        _ekraninYarisi = Me.Width / 2

        ' With no media left, the product column takes 100% of the width and the media column
        ' shrinks to zero.
        If Not _isVideo AndAlso Not _isImage AndAlso Not _isLogo Then
            _ekraninYarisi = Me.Width

            ANA_PANEL.ColumnStyles(1).SizeType = SizeType.Percent
            ANA_PANEL.ColumnStyles(1).Width = 100
            ANA_PANEL.ColumnStyles(0).Width = 0
        ElseIf Not _isVideo AndAlso Not _isImage AndAlso _isLogo Then
            ' With only the logo left, it spans both rows to fill the space the video and image
            ' would have used.
            ANA_PANEL.SetRowSpan(LOGO, 2)
        End If

        ' For example, a half-width of 512 makes the list 532 wide.
        URUNLER.Width = _ekraninYarisi + 20
        URUNLER.Refresh()
    End Sub

    ''' <summary>
    ''' Starts the timer, whose first tick tries REKLAM0.jpg.
    ''' </summary>
    Private Sub YesImage()
        _isImage = True

        Zamanyayici.Enabled = True
        Zamanyayici.Start()

        resim.Dock = DockStyle.Fill
        resim.Visible = True
        resim.Text = String.Empty
    End Sub

    Private Sub YesVideo(ByVal videoFileName As String)
        _isVideo = True
        video.Dock = DockStyle.Fill
        video.settings.setMode("loop", True)
        video.URL = videoFileName
    End Sub

    ''' <summary>
    ''' The No* methods remove and dispose their control, so those fields must not be used
    ''' afterwards; the flags are what later code checks.
    ''' </summary>
    Private Sub NoVideo()
        _isVideo = False

        ANA_PANEL.Controls.Remove(video)
        video.Dispose()
    End Sub

    Private Sub NoImage()
        _isImage = False
        Zamanyayici.Stop()
        Zamanyayici.Enabled = False
        ANA_PANEL.Controls.Remove(resim)
        resim.Dispose()
    End Sub

    Private Sub NoLogo()
        _isLogo = False

        ANA_PANEL.Controls.Remove(LOGO)
        LOGO.Dispose()
        ' Row 0 collapses to zero height so no blank band remains where the logo was.
        ANA_PANEL.RowStyles(0) = New RowStyle(SizeType.Absolute, 0)
    End Sub

    Private Function GetVideoFileName() As String
        Dim videoPath = Application.StartupPath & "\video"

        If My.Computer.FileSystem.DirectoryExists(videoPath) Then
            Dim videoFiles = Directory.GetFiles(videoPath)

            If videoFiles.Length = 0 Then
                Return String.Empty
            Else
                ' Only the first returned file is used, whatever its extension, and its path is
                ' trimmed.
                Return videoFiles(0).ToString.Trim
            End If
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' True for any file in the folder, even though the timer only looks for files named
    ''' REKLAMn.jpg.
    ''' </summary>
    Private Function IsFindImage() As Boolean
        Dim askippath = Application.StartupPath & "\REKLAM_RESIM"

        If My.Computer.FileSystem.DirectoryExists(askippath) Then
            Dim dosyalar = Directory.GetFiles(askippath)

            If dosyalar.Length = 0 Then
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' If only REKLAM0 and REKLAM-2 exist, each is shown for 10 seconds, while every missing index
    ''' is skipped after a 1 ms interval.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Zamanyayici.Tick
        If File.Exists(Application.StartupPath & "\REKLAM_RESIM\REKLAM" & _a & ".jpg") Then
            ' The old image is disposed only after it is replaced, which releases the file lock
            ' that Image.FromFile holds.
            Dim eskiResim = resim.Image
            resim.Image = Image.FromFile(Application.StartupPath & "\REKLAM_RESIM\REKLAM" & _a & ".jpg")
            If eskiResim IsNot Nothing Then
                eskiResim.Dispose()
            End If
            If Zamanyayici.Interval < 10000 Then
                Zamanyayici.Interval = 10000
            End If
        Else
            Zamanyayici.Interval = 1
        End If

        ' Names run REKLAM0, REKLAM-1 … REKLAM-12. After -12 the index wraps to 0, so REKLAM0 is
        ' shown on every pass.
        _a -= 1

        If _a = -13 Then
            _a = 0
        End If
    End Sub

    Private Sub URUNLER_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles URUNLER.ControlAdded
        If URUNLER.Controls.Count > 0 Then
            If ANA_PANEL.ColumnStyles(1).Width < _ekraninYarisi Then
                ANA_PANEL.ColumnStyles(1).Width = _ekraninYarisi
            End If

            ' Scrolls to the vertical maximum so the end of the list stays in view.
            URUNLER.AutoScrollPosition = New Point(Math.Abs(URUNLER.AutoScrollPosition.X), Math.Abs(URUNLER.VerticalScroll.Maximum))
        Else
            UrunlerPanelReset()
        End If
    End Sub

    Private Sub UrunlerPanelReset()
        ' With media present, the empty product column collapses to zero; otherwise it keeps the
        ' form width.
        If Not _isVideo AndAlso Not _isImage AndAlso Not _isLogo Then
            ANA_PANEL.ColumnStyles(1).Width = Me.Width
        Else
            ANA_PANEL.ColumnStyles(1).Width = 0
        End If
    End Sub

    Public Sub UrunIptal(ByVal id As Int64)
        ' Acts only when more than one row exists. It searches from the last row and disposes the
        ' first row whose Tag matches, and disposing it takes the row out of URUNLER.
        If URUNLER.Controls.Count > 1 Then
            For i As Integer = URUNLER.Controls.Count - 1 To 0 Step -1
                Dim urun = TryCast(URUNLER.Controls(i), IkinciEkranSatir)

                If Not IsNothing(urun) Then
                    If Clng_(urun.Tag, 0) = id Then
                        urun.Dispose()

                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub UrunlerNormal()
        If URUNLER.Controls.Count > 1 Then
            ' Starts one before the last control, so the last row is left unchanged. When
            ' RestorantMi is set, only that second-to-last row is reset.
            For i As Integer = URUNLER.Controls.Count - 2 To 0 Step -1
                Dim urun = TryCast(URUNLER.Controls(i), IkinciEkranSatir)

                If Not IsNothing(urun) Then
                    urun.Normal()
                End If

                If RestorantMi Then
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub URUNLER_ControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs) Handles URUNLER.ControlRemoved
        If URUNLER.Controls.Count > 0 Then
            If ANA_PANEL.ColumnStyles(1).Width < _ekraninYarisi Then
                ANA_PANEL.ColumnStyles(1).Width = _ekraninYarisi
            End If

            URUNLER.AutoScrollPosition = New Point(Math.Abs(URUNLER.AutoScrollPosition.X), Math.Abs(URUNLER.VerticalScroll.Maximum))
        Else
            UrunlerPanelReset()
        End If
    End Sub

    Private Sub SON_SATIR_TextChanged(sender As Object, e As EventArgs) Handles SON_SATIR.TextChanged
        If URUNLER.Controls.Count = 0 Then
            If ANA_PANEL.ColumnStyles(1).Width < _ekraninYarisi Then
                ' Runs only while the list is empty. InStr is 1-based, so a match at the first
                ' character returns 1 and does not widen the column.
                If InStr(SON_SATIR.Text.Trim, SabitText.Gram) > 1 Then
                    ANA_PANEL.ColumnStyles(1).Width = _ekraninYarisi
                End If
            ElseIf ANA_PANEL.ColumnStyles(1).Width >= _ekraninYarisi Then
                If SON_SATIR.Text.Trim = String.Empty Then
                    UrunlerPanelReset()
                End If
            End If
        End If
    End Sub

    Public Sub TahsilEdilenleriAltaAl()
        Dim sayac = -1

        For i = 0 To URUNLER.Controls.Count - 1
            sayac += 1

            Dim ekranSatirItem = TryCast(URUNLER.Controls(sayac), IkinciEkranSatir)

            If ekranSatirItem.TahsilEdildi Then
                If ekranSatirItem.TahsilattanSiralandi Then
                    ' Reaching a row that was already moved means the rest of the list is the
                    ' block of paid rows at the end.
                    Exit For
                End If

                URUNLER.Controls.SetChildIndex(ekranSatirItem, URUNLER.Controls.Count - 1)

                ekranSatirItem.TahsilattanSiralandi = True
                ' The next row moves into the freed slot, so the index steps back. For example,
                ' with A paid, B unpaid and C paid, the list becomes B, A, C.
                sayac -= 1
            End If
        Next

        For Each urun As IkinciEkranSatir In URUNLER.Controls
            ' Clearing the flag on unpaid rows lets them be moved on a later call once they are
            ' paid.
            If Not urun.TahsilEdildi Then
                urun.TahsilattanSiralandi = False
            End If
        Next
    End Sub


End Class
