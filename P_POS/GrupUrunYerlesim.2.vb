' Lays out the POS screen's main group buttons, their subgroups and their product buttons in table
' grids, and handles clicks on all three kinds of button. A single shared instance holds the
' active group and subgroup, the panels it last built and three swap lists. IlkEkranYerlestir
' fills the main grid and shows the first group, then GrupClick, AltGrupClick and UrunClick
' rebuild the product area through UrunYerlestir or sell a product. While PosEkraniCursor is the
' hand cursor, the same clicks instead swap two buttons' cells, and SavePosition or
' ResetPositionAndSave store the cells through stored procedures. Groups captioned "DIGI" or
' "BIZERBA" show pending receipts as product buttons, and EskiGruplariBirak clears all state and
' disposes old buttons before the group set is replaced.
Imports System.IO

Public Class GrupUrunYerlesim
    ''' <summary>
    ''' When this equals Cursors.Hand, every click handler here switches from selling or navigating
    ''' to picking buttons for a cell swap.
    ''' </summary>
    Public PosEkraniCursor As Cursor = Cursors.Default
    ''' <summary>
    ''' Created lazily by GetInstance under Lock, so concurrent first calls still produce one
    ''' instance; the private constructor blocks any other creation.
    ''' </summary>
    Private Shared _instance As GrupUrunYerlesim
    ''' <summary>
    ''' The group whose content is on screen; GrupClick compares ids against it to skip a rebuild,
    ''' and the DIGI and BIZERBA loaders put their marker on it.
    ''' </summary>
    Public AktifGrup As MyGrupButton = Nothing
    ''' <summary>
    ''' Reset to Nothing whenever a main group is picked; while it is set, clicking the active main
    ''' group again rebuilds that group's own products.
    ''' </summary>
    Public AktifAltGrup As MyGrupButton = Nothing
    ''' <summary>
    ''' Built once and refilled by IlkEkranYerlestir; its Name "ANA_GRUPLAR" is how UrunYerlestir
    ''' tells a main group button from a subgroup button.
    ''' </summary>
    Private ReadOnly _anaGruplar As New MyTableLayoutPanel
    ''' <summary>
    ''' Each swap list holds at most the first button of a pending pair; the second click swaps and
    ''' empties it. They stay Nothing until InitalPosition creates them.
    ''' </summary>
    Private _yeriDegisecekUrun As List(Of MyUrunButon)
    Private _yeriDegisecekGrup As List(Of MyGrupButton)
    Private _yeriDegisecekAltGrup As List(Of MyGrupButton)
    ''' <summary>
    ''' Replaced with a new panel on every UrunYerlestir call that has something to show.
    ''' </summary>
    Private _altGrupVeUrunPanel As MyTableLayoutPanel
    Private _urunPanel As MyTableLayoutPanel
    Private Shared ReadOnly Lock As New Object()

    Public Shared ReadOnly Property GetInstance As GrupUrunYerlesim
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New GrupUrunYerlesim()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Sub IlkEkranYerlestir()
        Try


            If Sabitler.Yetki.PosEkranindaFiyat Then
                StateProductPrice.GetInstance.SetDate()
            End If
            Pos_ekrani.URUN_PANEL.Visible = False
            Pos_ekrani.SAG_PANEL.Visible = False
                ' At most 12 groups per column. With 5 groups 5\12 is 0, giving 1 column of 5
                ' rows; 24 gives 2 columns of 12; 25 gives 3 columns and 25\3 = 8 rows, raised to
                ' 9 because 24 < 25. With no groups it gives 1 column and 0 rows.
                Dim grupSayisi As Int32 = Gruplar.GetInstance.Grups.Count()
                Dim kolonSayisi As Int32 = grupSayisi \ 12
                Dim satirSayisi As Int32
                If kolonSayisi = 0 Then
                    kolonSayisi = 1
                    satirSayisi = grupSayisi
                ElseIf kolonSayisi * 12 = grupSayisi Then
                    satirSayisi = grupSayisi \ kolonSayisi
                ElseIf kolonSayisi * 12 < grupSayisi Then
                    kolonSayisi = kolonSayisi + 1
                    satirSayisi = grupSayisi \ kolonSayisi
                    If satirSayisi * kolonSayisi < grupSayisi Then
                        satirSayisi = satirSayisi + 1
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
                ' A panel taller than wide keeps the computed columns; otherwise the counts are
                ' swapped so the groups spread across instead of down.
                If Pos_ekrani.SAG_PANEL.Width < Pos_ekrani.SAG_PANEL.Height Then
                    _anaGruplar.ColumnCount = kolonSayisi
                    _anaGruplar.RowCount = satirSayisi
                Else
                    _anaGruplar.ColumnCount = satirSayisi
                    _anaGruplar.RowCount = kolonSayisi
                End If

                ' Equal percent styles give every column, and below every row, the same share of
                ' the panel.
                For i As Integer = 1 To _anaGruplar.ColumnCount
                    _anaGruplar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
                Next

                For i As Integer = 1 To _anaGruplar.RowCount
                    _anaGruplar.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                Next

                ' Dock widths are set only when there is no screen XML. The group dock gets 110,
                ' 210, 290 or 375 by column count, and the product dock the rest. For example,
                ' ScreenW 1920, DockIslem 300 and DockSatis 500 with 2 columns give 1920 - 300 -
                ' 500 - 210 = 910.
                If _anaGruplar.ColumnCount > 0 AndAlso Not Sabitler.EkranXmlVarmi Then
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

                Dim MyGrupButons As New List(Of MyGrupButton)
                Dim sayac As Int32
                For Each myGrupButon As MyGrupButton In Gruplar.GetInstance.Grups
                    MyGrupButons.Add(myGrupButon)
                    ' The handler is removed before it is added, so building the grid again never
                    ' leaves GrupClick attached twice.
                    RemoveHandler myGrupButon.Click, AddressOf GrupClick
                    AddHandler myGrupButon.Click, AddressOf GrupClick
                    ' The first group becomes active and its products are laid out as the screen
                    ' opens, once it sits in the grid.
                    If sayac = 0 Then
                        AktifGrup = myGrupButon
                    End If
                    sayac = sayac + 1
                Next
                _anaGruplar.Controls.AddRange(MyGrupButons.ToArray)
                ' The count guard keeps UrunYerlestir from running with no group when the list is
                ' empty.
                If sayac > 0 Then UrunYerlestir(AktifGrup)
                ' SAG_PANEL is emptied and refilled only when at least one group button exists.
                If _anaGruplar.Controls.Count > 0 Then
                    _anaGruplar.Visible = True
                    Pos_ekrani.SAG_PANEL.Controls.Clear()
                    Pos_ekrani.SAG_PANEL.Controls.Add(_anaGruplar, 0, 0)
                End If
        Catch ex As Exception
            ' Errors are logged and not rethrown; Finally still shows both panels and resumes
            ' layout.
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
        Finally
            Pos_ekrani.URUN_PANEL.Visible = True
            Pos_ekrani.SAG_PANEL.Visible = True
            _anaGruplar.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Rounds the group count up to whole columns of 12 and never returns below 1: 12 gives 1, 13
    ''' gives 2, 36 gives 3.
    ''' </summary>
    Private Function GetKolonSayisi() As Int32
        Dim grupSayisi As Int32 = Gruplar.GetInstance.Grups.Count()
        Dim kolonSayisi As Int32 = grupSayisi \ 12
        If kolonSayisi = 0 Then
            kolonSayisi = 1
        ElseIf kolonSayisi * 12 <> grupSayisi AndAlso kolonSayisi * 12 < grupSayisi Then
            kolonSayisi = kolonSayisi + 1
        End If
        Return kolonSayisi
    End Function
    ''' <summary>
    ''' Gives the group area's width for the column count: 110, 185, 280 or 375. When a screen XML
    ''' exists it returns 0.
    ''' </summary>
    Public Function GruplarinWidth() As Int32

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
    ''' Manege loads the pending scale receipts into BizerbaDtos. The product area is emptied first,
    ''' so with no receipts it stays empty.
    ''' </summary>
    Private Sub BizerbaBekleyenler(ByVal btn As Button)
        Dim biz As New BizerbaManage
        biz.Manege()
        UrunPaneliniTemizle()
        If biz.BizerbaDtos.Count > 0 Then
            If Not IsNothing(btn) Then
                ' The right-arrow marker is removed from every main group button and put on the
                ' given button only.
                For Each mygrup As MyGrupButton In _anaGruplar.Controls
                    mygrup.Image = Nothing
                Next
                btn.Image = My.Resources.sag
                btn.ImageAlign = ContentAlignment.TopRight
            End If
            Dim kolonSayisi As Int32
            Dim satirSayisi As Int32
            ' The outer panel has one full-height row and holds the receipt grid at cell (0,0).
            Dim tLayout As New MyTableLayoutPanel With {
                    .BackColor = Color.White,
                    .Dock = DockStyle.Fill,
                    .Margin = New Padding(0),
                    .Padding = New Padding(0),
                    .TabStop = False
                }

            tLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Dim UrunlerSayisi As Int32 = biz.BizerbaDtos.Count
            tLayout.Tag = String.Empty
            tLayout.Visible = False
            ' EnBuyukOrtakBolen returns text in the form "a-b"; the first part becomes the column
            ' count and the second the row count, and CInt_ turns a non-numeric part into 0.
            Dim fark() As String = Split(Sabitler.EnBuyukOrtakBolen(UrunlerSayisi, False), "-")
            kolonSayisi = Sabitler.CInt_(fark(0).ToString, 0)
            satirSayisi = Sabitler.CInt_(fark(1).ToString, 0)
            Dim urunPaneli As New MyTableLayoutPanel With {
                        .BackColor = Color.White,
                        .Dock = DockStyle.Fill,
                        .Margin = New Padding(0),
                        .Padding = New Padding(0),
                        .ColumnCount = kolonSayisi,
                        .TabStop = False
                    }
            For i As Integer = 1 To kolonSayisi
                urunPaneli.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
            Next
            urunPaneli.RowCount = satirSayisi
            For i As Integer = 1 To satirSayisi
                urunPaneli.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
            Next
            For Each item As BizerbaDto In biz.BizerbaDtos
                ' Each receipt becomes a button showing its number and rounded total on two lines.
                ' Its Barkod holds the path from GetPath, and AlturunSayisi 1 makes UrunClick pass
                ' it straight to BarkoddanAra.
                Dim urn As New Urun With {
                            .Ad = item.Info.ReceitNo & vbNewLine & Sabitler.Yuvarla(item.Info.TotalAmount).ToString,
                            .Barkod = biz.GetPath(item.Info.ToString),
                            .AlturunSayisi = 1,
                        .BckColor = Color.Black
                        }
                Dim urunBtn As New MyUrunButon(urn)
                urunPaneli.Controls.Add(urunBtn)
                RemoveHandler urunBtn.Click, AddressOf UrunClick
                AddHandler urunBtn.Click, AddressOf UrunClick
            Next
            tLayout.Visible = True
            urunPaneli.Visible = True
            tLayout.Controls.Add(urunPaneli, 0, 0)
            Pos_ekrani.URUN_PANEL.Controls.Add(tLayout)
            ' Resets the VB Err object after the build.
            Err.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Writes each element as one line; any exception, including an element that is not a String,
    ''' is caught and ignored.
    ''' </summary>
    Private Sub DosyaOlustur(arr As ArrayList, ByVal dosyaadi As String)
        Try
            File.WriteAllLines(dosyaadi, arr.Cast(Of String))
        Catch exp As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Builds one Hashtable per file in DigiDosyaYolu with keys FIS_NO, TUTAR, BARKOD and DOSYA. A
    ''' missing folder gives an empty list; an error is logged and the entries read so far are
    ''' returned.
    ''' </summary>
    Public Function DigiBekleyenler() As ArrayList
        Dim arr As New ArrayList()
        Try
            If Directory.Exists(Sabitler.DigiDosyaYolu) Then
                ' The declared array is replaced by the array GetFiles returns, so its declared
                ' size has no effect.
                Dim dosyalar(5000) As String
                dosyalar = Directory.GetFiles(Sabitler.DigiDosyaYolu)

                For i As Integer = 0 To dosyalar.Count - 1
                    Dim ht As New Hashtable
                    ' The receipt number is the text after the first "-" in the full path, with
                    ' ".csv" removed and trimmed; numeric values lose leading zeros, so "00042"
                    ' becomes "42". A path with no "-" throws, and the catch block below handles
                    ' it.
                    Dim fisNo As String = Trim(Replace(Split(dosyalar(i), "-")(1), ".csv", ""))
                    If IsNumeric(fisNo) Then
                        fisNo = Sabitler.CInt_(fisNo, 0).ToString
                    End If
                    Dim Toplam As Decimal = 0
                    Using sr As New StreamReader(dosyalar(i))
                        Dim line As String
                        line = sr.ReadLine()
                        Do While Not line Is Nothing
                            Dim StarArr() As String = Split(line, ",")
                            ' Only the first line with at least 34 comma fields counts: its field
                            ' 16 divided by 100 is the total, so "12345" gives 123.45. If no line
                            ' qualifies, the total stays 0.
                            If StarArr.Count >= 34 Then
                                Toplam = Sabitler.CDec_(StarArr(16), 0) / 100
                                Exit Do
                            End If
                            line = sr.ReadLine()
                        Loop
                    End Using
                    ht.Add("FIS_NO", fisNo)
                    ht.Add("TUTAR", Toplam)
                    ' This fixed prefix is joined with the file path in DigiBekleyenleriYerlestir
                    ' to form the receipt button's Barkod.
                    ht.Add("BARKOD", "RM60")
                    ht.Add("DOSYA", dosyalar(i))
                    arr.Add(ht)
                Next
            End If
            Return arr
        Catch exp As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(exp)
            Return arr
        End Try
    End Function
    ''' <summary>
    ''' In normal mode, a product with at most one sub-item is sold through BarkoddanAra by barcode.
    ''' A product with more than one opens BagliUrun with its name, stock and colour, owned by the
    ''' button's form. A non-numeric AltUrunSayisi counts as 1.
    ''' </summary>
    Private Sub UrunClick(sender As Object, e As EventArgs)
        Dim obj As MyUrunButon = TryCast(sender, MyUrunButon)
        If PosEkraniCursor <> Cursors.Hand Then
            BagliUrunKapat()
            Dim altUrunSayisi As Int32 = Sabitler.CInt_(obj.AltUrunSayisi, 1)
            Dim barkod As String = obj.Barkod
            If altUrunSayisi <= 1 Then
                Pos_ekrani.BarkoddanAra(barkod, True, 0D, 0D, False, True, "")
            Else
                BagliUrun.urunAdi.Text = obj.Ad
                BagliUrun.Stok = obj.Stok
                BagliUrun.ButonRengi = obj.BackColor
                BagliUrun.Show(obj.FindForm)
            End If
            ' Tracked products refresh their display through Ekran after each click.
            If obj.TakipliUrun Then
                obj.Ekran()
            End If
        Else
            ' Swap mode: the first click is stored; the second swaps the two buttons only if both
            ' share a parent table. The list is cleared either way, so the next click starts a new
            ' pair. Clicking the same button twice changes nothing.
            If _yeriDegisecekUrun.Count = 0 Then
                _yeriDegisecekUrun.Add(obj)
            Else
                Dim ilkUrun As MyUrunButon = _yeriDegisecekUrun(0)
                If obj.Parent.Equals(ilkUrun.Parent) Then
                    Dim _tablearaynýz As MyTableLayoutPanel = TryCast(obj.Parent, MyTableLayoutPanel)
                    If _tablearaynýz Is obj.Parent Then
                        If Not _tablearaynýz Is Nothing Then
                            ' Both cells are read before either button moves, so the second
                            ' SetCellPosition still receives the first button's original cell.
                            Dim ilkPos As TableLayoutPanelCellPosition = _tablearaynýz.GetPositionFromControl(ilkUrun)
                            Dim ikinciPos As TableLayoutPanelCellPosition = _tablearaynýz.GetPositionFromControl(obj)
                            _tablearaynýz.SetCellPosition(obj, ilkPos)
                            _tablearaynýz.SetCellPosition(ilkUrun, ikinciPos)
                        End If
                    End If
                End If
                _yeriDegisecekUrun.Clear()
            End If
        End If
    End Sub
    Private Sub GrupClick(sender As Object, e As EventArgs)
        BagliUrunKapat()
        Dim obj As MyGrupButton = TryCast(sender, MyGrupButton)
        If PosEkraniCursor <> Cursors.Hand Then
            ' A rebuild happens when there is no active group, a different group was clicked, or a
            ' subgroup is showing. Clicking the current group with no subgroup active only
            ' refocuses the search box.
            If IsNothing(AktifGrup) OrElse (obj.GetId <> AktifGrup.GetId) OrElse (Not IsNothing(AktifAltGrup)) Then
                ' The price check runs and the tracked-product list is emptied before the rebuild,
                ' since UrunYerlestir registers the new group's tracked products again.
                StateProductPrice.GetInstance.PriceControl()
                Sabitler.TakipliUrunlerEkrandaki.Clear()
                Pos_ekrani.URUN_PANEL.Visible = False
                Try
                    AktifGrup = obj
                    AktifAltGrup = Nothing
                    ' The button caption picks the content: "DIGI" and "BIZERBA" load pending
                    ' receipts, and any other caption loads the group's catalog products.
                    Select Case AktifGrup.Text
                        Case "DIGI"
                            DigiBekleyenleriYerlestir()
                        Case "BIZERBA"
                            BizerbaBeklenleriYerlestir()
                        Case Else
                            UrunYerlestir(AktifGrup)
                    End Select
                Catch ex As Exception
                    Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
                Finally
                    Pos_ekrani.URUN_PANEL.Visible = True
                End Try
            End If
            ' Runs after every normal click, whether or not anything was rebuilt.
            Pos_ekrani.Aranan.Focus()
        Else
            ' Group swap follows the same two-click pattern as products and works only within one
            ' parent table.
            If _yeriDegisecekGrup.Count = 0 Then
                _yeriDegisecekGrup.Add(obj)
            Else
                Dim ilkGrup As MyGrupButton = _yeriDegisecekGrup(0)
                If obj.Parent.Equals(ilkGrup.Parent) Then
                    Dim _tablearaynýz As MyTableLayoutPanel = TryCast(obj.Parent, MyTableLayoutPanel)
                    If _tablearaynýz Is obj.Parent Then
                        If Not _tablearaynýz Is Nothing Then
                            Dim ilkPos As TableLayoutPanelCellPosition = _tablearaynýz.GetPositionFromControl(ilkGrup)
                            Dim ikinciPos As TableLayoutPanelCellPosition = _tablearaynýz.GetPositionFromControl(obj)
                            _tablearaynýz.SetCellPosition(obj, ilkPos)
                            _tablearaynýz.SetCellPosition(ilkGrup, ikinciPos)
                        End If
                    End If
                End If
                _yeriDegisecekGrup.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picking a different subgroup shows that subgroup's products through UrunYerlestir. There is
    ''' no Catch here, but Finally still makes the product area visible again.
    ''' </summary>
    Private Sub AltGrupClick(sender As Object, e As EventArgs)
        Dim obj As MyGrupButton = TryCast(sender, MyGrupButton)
        If PosEkraniCursor <> Cursors.Hand Then
            ' Clicking the subgroup that is already active only refocuses the search box.
            If IsNothing(AktifAltGrup) OrElse obj.GetId <> AktifAltGrup.GetId Then
                Pos_ekrani.URUN_PANEL.Visible = False
                Try
                    AktifAltGrup = obj
                    UrunYerlestir(AktifAltGrup)
                Finally
                    Pos_ekrani.URUN_PANEL.Visible = True
                End Try
            End If
            Pos_ekrani.Aranan.Focus()
        Else
            If _yeriDegisecekAltGrup.Count = 0 Then
                _yeriDegisecekAltGrup.Add(obj)
            Else
                Dim ilkGrup As MyGrupButton = _yeriDegisecekAltGrup(0)
                If obj.Parent.Equals(ilkGrup.Parent) Then
                    Dim tabalearaynýz As MyTableLayoutPanel = TryCast(obj.Parent, MyTableLayoutPanel)
                    If tabalearaynýz Is obj.Parent Then
                        If Not tabalearaynýz Is Nothing Then
                            Dim ilkPos As TableLayoutPanelCellPosition = tabalearaynýz.GetPositionFromControl(ilkGrup)
                            Dim ikinciPos As TableLayoutPanelCellPosition = tabalearaynýz.GetPositionFromControl(obj)
                            tabalearaynýz.SetCellPosition(obj, ilkPos)
                            tabalearaynýz.SetCellPosition(ilkGrup, ikinciPos)
                        End If
                    End If
                End If
                _yeriDegisecekAltGrup.Clear()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates fresh empty swap lists, which drops any half-chosen pair. It must run before swap
    ''' mode is used.
    ''' </summary>
    Public Sub InitalPosition()
        _yeriDegisecekUrun = New List(Of MyUrunButon)
        _yeriDegisecekGrup = New List(Of MyGrupButton)
        _yeriDegisecekAltGrup = New List(Of MyGrupButton)
    End Sub
    ''' <summary>
    ''' Saves every group, subgroup and product. Save*Position skips buttons not placed in a
    ''' MyTableLayoutPanel, so only buttons currently on a grid are written.
    ''' </summary>
    Public Sub SavePosition()
        For Each Grup As MyGrupButton In Gruplar.GetInstance.Grups
            SaveGrupPosition(Grup)
            For Each AltGrup As MyGrupButton In Grup.AltGruplar
                SaveGrupPosition(AltGrup)
                For Each urun As MyUrunButon In AltGrup.Urunler
                    SaveUrunPosition(urun)
                Next
            Next
            For Each urun As MyUrunButon In Grup.Urunler
                SaveUrunPosition(urun)
            Next
        Next
        ' After saving, the group and product swap lists are Nothing, so InitalPosition must run
        ' again before those swaps are used.
        _yeriDegisecekGrup = Nothing
        _yeriDegisecekUrun = Nothing
    End Sub
    ''' <summary>
    ''' Writes SIRA 0 for every group, subgroup and product, whether shown or not, then sets all
    ''' three swap lists to Nothing.
    ''' </summary>
    Public Sub ResetPositionAndSave()
        For Each Grup As MyGrupButton In Gruplar.GetInstance.Grups
            ResetGrupPosition(Grup)
            For Each AltGrup As MyGrupButton In Grup.AltGruplar
                ResetGrupPosition(AltGrup)
                For Each urun As MyUrunButon In AltGrup.Urunler
                    ResetUrunPosition(urun)
                Next
            Next
            For Each urun As MyUrunButon In Grup.Urunler
                ResetUrunPosition(urun)
            Next
        Next

        _yeriDegisecekGrup = Nothing
        _yeriDegisecekUrun = Nothing
        _yeriDegisecekAltGrup = Nothing
    End Sub

    Private Sub ResetUrunPosition(ByVal altUrun As MyUrunButon)
        ' Single quotes in the barcode are doubled so it stays one SQL string literal; rows are
        ' keyed by barcode, user and PC.
        Sabitler.DblLocal.SaveRow("EXEC POS_URUN_YERLESIM @SIRA=0,@BARKOD='" & Replace(altUrun.Barkod, "'", "''") & "',@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub
    Private Sub ResetGrupPosition(ByVal grup As MyGrupButton)
        ' Groups are identified by GetId rather than by barcode.
        Sabitler.DblLocal.SaveRow("EXEC POS_GRUP_YERLESIM @SIRA=0,@ID=" & grup.GetId & ",@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
    End Sub
    Private Sub SaveGrupPosition(ByRef grup As MyGrupButton)
        ' Buttons not inside a MyTableLayoutPanel, including detached ones, are skipped.
        Dim tablo As MyTableLayoutPanel = TryCast(grup.Parent, MyTableLayoutPanel)
        If Not IsNothing(tablo) Then
            Dim pos As TableLayoutPanelCellPosition = tablo.GetPositionFromControl(grup)
            ' The position is saved as the cell's number counted row by row, the order the grid
            ' is filled in again. With 12 columns, row 2, column 3 gives 27; row 0, column 5 gives 5.
            Dim sira As Int32 = pos.Row * tablo.ColumnCount + pos.Column
            Sabitler.DblLocal.SaveRow("EXEC POS_GRUP_YERLESIM @SIRA=" & sira & ",@ID=" & grup.GetId & ",@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
        End If
    End Sub
    Private Sub SaveUrunPosition(ByRef urun As MyUrunButon)
        Dim panel = TryCast(urun.Parent, MyTableLayoutPanel)
        If Not IsNothing(panel) Then
            Dim pos As TableLayoutPanelCellPosition
            pos = panel.GetPositionFromControl(urun)
            ' Same cell numbering as for groups. With 12 columns, row 1, column 4 is saved as 16.
            Dim sira As Int32 = pos.Row * panel.ColumnCount + pos.Column
            Sabitler.DblLocal.SaveRow("EXEC POS_URUN_YERLESIM @SIRA=" & sira & ",@BARKOD='" & Replace(urun.Barkod, "'", "''") & "',@KULLANCI=" & Sabitler.Kullanici & ",@PCID=" & Sabitler.PcId, True)
        End If
    End Sub

    Private Sub BagliUrunKapat()
        ' Closes the linked-product form only when IsOpenedForm reports it open by that name.
        If Sabitler.IsOpenedForm("BagliUrun") Then
            BagliUrun.Close()
        End If
    End Sub

    ''' <summary>
    ''' Both public loaders use AktifGrup as the button that receives the selection marker.
    ''' </summary>
    Public Sub BizerbaBeklenleriYerlestir()
        BizerbaBekleyenler(AktifGrup)
    End Sub
    Public Sub DigiBekleyenleriYerlestir()
        DigiBekleyenleriYerlestir(DigiBekleyenler, AktifGrup)
    End Sub



    Private Sub DigiBekleyenleriYerlestir(arr As ArrayList, Optional btn As Button = Nothing)
        ' Any failing statement is skipped and the next one runs; Err.Clear at the end resets the
        ' error state.
        On Error Resume Next
        If Not IsNothing(btn) Then
            ' Clears the marker on every main group button before placing it on btn.
            For Each mygrup As Button In _anaGruplar.Controls
                mygrup.Image = Nothing
            Next
            btn.Image = My.Resources.sag
            btn.ImageAlign = ContentAlignment.TopRight
        End If
        Dim tLayout As New MyTableLayoutPanel With {
            .BackColor = Color.White
            }
        tLayout.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        tLayout.Dock = DockStyle.Fill
        tLayout.Margin = New Padding(0)
        tLayout.Padding = New Padding(0)
        tLayout.TabStop = False
        Dim UrunSayisi As Int32 = arr.Count
        Dim kolonSayisi As Int32
        Dim satirSayisi As Int32
        tLayout.Tag = String.Empty
        tLayout.Visible = False
        ' Same "a-b" split as for scale receipts: the first part gives the columns and the second
        ' the rows.
        Dim fark() As String = Split(Sabitler.EnBuyukOrtakBolen(UrunSayisi, False), "-")
        kolonSayisi = Sabitler.CInt_(fark(0).ToString, 0)
        satirSayisi = Sabitler.CInt_(fark(1).ToString, 0)
        Dim urunPaneli As New MyTableLayoutPanel With {
                    .BackColor = Color.White,
                    .Dock = DockStyle.Fill,
                    .Margin = New Padding(0),
                    .Padding = New Padding(0),
                    .ColumnCount = kolonSayisi,
                    .TabStop = False
                }
        For i As Integer = 1 To kolonSayisi
            urunPaneli.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
        Next
        urunPaneli.RowCount = satirSayisi
        For i As Integer = 1 To satirSayisi
            urunPaneli.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
        Next
        For i As Integer = 0 To arr.Count - 1
            Dim ht As Hashtable = TryCast(arr(i), Hashtable)
            Dim urn As Urun
            Dim btn1 As MyUrunButon
            urn = New Urun
            ' For example, FIS_NO "42" shows as "42", a new line, then the Tutar caption and the
            ' rounded amount. Barkod is "RM60" followed directly by the full file path.
            urn.Ad = ht("FIS_NO").ToString & vbNewLine & Sabitler.SabitText.Tutar & " :" & Sabitler.Yuvarla(Sabitler.CDec_(ht("TUTAR"), 0)).ToString
            urn.Barkod = ht("BARKOD").ToString & ht("DOSYA").ToString
            urn.AlturunSayisi = 1
            btn1 = New MyUrunButon(urn)
            urunPaneli.Controls.Add(btn1)
            RemoveHandler btn1.Click, AddressOf UrunClick
            AddHandler btn1.Click, AddressOf UrunClick
        Next
        tLayout.Visible = True
        urunPaneli.Visible = True
        tLayout.Controls.Add(urunPaneli, 0, 0)
        ' The old content is removed only after the new grid is built, and then the new panel is
        ' added.
        UrunPaneliniTemizle()
        Pos_ekrani.URUN_PANEL.Controls.Add(tLayout)
        Err.Clear()
    End Sub

    ' joined from GrupUrunYerlesim.vb (left-out copy): Gruplar.GrupUrunYenidenOku calls EskiGruplariBirak
    ''' <summary>
    ''' Empties the product area. It disposes the table panels recursively, while ordinary group
    ''' and product buttons are only detached so they can be shown again.
    ''' </summary>
    Private Shared Sub UrunPaneliniTemizle()
        ' The children are copied into a list first because Controls.Clear empties the collection
        ' that would otherwise be walked.
        Dim cntrol = Pos_ekrani.URUN_PANEL.Controls.Cast(Of Control)().ToList
        Pos_ekrani.URUN_PANEL.Controls.Clear()
        For Each kontrol In cntrol
            ' Each former child is handed on, so only table panels are disposed.
            KapsayiciPanelleriBirak(kontrol)
        Next
    End Sub

    ''' <summary>
    ''' Clears the screen and all selection and swap state, then disposes the given group tree. Call
    ''' it before replacing the group set so no stale button stays referenced.
    ''' </summary>
    Friend Sub EskiGruplariBirak(ByVal eskiGruplar As List(Of MyGrupButton))
        UrunPaneliniTemizle()
        ' The tracked list and swap lists are emptied and the active group and subgroup are
        ' cleared, so no reference to a button being disposed remains.
        Sabitler.TakipliUrunlerEkrandaki.Clear()
        If _yeriDegisecekUrun IsNot Nothing Then _yeriDegisecekUrun.Clear()
        If _yeriDegisecekGrup IsNot Nothing Then _yeriDegisecekGrup.Clear()
        If _yeriDegisecekAltGrup IsNot Nothing Then _yeriDegisecekAltGrup.Clear()
        AktifGrup = Nothing
        AktifAltGrup = Nothing
        ' Each old group tree is disposed only after the screen has let go of its buttons.
        For Each grp In eskiGruplar
            GrupButonlariniBirak(grp)
        Next
    End Sub

    ''' <summary>
    ''' Recursively disposes a group's products, its subgroups' trees, and then the group itself.
    ''' </summary>
    Private Shared Sub GrupButonlariniBirak(ByVal grup As MyGrupButton)
        ' Products are disposed before the group that lists them.
        For Each urn In grup.Urunler
            urn.Dispose()
        Next

        ' The recursion reaches subgroups at any depth.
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

        ' Children are detached before the panel is disposed, because disposing a control also
        ' disposes its children; detaching keeps the buttons alive for reuse.
        Dim kontroller = kontrol.Controls.Cast(Of Control)().ToList
        kontrol.Controls.Clear()

        For Each altKontrol In kontroller
            KapsayiciPanelleriBirak(altKontrol)
        Next

        kontrol.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds from AktifGrup only; AktifAltGrup is not changed. Nothing happens when no group is
    ''' active.
    ''' </summary>
    Public Sub EkraniYenile()
        If Not IsNothing(AktifGrup) Then
            UrunYerlestir(AktifGrup)
        End If
    End Sub
    ''' <summary>
    ''' Builds a two-row panel: row 0 holds the subgroup strip and row 1 the product grid. A button
    ''' with neither products nor subgroups leaves the current product area as it is.
    ''' </summary>
    Private Sub UrunYerlestir(btn As MyGrupButton)
        Pos_ekrani.URUN_PANEL.SuspendLayout()
        Try
            If Sabitler.Yetki.PosEkranindaFiyat Then
                StateProductPrice.GetInstance.PriceControl()
            End If
            Dim restLokasyonSatilamayanilar As New List(Of String)
            ' In restaurant mode, the barcodes listed in POS_SATILMAZ for the current location are
            ' loaded so matching buttons can be marked as not sellable.
            If Sabitler.IsRestorant Then
                restLokasyonSatilamayanilar = DataDapper.GetList(Of String)("SELECT BARKOD FROM POS_SATILMAZ WHERE LOKASYON = " & Sabitler.Lokasyon)
            End If
            ' Only buttons in the main grid get the arrow marker here; AltGrupYerlestir marks
            ' subgroup buttons.
            If Not IsNothing(btn.Parent) Then
                If btn.Parent.Name = "ANA_GRUPLAR" Then
                    For Each obj As Button In _anaGruplar.Controls
                        obj.Image = Nothing
                    Next
                    btn.Image = My.Resources.sag
                    btn.ImageAlign = ContentAlignment.TopRight
                End If
            End If
            If btn.Urunler.Count > 0 OrElse btn.AltGruplar.Count > 0 Then
                _altGrupVeUrunPanel = New MyTableLayoutPanel With {
                    .Visible = False,
                    .BackColor = Color.White,
                    .Dock = DockStyle.Fill,
                    .Margin = New Padding(0),
                    .Padding = New Padding(0, 1, 0, 0),
                    .TabStop = False
                }


                ' Row 0 starts at 0 percent. AltGrupYerlestir raises it when there are subgroups;
                ' percent rows share space in proportion, so 15 against 100 gives the strip about
                ' 13% and 60 against 100 gives 37.5%.
                _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 0))
                _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

                Dim altGruplariYerlestir As MyTableLayoutPanel = AltGrupYerlestir(_altGrupVeUrunPanel, btn.GetId(), btn)
                If Not IsNothing(altGruplariYerlestir) Then
                    _altGrupVeUrunPanel.Controls.Add(altGruplariYerlestir, 0, 0)
                End If

                ' The panel's Tag records which group it shows.
                _altGrupVeUrunPanel.Tag = btn.GetId()

                Dim urunSayisi As Int32 = btn.Urunler.Count
                Dim fark() As String = Split(Sabitler.EnBuyukOrtakBolen(urunSayisi, False), "-")
                Dim kolonSayi As Int32 = Sabitler.CInt_(fark(0).ToString, 0)
                Dim satirSayi As Int32 = Sabitler.CInt_(fark(1).ToString, 0)

                _urunPanel = New MyTableLayoutPanel With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False, .Name = "UrunlerPaneli"}
                ' Products need about 120 pixels per column. With a 910-pixel dock the cap is 7,
                ' so 20 products that would get more than 7 columns use 7, with 20\7 = 2 rows
                ' raised to 3 because 14 < 20.
                Dim aa = Pos_ekrani.DockUrun.Width \ 120
                If (kolonSayi > aa) Then
                    kolonSayi = aa
                    satirSayi = urunSayisi \ kolonSayi
                    If (satirSayi * kolonSayi < urunSayisi) Then
                        satirSayi = satirSayi + 1
                    End If
                End If
                _urunPanel.ColumnCount = kolonSayi


                For i As Integer = 1 To kolonSayi
                    _urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
                Next

                _urunPanel.RowCount = satirSayi
                For i As Integer = 1 To satirSayi
                    _urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                Next

                ' The product grid goes into row 1, under the subgroup strip.
                _altGrupVeUrunPanel.Controls.Add(_urunPanel, 0, 1)

                Dim MyUrunButons As New List(Of MyUrunButon)
                For Each myUrunButon As MyUrunButon In btn.Urunler
                    If Sabitler.IsRestorant Then
                        ' Outside restaurant mode, Satilamaz keeps whatever value it had before.
                        If Not IsNothing(restLokasyonSatilamayanilar) AndAlso restLokasyonSatilamayanilar.Count > 0 AndAlso restLokasyonSatilamayanilar.Contains(myUrunButon.Barkod) Then
                            myUrunButon.Satilamaz = True
                        Else
                            myUrunButon.Satilamaz = False
                        End If
                    End If
                    ' Tracked products refresh their display and are registered as on screen;
                    ' GrupClick empties this list before the next group is shown.
                    If myUrunButon.TakipliUrun Then
                        myUrunButon.Ekran()
                        Sabitler.TakipliUrunlerEkrandaki.Add(myUrunButon)
                    End If
                    MyUrunButons.Add(myUrunButon)
                    RemoveHandler myUrunButon.Click, AddressOf UrunClick
                    AddHandler myUrunButon.Click, AddressOf UrunClick
                Next
                ' The buttons fill the cells in the order of btn.Urunler, left to right and then
                ' row by row.
                _urunPanel.Controls.AddRange(MyUrunButons.ToArray)
                If Not IsNothing(altGruplariYerlestir) Then
                    altGruplariYerlestir.Visible = True
                End If
                _altGrupVeUrunPanel.Visible = True
                _urunPanel.Visible = True
                ' The old content is cleared only after the new panel is complete, which keeps the
                ' time with an empty area short.
                UrunPaneliniTemizle()
                Pos_ekrani.URUN_PANEL.Controls.Add(_altGrupVeUrunPanel)
            End If
            restLokasyonSatilamayanilar.Clear()
        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
        Finally
            Pos_ekrani.URUN_PANEL.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' With UrunlerleAltGrup set, the strip lists AktifGrup's subgroups, so siblings stay visible
    ''' while a subgroup is showing; otherwise it lists the given button's own subgroups. It returns
    ''' Nothing when there are none or on error, and row 0 then stays at 0 percent.
    ''' </summary>
    Private Function AltGrupYerlestir(ByVal altUrunGrup As MyTableLayoutPanel, ByVal altGrupId As Int64, ByVal grup As MyGrupButton) As MyTableLayoutPanel
        Try

            Dim altGruplar As List(Of MyGrupButton)
            If Sabitler.UrunlerleAltGrup Then
                altGruplar = AktifGrup.AltGruplar
            Else
                altGruplar = grup.AltGruplar
            End If

            If altGruplar.Count > 0 Then
                Dim layout As New MyTableLayoutPanel With {.Name = "ALT_GRUPLAR", .Margin = New Padding(0), .Padding = New Padding(0), .BackColor = Color.White}
                layout.SuspendLayout()

                Dim SayfaAdeti = altGruplar.Count
                ' The strip grows with the subgroup count: up to 4 gives 15, up to 8 gives 30, up
                ' to 12 gives 45, up to 16 gives 50, and more gives 60.
                If SayfaAdeti <= 4 Then
                    altUrunGrup.RowStyles(0).Height = 15
                ElseIf SayfaAdeti <= 8 Then
                    altUrunGrup.RowStyles(0).Height = 30
                ElseIf SayfaAdeti <= 12 Then
                    altUrunGrup.RowStyles(0).Height = 45
                ElseIf SayfaAdeti <= 16 Then
                    altUrunGrup.RowStyles(0).Height = 50
                Else
                    altUrunGrup.RowStyles(0).Height = 60
                End If
                layout.TabStop = False
                layout.Dock = DockStyle.Fill
                Dim fark() As String = Split(Sabitler.EnBuyukOrtakBolen(SayfaAdeti, False), "-")

                ' Here the second part of the "a-b" result gives the columns and the first the
                ' rows, the reverse of the product grid.
                Dim kolonSayi As Int32 = Sabitler.CInt_(fark(1).Trim, 0)
                Dim satirSayi As Int32 = Sabitler.CInt_(fark(0).Trim, 0)
                layout.ColumnCount = kolonSayi
                For i As Integer = 1 To kolonSayi
                    layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
                Next

                layout.RowCount = satirSayi

                For i As Integer = 1 To satirSayi
                    layout.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                Next

                Dim altGrupButons As New List(Of MyGrupButton)
                For Each myGrupButon As MyGrupButton In altGruplar
                    ' Only the subgroup whose id matches the displayed button's id gets the arrow
                    ' marker; all others have their image cleared.
                    If (myGrupButon.GetId <> altGrupId) Then
                        myGrupButon.Image = Nothing
                    Else
                        myGrupButon.Image = My.Resources.arrowAlt
                        myGrupButon.ImageAlign = ContentAlignment.BottomCenter
                    End If
                    altGrupButons.Add(myGrupButon)
                    ' The handler is re-attached on every build without doubling, the same as for
                    ' main groups.
                    RemoveHandler myGrupButon.Click, AddressOf AltGrupClick
                    AddHandler myGrupButon.Click, AddressOf AltGrupClick
                Next
                layout.Controls.AddRange(altGrupButons.ToArray)
                layout.ResumeLayout()
                Return layout
            End If
            Return Nothing
        Catch ex As Exception
            Sabitler.GetLog("GrupUrunYerlesim").WriteError(ex)
            Return Nothing
        End Try
    End Function


End Class
