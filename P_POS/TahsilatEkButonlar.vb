Partial Public Class TahsilatEkButonlar

    ''' <summary>
    ''' Must be filled by the caller before the form loads, because SetView reads it during Load and
    ''' creates one button per entry, in list order.
    ''' </summary>
    Public Butonlar As List(Of TahsilatButonInfo)
    ''' <summary>
    ''' Holds the dialog's result once it closes: the button that was clicked, or Nothing if the
    ''' dialog was closed with the close button or Escape.
    ''' </summary>
    Public Kart As MyTahsilatButon
    ''' <summary>
    ''' Only the parameterless constructor sets this to True, and Load then sizes the form from the
    ''' screen instead of using _size and _location.
    ''' </summary>
    Private ReadOnly _autoSize As Boolean = False
    Private ReadOnly _size As Size
    Private ReadOnly _location As Point

    Public Sub New()
        ' This call is required by the designer.
        _autoSize = True
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The form will use exactly this size and location when it loads.
    ''' </summary>
    Public Sub New(size As Size, location As Point)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me._size = size
        Me._location = location
        Me._autoSize = False
    End Sub

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        If _autoSize Then
            SetAutoSize()
        Else
            Me.Size = Me._size
            Me.Location = Me._location
        End If
        Call SesVerEnt.GetInstance.SesVerDing()

        ' SetView runs after the form has been sized, because SizeButtonFont measures text against
        ' the final button cell size and uses it in its cache key.
        Call SetView()
    End Sub

    Private Sub SetAutoSize()
        ' For example, with ScreenW 1280 the form is 1024 wide and placed at left (1280-1024)\2 =
        ' 128.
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
        ' Any error skips to the next statement and is logged once at the end, so the panel is
        ' still made visible again.
        On Error Resume Next
        Dim lnn = Me.Butonlar.Count
        PanelButon.Visible = False
        PanelButon.Controls.Clear()
        PanelButon.ColumnStyles.Clear()
        PanelButon.RowStyles.Clear()

        PanelButon.Dock = DockStyle.Fill
        PanelButon.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

        ' The result is read as "columns-rows" text, giving the grid size for lnn buttons.
        Dim _strCR = Split(Sabitler.EnBuyukOrtakBolen(lnn, False), "-")
        Dim _Column = Sabitler.CInt_(_strCR(0), 0)
        Dim _Row = Sabitler.CInt_(_strCR(1), 0)

        PanelButon.ColumnCount = _Column
        ' Equal percent styles give every column, and every row, an equal share of the panel.
        For I = 1 To _Column
            PanelButon.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        PanelButon.RowCount = _Row
        For I = 1 To _Row
            PanelButon.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each A In Me.Butonlar
            Dim b = New MyTahsilatButon(A, Sabitler.MarginYatay, False)

            SizeButtonFont(b)

            PanelButon.Controls.Add(b)
            ' Removing the handler before adding it keeps BtnClick attached only once.
            RemoveHandler b.Click, AddressOf BtnClick
            AddHandler b.Click, AddressOf BtnClick
        Next

        PanelButon.Visible = True

        If Err.Number <> 0 Then Sabitler.GetLog(GetType(TahsilatEkButonlar).ToString).WriteError(Err)
        Err.Clear()
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' If sender is not a MyTahsilatButon, TryCast leaves Kart as Nothing.
        Kart = TryCast(sender, MyTahsilatButon)
        Me.Close()
    End Sub

    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Me.Kart = Nothing
        Me.Close()
    End Sub

    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape goes through the close button, so it follows the same path and clears Kart.
        If e.KeyCode = Keys.Escape Then KAPAT.PerformClick()
    End Sub

    Private Sub SizeButtonFont(button As MyTahsilatButon)
        ' The cache key combines the button cell size, button name and text, so the same text gets
        ' a new font when the cell size changes.
        Dim cellW As Integer = PanelButon.ClientSize.Width \ Math.Max(1, PanelButon.ColumnCount) - button.Margin.Horizontal
        Dim cellH As Integer = PanelButon.ClientSize.Height \ Math.Max(1, PanelButon.RowCount) - button.Margin.Vertical
        Dim key = New Size(cellW, cellH).ToString & "." & button.Name & "." & button.Text
        If button.Text.Length > 0 Then
            If Not HesaplanaFontListesi.ContainsKey(key) Then
                Using Graff As Graphics = Me.CreateGraphics
                    Dim txt As String = button.Text.Trim()
                    ' This takes the largest bold size whose text fits within the button cell's width
                    ' and height. The text is padded by the width of one "W" and by 10 px of height
                    ' before the check.
                    For i = Sabitler.UrunYaziEnbuyukFont To 9 Step -1
                        Using ff = New Font(Me.Font.FontFamily, i, FontStyle.Bold)
                            Dim td = Graff.MeasureString(txt, ff)
                            td.Width += Graff.MeasureString("W", ff).Width
                            td.Height += 10
                            If td.Width <= cellW AndAlso td.Height <= cellH Then
                                HesaplanaFontListesi.Add(key, New Font(Me.Font.FontFamily, i, FontStyle.Bold))
                                Exit For
                            End If
                        End Using
                    Next
                End Using
            End If
            ' If no size from the top size down to 9 fits, 8 is cached so the same key is not
            ' measured again.
            If Not HesaplanaFontListesi.ContainsKey(key) Then HesaplanaFontListesi.Add(key, New Font(Me.Font.FontFamily, 8, FontStyle.Bold))
            button.Font = HesaplanaFontListesi(key)
        End If
    End Sub
End Class
