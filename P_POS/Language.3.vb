' Translates and styles a WinForms/DevExpress screen at runtime through one shared instance
' returned by GetInstance. A caller passes a form, grid or tree list to a public Change overload.
' For a form, that overload translates the title, walks the child controls recursively through
' Degis and hooks Ctrl+F12 to open the request form. Each text lookup goes through Cevir, which
' checks the EkListe cache first. On a cache miss it asks the resource manager for
' Sabitler.Kultur, retries with the key stripped by Temiz, and then caches the result. Grids and
' tree lists also receive fonts, number and date formats, and row-coloring handlers from Sabitler.
Partial Public Class Language
    Implements IDisposable
    ''' <summary>
    ''' Created once when the class is first used; the private constructor below keeps it the only
    ''' instance.
    ''' </summary>
    Private Shared Instance As New Language()

    Public Shared Function GetInstance() As Language
        Return Instance
    End Function

    Private Sub New()
    End Sub

    Public Sub Change(ByRef gelenForm As Form)
        ' The form's Name is the translation key; when no translation exists, the designer title
        ' stays.
        Dim gelen As String = Cevir(gelenForm.Name)
        If gelen.ToString <> String.Empty Then
            gelenForm.Text = gelen
        End If
        Degis(gelenForm)
        ' Every form except the request form itself gets Ctrl+F12, so the request form cannot be
        ' reopened from inside itself.
        If gelenForm.Name <> "JIRA_ISTEK" Then
            gelenForm.KeyPreview = True
            ' KeyPreview must be on before this handler can see keys pressed while a child control
            ' has focus.
            AddHandler gelenForm.KeyDown, AddressOf Frm_KeyDown
        End If
    End Sub

    Public Sub Change(devexGrd As DevExpress.XtraGrid.GridControl)
        Me.ChangeDEvexGrid(devexGrd)
    End Sub

    Public Sub Change(treeList As DevExpress.XtraTreeList.TreeList)
        Me.ChangDevexTreeList(treeList)
    End Sub

    Public Sub Change(gelenForm As DevExpress.XtraEditors.XtraForm, Optional menuler As ArrayList = Nothing, Optional butonbar As DevExpress.XtraBars.Bar = Nothing)
        ' Same title translation as the plain Form overload, done by ChangeFormDevex.
        Me.ChangeFormDevex(gelenForm)
        Degis(gelenForm)
        If gelenForm.Name <> "JIRA_ISTEK" Then
            gelenForm.KeyPreview = True
            AddHandler gelenForm.KeyDown, AddressOf Frm_KeyDown
        End If
        If Not IsNothing(menuler) Then
            For Each item As Object In menuler
                Dim mnu As ContextMenuStrip = TryCast(item, System.Windows.Forms.ContextMenuStrip)
                For i As Integer = 0 To mnu.Items.Count - 1
                    ' The tooltip key is the cleaned item name plus "_TT", so an item named TT_SIL
                    ' is looked up as SIL_TT.
                    Dim tt As String = Cevir(Me.Temiz(mnu.Items(i).Name.ToString) & "_TT")
                    If Not IsNothing(tt) And tt.Trim <> "" Then
                        mnu.Items(i).ToolTipText = tt
                    End If
                    Dim metin As String = Cevir(mnu.Items(i).Name.ToString)
                    ' Sub-items are translated only when the parent item's own text was
                    ' translated, and only one level deep.
                    If metin.Trim <> String.Empty Then
                        mnu.Items(i).Text = metin

                        'ALt menüler
                        Dim altMenu As ToolStripMenuItem = TryCast(mnu.Items(i), ToolStripMenuItem)
                        If altMenu IsNot Nothing AndAlso altMenu.DropDownItems.Count > 0 Then
                            For k As Integer = 0 To altMenu.DropDownItems.Count - 1
                                tt = Cevir(Me.Temiz(altMenu.DropDownItems(k).Name.ToString) & "_TT")
                                If tt.Trim <> "" Then
                                    altMenu.DropDownItems(k).ToolTipText = tt
                                End If

                                metin = Cevir(altMenu.DropDownItems(k).Name.ToString)
                                If metin.Trim <> String.Empty Then
                                    altMenu.DropDownItems(k).Text = metin
                                End If
                            Next
                        End If
                    End If
                Next
            Next
        End If


    End Sub

    ''' <summary>
    ''' Ctrl+F12 opens the request form modally and passes it the calling form's current, possibly
    ''' translated, title.
    ''' </summary>
    Private Sub Frm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.F12 Then
            ' The Using block disposes the default instance after the dialog closes, so My.Forms
            ' creates a fresh one on the next press.
            Using My.Forms.JiraIstekFrm
                My.Forms.JiraIstekFrm.HangiFormdanAcildi = TryCast(sender, System.Windows.Forms.Form).Text
                My.Forms.JiraIstekFrm.ShowDialog()
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Dispatches on control type and recurses into containers, so controls nested at any depth are
    ''' reached. The ElseIf order matters: the lookup and date editors derive from TextEdit, so they
    ''' must be tested before the plain TextEdit branch.
    ''' </summary>
    Private Sub Degis(gelen As Control)
        For Each control As Control In gelen.Controls
            If TypeOf control Is DevExpress.XtraEditors.SimpleButton Or TypeOf control Is Button Then
                Change(control)
            ElseIf TypeOf control Is Label Or TypeOf control Is DevExpress.XtraEditors.LabelControl Then
                Change(control)
            ElseIf TypeOf control Is DevExpress.XtraEditors.LookUpEdit Then
                Dim _Combo As DevExpress.XtraEditors.LookUpEdit = TryCast(control, DevExpress.XtraEditors.LookUpEdit)
                ' The popup list font is copied from the editor, so the dropdown rows match the
                ' edit box.
                TryCast(_Combo.Properties, DevExpress.XtraEditors.Repository.RepositoryItemPopupBase).AppearanceDropDown.Font = _Combo.Font
                Zorunlu_renk_degisimi(control)

            ElseIf TypeOf control Is DevExpress.XtraEditors.SearchLookUpEdit Then
                Dim searchLookUpEdit As DevExpress.XtraEditors.SearchLookUpEdit = TryCast(control, DevExpress.XtraEditors.SearchLookUpEdit)
                TryCast(searchLookUpEdit.Properties, DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEditBase).View.Appearance.Row.Font = searchLookUpEdit.Font
                Zorunlu_renk_degisimi(control)
            ElseIf TypeOf control Is DevExpress.XtraEditors.TreeListLookUpEdit Then
                Dim _Combo As DevExpress.XtraEditors.TreeListLookUpEdit = TryCast(control, DevExpress.XtraEditors.TreeListLookUpEdit)
                Zorunlu_renk_degisimi(control)
                _Combo.Properties.TreeList.Appearance.Row.Font = _Combo.Font

            ElseIf TypeOf control Is DevExpress.XtraEditors.DateEdit Then
                Dim item As DevExpress.XtraEditors.DateEdit = TryCast(control, DevExpress.XtraEditors.DateEdit)
                ' Only these three date fields are restricted to dates that are not in the future;
                ' other DateEdits are left untouched.
                If Convert.ToString(item.Tag).Trim = "FIS_TARIHI" Or item.Name.ToString = "FINANS_TARIH_TXT" Or item.Name.ToString = "BELGE_TARIH_TXT" Then
                    AddHandler item.TextChanged, AddressOf TARIH_BUYUK_OLAMAZ
                End If
            ElseIf TypeOf control Is DevExpress.XtraEditors.TextEdit Then
                Zorunlu_renk_degisimi(control)
            ElseIf TypeOf control Is ComboBox Then
                Change(control)
                ' Combo boxes and check boxes get their caption from their name and then the
                ' shared font.
                control.Font = Sabitler.Font
            ElseIf TypeOf control Is CheckBox Or TypeOf control Is DevExpress.XtraEditors.CheckEdit Then
                Change(control)
                control.Font = Sabitler.Font
            ElseIf TypeOf control Is DevExpress.XtraGrid.GridControl Then
                ChangeDEvexGrid(TryCast(control, DevExpress.XtraGrid.GridControl))
            ElseIf TypeOf control Is DevExpress.XtraTreeList.TreeList Then
                Dim devex As DevExpress.XtraTreeList.TreeList = TryCast(control, DevExpress.XtraTreeList.TreeList)
                ChangDevexTreeList(devex)
            ElseIf TypeOf control Is TabPage Then
                Change(control)
                Degis(control)
            ElseIf TypeOf control Is TableLayoutPanel Or TypeOf control Is GroupBox Or TypeOf control Is Panel Or TypeOf control Is FlowLayoutPanel Or TypeOf control Is TabControl Or TypeOf control Is SplitContainer Then
                Degis(TryCast(control, Control))

            ElseIf TypeOf control Is DevExpress.XtraTab.XtraTabControl Then
                Degis(control)
            ElseIf TypeOf control Is QUALALIA.CustomDockPanel Then
                Degis(control)
            ElseIf TypeOf control Is DevExpress.XtraTab.XtraTabPage Then
                Change(control)
                Degis(control)
            ElseIf TypeOf control Is DevExpress.XtraEditors.SplitGroupPanel Then
                Degis(control)

            ElseIf TypeOf control Is DevExpress.XtraEditors.RadioGroup Then
                ' Radio groups are translated item by item, using each item's Description as the
                ' key.
                Degis_rg(control)

            End If

        Next

    End Sub

    Private Sub Degis_rg(nesne As Object)
        Dim rd As DevExpress.XtraEditors.RadioGroup = TryCast(nesne, DevExpress.XtraEditors.RadioGroup)

        For i As Integer = 0 To rd.Properties.Items.Count - 1
            ' The current Description is itself the lookup key, so a translated description is
            ' looked up again on any later pass.
            Dim cevirilen = Me.Cevir(rd.Properties.Items.Item(i).Description)
            If cevirilen <> String.Empty Then
                rd.Properties.Items.Item(i).Description = cevirilen.ToString.Trim
            End If
        Next
    End Sub

    ''' <summary>
    ''' TextChanged handler for the dates chosen in Degis. An empty date, or one later than now, is
    ''' replaced with the current date and shown in red; any other date is shown in black.
    ''' </summary>
    Private Sub TARIH_BUYUK_OLAMAZ(sender As Object, e As EventArgs)
        Dim item As DevExpress.XtraEditors.DateEdit = TryCast(sender, DevExpress.XtraEditors.DateEdit)
        If item.Text.Trim = "" OrElse item.Text > Date.Now Then
            item.EditValue = Date.Now
            item.ForeColor = System.Drawing.Color.Red
        Else
            item.ForeColor = Drawing.Color.Black
        End If
    End Sub

    ''' <summary>
    ''' ToolTipTitle serves as a marker that selects one behavior. The branches are exclusive, so a
    ''' field marked "Z" or one with an existing prompt never receives a mask.
    ''' </summary>
    Private Sub Zorunlu_renk_degisimi(ByRef nesne As Control)
        If TypeOf nesne Is DevExpress.XtraEditors.TextEdit Then
            Dim devex As DevExpress.XtraEditors.TextEdit = TryCast(nesne, DevExpress.XtraEditors.TextEdit)
            ' Enter moves to the next control, except in these two fields, which keep Enter for
            ' their own use.
            If devex.Name <> "txtArama" AndAlso devex.Name <> "KART_NO" Then
                devex.EnterMoveNextControl = True
            End If
            devex.Properties.AllowMouseWheel = False
            ' Fields marked Z show the translated ZORUNLU text as a prompt while they are empty,
            ' even when focused.
            If devex.ToolTipTitle = "Z".ToString Then 'ZORUNLU TAGLI ALANLAR
                devex.Properties.NullValuePrompt = Cevir("ZORUNLU")
                devex.Properties.NullValuePromptShowForEmptyValue = True
                devex.Properties.ShowNullValuePromptWhenFocused = True
            ElseIf devex.Properties.NullValuePrompt.ToString.Trim <> "" Then ' HER ZORUNLU OLMASADA METIN UZUN ISE BURASI CALISIR ESKI ALANLARIN CEVRILMESI ICIN
                Dim istem As String = Cevir(devex.Properties.NullValuePrompt.ToString.Trim)
                If istem.Trim <> "" Then devex.Properties.NullValuePrompt = istem
                devex.Properties.NullValuePromptShowForEmptyValue = True
                devex.Properties.ShowNullValuePromptWhenFocused = True
            ElseIf devex.ToolTipTitle = "MASK_ALT".ToString Then ' TOPLAM TARAFINDAKI FORMATA SAHIP FIYAT TEXTBOXLARI
                devex.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                ' The grid display format is reused as an edit mask by removing the "{0:" and "}"
                ' wrapper, so a format such as {0:n2} becomes n2.
                devex.Properties.Mask.EditMask = Sabitler.SayiFormatiToplam.Replace("{0:", "").Replace("}", "")
            ElseIf devex.ToolTipTitle = "MASK_SATIR".ToString Then ' DEGER TEXTBOXLARI
                devex.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                devex.Properties.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")
            ElseIf devex.ToolTipTitle = "MASK_INT".ToString Then ' TAM SAYI TEXTBOXLARI SADECE
                devex.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                ' f0 allows whole numbers only; f3 below allows three decimal places.
                devex.Properties.Mask.EditMask = "f0".ToString
                devex.Properties.Mask.UseMaskAsDisplayFormat = True
            ElseIf devex.ToolTipTitle = "MASK_TERAZI".ToString Then 'SADECE TERAZI AGIRLIKLARINDA KULLANILAN ALANLARDA
                devex.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
                devex.Properties.Mask.EditMask = "f3".ToString
            End If


        End If
    End Sub

    ''' <summary>
    ''' Shared by buttons, labels, combo boxes, check boxes and tab pages: the control's Name is the
    ''' key, and its Text is kept when no translation exists.
    ''' </summary>
    Private Sub Change(ByRef nesne As Control)
        Dim gelen As String = Cevir(nesne.Name)
        If gelen <> String.Empty Then
            nesne.Text = gelen
        End If
    End Sub

    Private Sub ChangeFormDevex(ByRef nesne As DevExpress.XtraEditors.XtraForm)
        Dim gelen As String = Cevir(nesne.Name)
        If gelen <> String.Empty Then
            nesne.Text = gelen
        End If
    End Sub

    ''' <summary>
    ''' Column captions are keyed by FieldName rather than by column name, unlike the grid, which
    ''' additionally checks the field name for emptiness.
    ''' </summary>
    Private Sub ChangDevexTreeList(ByRef devex As DevExpress.XtraTreeList.TreeList)
        devex.Appearance.Row.Font = Sabitler.Font
        For i As Integer = 0 To devex.Columns.Count - 1
            Dim caption As String = Cevir(devex.Columns.Item(i).FieldName)
            If caption <> String.Empty Then
                devex.Columns.Item(i).Caption = caption
            End If
            devex.Columns.Item(i).AppearanceHeader.Font = Sabitler.FontBuyuk

        Next

    End Sub

    Private Sub ChangeDEvexGrid(devex As DevExpress.XtraGrid.GridControl)
        ' A disabled grid is left completely unstyled and untranslated.
        If devex.Enabled Then
            Dim caption As String
            Dim tempFieldName As String
            For a As Integer = 0 To devex.Views.Count - 1
                Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(devex.Views(a), DevExpress.XtraGrid.Views.Grid.GridView)

                For i As Integer = 0 To gridView.Columns.Count - 1

                    gridView.Columns.Item(i).AppearanceHeader.Font = Sabitler.FontBuyuk
                    gridView.Columns.Item(i).AppearanceCell.Font = Sabitler.FontGrid

                    tempFieldName = gridView.Columns.Item(i).FieldName
                    If tempFieldName = "" Then
                        ' An empty field name skips only this column; the rest of the grid is
                        ' still processed.
                        Continue For
                    End If
                    caption = Cevir(tempFieldName.ToString)
                    If caption.ToString.Trim <> "" Then
                        gridView.Columns(i).Caption = caption
                    End If
                    Try
                        ' The column's data type comes from the bound DataTable. If DataSource is
                        ' not a DataTable or lacks this field, the lookup throws, and the empty
                        ' Catch leaves the column with only its fonts and caption.
                        Select Case TryCast(devex.DataSource, DataTable).Columns.Item(tempFieldName).DataType.Name
                            Case GetType(System.Decimal).Name
                                gridView.Columns.Item(tempFieldName).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                                ' Decimal columns in these three views use the totals format;
                                ' every other view uses the row format.
                                If gridView.Name = Rapor.RAPOR_GW.Name OrElse gridView.Name = CariSecFrm.CARI_GW.Name OrElse gridView.Name = PaketServisFrm.PAKET_SERVIS_GW.Name Then
                                    gridView.Columns.Item(tempFieldName).DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
                                Else
                                    gridView.Columns.Item(tempFieldName).DisplayFormat.FormatString = Sabitler.SayiFormatiSatir
                                End If


                            Case GetType(System.DateTime).Name
                                ' The date-time editor is assigned only to read-only views, so
                                ' editable grids keep their own editors.
                                If gridView.Editable = False Then
                                    gridView.Columns.Item(tempFieldName).ColumnEdit = Sabitler.TarihSaat
                                End If
                        End Select
                    Catch ex As Exception
                    End Try
                Next

                caption = Cevir(gridView.ViewCaption.ToString())
                If caption.ToString.Trim <> "" Then
                    gridView.ViewCaption = caption
                End If


                ' Removing before adding keeps one subscription per view, even when the same grid
                ' passes through here more than once.
                RemoveHandler gridView.CustomDrawCell, AddressOf Alternatif_satirRengi_CustomDrawCell
                AddHandler gridView.CustomDrawCell, AddressOf Alternatif_satirRengi_CustomDrawCell

                RemoveHandler gridView.RowStyle, AddressOf GridViewRowStyle
                AddHandler gridView.RowStyle, AddressOf GridViewRowStyle

            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs for each row as it is styled. Views not tagged PAKET get alternating LavenderBlush on
    ''' odd handles above zero. PAKET views are colored by order source and exit time, with the
    ''' darker shade on odd handles.
    ''' </summary>
    Private Sub GridViewRowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' The focused cell is restyled on every call, so these colors override any the view set
        ' for itself.
        gridView.Appearance.FocusedCell.BackColor = Color.Crimson
        gridView.Appearance.FocusedCell.ForeColor = Color.White
        If IsNothing(gridView.Tag) OrElse gridView.Tag.ToString.Trim <> "PAKET" Then
            If e.RowHandle > 0 AndAlso e.RowHandle Mod 2 <> 0 Then
                e.Appearance.BackColor = Color.LavenderBlush
                e.Appearance.ForeColor = Color.Black
            End If
        Else
            ' GetDataRow can return Nothing, for example for rows without a data row; those rows
            ' keep their default look.
            Dim row As DataRow = gridView.GetDataRow(e.RowHandle)
            If IsNothing(row) = False Then
                ' Requires YS_ORDER_ID, NORSATIA_PAKET and CIKIS_SAATI in the row. Handle 3 with
                ' YS_ORDER_ID 5 and CIKIS_SAATI "00:00" is DarkGoldenrod. Handle 4 with both ids 0
                ' and another time is SeaGreen.
                If Sabitler.Clng_(row.Item("YS_ORDER_ID"), 0) > 0 OrElse Sabitler.Clng_(row.Item("NORSATIA_PAKET"), 0) > 0 Then
                    If row.Item("CIKIS_SAATI").ToString = "00:00" Then
                        If e.RowHandle Mod 2 <> 0 Then
                            e.Appearance.BackColor = Color.DarkGoldenrod
                        Else
                            e.Appearance.BackColor = Color.Goldenrod
                        End If
                    Else
                        If e.RowHandle Mod 2 <> 0 Then
                            e.Appearance.BackColor = Color.DarkOrange
                        Else
                            e.Appearance.BackColor = Color.Orange
                        End If
                    End If


                Else
                    If row.Item("CIKIS_SAATI").ToString = "00:00" Then
                        If e.RowHandle Mod 2 <> 0 Then
                            e.Appearance.BackColor = Color.RoyalBlue
                        Else
                            e.Appearance.BackColor = Color.CornflowerBlue
                        End If
                    Else
                        If e.RowHandle Mod 2 <> 0 Then
                            e.Appearance.BackColor = Color.MediumSeaGreen
                        Else
                            e.Appearance.BackColor = Color.SeaGreen
                        End If
                    End If
                End If
                ' Every colored PAKET row gets white text, whichever of the four color families it
                ' falls in.
                e.Appearance.ForeColor = Color.White

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string when no translation exists, unless yoksaGelenidon is True, in which
    ''' case the key itself is returned. Empty or Nothing input also returns an empty string and is
    ''' not cached.
    ''' </summary>
    Public Function Cevir(gelen As String, Optional yoksaGelenidon As Boolean = False) As String
        Dim cevrilen As String = Nothing
        If Not IsNothing(gelen) AndAlso gelen <> String.Empty Then
            ' The cache answers before the flag is checked, so a key first cached as a miss stays
            ' empty even when a later call passes yoksaGelenidon True.
            If EkListe.ContainsKey(gelen) Then
                cevrilen = EkListe(gelen)
            Else
                cevrilen = Sabitler.ResourceManeger.GetString(gelen, Sabitler.Kultur)
                If IsNothing(cevrilen) Then
                    ' Retries with the prefixes and suffixes removed, so colFK_CARI_99 falls back
                    ' to the resource CARI when no exact entry exists.
                    cevrilen = Sabitler.ResourceManeger.GetString(Me.Temiz(gelen), Sabitler.Kultur)
                End If
                If yoksaGelenidon Then
                    If IsNothing(cevrilen) Then
                        cevrilen = gelen
                    End If
                End If
                ' Misses are stored as String.Empty, so each key hits the resource manager at most
                ' once.
                EkListe.Add(gelen, If(Not IsNothing(cevrilen), cevrilen, String.Empty))
            End If
        End If
        If IsNothing(cevrilen) Then
            Return String.Empty
        Else
            Return cevrilen
        End If

    End Function

    Public Function Temiz(gelen As String) As String
        ' The replacements run in this order, anywhere in the string and case-sensitively:
        ' colFK_CARI_99 loses _99, then FK_, then col, and ends as CARI.
        Temiz = gelen.ToString.Replace("_99", "").Replace("FK_", "").Replace("KT_", "").Replace("TR_", "").Replace("_STRING", "").Replace("BK_", "").Replace("unbound", "").Replace("RP_", "").Replace("col", "").Replace("kol", "").Replace("TT_", "").Replace("LNG_", "").Replace("DEC_", "").Replace("STR_", "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only records that disposal happened; the shared instance is still the one GetInstance
    ''' returns.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
End Class
