' Builds the sales screen's group and product button grids from stored procedures and handles
' their clicks, including a reorder mode that swaps sort values in the database. IlkEkranYerlestir
' fills the _anaGruplar grid with top-level groups and opens the first one. GrupClick and
' AltGrupClick then route to one of three targets: the quick-menu builder, the group builder
' (which calls AltGrupYerlestir for the sub-group strip), or the two pending-file lists; every
' product button feeds UrunClick. The builders share AktifGrup, AktifAltGrup, _altGrupVeUrunPanel
' and _urunPanel, and each replaces the contents of URUN_PANEL after disposing the old controls.
' In reorder mode two clicks on different buttons pick a source and a target, held in the four
' _hangi fields until SiraDegisNew clears them, while the Kaydet methods renumber the whole
' visible order from zero.
Imports System.IO
Imports Arcelik.Okc.External
Imports FastReport.Table
Imports Hugin.Common


Partial Public Class GrupUrunYerlesim
    Implements IDisposable
    ''' <summary>
    ''' Single top-level grid reused by every IlkEkranYerlestir call; its Controls are cleared and
    ''' refilled each time, and other methods scan it to move the arrow marker and to save the group
    ''' order.
    ''' </summary>
    Private ReadOnly _anaGruplar As New TableLayoutPanel
    ''' <summary>
    ''' Settings file that supplies the PC group list used to pick the group procedure; Dispose
    ''' drops this reference.
    ''' </summary>
    Private ini As New IniFiles("genel.ini")
    ''' <summary>
    ''' Reorder-mode group selection: source and target group IDs, where -1 means nothing picked
    ''' yet. Both main-group and sub-group clicks use these same two fields, and SiraDegisNew resets
    ''' them.
    ''' </summary>
    Dim _hangiGrupTasinacak As Long = -1
    Dim _hangiGrubaTasinacak As Long = -1

    ''' <summary>
    ''' Reorder-mode product selection by barcode; an empty string means nothing picked yet.
    ''' </summary>
    Dim _hangiUrunTasinacak As String = String.Empty
    Dim _hangiUruneTasinacak As String = String.Empty

#Region "GRUPLAR-ALTGRUPLAR VE URUNLER VB"

    ''' <summary>
    ''' Rebuilds the top-level group grid and opens the first group in it. Both screen panels are
    ''' hidden during the rebuild and shown again in Finally, so they come back even when an
    ''' exception is logged.
    ''' </summary>
    Public Sub IlkEkranYerlestir()
        Try
            Pos_ekrani.URUN_PANEL.Visible = False
            Pos_ekrani.SAG_PANEL.Visible = False

            Dim _procName As String
            Dim hs As New Hashtable From {{"USTID", "0"c}, {"LOKASYON", Lokasyon}}
            ' A non-empty PC group list switches to the _PC procedure variant and is passed back
            ' to it as PC_GRUBU; an empty or missing list adds no extra parameter.
            Dim HangiPcGrubu As List(Of String) = StringToList(Of String)(ini.GetString("GRUP", "KULLANILACAKLAR", ""))


            ' The procedure comes from two independent choices, giving four names: whether a quick
            ' menu exists for this PcId, and whether a PC group list is set.
            If DblLocal.IsFind("EXEC HIZLI_MENU_VARMI @PC_ID =" & PcId) Then
                If IsNothing(HangiPcGrubu) OrElse HangiPcGrubu.Count = 0 Then
                    _procName = "POS_STOK_GRUP_HIZLI_MENULU"
                Else
                    _procName = "POS_STOK_GRUP_HIZLI_MENULU_PC"
                    hs.Add("PC_GRUBU", ListToString(HangiPcGrubu))
                End If
            Else
                If IsNothing(HangiPcGrubu) OrElse HangiPcGrubu.Count = 0 Then
                    _procName = "POS_STOK_GRUP"
                Else
                    _procName = "POS_STOK_GRUP_PC"
                    hs.Add("PC_GRUBU", ListToString(HangiPcGrubu))
                End If
            End If

            Using dt As DataTable = DblLocal.GetDataTable(_procName, hs)

                If Not IsNothing(dt) Then
                    Dim iColumn As Integer
                    Dim iRow As Integer
                    Dim toplamGrupSayisi As Integer = dt.Rows.Count


                    '*Script Gruplarımızı, kolon ve satır bilgilerine göre yerleştircez
                    Dim xXy As Integer = toplamGrupSayisi \ 12 '**Her bir kolonun 12 gruptan fazlası Olmasın dedik
                    ' xXy becomes the number of lines of at most 12 buttons and iColumn the
                    ' buttons per line, rounded up so every group fits. Example: 30 groups gives
                    ' 30\12 = 2, and 24 < 30 so xXy = 3 and iColumn = 30\3 = 10; 25 groups gives
                    ' xXy = 3, iColumn = 8, then 8*3 = 24 < 25 so 9. Exactly 24 gives xXy = 2 and
                    ' iColumn = 12, and fewer than 12 puts all on one line.
                    If xXy = 0 Then
                        xXy = 1
                        iColumn = toplamGrupSayisi
                    Else
                        If xXy * 12 = toplamGrupSayisi Then
                            iColumn = toplamGrupSayisi \ xXy
                        ElseIf xXy * 12 < toplamGrupSayisi Then
                            xXy += 1
                            iColumn = toplamGrupSayisi \ xXy
                            If (iColumn * xXy < toplamGrupSayisi) Then iColumn += 1
                        End If

                    End If

                    _anaGruplar.Visible = False
                    _anaGruplar.Name = "ANA_GRUPLAR"
                    _anaGruplar.Controls.Clear()
                    _anaGruplar.BackColor = Color.White
                    _anaGruplar.Dock = DockStyle.Fill
                    _anaGruplar.Margin = New Padding(0)
                    _anaGruplar.Padding = New Padding(0)
                    ' A panel taller than it is wide turns lines into columns, so 30 groups become
                    ' 3 columns by 10 rows instead of 10 columns by 3 rows.
                    If Pos_ekrani.SAG_PANEL.Width < Pos_ekrani.SAG_PANEL.Height Then
                        _anaGruplar.ColumnCount = xXy
                        _anaGruplar.RowCount = iColumn
                    Else
                        _anaGruplar.ColumnCount = iColumn
                        _anaGruplar.RowCount = xXy
                    End If
                    ' Equal percentage styles make every column and row share the space evenly,
                    ' whatever the counts are.
                    For i As Integer = 1 To _anaGruplar.ColumnCount
                        _anaGruplar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                    Next i
                    For i As Integer = 1 To _anaGruplar.RowCount
                        _anaGruplar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                    Next i

                    ' The group dock widens in fixed steps with the column count: 110, 185, 280,
                    ' then 375 for four or more. The step is skipped when EkranXmlVarmi is true.
                    If _anaGruplar.ColumnCount > 0 AndAlso Not EkranXmlVarmi Then
                        Select Case _anaGruplar.ColumnCount
                            Case 0
                                Pos_ekrani.DockGrup.Width = ScreenW
                            Case 1
                                Pos_ekrani.DockGrup.Width = 110
                            Case 2
                                Pos_ekrani.DockGrup.Width = 185
                            Case 3
                                Pos_ekrani.DockGrup.Width = 280
                            Case Else
                                Pos_ekrani.DockGrup.Width = 375
                        End Select
                    End If

                    Dim row As Integer = -1
                    For i As Integer = 0 To dt.Rows.Count - 1

                        Dim btnGrup As New MyGrupButton
                        With btnGrup
                            ' ID -1 marks the quick-menu entry, which shows a fixed caption
                            ' instead of the stored name.
                            If dt.Rows(i)("ID").ToString = "-1" Then
                                .Text = SabitText.HizliMenu
                            Else
                                .Text = dt.Rows(i)("AD").ToString
                            End If
                            ' Tag holds the group ID as text; the click handlers and the save
                            ' routine parse it back with Clng_.
                            .Tag = dt.Rows(i)("ID").ToString
                            .Name = dt.Rows(i)("ID").ToString
                            .Dock = DockStyle.Fill
                        End With
                        If Not IsNothing(dt.Rows(i)("RENK")) Then
                            btnGrup.BackColor = RenkDatadan(dt.Rows(i)("RENK").ToString)
                        Else
                            btnGrup.BackColor = Color.Black
                        End If
                        ' A new grid row starts every ColumnCount buttons, so iRow is passed as the
                        ' column index and row as the row index in both orientations.
                        If i Mod _anaGruplar.ColumnCount = 0 Then
                            iRow = 0
                            row += 1
                        End If

                        btnGrup.ButonDuzenle()
                        _anaGruplar.Controls.Add(btnGrup, iRow, row)
                        iRow += 1
                        AddHandler btnGrup.Click, AddressOf GrupClick

                        ' The first group becomes AktifGrup and its products are shown at once.
                        ' The button already sits in _anaGruplar at this point, so the builders
                        ' find the ANA_GRUPLAR parent and put the arrow on it.
                        If i = 0 Then
                            If Clng_(btnGrup.Tag, 0) = -1 Then
                                AktifGrup = btnGrup
                                HizliMenuUrunleriniYerlestir(AktifGrup)
                            Else
                                AktifGrup = btnGrup
                                GrupUrunleriniVeAltGruplariniYerlestir(AktifGrup)
                            End If
                        End If


                    Next
                End If

            End Using

            ' An empty result leaves the previous SAG_PANEL content in place; otherwise the grid
            ' replaces everything in it.
            If _anaGruplar.Controls.Count > 0 Then
                _anaGruplar.Visible = True
                Pos_ekrani.SAG_PANEL.Controls.Clear()
                Pos_ekrani.SAG_PANEL.Controls.Add(_anaGruplar, 0, 0)
            End If

        Catch ex As Exception
            GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
        Finally
            Pos_ekrani.URUN_PANEL.Visible = True
            Pos_ekrani.SAG_PANEL.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated ticket log into one file per pending ticket, then lists the
    ''' files in the pending folder as buttons inside URUN_PANEL.
    ''' </summary>
    Public Sub BizerbaBekleyenler(btn As Button)
        If File.Exists(BizerbaDosyaYolu + "\ticket.log") Then
            Dim arr As New ArrayList
            Dim creatOk As Boolean
            Dim fileStream = New FileStream(BizerbaDosyaYolu + "\ticket.log", FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using fromFile As StreamReader = New StreamReader(fileStream)
                Dim line = fromFile.ReadLine()
                Dim dosyaadi As String = String.Empty

                ' Field 0 gives the record type: 1 opens a ticket, 2 adds a line to it, 4 closes
                ' it. Other types are ignored.
                While Not (line Is Nothing)

                    Dim ss = Split(line, ";")
                    If Trim(ss(0)) = "1" Then

                        ' The file name joins fields 1, 15 and 10 with "~"; the display loop below
                        ' splits it back, shows the first two parts and takes the third as the
                        ' amount. If this file, or the same name with .xxx appended, already
                        ' exists, the ticket counts as written and its lines are skipped.
                        dosyaadi = "C:\Market\bekleyen\" & Trim(ss(1)) & "~" & Trim(ss(15)) & "~" & Trim(ss(10))
                        creatOk = False
                        If File.Exists(dosyaadi) Then
                            arr.Clear()
                            creatOk = True
                        ElseIf File.Exists(dosyaadi & ".xxx") Then
                            arr.Clear()
                            creatOk = True
                        End If
                    ElseIf Trim(ss(0)) = "2" Then
                        If creatOk = False Then
                            arr.Add(line)
                        End If

                    ElseIf Trim(ss(0)) = "4" Then
                        If creatOk = False Then
                            DosyaOlustur(arr, dosyaadi)
                        End If
                        arr.Clear()
                    End If
                    line = fromFile.ReadLine()
                End While
            End Using
        End If
        ' Moves the arrow marker from every top-level group button to the clicked one.
        If IsNothing(btn) = False Then
            For Each b As Button In _anaGruplar.Controls
                b.Image = Nothing
            Next
            btn.Image = My.Resources.sag
            btn.ImageAlign = ContentAlignment.TopRight
        End If
        Dim tlp As New TableLayoutPanel With {.BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}
        tlp.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Dim dosyStr() As String = {}
        Dim arr2 As New ArrayList
        ' Files ending in .xxx are left out of the list but still block regeneration above, so
        ' those tickets stay hidden.
        If System.IO.Directory.Exists("C:\Market\bekleyen\") Then
            dosyStr = System.IO.Directory.GetFiles("C:\Market\bekleyen\")
        End If
        For i = 0 To dosyStr.Count - 1
            If Right(dosyStr(i).ToString, 4) <> ".xxx" Then arr2.Add(dosyStr(i).ToString)
        Next
        Dim ct = arr2.Count
        tlp.Tag = ""
        tlp.Visible = False
        ' EnBuyukOrtakBolen returns two numbers joined by "-"; here the first is used as the
        ' column count and the second as the row count.
        Dim xYho = Split(EnBuyukOrtakBolen(ct, False), "-")
        Dim i_row As Integer = CInt_(xYho(0).ToString, 0)
        Dim i_column As Integer = CInt_(xYho(1).ToString, 0)
        Dim tbl As New TableLayoutPanel With {.BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .ColumnCount = i_row, .TabStop = False}
        For i As Integer = 1 To i_row
            tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next i
        tbl.RowCount = i_column
        For i As Integer = 1 To i_column
            tbl.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next i

        Dim iRow As Integer
        Dim iColumn As Integer = -1
        ' Buttons fill the grid row by row, starting a new row every i_row buttons. Each Tag is
        ' the full file path, which UrunClick then passes to BarkoddanAra as the barcode.
        For j = 0 To arr2.Count - 1
            Dim dz = Split((arr2(j).ToString).Replace("C:\Market\bekleyen\", ""), "~")
            Dim b As New Button
            b.Tag = arr2(j)
            If j Mod i_row = 0 Then
                iRow = 0
                iColumn += 1
            End If
            tbl.Controls.Add(b, iRow, iColumn)
            Sabitler.ButonDuzenle(b, btn.BackColor, False)
            ' The amount part goes through VirgulToNokta and CDec_ (0 when it does not parse) and
            ' is rounded by YuvarlaAlt before display.
            b.Text = dz(0) & vbNewLine & dz(1) & vbNewLine & SabitText.Tutar & " :".ToString & YuvarlaAlt(CDec_(VirgulToNokta(dz(2)), 0)).ToString
            AddHandler b.Click, AddressOf UrunClick
            iRow += 1
        Next

        tlp.Visible = True
        tbl.Visible = True
        tlp.Controls.Add(tbl, 0, 0)

        ' Disposing a control removes it from its parent, so walking the collection backwards
        ' keeps the indices valid; Clear then empties whatever is left.
        For i As Integer = Pos_ekrani.URUN_PANEL.Controls.Count - 1 To 0 Step -1
            Pos_ekrani.URUN_PANEL.Controls(i).Dispose()
        Next
        Pos_ekrani.URUN_PANEL.Controls.Clear()
        Pos_ekrani.URUN_PANEL.Controls.Add(tlp, 0, 0)
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so a failed write leaves no file and no log entry; the next call
    ''' finds no file and writes the ticket again.
    ''' </summary>
    Private Sub DosyaOlustur(arr As ArrayList, dosyaadi As String)
        Try
            File.WriteAllLines(dosyaadi, arr.Cast(Of String)())
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns one Hashtable per file with FIS_NO, TUTAR, BARKOD and DOSYA keys. On an exception it
    ''' logs and returns what was collected so far, so the failing file and all later ones are
    ''' dropped.
    ''' </summary>
    Public Function DigiBekleyenler() As ArrayList
        Dim liste As New ArrayList
        Try
            If IO.Directory.Exists(DigiDosyaYolu) Then
                Dim dosyaStr(5000) As String
                dosyaStr = IO.Directory.GetFiles(DigiDosyaYolu)

                For i As Integer = 0 To dosyaStr.Count - 1
                    Dim ht As New Hashtable
                    ' The receipt number is the text between the first and second "-" of the full
                    ' path, with .csv removed. Numeric values lose leading zeros through CInt_, so
                    ' "0042" becomes "42". A path with no "-" makes the index throw.
                    Dim _str = Trim(Replace(Split(dosyaStr(i), "-")(1), ".csv", ""))
                    If IsNumeric(_str) Then _str = CInt_(_str, 0).ToString
                    Dim dc As Decimal = 0
                    Using sr As StreamReader = New StreamReader(dosyaStr(i))
                        Dim alanlar() As String
                        Dim line As String = sr.ReadLine()
                        ' Only the first line with at least 34 comma fields counts. Field 16 holds
                        ' hundredths, so "1250" gives 12.50; a file with no such line gets 0.
                        Do Until line Is Nothing
                            alanlar = Split(line, ",")
                            If alanlar.Count >= 34 Then
                                dc = CDec_(alanlar(16), 0) / 100
                                Exit Do
                            End If
                            line = sr.ReadLine()
                        Loop
                    End Using
                    ht.Add("FIS_NO", _str)
                    ht.Add("TUTAR", dc)
                    ht.Add("BARKOD", "RM60")
                    ht.Add("DOSYA", dosyaStr(i))
                    liste.Add(ht)
                Next
            End If
            Return liste
        Catch ex As Exception
            GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
            Return liste
        End Try
    End Function
    ''' <summary>
    ''' Clears both selections. Every swap and save path calls it, so the next reorder click starts
    ''' a fresh pick.
    ''' </summary>
    Public Sub SiraDegisNew()
        _hangiGrupTasinacak = -1
        _hangiGrubaTasinacak = -1

        _hangiUrunTasinacak = String.Empty
        _hangiUruneTasinacak = String.Empty
    End Sub

    ''' <summary>
    ''' Handles every product button as well as the pending-ticket buttons. In normal mode it sells
    ''' or opens the linked-product form; in reorder mode it collects a source and a target for
    ''' UrunYeriniDegis.
    ''' </summary>
    Private Sub UrunClick(sender As Object, e As EventArgs)
        BagliUrunKapat()
        Dim btn As Button = TryCast(sender, Button)

        Dim adt As Integer = 1
        Dim barkod As String = btn.Tag.ToString.Trim
        ' Only MyButton carries AltUrunSayisi; a plain Button keeps 1 and goes straight to
        ' BarkoddanAra.
        If TypeOf sender Is MyButton Then
            adt = TryCast(sender, MyButton).AltUrunSayisi
        End If

        If SatisEkranindaUrunGrupYeriDegis = False Then
            ' A count of exactly 1 sells the barcode directly. Any other count opens BagliUrun
            ' with the button's stock, colour and name, owned by the form that holds the button.
            If adt = 1 Then
                Pos_ekrani.BarkoddanAra(barkod, True, 0, 0, False)
            Else
                Dim b As MyButton = TryCast(sender, MyButton)
                BagliUrun.Stok = b.Stok
                BagliUrun.ButonRengi = b.BckColor
                BagliUrun.urunAdi.Text = b.Ad
                BagliUrun.Show(btn.FindForm())
            End If
        Else
            ' The first click records the source. A second click on a different product records
            ' the target and swaps them; clicking the source again does nothing.
            If _hangiUrunTasinacak = String.Empty Then
                _hangiUrunTasinacak = barkod
            Else
                If _hangiUrunTasinacak <> barkod Then
                    _hangiUruneTasinacak = barkod
                    UrunYeriniDegis()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Closing the form first keeps a linked-product panel from staying open after another button
    ''' or group is clicked.
    ''' </summary>
    Private Sub BagliUrunKapat()
        If FormAcikmi("BagliUrun") Then     '*Eğer urunun bagli olduğu ürünler varsa panel acikken baska bir gruba gecilmisse PANELI kapat**
            BagliUrun.Close()
        End If
    End Sub
    ''' <summary>
    ''' Swaps the stored positions of the two selected products and redraws the current view. If an
    ''' exception occurs before SiraDegisNew runs, it is swallowed and the selection stays set.
    ''' </summary>
    Private Sub UrunYeriniDegis()
        Try

            ' For a missing group or either of the two name-matched groups nothing is written; the
            ' selection is just cleared.
            If Not IsNothing(AktifGrup) AndAlso Not AktifGrup.Text.ToString = "DIGI" AndAlso Not AktifGrup.Text.ToString = "BIZERBA" Then
                If Not Clng_(AktifGrup.Tag, 0) = -1 Then
                    ' Both values are read before either is written, because writing first would
                    ' make the second read return the value just set. Example: source 3 and target
                    ' 7 become 7 and 3.
                    Dim birinci As Integer = DblLocal.GetInt("SELECT unboundPOS_SIRA FROM STOK_BARKOD WHERE BARKOD ='" & _hangiUrunTasinacak.Replace("'", "''") & "'")
                    Dim ikinci As Integer = DblLocal.GetInt("SELECT unboundPOS_SIRA FROM STOK_BARKOD WHERE BARKOD ='" & _hangiUruneTasinacak.Replace("'", "''") & "'")
                    DblLocal.SaveRow("UPDATE STOK_BARKOD SET unboundPOS_SIRA =" & ikinci.ToString & " WHERE BARKOD ='" & _hangiUrunTasinacak.Replace("'", "''") & "'", True)
                    DblLocal.SaveRow("UPDATE STOK_BARKOD SET unboundPOS_SIRA =" & birinci.ToString & " WHERE BARKOD ='" & _hangiUruneTasinacak.Replace("'", "''") & "'", True)
                    SiraDegisNew()
                    ' Redraws the open sub-group when there is one, otherwise the main group.
                    GrupUrunleriniVeAltGruplariniYerlestir(If(Not IsNothing(AktifAltGrup), AktifAltGrup, AktifGrup))
                Else
                    ' Quick-menu products keep their position in POS_MENU_DETAY, keyed by
                    ' FK_STOK_BARKOD_HM instead of BARKOD.
                    Dim birinci As Integer = DblLocal.GetInt("SELECT unboundPOS_SIRA FROM POS_MENU_DETAY WHERE FK_STOK_BARKOD_HM ='" & _hangiUrunTasinacak.Replace("'", "''") & "'")
                    Dim ikinci As Integer = DblLocal.GetInt("SELECT unboundPOS_SIRA FROM POS_MENU_DETAY WHERE FK_STOK_BARKOD_HM ='" & _hangiUruneTasinacak.Replace("'", "''") & "'")
                    DblLocal.SaveRow("UPDATE POS_MENU_DETAY SET unboundPOS_SIRA =" & ikinci.ToString & " WHERE FK_STOK_BARKOD_HM ='" & _hangiUrunTasinacak.Replace("'", "''") & "'", True)
                    DblLocal.SaveRow("UPDATE POS_MENU_DETAY SET unboundPOS_SIRA =" & birinci.ToString & " WHERE FK_STOK_BARKOD_HM ='" & _hangiUruneTasinacak.Replace("'", "''") & "'", True)
                    SiraDegisNew()
                    HizliMenuUrunleriniYerlestir(AktifGrup)
                End If
            Else
                SiraDegisNew()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes 0, 1, 2 and so on in _urunPanel.Controls order, which is the order the builders added
    ''' the buttons: left to right, then top to bottom. Does nothing when AktifGrup is Nothing.
    ''' </summary>
    Public Sub SiraDegisUrunYeriniKaydet()

        Try
            If Not IsNothing(AktifGrup) Then
                ' As in UrunYeriniDegis, an ordinary group writes to STOK_BARKOD and the quick
                ' menu (-1) writes to POS_MENU_DETAY.
                If Not Clng_(AktifGrup.Tag, 0) = -1 Then
                    Dim i As Integer
                    For Each ctr As Control In _urunPanel.Controls
                        If TypeOf ctr Is MyButton Then
                            DblLocal.SaveRow("UPDATE STOK_BARKOD SET unboundPOS_SIRA =" & i.ToString & " WHERE BARKOD ='" & ctr.Tag.ToString.Trim.Replace("'", "''") & "'", True)
                            i = i + 1
                        End If
                    Next
                Else
                    Dim i As Integer
                    For Each ctr As Control In _urunPanel.Controls
                        If TypeOf ctr Is MyButton Then
                            DblLocal.SaveRow("UPDATE POS_MENU_DETAY SET unboundPOS_SIRA =" & i.ToString & " WHERE FK_STOK_BARKOD_HM ='" & ctr.Tag.ToString.Trim.Replace("'", "''") & "'", True)
                            i = i + 1
                        End If
                    Next
                End If


                SiraDegisNew()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens a sub-group, or in reorder mode picks it as a source or target for AltGrupYeriniDegis.
    ''' </summary>
    Private Sub AltGrupClick(sender As Object, e As EventArgs)
        '**Aktif grup SONRASI BASILAN GRUP YERLEŞTİRMESİNDE ALTGRUPLARI GÖSTERMEMESİ İÇİN KONTROL EDİYORUM*****
        If IsNothing(AktifAltGrup) OrElse Clng_(TryCast(sender, Button).Tag, 0) <> Clng_(AktifAltGrup.Tag, 0) Then
            Pos_ekrani.URUN_PANEL.Visible = False
            Try

                AktifAltGrup = TryCast(sender, Button)
                If SatisEkranindaUrunGrupYeriDegis = False Then
                    GrupUrunleriniVeAltGruplariniYerlestir(AktifAltGrup)
                Else
                    ' This selection uses the same _hangiGrupTasinacak and _hangiGrubaTasinacak
                    ' fields as GrupClick, so the stored ID is whatever group was clicked first.
                    Dim dbid As Long = Clng_(AktifAltGrup.Tag, 0)
                    If _hangiGrupTasinacak = -1 Then
                        _hangiGrupTasinacak = dbid
                    Else
                        If _hangiGrupTasinacak <> dbid Then
                            _hangiGrubaTasinacak = dbid
                            AltGrupYeriniDegis()
                        End If
                    End If
                End If
            Finally
                Pos_ekrani.URUN_PANEL.Visible = True
            End Try
        End If
        Pos_ekrani.Aranan.Focus()
    End Sub

    ''' <summary>
    ''' Routes a top-level group click to the builder for its kind, or in reorder mode records a
    ''' source or target for GrupYeriniDegis.
    ''' </summary>
    Private Sub GrupClick(sender As Object, e As EventArgs)

        BagliUrunKapat()

        ' The view is rebuilt when there is no active group, when a different group is clicked, or
        ' when a sub-group is open. So clicking the current main group again returns from a
        ' sub-group view.
        If IsNothing(AktifGrup) OrElse Clng_(TryCast(sender, Button).Tag, 0) <> Clng_(AktifGrup.Tag, 0) OrElse (Not IsNothing(AktifAltGrup)) Then
            Pos_ekrani.URUN_PANEL.Visible = False

            ' Exceptions are logged, and the Finally block still shows the panel.
            Try
                AktifGrup = TryCast(sender, Button)
                ' Clearing the sub-group here makes later product swaps redraw the main group.
                AktifAltGrup = Nothing
                If SatisEkranindaUrunGrupYeriDegis = False Then
                    ' The two special names must match the button text exactly. They show
                    ' pending-file lists instead of products; every other group goes by its ID,
                    ' with -1 for the quick menu.
                    Select Case AktifGrup.Text
                        Case "DIGI".ToString
                            TerazidenGelenleriYerlestir(DigiBekleyenler, AktifGrup)
                        Case "BIZERBA".ToString
                            BizerbaBekleyenler(AktifGrup)
                        Case Else
                            If Clng_(AktifGrup.Tag, 0) = -1 Then
                                HizliMenuUrunleriniYerlestir(AktifGrup)
                            Else
                                GrupUrunleriniVeAltGruplariniYerlestir(AktifGrup)
                            End If
                    End Select

                Else
                    ' The quick-menu button (-1) cannot be picked for reordering.
                    If Not IsNothing(AktifGrup) AndAlso Not AktifGrup.Tag.ToString.Trim = "-1" Then
                        Dim dbid As Long = Clng_(AktifGrup.Tag, 0)
                        If _hangiGrupTasinacak = -1 Then
                            _hangiGrupTasinacak = dbid
                        Else
                            If _hangiGrupTasinacak <> dbid Then
                                _hangiGrubaTasinacak = dbid
                                GrupYeriniDegis()
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
            Finally
                Pos_ekrani.URUN_PANEL.Visible = True
            End Try
        End If
        Pos_ekrani.Aranan.Focus()
    End Sub

    ''' <summary>
    ''' Swaps SIRA between the two selected top-level groups, reading both before writing either,
    ''' then rebuilds the whole screen. An exception is swallowed and leaves the selection set.
    ''' </summary>
    Private Sub GrupYeriniDegis()
        Try
            Dim birinci As Long = DblLocal.GetLong("SELECT SIRA FROM STOK_GRUP WHERE ID =" & _hangiGrupTasinacak)
            Dim ikinci As Long = DblLocal.GetLong("SELECT SIRA FROM STOK_GRUP WHERE ID =" & _hangiGrubaTasinacak)


            DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & ikinci.ToString & " WHERE ID =" & _hangiGrupTasinacak, True)
            DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & birinci.ToString & " WHERE ID =" & _hangiGrubaTasinacak, True)
            SiraDegisNew()
            ' IlkEkranYerlestir reopens the first group in the new order, so the product view
            ' switches to it.
            IlkEkranYerlestir()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the top-level groups from 0 in their on-screen order, skipping the quick menu. It
    ''' then renumbers the children of AktifGrup from 0 in their current SIRA-then-AD order.
    ''' </summary>
    Public Sub SiraDegisGrupYeriniKaydet()
        Try
            Dim i As Integer
            For Each ctrl As Control In _anaGruplar.Controls
                If TypeOf ctrl Is Button AndAlso Clng_(ctrl.Tag, 0) <> -1 Then
                    DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & i.ToString & " WHERE ID =" & ctrl.Tag.ToString, True)
                    i = i + 1
                End If
            Next
            i = 0
            ' When AktifGrup is Nothing this line throws after the top-level writes are done; the
            ' exception is swallowed and SiraDegisNew does not run.
            For Each row As DataRow In DblLocal.GetDataTable("SELECT ID FROM STOK_GRUP WHERE USTID=" & AktifGrup.Tag.ToString & " ORDER BY SIRA,AD").Rows
                If Clng_(row("ID"), 0) <> -1 Then
                    DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & i.ToString & " WHERE ID =" & row("ID").ToString, True)
                    i = i + 1
                End If
            Next

            SiraDegisNew()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives every group the same SIRA, so any ordering by SIRA then AD, like the query above,
    ''' falls back to the name.
    ''' </summary>
    Public Sub SiraDegisSiraAdaGoreGrup()
        DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =0", True)
    End Sub

    ''' <summary>
    ''' Resets product positions in both tables, covering ordinary groups and the quick menu.
    ''' </summary>
    Public Sub SiraDegisSiraAdaGoreUrun()
        DblLocal.SaveRow("UPDATE STOK_BARKOD SET unboundPOS_SIRA =0", True)
        DblLocal.SaveRow("UPDATE POS_MENU_DETAY SET unboundPOS_SIRA =0", True)
    End Sub
    ''' <summary>
    ''' Builds the quick-menu product grid in a single full-height row with no sub-group strip, then
    ''' swaps it into URUN_PANEL.
    ''' </summary>
    Private Sub HizliMenuUrunleriniYerlestir(btn As Button)

        Try

            Dim satilamaz As New List(Of Long)
            ' Unsellable barcodes for this location are loaded only in restaurant mode; the
            ' per-button check below also requires RestorantMi.
            If Sabitler.RestorantMi Then DblLocal.SetLongToList("SELECT BARKOD FROM POS_SATILMAZ WHERE (LOKASYON = " & Lokasyon & ")", satilamaz)


            ' This reads btn.Parent with no null check. A button outside _anaGruplar keeps its
            ' image and the arrow is not moved.
            If btn.Parent.Name = "ANA_GRUPLAR" Then
                For Each b As Button In _anaGruplar.Controls
                    b.Image = Nothing
                Next
                btn.Image = My.Resources.sag
                btn.ImageAlign = ContentAlignment.TopRight
            End If

            Dim _hs As New Hashtable From {
                {"FIYAT", KullaniciFiyatId}
            }
            ' The result of HIZLI_MENU_VARMI for this PC is passed to the procedure as the menu
            ' ID.
            Dim posMenu As Long = DblLocal.GetLong("EXEC HIZLI_MENU_VARMI @PC_ID=" & PcId)
            _hs.Add("POS_MENU", posMenu)


            Dim _procName As String
            ' PosHizliMenuSectigimSirada picks the procedure variant that lists the products in
            ' selection order.
            If Not PosHizliMenuSectigimSirada Then
                _procName = "POS_SATIS_EKRANI_URUN_HIZLI_YENI"
            Else
                _procName = "POS_SATIS_EKRANI_URUN_HIZLI_SECTIGIM_SIRA_YENI"
            End If


            Using dt As DataTable = DblLocal.GetDataTable(_procName, _hs)

                If Not IsNothing(dt) Then

                    _altGrupVeUrunPanel = New TableLayoutPanel With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}
                    _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

                    Dim i_row As Integer
                    Dim i_column As Integer
                    Dim toplamUrunSayisi As Integer = dt.Rows.Count

                    _altGrupVeUrunPanel.Tag = btn.Tag

                    Dim ybxh() = Split(EnBuyukOrtakBolen(toplamUrunSayisi, False), "-")
                    i_row = CInt_(ybxh(0).ToString, 0)
                    i_column = CInt_(ybxh(1).ToString, 0)

                    _urunPanel = New TableLayoutPanel With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}
                    ' Columns are capped at one per 120 pixels of DockUrun width, and the rows are
                    ' recounted with rounding up. Example: 23 products in a width of 600 give 5
                    ' columns, 23\5 = 4 and 20 < 23, so 5 rows.
                    Dim pnlWith = Pos_ekrani.DockUrun.Width \ 120
                    If i_row > pnlWith Then
                        i_row = pnlWith
                        i_column = toplamUrunSayisi \ i_row
                        If (i_row * i_column < toplamUrunSayisi) Then i_column = i_column + 1
                    End If

                    _urunPanel.ColumnCount = i_row

                    For i As Integer = 1 To i_row
                        _urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                    Next i
                    _urunPanel.RowCount = i_column
                    For i As Integer = 1 To i_column
                        _urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                    Next i

                    _altGrupVeUrunPanel.Controls.Add(_urunPanel, 0, 0)

                    Dim iColumn As Integer = -1
                    Dim iRow As Integer

                    ' Fills the grid row by row: iRow is the column index and iColumn the row
                    ' index, reset every i_row buttons.
                    For i As Integer = 0 To dt.Rows.Count - 1
                        If i Mod i_row = 0 Then
                            iRow = 0
                            iColumn += 1
                        End If
                        Dim btn1 As New MyButton With
                                    {
                                        .Stok = Clng_(dt.Rows(i)("ID"), 0),
                                        .Tag = dt.Rows(i)("BARKOD").ToString,
                                        .Ad = dt.Rows(i)("AD").ToString,
                                        .Fiyat = CDec_(dt.Rows(i)("FIYAT"), 0),
                                        .ResimPostaGozukurmu = CBool_(dt.Rows(i)("RESIM_POSTA_GOZUKURMU"), False)
                                    }
                        ' The picture path is the StartupPath URUN_RESIM folder plus the stock ID
                        ' and .jpg.
                        btn1.Resim = Application.StartupPath & "\URUN_RESIM\" & dt.Rows(i)("ID").ToString.Trim & ".jpg"


                        If RestorantMi AndAlso satilamaz.Count > 0 AndAlso satilamaz.Contains(Clng_(dt.Rows(i)("BARKOD"), 0)) Then
                            btn1.Satilamaz = True
                        End If

                        ' An empty RENK makes the product inherit the clicked group button's
                        ' colour.
                        If dt.Rows(i)("RENK").ToString.Trim = "" Then
                            btn1.BckColor = btn.BackColor
                            btn1.ButonDuzenle()

                        Else
                            btn1.BckColor = RenkDatadan(dt.Rows(i)("RENK").ToString)
                            btn1.ButonDuzenle()
                        End If

                        _urunPanel.Controls.Add(btn1, iRow, iColumn)

                        AddHandler btn1.Click, AddressOf UrunClick
                        iRow += 1
                    Next
                    _altGrupVeUrunPanel.Visible = True
                    _urunPanel.Visible = True

                    ' Old content is disposed in reverse for the same index reason as in the
                    ' ticket list, and then the new panel is added.
                    For i As Integer = Pos_ekrani.URUN_PANEL.Controls.Count - 1 To 0 Step -1
                        Pos_ekrani.URUN_PANEL.Controls(i).Dispose()
                    Next
                    Pos_ekrani.URUN_PANEL.Controls.Add(_altGrupVeUrunPanel, 0, 0)
                End If

                satilamaz.Clear()
            End Using
        Catch ex As Exception
            GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the group view: a 10/90 percent two-row panel with the sub-group strip in row 0 and
    ''' the product grid in row 1, then swaps it into URUN_PANEL.
    ''' </summary>
    Private Sub GrupUrunleriniVeAltGruplariniYerlestir(btn As Button)

        Try
            Dim satilamaz As New List(Of Long)
            If Sabitler.RestorantMi Then DblLocal.SetLongToList("SELECT BARKOD FROM POS_SATILMAZ WHERE (LOKASYON = " & Lokasyon & ")", satilamaz)

            ' Sub-group buttons sit in the ALT_GRUPLAR panel, so only main-group clicks move the
            ' arrow in the top grid.
            If Not IsNothing(btn.Parent) AndAlso btn.Parent.Name = "ANA_GRUPLAR" Then
                For Each b As Button In _anaGruplar.Controls
                    b.Image = Nothing
                Next
                btn.Image = My.Resources.sag
                btn.ImageAlign = ContentAlignment.TopRight
            End If

            Dim _hs As New Hashtable From {
                {"FIYAT", KullaniciFiyatId}, {"GRUP", btn.Tag}
            }
            Dim _procName As String

            ' With location stock restriction on, the _KISITLI procedure is used and the location
            ' is passed to it.
            If Not LokasyonStokKisitlamasiVarmi Then
                _procName = "POS_SATIS_EKRANI_URUN"
            Else
                _hs.Add("LOKASYON", Lokasyon)
                _procName = "POS_SATIS_EKRANI_URUN_KISITLI"
            End If

            Using dt As DataTable = DblLocal.GetDataTable(_procName, _hs)
                If Not IsNothing(dt) Then
                    _altGrupVeUrunPanel = New TableLayoutPanel With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}
                    _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 10))
                    _altGrupVeUrunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 90))

                    ' The main ID always comes from AktifGrup, so a sub-group click keeps the
                    ' strip tied to its main group; the clicked button supplies the sub-group ID.
                    Dim tableAltgrup As TableLayoutPanel = AltGrupYerlestir(Clng_(AktifGrup.Tag, 0), _altGrupVeUrunPanel, Clng_(btn.Tag, 0))

                    If Not IsNothing(tableAltgrup) Then
                        tableAltgrup.BackColor = Color.White
                        _altGrupVeUrunPanel.Controls.Add(tableAltgrup, 0, 0)
                        tableAltgrup.Margin = New Padding(0)
                        tableAltgrup.Padding = New Padding(0)

                    End If


                    _altGrupVeUrunPanel.Tag = btn.Tag

                    Dim toplamUrunSayisi As Integer = dt.Rows.Count

                    ' Uses the same "a-b" split and 120-pixel column cap as the quick-menu
                    ' builder.
                    Dim ybxh() = Split(EnBuyukOrtakBolen(toplamUrunSayisi, False), "-")
                    Dim i_row As Integer = CInt_(ybxh(0).ToString, 0)
                    Dim i_column As Integer = CInt_(ybxh(1).ToString, 0)

                    _urunPanel = New TableLayoutPanel With {.Visible = False, .BackColor = Color.White, .Dock = DockStyle.Fill, .Margin = New Padding(0), .Padding = New Padding(0), .TabStop = False}

                    Dim pnlWidth = Pos_ekrani.DockUrun.Width \ 120
                    If i_row > pnlWidth Then
                        i_row = pnlWidth
                        i_column = toplamUrunSayisi \ i_row
                        If (i_row * i_column < toplamUrunSayisi) Then i_column = i_column + 1
                    End If

                    _urunPanel.ColumnCount = i_row
                    For i As Integer = 1 To i_row
                        _urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                    Next
                    _urunPanel.RowCount = i_column
                    For i As Integer = 1 To i_column
                        _urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                    Next i

                    _altGrupVeUrunPanel.Controls.Add(_urunPanel, 0, 1)
                    Dim iRow As Integer
                    Dim iColumn As Integer = -1
                    For i As Integer = 0 To dt.Rows.Count - 1

                        If i Mod i_row = 0 Then
                            iRow = 0
                            iColumn += 1
                        End If


                        ' With exactly one sub-product the caption gets BARKOD_AD appended and the
                        ' button carries the price. Otherwise the price is 0, and UrunClick opens
                        ' the linked-product form.
                        Dim ALTURUN_SAYISI As Integer = CInt_(dt.Rows(i)("ALTURUN_SAYISI"), 0)
                        Dim btn1 As New MyButton With {
                                .Stok = Clng_(dt.Rows(i)("ID"), 0),
                                .Tag = dt.Rows(i)("BARKOD").ToString,
                                .AltUrunSayisi = CInt_(dt.Rows(i)("ALTURUN_SAYISI"), 0),
                                .Ad = dt.Rows(i)("AD").ToString & " " & If(ALTURUN_SAYISI = 1, dt.Rows(i)("BARKOD_AD").ToString, ""),
                                .Fiyat = If(ALTURUN_SAYISI = 1, CDec_(dt.Rows(i)("FIYAT"), 0), 0D),
                                .ResimPostaGozukurmu = CBool_(dt.Rows(i)("RESIM_POSTA_GOZUKURMU"), False)
                            }
                        btn1.Resim = Application.StartupPath & "\URUN_RESIM\" & dt.Rows(i)("ID").ToString.Trim & ".jpg"
                        If RestorantMi AndAlso satilamaz.Count > 0 Then
                            If satilamaz.Contains(Clng_(dt.Rows(i)("BARKOD"), 0)) Then
                                btn1.Satilamaz = True
                            End If
                        End If
                        If dt.Rows(i)("RENK").ToString.Trim = "" Then
                            btn1.BckColor = btn.BackColor
                            btn1.ButonDuzenle()

                        Else
                            btn1.BckColor = RenkDatadan(dt.Rows(i)("RENK").ToString)
                            btn1.ButonDuzenle()
                        End If
                        _urunPanel.Controls.Add(btn1, iRow, iColumn)
                        AddHandler btn1.Click, AddressOf UrunClick
                        iRow += 1
                    Next
                    ' The strip and grids are made visible only after all product buttons are in
                    ' place.
                    If Not IsNothing(tableAltgrup) Then tableAltgrup.Visible = True
                    _altGrupVeUrunPanel.Visible = True
                    _urunPanel.Visible = True

                    For i As Integer = Pos_ekrani.URUN_PANEL.Controls.Count - 1 To 0 Step -1
                        Pos_ekrani.URUN_PANEL.Controls(i).Dispose()
                    Next
                    Pos_ekrani.URUN_PANEL.Controls.Add(_altGrupVeUrunPanel, 0, 0)
                End If
                satilamaz.Clear()
            End Using
        Catch ex As Exception
            GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a panel of sub-group buttons for the strip, or Nothing, and sizes row 0 of
    ''' altUrunGrup to fit. Errors are logged and return Nothing.
    ''' </summary>
    Private Function AltGrupYerlestir(anaGrupId As Long, altUrunGrup As TableLayoutPanel, altGrupId As Long) As TableLayoutPanel
        Try
            ' The quick menu (-1) and ID 0 get no strip, and the caller keeps the row weights it
            ' set.
            If anaGrupId > 0 Then
                ' UrunlerleAltGrup decides whose children are listed: the main group's, or those
                ' of the clicked sub-group.
                Using dt As DataTable = DblLocal.GetDataTable("POS_STOK_GRUP", New Hashtable From {{"USTID", If(UrunlerleAltGrup, anaGrupId, altGrupId)}, {"LOKASYON", Lokasyon}})

                    Dim tblAlt As New TableLayoutPanel With {.Name = "ALT_GRUPLAR"}
                    If Not IsNothing(dt) Then

                        ' Row 0 height steps with the sub-group count. These are percent weights
                        ' against the 90 of the product row, so 4 sub-groups take about 15/105 of
                        ' the height. A null table returns an empty panel and leaves row 0 at 10.
                        Select Case dt.Rows.Count
                            Case 0
                                altUrunGrup.RowStyles(0).Height = 0
                                Return Nothing
                            Case 1 To 4
                                altUrunGrup.RowStyles(0).Height = 15
                            Case 5 To 8
                                altUrunGrup.RowStyles(0).Height = 30
                            Case 9 To 12
                                altUrunGrup.RowStyles(0).Height = 45
                            Case 13 To 16
                                altUrunGrup.RowStyles(0).Height = 50
                            Case Else
                                altUrunGrup.RowStyles(0).Height = 60
                        End Select

                        tblAlt.TabStop = False
                        tblAlt.Dock = DockStyle.Fill
                        ' Here the second number of the "a-b" pair is the column count and the
                        ' first the row count, the reverse of the product grids.
                        Dim ybxh() = Split(EnBuyukOrtakBolen(dt.Rows.Count, False), "-")
                        Dim i_Column As Integer = CInt_(ybxh(1).Trim, 0)
                        Dim i_Row As Integer = CInt_(ybxh(0).Trim, 0)

                        tblAlt.ColumnCount = i_Column
                        For i As Integer = 1 To i_Column
                            tblAlt.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                        Next i
                        tblAlt.RowCount = i_Row
                        For i As Integer = 1 To i_Row
                            tblAlt.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                        Next i
                        tblAlt.Margin = New Padding(0)
                        tblAlt.Padding = New Padding(0)
                        Dim row As Integer = -1
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ' A VB local declared inside a loop body without an initializer keeps
                            ' its value between iterations, so col carries over and is reset to 0
                            ' only when a new row starts.
                            Dim col As Integer
                            If i Mod i_Column = 0 Then
                                col = 0
                                row += 1
                            End If

                            Dim btngrp As New MyGrupButton
                            With btngrp
                                .Text = dt.Rows(i)("AD").ToString
                                .Tag = dt.Rows(i)("ID").ToString
                                .Name = dt.Rows(i)("ID").ToString
                                .Dock = DockStyle.Fill
                                ' Only the sub-group whose ID equals altGrupId gets the arrow.
                                If Clng_(.Tag, 0) <> altGrupId Then
                                    .Image = Nothing
                                Else
                                    .Image = My.Resources.arrowAlt
                                    .ImageAlign = ContentAlignment.BottomCenter
                                End If
                            End With

                            If Not IsNothing(dt.Rows(i)("RENK")) Then
                                btngrp.BackColor = RenkDatadan(dt.Rows(i)("RENK").ToString)
                            Else
                                btngrp.BackColor = Color.Black
                            End If

                            btngrp.ButonDuzenle()
                            tblAlt.Controls.Add(btngrp, col, row)
                            col += 1
                            AddHandler btngrp.Click, AddressOf AltGrupClick
                        Next

                    End If
                    Return tblAlt
                End Using

            End If
            Return Nothing
        Catch ex As Exception
            GetLog(GetType(GrupUrunYerlesim).ToString).WriteError(ex)
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Swaps SIRA between two sub-groups, reading both before writing either, then redraws the
    ''' view. Exceptions are swallowed and leave the selection set.
    ''' </summary>
    Private Sub AltGrupYeriniDegis()
        Try
            Dim birinci As Long = DblLocal.GetLong("SELECT SIRA FROM STOK_GRUP WHERE ID =" & _hangiGrupTasinacak)
            Dim ikinci As Long = DblLocal.GetLong("SELECT SIRA FROM STOK_GRUP WHERE ID =" & _hangiGrubaTasinacak)

            DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & ikinci.ToString & " WHERE ID =" & _hangiGrupTasinacak, True)
            DblLocal.SaveRow("UPDATE STOK_GRUP SET SIRA =" & birinci.ToString & " WHERE ID =" & _hangiGrubaTasinacak, True)

            SiraDegisNew()
            ' The redraw uses AktifGrup, so the main group's products are listed and no sub-group
            ' button gets the arrow, while AktifAltGrup stays set to the last clicked sub-group.
            GrupUrunleriniVeAltGruplariniYerlestir(AktifGrup)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "SINIF IMPLEMENTES"


    ''' <summary>
    ''' Guards against doing the disposal work twice.
    ''' </summary>
    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only drops the settings reference and sets the flag. The disposing argument is not
    ''' consulted, and a second call returns at once.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If

        ini = Nothing
        _disposed = True
    End Sub

#End Region
End Class
