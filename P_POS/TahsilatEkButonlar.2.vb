''' <summary>
''' A popup form lays out one payment button per entry in Butonlar in an evenly divided grid, stores
''' the clicked button in Kart and closes. On load it applies the language, sizes itself
''' automatically or from the constructor's size and location, plays a sound and builds the grid.
''' Closing with KAPAT or Escape leaves Kart Nothing. Callers fill Butonlar before the form loads
''' and read Kart after it closes.
''' </summary>
Public Class TahsilatEkButonlar
    Public Butonlar As List(Of TahsilatButonInfo)
    Public Kart As MyTahsilatButon

    ''' <summary>
    ''' Chooses between SetAutoSize and the size and location given to the second constructor.
    ''' </summary>
    Private _autoSize As Boolean = False

    Private _size As Size
    Private _location As Point
    Sub New()
        MyBase.New
        _autoSize = True
        InitializeComponent()
    End Sub

    Sub New(size As Size, location As Point)

        MyBase.New
        InitializeComponent()

        _size = size
        _location = location
        _autoSize = False
    End Sub

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)

        If _autoSize Then
            SetAutoSize()
        Else
            Me.Size = _size
            Me.Location = _location
        End If

        SesVerEnt.GetInstance.SesVerDing()
        SetView()
    End Sub

    Private Sub SetAutoSize()
        ' The height is fixed. Screens up to 1024 wide get a form reaching from AcilanFormLeft to
        ' the right edge. Wider screens get a centred 1024-wide form: on 1920x1080 it sits at
        ' (448, 282).
        Me.Height = 515
        If Sabitler.ScreenW <= 1024 Then
            Me.Width = Sabitler.ScreenW - Sabitler.AcilanFormLeft
            Me.Location = New Point(Sabitler.AcilanFormLeft, 0)
        Else
            Me.Width = 1024
            Me.Location = New Point((Sabitler.ScreenW - Me.Width) \ 2, (Sabitler.ScreenH - Me.Height) \ 2)
        End If
    End Sub

    Private Sub SetView()
        ' A failing step does not stop the build. The recorded error is logged and cleared at the
        ' end, so a Nothing Butonlar yields an empty panel plus a log entry.
        On Error Resume Next
        Dim btnCount As Integer = Me.Butonlar.Count

        ' The panel stays hidden while it is rebuilt and is shown again once all buttons are
        ' added.
        PanelButon.Visible = False
        PanelButon.Controls.Clear()
        PanelButon.ColumnStyles.Clear()
        PanelButon.RowStyles.Clear()
        PanelButon.Dock = DockStyle.Fill
        PanelButon.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' The result is read as "columns-rows". A part that cannot be parsed becomes 0.
        Dim bolme() As String = Split(Sabitler.EnBuyukOrtakBolen(btnCount, False), "-")
        Dim w As Integer = Sabitler.CInt_(bolme(0), 0)
        Dim h As Integer = Sabitler.CInt_(bolme(1), 0)

        ' Equal percent weights make every column and row share the panel evenly.
        PanelButon.ColumnCount = w
        For i As Integer = 1 To w
            PanelButon.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        PanelButon.RowCount = h
        For i As Integer = 1 To h
            PanelButon.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each _butonInfo As TahsilatButonInfo In Butonlar
            Dim _btn As New MyTahsilatButon(_butonInfo, Sabitler.MarginYatay, False)
            SizeButtonFont(_btn)
            PanelButon.Controls.Add(_btn)

            ' Removing the handler first keeps exactly one Click subscription per button.
            RemoveHandler _btn.Click, AddressOf BtnClick
            AddHandler _btn.Click, AddressOf BtnClick
        Next

        PanelButon.Visible = True

        If Err.Number <> 0 Then
            Sabitler.GetLog(GetType(TahsilatEkButonlar).ToString).WriteError(Err)
        End If
        Err.Clear()
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' TryCast gives Nothing if the sender is not a MyTahsilatButon.
        Kart = TryCast(sender, MyTahsilatButon)
        Me.Close()
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        ' Nothing tells the caller that no button was chosen.
        Kart = Nothing
        Me.Close()
    End Sub

    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through KAPAT, so it also clears Kart.
            KAPAT.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' The cell size is the panel's client size divided by the column or row count, minus the
    ''' button margins. The font is the largest bold size from UrunYaziEnbuyukFont down to 9 whose
    ''' text, widened by one "W" and heightened by 10, fits the cell.
    ''' </summary>
    Private Sub SizeButtonFont(ByVal button As MyTahsilatButon)
        ' Results are cached under the button cell size, button name and text; any change to one of them
        ' measures again.
        Dim cellW As Integer = PanelButon.ClientSize.Width \ Math.Max(1, PanelButon.ColumnCount) - button.Margin.Horizontal
        Dim cellH As Integer = PanelButon.ClientSize.Height \ Math.Max(1, PanelButon.RowCount) - button.Margin.Vertical
        Dim fontName As String = New Size(cellW, cellH).ToString + "." + button.Name + "." + button.Text
        ' A button with empty text keeps its current font.
        If button.Text.Length > 0 Then
            If Not FontModule.HesaplanaFontListesi.ContainsKey(fontName) Then
                Using grfx As Graphics = CreateGraphics()
                    Dim yazi As String = button.Text.Trim
                    For yaziFont As Integer = Sabitler.UrunYaziEnbuyukFont To 9 Step -1
                        Using NewFont As New Font(Font.FontFamily, yaziFont, FontStyle.Bold)
                            Dim tamekran As SizeF = grfx.MeasureString(yazi, NewFont)
                            tamekran.Width += grfx.MeasureString("W", NewFont).Width
                            tamekran.Height += 10

                            If tamekran.Width <= cellW AndAlso tamekran.Height <= (cellH) Then
                                ' A separate Font is stored because NewFont is disposed when its
                                ' Using block ends.
                                FontModule.HesaplanaFontListesi.Add(fontName, New Font(Font.FontFamily, yaziFont, FontStyle.Bold))
                                Exit For
                            End If
                        End Using
                    Next
                End Using
            End If

            ' If no size fits, 8 point is used and cached.
            If Not FontModule.HesaplanaFontListesi.ContainsKey(fontName) Then
                FontModule.HesaplanaFontListesi.Add(fontName, New Font(Font.FontFamily, 8, FontStyle.Bold))
            End If

            button.Font = FontModule.HesaplanaFontListesi(fontName)
        End If
    End Sub
End Class
