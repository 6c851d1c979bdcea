''' <summary>
''' Singleton that builds the group, subgroup and product button grids on the POS screen. It also
''' keeps the two-click swap state used while arranging buttons.
''' </summary>
Public Class GrupUrunYerlesim
    ''' <summary>
    ''' Arrangement mode is on when this is Cursors.Hand. In that mode every click handler swaps
    ''' button cells instead of opening a group or ringing up a product.
    ''' </summary>
    Public PosEkraniCursor As Cursor = Cursors.Default
    Private Shared _instance As GrupUrunYerlesim

    ''' <summary>
    ''' Lazily creates the single instance under Lock, so concurrent first calls still share one
    ''' object.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As GrupUrunYerlesim
        Get
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New GrupUrunYerlesim
            End SyncLock

            Return _instance
        End Get
    End Property
    Private Shared ReadOnly Lock As New Object()
    ''' <summary>
    ''' The main group whose products are shown. Group clicks compare against its id to skip
    ''' rebuilding the same group.
    ''' </summary>
    Public AktifGrup As MyGrupButton = Nothing
    ''' <summary>
    ''' The subgroup being shown, or Nothing at group level. A non-null value makes a click on the
    ''' active main group rebuild it back to group level.
    ''' </summary>
    Public AktifAltGrup As MyGrupButton = Nothing
    ''' <summary>
    ''' Scale receipt buttons are created fresh on every display, unlike group and product buttons.
    ''' They are kept here so UrunPaneliniTemizle can dispose them on the next clear.
    ''' </summary>
    Private Shared ReadOnly TeraziButonlari As List(Of MyUrunButon) = New List(Of MyUrunButon)
    ''' <summary>
    ''' Reused on every IlkEkranYerlestir call and named ANA_GRUPLAR. UrunYerlestir checks that name
    ''' to decide whether a button is a main group.
    ''' </summary>
    Private ReadOnly _anaGruplar As New MyTableLayoutPanel()
    ''' <summary>
    ''' The three swap lists hold at most one pending button each. They are created only by
    ''' InitalPosition and set to Nothing by SavePosition and ResetPositionAndSave, so
    ''' InitalPosition must run before arrangement clicks.
    ''' </summary>
    Private _yeriDegisecekUrun As List(Of MyUrunButon)
    Private _yeriDegisecekGrup As List(Of MyGrupButton)
    Private _yeriDegisecekAltGrup As List(Of MyGrupButton)
    Private _altGrupVeUrunPanel As MyTableLayoutPanel
    Private _urunPanel As MyTableLayoutPanel

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds the main group grid from Gruplar and selects the first group, which also fills the
    ''' product area. Both panels are hidden while building, and Finally re-shows them even if an
    ''' exception was logged.
    ''' </summary>
    Public Sub IlkEkranYerlestir()
        Try
            If Sabitler.Yetki.PosEkranindaFiyat Then StateProductPrice.GetInstance.SetDate()
            Pos_ekrani.URUN_PANEL.Visible = False
            Pos_ekrani.SAG_PANEL.Visible = False
            Dim tgrupCount As Integer = Gruplar.GetInstance.Grups.Count
            ' Grid sizing aims at about 12 groups per column. For 30 groups: 30\12 = 2, and 24 <
            ' 30 gives 3 columns. Then 30\3 = 10 rows, and 10*3 is not below 30, so the grid is
            ' 3x10. Fewer than 12 groups (for example 7) gives 1 column of 7 rows.
            Dim cols = tgrupCount \ 12
            Dim rows As Integer
            If cols = 0 Then
                cols = 1
                rows = tgrupCount
            Else
                If (cols)*12 = tgrupCount Then
                    rows = tgrupCount \ cols
                ElseIf (cols)*12 < tgrupCount Then
                    cols += 1
                    rows = tgrupCount \ cols
                    If (rows) * cols < tgrupCount Then rows += 1
                End If
            End If
            _anaGruplar.SuspendLayout()
            _anaGruplar.Visible = False
            _anaGruplar.Name = "ANA_GRUPLAR"
            _anaGruplar.Controls.Clear()
            _anaGruplar.BackColor = Color.White
            _anaGruplar.Dock = DockStyle.Fill
            _anaGruplar.Margin = New Padding(0)
            _anaGruplar.Padding = New Padding(0)
            ' A panel taller than wide keeps the computed columns and rows. Otherwise they are
            ' swapped, so the 3x10 example becomes 10 columns by 3 rows.
            If Pos_ekrani.SAG_PANEL.Width < Pos_ekrani.SAG_PANEL.Height Then
                _anaGruplar.ColumnCount = cols
                _anaGruplar.RowCount = rows
            Else
                _anaGruplar.ColumnCount = rows
                _anaGruplar.RowCount = cols
            End If

            _anaGruplar.ColumnStyles.Clear()
            _anaGruplar.RowStyles.Clear()

            For i = 1 To _anaGruplar.ColumnCount
                _anaGruplar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next

            For i = 1 To _anaGruplar.RowCount
                _anaGruplar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            ' Dock widths are set only when no screen XML layout exists. The group dock grows with
            ' the column count, and the product dock gets the remaining screen width after the
            ' operation and sales docks.
            If (_anaGruplar.ColumnCount > 0 AndAlso Not Sabitler.EkranXmlVarmi) Then
                Select Case _anaGruplar.ColumnCount
                    Case 0
                        Pos_ekrani.DockGrup.Width = Sabitler.ScreenW
                        Pos_ekrani.DockUrun.Width = 0
                    Case 1
                        Pos_ekrani.DockGrup.Width = 110
                        Pos_ekrani.DockUrun.Width = Sabitler.ScreenW - Pos_ekrani.DockIslem.Width - Pos_ekrani.DockSatis.Width - 110
                    Case 2
                        Pos_ekrani.DockGrup.Width = 210
                        Pos_ekrani.DockUrun.Width = Sabitler.ScreenW - Pos_ekrani.DockIslem.Width - Pos_ekrani.DockSatis.Width - 210
                    Case 3
                        Pos_ekrani.DockGrup.Width = 290
                        Pos_ekrani.DockUrun.Width = Sabitler.ScreenW - Pos_ekrani.DockIslem.Width - Pos_ekrani.DockSatis.Width - 290
                    Case Else
                        Pos_ekrani.DockGrup.Width = 375
                        Pos_ekrani.DockUrun.Width = Sabitler.ScreenW - Pos_ekrani.DockIslem.Width - Pos_ekrani.DockSatis.Width - 375
                End Select
            End If

            Dim grupButonlari As New List(Of MyGrupButton)()
            Dim sayi As Integer
            For Each grup In Gruplar.GetInstance.Grups
                grupButonlari.Add(grup)
                ' Removing before adding keeps one handler per button when this method runs again
                ' on the same Gruplar buttons.
                RemoveHandler grup.Click, AddressOf GrupClick
                AddHandler grup.Click, AddressOf GrupClick
                ' Only the first group is made active and has its products laid out once it sits
                ' in the grid. The rest are just added to the grid.
                If sayi = 0 Then
                    AktifGrup = grup
                End If
                sayi += 1
            Next

            _anaGruplar.Controls.AddRange(grupButonlari.ToArray)
            If sayi > 0 Then UrunYerlestir(AktifGrup)
            ' The right panel is replaced only when at least one group button exists. With no
            ' groups, its previous content stays.
            If _anaGruplar.Controls.Count > 0 Then
                _anaGruplar.Visible = True
                Pos_ekrani.SAG_PANEL.Controls.Clear()
                Pos_ekrani.SAG_PANEL.Controls.Add(_anaGruplar, 0, 0)
            End If
        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
        Finally
            Pos_ekrani.URUN_PANEL.Visible = True
            Pos_ekrani.SAG_PANEL.Visible = True
            _anaGruplar.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Same column rule as IlkEkranYerlestir without the row step: 30 groups gives 3 columns and 12
    ''' groups gives 1.
    ''' </summary>
    Private Function GetKolonSayisi() As Integer
        Dim tgrupCount As Integer = Gruplar.GetInstance.Grups.Count
        Dim cols = tgrupCount \ 12
        If cols = 0 Then
            cols = 1
        Else
            If (cols)*12 = tgrupCount Then
            ElseIf (cols)*12 < tgrupCount Then
                cols += 1
            End If
        End If
        Return cols
    End Function
    ''' <summary>
    ''' Width for the group dock from the column count, or 0 when a screen XML layout exists.
    ''' </summary>
    Public Function GruplarinWidth() As Integer
        If Not Sabitler.EkranXmlVarmi Then
            Select Case GetKolonSayisi()
                Case 0
                    Return Sabitler.ScreenW
                Case 1
                    Return 110

                Case 2
                    Return 185
                Case 3
                    Return 280
                Case Else
                    Return 375
            End Select
        End If

        Return 0
    End Function
    ''' <summary>
    ''' Shows pending Bizerba receipts as product buttons. The product area is always cleared first,
    ''' so with no receipts it is left empty.
    ''' </summary>
    Private Sub BizerbaBekleyenler(btn As Button)
        Dim bizerba As New BizerbaManage
        bizerba.Manege()
        UrunPaneliniTemizle()
        If bizerba.BizerbaDtos.Count > 0 Then
            ' Moves the selection arrow image to the clicked main group button by clearing it on
            ' every other group first.
            If Not IsNothing(btn) Then
                For Each obj As MyGrupButton In _anaGruplar.Controls
                    obj.Image = Nothing
                Next
                btn.Image = PosResimleri.Sag
                btn.ImageAlign = ContentAlignment.TopRight
            End If

            Dim UrunPaneli As New MyTableLayoutPanel With {.BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}
            UrunPaneli.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Dim GelenDeger As Integer = bizerba.BizerbaDtos.Count
            UrunPaneli.Tag = String.Empty
            UrunPaneli.Visible = False
            ' EnBuyukOrtakBolen returns a text with two parts split at "-". Here the first part is
            ' the column count and the second the row count.
            Dim enbuyukortakbolen() As String = Split(Sabitler.EnBuyukOrtakBolen(GelenDeger, False), "-")
            Dim colcount As Integer = Sabitler.CInt_(enbuyukortakbolen(0).ToString, 0)
            Dim rowcont As Integer = Sabitler.CInt_(enbuyukortakbolen(1).ToString, 0)
            Dim UrunPnl As New MyTableLayoutPanel With {.BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .ColumnCount = colcount, .TabStop = False}
            For i As Integer = 1 To colcount
                UrunPnl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next
            UrunPnl.RowCount = rowcont
            For i As Integer = 1 To rowcont
                UrunPnl.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            For Each item In bizerba.BizerbaDtos
                ' Each receipt becomes a product named by receipt number and rounded total on two
                ' lines. GetPath supplies the barcode that UrunClick later passes to BarkoddanAra.
                Dim urun As New Urun With {.Ad = item.Info.ReceitNo & vbNewLine & Sabitler.Yuvarla(item.Info.TotalAmount).ToString, .Barkod = bizerba.GetPath(item.Info.ToString),
                        .AlturunSayisi = 1, .BckColor = Color.Black}
                Dim teraziButon = New MyUrunButon(urun) With {.KendiYaziTipiniTut = True}
                UrunPnl.Controls.Add(teraziButon)
                RemoveHandler teraziButon.Click, AddressOf UrunClick
                AddHandler teraziButon.Click, AddressOf UrunClick
                ' Tracked here so the next UrunPaneliniTemizle disposes these one-off buttons.
                TeraziButonlari.Add(teraziButon)
            Next
            UrunPaneli.Visible = True
            UrunPnl.Visible = True
            UrunPaneli.Controls.Add(UrunPnl, 0, 0)
            Pos_ekrani.URUN_PANEL.Controls.Add(UrunPaneli)
            Err.Clear()
        End If

    End Sub
    ''' <summary>
    ''' Writes each ArrayList item as one line of the file. Items must be strings for Cast to
    ''' succeed, and any failure is silently ignored.
    ''' </summary>
    Private Sub DosyaOlustur(arr As ArrayList, dosyaadi As String)
        Try
            System.IO.File.WriteAllLines(dosyaadi, arr.Cast(Of String))
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Collects pending Digi receipt files from DigiDosyaYolu as hashtables with FIS_NO, TUTAR,
    ''' BARKOD and DOSYA. A missing folder or any error returns the entries gathered so far.
    ''' </summary>
    Public Function DigiBekleyenler() As ArrayList
        Dim arr As New ArrayList()
        Try
            If IO.Directory.Exists(Sabitler.DigiDosyaYolu) Then
                Dim dosyalar(5000) As String
                dosyalar = System.IO.Directory.GetFiles(Sabitler.DigiDosyaYolu)
                For i = 0 To dosyalar.Count - 1
                    Dim ht = New Hashtable
                    ' The receipt number is the text after the first "-" in the full path, with
                    ' ".csv" removed and trimmed. A numeric value loses leading zeros through
                    ' CInt_, so "-00042.csv" becomes "42".
                    Dim isimsplit() = Split(dosyalar(i), "-")
                    Dim fisno As String = Trim(Replace(isimsplit(1), ".csv", ""))
                    If IsNumeric(fisno) Then
                        fisno = Sabitler.CInt_(fisno, 0).ToString
                    End If
                    Dim Tutar As Decimal = 0D
                    Using strm As New System.IO.StreamReader(dosyalar(i))
                        Dim line As String = strm.ReadLine
                        Dim csvArray() As String
                        Do Until line Is Nothing
                            csvArray = Split(line, ",")
                            ' Only the first line with at least 34 comma fields is used. Field 16
                            ' is read in hundredths, so 12345 becomes 123.45, and a file without
                            ' such a line keeps 0.
                            If csvArray.Count >= 34 Then
                                Tutar = Sabitler.CDec_(csvArray(16), 0D) / 100
                                Exit Do
                            End If
                            line = strm.ReadLine
                        Loop
                    End Using
                    ht.Add("FIS_NO", fisno)
                    ht.Add("TUTAR", Tutar)
                    ' The barcode is this fixed prefix. DigiBekleyenleriYerlestir appends the file
                    ' path to it, so each button's barcode names its own file.
                    ht.Add("BARKOD", "RM60")
                    ht.Add("DOSYA", dosyalar(i))
                    arr.Add(ht)
                Next
            End If
            Return arr
        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
            Return arr
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Normal mode rings up the clicked product. Arrangement mode collects two clicks and swaps the
    ''' two buttons' cells.
    ''' </summary>
    Private Sub UrunClick(sender As Object, e As EventArgs)
        Dim urun As MyUrunButon = Nothing
        urun = TryCast(sender, MyUrunButon)
        If PosEkraniCursor <> Cursors.Hand Then
            BagliUrunKapat()
            ' A product with more than one sub-product opens the BagliUrun picker with its name,
            ' stock and colour. Otherwise its barcode is looked up directly on the POS screen.
            Dim alturunsayisi As Integer = Sabitler.CInt_(urun.AltUrunSayisi, 1)
            Dim barkod As String = urun.Barkod
            If alturunsayisi > 1 Then
                BagliUrun.urunAdi.Text = urun.Ad
                BagliUrun.Stok = urun.Stok
                BagliUrun.ButonRengi = urun.BackColor
                BagliUrun.Show(urun.FindForm)
            Else
                Pos_ekrani.BarkoddanAra(barkod, True, 0D, 0D, False, True, "")

            End If
            ' Tracked products refresh their own display after the click.
            If urun.TakipliUrun Then
                urun.Ekran()
            End If

        Else
            ' The first click only remembers the button. The second click swaps cells when both
            ' share the same table panel, and the pending list is emptied either way, so a
            ' cross-panel second click just cancels.
            If _yeriDegisecekUrun.Count = 0 Then
                _yeriDegisecekUrun.Add(urun)
            Else
                Dim ilkUrun = _yeriDegisecekUrun(0)
                If urun.Parent.Equals(ilkUrun.Parent) Then
                    Dim tabpanel = TryCast(urun.Parent, MyTableLayoutPanel)
                    If tabpanel Is urun.Parent AndAlso tabpanel IsNot Nothing Then
                        Dim p1 = tabpanel.GetPositionFromControl(ilkUrun)
                        Dim p2 = tabpanel.GetPositionFromControl(urun)
                        tabpanel.SetCellPosition(urun, p1)
                        tabpanel.SetCellPosition(ilkUrun, p2)
                    End If
                End If
                _yeriDegisecekUrun.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normal mode opens a group. Arrangement mode swaps two main group cells with the same
    ''' two-click rule as products.
    ''' </summary>
    Private Sub GrupClick(sender As Object, e As EventArgs)
        Dim grup As MyGrupButton = Nothing
        BagliUrunKapat()
        grup = TryCast(sender, MyGrupButton)
        If PosEkraniCursor <> Cursors.Hand Then
            ' Rebuilds when the group differs from the active one, or when a subgroup is open, so
            ' clicking the active group returns to its top level. Clicking it again at top level
            ' does nothing.
            If (IsNothing(AktifGrup) OrElse Not grup.GetId = AktifGrup.GetId) OrElse Not IsNothing(AktifAltGrup) Then
                ' Price state is checked and the tracked-product list emptied before the panel is
                ' replaced.
                StateProductPrice.GetInstance.PriceControl()
                Sabitler.TakipliUrunlerEkrandaki.Clear()
                Pos_ekrani.URUN_PANEL.Visible = False
                Dim oncekiGrup As MyGrupButton = AktifGrup
                Dim oncekiAltGrup As MyGrupButton = AktifAltGrup
                Try
                    AktifGrup = grup
                    AktifAltGrup = Nothing
                    ' Groups whose caption is DIGI or BIZERBA show pending scale receipts instead
                    ' of products. Exceptions here are logged and the previous group is kept
                    ' active, and Finally still re-shows the product panel.
                    Select Case AktifGrup.Text
                        Case "DIGI".ToString
                            DigiBekleyenleriYerlestir()
                        Case "BIZERBA".ToString
                            BizerbaBeklenleriYerlestir()
                        Case Else
                            UrunYerlestir(AktifGrup)
                    End Select
                Catch ex As Exception
                    AktifGrup = oncekiGrup
                    AktifAltGrup = oncekiAltGrup
                    Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
                Finally
                    Pos_ekrani.URUN_PANEL.Visible = True
                End Try

            End If
            ' Focus goes back to the search box after any normal-mode click, even when nothing was
            ' rebuilt.
            Pos_ekrani.Aranan.Focus()
        Else
            If _yeriDegisecekGrup.Count = 0 Then
                _yeriDegisecekGrup.Add(grup)
            Else
                Dim ilkGrup = _yeriDegisecekGrup(0)
                If grup.Parent.Equals(ilkGrup.Parent) Then
                    Dim tabpanel = TryCast(grup.Parent, MyTableLayoutPanel)
                    If tabpanel Is grup.Parent AndAlso tabpanel IsNot Nothing Then
                        Dim p1 = tabpanel.GetPositionFromControl(ilkGrup)
                        Dim p2 = tabpanel.GetPositionFromControl(grup)
                        tabpanel.SetCellPosition(grup, p1)
                        tabpanel.SetCellPosition(ilkGrup, p2)
                    End If
                End If
                _yeriDegisecekGrup.Clear()
            End If
        End If
    End Sub
    Private Sub AltGrupClick(sender As Object, e As EventArgs)
        Dim grup As MyGrupButton = Nothing
        grup = TryCast(sender, MyGrupButton)
        If PosEkraniCursor <> Cursors.Hand Then
            ' A subgroup rebuilds only when it differs from the active subgroup. AktifAltGrup is
            ' set before UrunYerlestir, which AltGrupYerlestir relies on to mark it.
            If IsNothing(AktifAltGrup) OrElse Not grup.GetId = AktifAltGrup.GetId Then
                Pos_ekrani.URUN_PANEL.Visible = False
                Try
                    AktifAltGrup = grup
                    UrunYerlestir(AktifAltGrup)
                Finally
                    Pos_ekrani.URUN_PANEL.Visible = True
                End Try
            End If
            Pos_ekrani.Aranan.Focus()
        Else
            If _yeriDegisecekAltGrup.Count = 0 Then
                _yeriDegisecekAltGrup.Add(grup)
            Else
                Dim ilkGrup = _yeriDegisecekAltGrup(0)
                If grup.Parent.Equals(ilkGrup.Parent) Then
                    Dim tabpanel = TryCast(grup.Parent, MyTableLayoutPanel)
                    If tabpanel Is grup.Parent AndAlso tabpanel IsNot Nothing Then
                        Dim p1 = tabpanel.GetPositionFromControl(ilkGrup)
                        Dim p2 = tabpanel.GetPositionFromControl(grup)
                        tabpanel.SetCellPosition(grup, p1)
                        tabpanel.SetCellPosition(ilkGrup, p2)
                    End If
                End If
                _yeriDegisecekAltGrup.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Must run before entering arrangement mode. It creates the pending-swap lists that the click
    ''' handlers read.
    ''' </summary>
    Public Sub InitalPosition()
        _yeriDegisecekUrun = New List(Of MyUrunButon)()
        _yeriDegisecekGrup = New List(Of MyGrupButton)()
        _yeriDegisecekAltGrup = New List(Of MyGrupButton)()
    End Sub

    ''' <summary>
    ''' Stores the current cell of every group, subgroup and product button, walking each group's
    ''' subgroups and their products before the group's own products.
    ''' </summary>
    Public Sub SavePosition()
        For Each grup In Gruplar.GetInstance.Grups
            SaveGrupPosition(grup)

            For Each altGrup In grup.AltGruplar
                SaveGrupPosition(altGrup)

                For Each urun In altGrup.Urunler
                    SaveUrunPosition(urun)
                Next
            Next
            For Each urun In grup.Urunler
                SaveUrunPosition(urun)
            Next
        Next
        _yeriDegisecekGrup = Nothing
        _yeriDegisecekUrun = Nothing
    End Sub

    ''' <summary>
    ''' Writes position 0 for every group, subgroup and product, for the current user and PC.
    ''' </summary>
    Public Sub ResetPositionAndSave()

        For Each grup In Gruplar.GetInstance.Grups
            ResetGrupPosition(grup)

            For Each altGrup In grup.AltGruplar
                ResetGrupPosition(altGrup)

                For Each urun In altGrup.Urunler
                    ResetUrunPosition(urun)
                Next
            Next
            For Each urun In grup.Urunler
                ResetUrunPosition(urun)
            Next
        Next
        _yeriDegisecekGrup = Nothing
        _yeriDegisecekUrun = Nothing
        _yeriDegisecekAltGrup = Nothing
    End Sub

    Private Sub ResetUrunPosition(altUrun As MyUrunButon)
        ' Single quotes in the barcode are doubled because it is embedded in a quoted SQL literal.
        Sabitler.DblLocal.SaveRow("EXEC POS_URUN_YERLESIM @SIRA=0,@BARKOD='" & Replace(altUrun.Barkod, "'", "''") & "',@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub

    Private Sub ResetGrupPosition(grup As MyGrupButton)
        Sabitler.DblLocal.SaveRow("EXEC POS_GRUP_YERLESIM @SIRA=0,@ID=" & grup.GetId & ",@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub

    ''' <summary>
    ''' Only buttons currently placed in a table panel are saved. Hidden groups or products have no
    ''' panel parent and keep their stored position.
    ''' </summary>
    Private Sub SaveGrupPosition(ByRef grup As MyGrupButton)
        Dim tabpanel = TryCast(grup.Parent, MyTableLayoutPanel)
        If IsNothing(tabpanel) Then Exit Sub

        Dim pos As TableLayoutPanelCellPosition = tabpanel.GetPositionFromControl(grup)
        ' The position is the cell's number counted row by row, the order the grid is filled in
        ' again, so with 12 columns row 1, column 2 is stored as 14 and row 0, column 3 as 3.
        Dim s As Integer = pos.Row * tabpanel.ColumnCount + pos.Column

        Sabitler.DblLocal.SaveRow("EXEC POS_GRUP_YERLESIM @SIRA=" & s & ",@ID=" & grup.GetId & ",@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub

    Private Sub SaveUrunPosition(ByRef urun As MyUrunButon)
        Dim tabpanel = TryCast(urun.Parent, MyTableLayoutPanel)
        If IsNothing(tabpanel) Then Exit Sub

        Dim pos As TableLayoutPanelCellPosition = tabpanel.GetPositionFromControl(urun)
        Dim s As Integer = pos.Row * tabpanel.ColumnCount + pos.Column
        Sabitler.DblLocal.SaveRow("EXEC POS_URUN_YERLESIM @SIRA=" & s & ",@BARKOD='" & Replace(urun.Barkod, "'", "''") & "',@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub

    ''' <summary>
    ''' Closes the sub-product picker so it never stays open over a different group or product.
    ''' </summary>
    Private Sub BagliUrunKapat()
        If Sabitler.IsOpenedForm("BagliUrun") Then BagliUrun.Close()
    End Sub
    Public Sub BizerbaBeklenleriYerlestir()
        BizerbaBekleyenler(AktifGrup)
    End Sub

    Public Sub DigiBekleyenleriYerlestir()
        DigiBekleyenleriYerlestir(DigiBekleyenler, AktifGrup)
    End Sub
    ''' <summary>
    ''' Shows pending Digi receipts. On Error Resume Next keeps going past any failing step, so a
    ''' bad entry does not stop the rest.
    ''' </summary>
    Private Sub DigiBekleyenleriYerlestir(arr As ArrayList, Optional btn As Button = Nothing)
        On Error Resume Next
        If Not IsNothing(btn) Then
            For Each obj As Button In _anaGruplar.Controls
                obj.Image = Nothing
            Next
            btn.Image = PosResimleri.Sag
            btn.ImageAlign = ContentAlignment.TopRight
        End If
        Dim UrunPaneli As New MyTableLayoutPanel With {.BackColor = Color.White}
        UrunPaneli.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        UrunPaneli.Dock = DockStyle.Fill
        UrunPaneli.Margin = New Padding(0)
        UrunPaneli.Padding = New Padding(0)
        UrunPaneli.TabStop = False
        Dim GelenDeger As Integer = arr.Count
        UrunPaneli.Tag = String.Empty
        UrunPaneli.Visible = False
        Dim enbuyukortakbolen() As String = Split(Sabitler.EnBuyukOrtakBolen(GelenDeger, False), "-")
        Dim colcount As Integer = Sabitler.CInt_(enbuyukortakbolen(0).ToString, 0)
        Dim rowcont As Integer = Sabitler.CInt_(enbuyukortakbolen(1).ToString, 0)

        Dim UrunPnl As New MyTableLayoutPanel With {.BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .ColumnCount = colcount, .TabStop = False}
        For i As Integer = 1 To colcount
            UrunPnl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        UrunPnl.RowCount = rowcont
        For i As Integer = 1 To rowcont
            UrunPnl.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next
        Dim gelenurunler As New List(Of MyUrunButon)
        For ix As Integer = 0 To arr.Count - 1 Step 1
            Dim ht As Hashtable = TryCast(arr(ix), Hashtable)
            ' Button text is the receipt number, then the amount label and the rounded amount on a
            ' second line. The barcode joins the BARKOD prefix with the file path.
            Dim urun As New Urun With {.Ad = ht("FIS_NO").ToString & vbNewLine & Sabitler.SabitText.Tutar & " :".ToString & Sabitler.Yuvarla(Sabitler.CDec_(ht("TUTAR"), 0D)).ToString, .Barkod = ht("BARKOD").ToString & ht("DOSYA").ToString,
            .AlturunSayisi = 1}
            Dim teraziButon = New MyUrunButon(urun) With {.KendiYaziTipiniTut = True}

            UrunPnl.Controls.Add(teraziButon)
            RemoveHandler teraziButon.Click, AddressOf UrunClick
            AddHandler teraziButon.Click, AddressOf UrunClick
            gelenurunler.Add(teraziButon)
        Next
        UrunPaneli.Visible = True
        UrunPnl.Visible = True
        UrunPaneli.Controls.Add(UrunPnl, 0, 0)

        ' The old panel is cleared only after the new one is built. The new buttons are added to
        ' TeraziButonlari after the clear, because the clear disposes everything already in that
        ' list.
        UrunPaneliniTemizle()
        TeraziButonlari.AddRange(gelenurunler)
        Pos_ekrani.URUN_PANEL.Controls.Add(UrunPaneli)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Empties the product area. It disposes the table panels recursively and all scale buttons,
    ''' while ordinary group and product buttons are only detached so they can be shown again.
    ''' </summary>
    Private Shared Sub UrunPaneliniTemizle()
        ' The children are copied into a list first because Controls.Clear empties the collection
        ' that would otherwise be walked.
        Dim cntrol = Pos_ekrani.URUN_PANEL.Controls.Cast(Of Control)().ToList
        Pos_ekrani.URUN_PANEL.Controls.Clear()
        For Each kontrol In cntrol
            KapsayiciPanelleriBirak(kontrol)
        Next
        For Each urp In TeraziButonlari
            urp.Dispose()
        Next
        TeraziButonlari.Clear()
    End Sub

    ''' <summary>
    ''' Clears the screen and all selection and swap state, then disposes the given group tree. Call
    ''' it before replacing the group set so no stale button stays referenced.
    ''' </summary>
    Friend Sub EskiGruplariBirak(ByVal eskiGruplar As List(Of MyGrupButton))
        UrunPaneliniTemizle()
        Sabitler.TakipliUrunlerEkrandaki.Clear()
        If _yeriDegisecekUrun IsNot Nothing Then _yeriDegisecekUrun.Clear()
        If _yeriDegisecekGrup IsNot Nothing Then _yeriDegisecekGrup.Clear()
        If _yeriDegisecekAltGrup IsNot Nothing Then _yeriDegisecekAltGrup.Clear()
        AktifGrup = Nothing
        AktifAltGrup = Nothing
        For Each grp In eskiGruplar
            GrupButonlariniBirak(grp)
        Next
    End Sub

    ''' <summary>
    ''' Recursively disposes a group's products, its subgroups' trees, and then the group itself.
    ''' </summary>
    Private Shared Sub GrupButonlariniBirak(ByVal grup As MyGrupButton)
        For Each urn In grup.Urunler
            urn.Dispose()
        Next

        For Each altGrp In grup.AltGruplar
            GrupButonlariniBirak(altGrp)
        Next

        grup.Dispose()
    End Sub

    ''' <summary>
    ''' Only MyTableLayoutPanel instances are disposed. Other controls are detached by the parent's
    ''' Clear and left alive, which keeps the reusable buttons usable.
    ''' </summary>
    Private Shared Sub KapsayiciPanelleriBirak(ByVal kontrol As Control)
        Dim tableLayoutPanel = TryCast(kontrol, MyTableLayoutPanel)
        If tableLayoutPanel Is Nothing Then Exit Sub

        Dim kontroller = kontrol.Controls.Cast(Of Control)().ToList
        kontrol.Controls.Clear()

        For Each altKontrol In kontroller
            KapsayiciPanelleriBirak(altKontrol)
        Next

        kontrol.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the active main group's products, for example after product data changes. Nothing
    ''' happens if no group is active.
    ''' </summary>
    Public Sub EkraniYenile()
        If Not IsNothing(AktifGrup) Then UrunYerlestir(AktifGrup)
    End Sub

    ''' <summary>
    ''' Builds a two-row panel: subgroups on top and product buttons below. Everything is built
    ''' hidden, and the current product panel is replaced only at the end, so the old view stays
    ''' until the new one is ready.
    ''' </summary>
    Private Sub UrunYerlestir(btn As MyGrupButton)
        Pos_ekrani.URUN_PANEL.SuspendLayout()
        Try
            If Sabitler.Yetki.PosEkranindaFiyat Then StateProductPrice.GetInstance.PriceControl()
            Dim RestorantBarkods As New List(Of String)
            ' In restaurant mode, barcodes listed in POS_SATILMAZ for this location mark matching
            ' products as not sellable. Other products are reset to sellable on every rebuild.
            If Sabitler.IsRestorant Then
                RestorantBarkods = DataDapper.GetList(Of String)("SELECT BARKOD FROM POS_SATILMAZ WHERE LOKASYON = " & Sabitler.Lokasyon)
            End If
            ' The selection arrow moves only when the button is a main group. Subgroup buttons are
            ' marked by AltGrupYerlestir instead.
            If Not IsNothing(btn.Parent) AndAlso btn.Parent.Name = "ANA_GRUPLAR" Then
                For Each obj As Button In _anaGruplar.Controls
                    obj.Image = Nothing
                Next
                btn.Image = PosResimleri.Sag
                btn.ImageAlign = ContentAlignment.TopRight
            End If
            ' A group with neither products nor subgroups leaves the current product panel
            ' unchanged.
            If btn.Urunler.Count > 0 OrElse btn.AltGruplar.Count > 0 Then

                _altGrupVeUrunPanel = New MyTableLayoutPanel() With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0, 1, 0, 0), .TabStop = False}
                ' Row 0 starts at 0 percent, and AltGrupYerlestir raises it to between 30 and 60
                ' against row 1's 100. With 8 subgroups it takes 30/130 of the height, about 23%.
                _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 0))
                _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Dim altGrupPanel = AltGrupYerlestir(_altGrupVeUrunPanel, btn.GetId(), btn)
                If Not IsNothing(altGrupPanel) Then _altGrupVeUrunPanel.Controls.Add(altGrupPanel, 0, 0)


                _altGrupVeUrunPanel.Tag = btn.GetId()
                Dim rowcolumcount As Integer = btn.Urunler.Count

                Dim enbuyukortakbolen() As String = Split(Sabitler.EnBuyukOrtakBolen(rowcolumcount, False), "-")

                Dim colcount As Integer = Sabitler.CInt_(enbuyukortakbolen(0).ToString, 0)
                Dim rowcont As Integer = Sabitler.CInt_(enbuyukortakbolen(1).ToString, 0)

                _urunPanel = New MyTableLayoutPanel() With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0),
                       .TabStop = False, .Name = "UrunlerPaneli"}

                ' Columns are capped at one per 120 pixels of product dock. With a 600-pixel dock,
                ' 23 products suggested as 6 columns become 5 columns, and 23\5 = 4 rows is raised
                ' to 5 because 20 < 23.
                Dim kolonsayisi As Integer = Pos_ekrani.DockUrun.Width \ 120
                If colcount > kolonsayisi Then
                    colcount = kolonsayisi
                    rowcont = rowcolumcount \ colcount
                    If colcount * rowcont < rowcolumcount Then
                        rowcont += 1
                    End If
                End If
                _urunPanel.ColumnCount = colcount

                For i As Integer = 1 To colcount
                    _urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next

                _urunPanel.RowCount = rowcont
                For i As Integer = 1 To rowcont
                    _urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next
                _altGrupVeUrunPanel.Controls.Add(_urunPanel, 0, 1)


                Dim urunButonlari As New List(Of MyUrunButon)
                Dim takiplikurunlar As New List(Of MyUrunButon)
                For Each urunu In btn.Urunler
                    If Sabitler.IsRestorant Then
                        If Not IsNothing(RestorantBarkods) AndAlso RestorantBarkods.Count > 0 AndAlso RestorantBarkods.Contains(urunu.Barkod) Then
                            urunu.Satilamaz = True
                        Else
                            urunu.Satilamaz = False
                        End If
                    End If
                    ' Tracked products refresh their display and are collected.
                    ' Sabitler.TakipliUrunlerEkrandaki is replaced with exactly those now on
                    ' screen.
                    If urunu.TakipliUrun Then
                        urunu.Ekran()
                        takiplikurunlar.Add(urunu)
                    End If
                    urunButonlari.Add(urunu)
                    RemoveHandler urunu.Click, AddressOf UrunClick
                    AddHandler urunu.Click, AddressOf UrunClick


                Next

                _urunPanel.Controls.AddRange(urunButonlari.ToArray)
                If Not IsNothing(altGrupPanel) Then altGrupPanel.Visible = True
                _altGrupVeUrunPanel.Visible = True

                _urunPanel.Visible = True
                ' The old panel is cleared just before the new one is added, after all new
                ' controls are built.
                UrunPaneliniTemizle()
                Sabitler.TakipliUrunlerEkrandaki.Clear()
                Sabitler.TakipliUrunlerEkrandaki.AddRange(takiplikurunlar)
                Pos_ekrani.URUN_PANEL.Controls.Add(_altGrupVeUrunPanel)
            End If
            RestorantBarkods?.Clear()

        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
        Finally
            Pos_ekrani.URUN_PANEL.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Returns a filled subgroup panel, or Nothing when there are no subgroups or an error was
    ''' logged. It also sets the subgroup row height in the caller's panel.
    ''' </summary>
    Private Function AltGrupYerlestir(altUrunGrup As MyTableLayoutPanel, altGrupId As Long,
                                      grup As MyGrupButton) As MyTableLayoutPanel
        Try
            Dim altGrupListesi As List(Of MyGrupButton)
            ' With UrunlerleAltGrup set, the listed subgroups always come from AktifGrup, so the
            ' sibling row stays visible while a subgroup is open. Otherwise the shown button's own
            ' subgroups are listed.
            If Sabitler.UrunlerleAltGrup Then
                altGrupListesi = AktifGrup.AltGruplar
            Else
                altGrupListesi = grup.AltGruplar
            End If

            If altGrupListesi.Count > 0 Then
                Dim altgrupPanel = New MyTableLayoutPanel With {.Name = "ALT_GRUPLAR", .Margin = New Padding(0), .Padding = New Padding(0), .BackColor = Color.White}
                altgrupPanel.SuspendLayout()
                Dim AltGrupCount As Integer = altGrupListesi.Count
                ' More subgroups get a taller subgroup row: 30 up to 8, 45 up to 12, 50 up to 16,
                ' and 60 beyond that.
                If AltGrupCount <= 8 Then
                    altUrunGrup.RowStyles(0).Height = 30
                ElseIf AltGrupCount <= 12 Then
                    altUrunGrup.RowStyles(0).Height = 45
                ElseIf AltGrupCount <= 16 Then
                    altUrunGrup.RowStyles(0).Height = 50
                Else
                    altUrunGrup.RowStyles(0).Height = 60
                End If
                altgrupPanel.TabStop = False
                altgrupPanel.Dock = DockStyle.Fill
                Dim enbuyukortakbolen() As String = Split(Sabitler.EnBuyukOrtakBolen(AltGrupCount, False), "-")

                ' The EnBuyukOrtakBolen parts are read in the opposite order from the product
                ' panels: the second part is the column count and the first is the row count.
                Dim colcount As Integer = Sabitler.CInt_(enbuyukortakbolen(1).Trim, 0)
                Dim rowcount As Integer = Sabitler.CInt_(enbuyukortakbolen(0).Trim, 0)

                altgrupPanel.ColumnCount = colcount

                For i As Integer = 1 To colcount
                    altgrupPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next

                altgrupPanel.RowCount = rowcount
                For i As Integer = 1 To rowcount
                    altgrupPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next


                Dim altGruplar = New List(Of MyGrupButton)

                For Each altgrp In altGrupListesi
                    ' The subgroup whose id matches the button being shown gets the down-arrow
                    ' image. All others lose any earlier image.
                    If altgrp.GetId = altGrupId Then
                        altgrp.Image = PosResimleri.OkAlt
                        altgrp.ImageAlign = ContentAlignment.BottomCenter
                    Else
                        altgrp.Image = Nothing
                    End If
                    altGruplar.Add(altgrp)
                    RemoveHandler altgrp.Click, AddressOf AltGrupClick
                    AddHandler altgrp.Click, AddressOf AltGrupClick
                Next

                altgrupPanel.Controls.AddRange(altGruplar.ToArray)
                altgrupPanel.ResumeLayout()
                Return altgrupPanel
            End If
            Return Nothing
        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
            Return Nothing
        End Try
    End Function

End Class
