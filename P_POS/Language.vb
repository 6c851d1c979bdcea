Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports System.Linq
Imports Extensions

''' <summary>
''' Singleton that applies translated captions and input behaviour to forms, menus, grids and tree
''' lists. Every caption goes through Cevir, which caches results in the shared EkListe, so each key
''' reaches the resources only once per process.
''' </summary>
Public Class Language
    Implements IDisposable

    Private _disposed As Boolean = False

#Region "Tek İstancs lazy"

    ''' <summary>
    ''' Lazy(Of T) creates its value thread-safely by default, so GetInstance always hands out one
    ''' shared instance.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of Language) = New Lazy(Of Language)(Function()
        Return New Language()
    End Function)

    Public Shared ReadOnly Property GetInstance() As Language
        Get
            Return Lazy.Value
        End Get
    End Property

#End Region

#Region "Ek liste"
    ''' <summary>
    ''' Cache for Cevir, keyed by the raw incoming key only. Misses are stored too, as an empty
    ''' string or as the key itself. Nothing in this class removes entries, so a later change of
    ''' Sabitler.Kultur does not refresh keys already cached.
    ''' </summary>
    Private Shared ReadOnly EkListe As New SortedList(Of String, String)
#End Region

#Region "Binlik ayraç formatı – yalnızca sayı alanları"
    ''' <summary>
    ''' Re-entrancy guard for TutarGrupla_TextChanged, because writing Text from that handler raises
    ''' TextChanged again. One flag serves every field.
    ''' </summary>
    Private Shared _tutarGruplaniyor As Boolean = False
#End Region

    ''' <summary>
    ''' Private, so instances come only from GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The form's Name is the key for its title, and a missing translation leaves Text unchanged.
    ''' Degis then walks every child control.
    ''' </summary>
    Public Sub Change(ByRef gelenForm As Form)

        Dim formBaslik = Cevir(gelenForm.Name)

        If formBaslik.ToString.ExNotEmpty Then
            gelenForm.Text = formBaslik
        End If

        Degis(gelenForm)
    End Sub

    Public Sub Change(devexGrd As DXSample.MyGridControl)
        ChangeDEvexGrid(devexGrd)
    End Sub

    Public Sub Change(treeList As TreeList)
        ChangDevexTreeList(treeList)
    End Sub

    ''' <summary>
    ''' Besides the form and its controls, this translates each ContextMenuStrip in menuler. An
    ''' item's Name is the caption key and Temiz(Name) &amp; "_TT" is the tooltip key, so an item
    ''' named "FK_SIL" looks up "FK_SIL" and then "SIL_TT".
    ''' </summary>
    Public Sub Change(gelenForm As Form, Optional menuler As ArrayList = Nothing)

        ChangeFormDevex(gelenForm)
        Degis(gelenForm)

        If Not IsNothing(menuler) Then
            For Each nesne In menuler
                Dim toolStrip As System.Windows.Forms.ContextMenuStrip
                toolStrip = TryCast(nesne, System.Windows.Forms.ContextMenuStrip)
                For i = 0 To toolStrip.Items.Count - 1
                    Dim _toolTipText = Cevir(Temiz(toolStrip.Items.Item(i).Name.ToString) & "_TT")
                    If Not IsNothing(_toolTipText) And Not String.IsNullOrWhiteSpace(_toolTipText) Then
                        toolStrip.Items.Item(i).ToolTipText = _toolTipText
                    End If
                    Dim basliktxt = Cevir(toolStrip.Items.Item(i).Name.ToString)
                    ' An item without a caption translation keeps its text, and its sub-items are
                    ' not visited. The tooltip above has already been applied.
                    If Not basliktxt.ExNotEmpty Then Continue For
                    toolStrip.Items.Item(i).Text = basliktxt
                    Dim s As System.Windows.Forms.ToolStripMenuItem
                    s = TryCast(toolStrip.Items.Item(i), System.Windows.Forms.ToolStripMenuItem)
                    If s IsNot Nothing AndAlso s.DropDownItems.Count > 0 Then
                        For Altitem As Integer = 0 To s.DropDownItems.Count - 1
                            _toolTipText = Cevir(Temiz(s.DropDownItems.Item(Altitem).Name.ToString) & "_TT")
                            If Not String.IsNullOrWhiteSpace(_toolTipText) Then
                                s.DropDownItems.Item(Altitem).ToolTipText = _toolTipText
                            End If
                            ' Sub-item captions keep their text when no key matches.
                            basliktxt = Cevir(s.DropDownItems.Item(Altitem).Name.ToString)
                            If basliktxt.ExNotEmpty Then s.DropDownItems.Item((Altitem)).Text = basliktxt
                        Next
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Recursively walks a control tree, dispatching on type. The ElseIf order matters: DevExpress
    ''' DateEdit and the lookup editors derive from TextEdit, and TabPage derives from Panel. Those
    ''' tests must therefore come before the TextEdit and container branches, or the controls would
    ''' lose their own handling.
    ''' </summary>
    Private Sub Degis(gelen As Control)
        Dim nesne As Control
        For Each nesne In gelen.Controls()
            If TypeOf nesne Is DevExpress.XtraEditors.SimpleButton _
          Or TypeOf nesne Is Button Then
                Change(nesne)
            ElseIf TypeOf nesne Is System.Windows.Forms.Label _
                Or TypeOf nesne Is DevExpress.XtraEditors.LabelControl Then
                Change(nesne)

            ElseIf TypeOf nesne Is DevExpress.XtraEditors.LookUpEdit Then
                Dim l As DevExpress.XtraEditors.LookUpEdit
                l = TryCast(nesne, DevExpress.XtraEditors.LookUpEdit)
                ' Dropdown rows use the editor's own font, and then the same prompt, mask and
                ' Enter handling as plain text editors applies.
                l.Properties.AppearanceDropDown.Font = l.Font
                Zorunlu_renk_degisimi(nesne)
            ElseIf TypeOf nesne Is DevExpress.XtraEditors.SearchLookUpEdit Then
                Dim l As DevExpress.XtraEditors.SearchLookUpEdit
                l = TryCast(nesne, DevExpress.XtraEditors.SearchLookUpEdit)
                l.Properties.View.Appearance.Row.Font = l.Font
                Zorunlu_renk_degisimi(nesne)
            ElseIf TypeOf nesne Is DevExpress.XtraEditors.TreeListLookUpEdit Then
                Dim l As DevExpress.XtraEditors.TreeListLookUpEdit
                l = TryCast(nesne, DevExpress.XtraEditors.TreeListLookUpEdit)
                Zorunlu_renk_degisimi(nesne)
                l.Properties.TreeList.Appearance.Row.Font = l.Font
            ElseIf TypeOf nesne Is DevExpress.XtraEditors.DateEdit Then
                Dim d As DevExpress.XtraEditors.DateEdit
                d = TryCast(nesne, DevExpress.XtraEditors.DateEdit)
                ' Date editors get no prompt or mask handling. The future-date check is attached
                ' only when Tag is one of these four keys.
                If d.Tag IsNot Nothing AndAlso d.Tag.ToString.Trim.In({"FIS_TARIHI", "FINANS_TARIH_TXT", "BELGE_TARIH_TXT", "PASAPORT_TARIHI"}) Then
                    AddHandler d.TextChanged, AddressOf TARIH_BUYUK_OLAMAZ
                End If
            ElseIf TypeOf nesne Is DevExpress.XtraEditors.TextEdit Then
                Zorunlu_renk_degisimi(nesne)

            ElseIf TypeOf nesne Is System.Windows.Forms.ComboBox Then
                ' ComboBox and CheckBox get both a translated Text and the shared font, while
                ' CheckEdit and RadioButton keep their font.
                Change(nesne)
                nesne.Font = Sabitler.Font

            ElseIf TypeOf nesne Is DevExpress.XtraEditors.CheckEdit Then
                Change(nesne)

            ElseIf TypeOf nesne Is System.Windows.Forms.RadioButton Then
                Change(nesne)

            ElseIf TypeOf nesne Is System.Windows.Forms.CheckBox Then
                Change(nesne)
                nesne.Font = Sabitler.Font

            ElseIf TypeOf nesne Is DevExpress.XtraGrid.GridControl Then

                If TypeOf nesne Is DXSample.MyGridControl Then ChangeDEvexGrid(DirectCast(nesne, DXSample.MyGridControl))


            ElseIf TypeOf nesne Is DevExpress.XtraTreeList.TreeList Then

                ChangDevexTreeList(TryCast(nesne, DevExpress.XtraTreeList.TreeList))


            ElseIf TypeOf nesne Is System.Windows.Forms.TabPage Then

                ' Tab pages translate their own caption and are then descended into.
                Change(nesne)
                Degis(nesne)

            ElseIf TypeOf nesne Is System.Windows.Forms.TableLayoutPanel _
             Or TypeOf nesne Is System.Windows.Forms.GroupBox _
                Or TypeOf nesne Is System.Windows.Forms.Panel _
                 Or TypeOf nesne Is System.Windows.Forms.FlowLayoutPanel _
                  Or TypeOf nesne Is System.Windows.Forms.TabControl _
                 Or TypeOf nesne Is System.Windows.Forms.SplitContainer Then

                ' Plain containers are only descended into, so a GroupBox's own Text is not
                ' translated here.
                Degis(nesne)

            ElseIf TypeOf nesne Is DevExpress.XtraTab.XtraTabControl Then
                Degis(nesne)

            ElseIf TypeOf nesne Is QUALALIA.CustomDockPanel Then
                Degis(nesne)
            ElseIf TypeOf nesne Is DevExpress.XtraTab.XtraTabPage Then

                Change(nesne)
                Degis(nesne)

            ElseIf TypeOf nesne Is DevExpress.XtraEditors.SplitGroupPanel Then
                Degis(nesne)

            ElseIf TypeOf nesne Is DevExpress.XtraEditors.RadioGroup Then
                ' RadioGroup items are translated one by one, because the control's own Name is
                ' not used.
                Degis_rg(nesne)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Each item's current Description is its own key, so after a translation a second pass looks
    ''' up the translated text. Items without a match keep their text.
    ''' </summary>
    Private Sub Degis_rg(nesne As Object)

        Dim rg As DevExpress.XtraEditors.RadioGroup = TryCast(nesne, DevExpress.XtraEditors.RadioGroup)

        For i As Integer = 0 To rg.Properties.Items.Count - 1

            Dim txt = Cevir(rg.Properties.Items(i).Description)
            If txt.ExNotEmpty Then
                rg.Properties.Items(i).Description = txt.ToString.Trim
            End If

        Next

    End Sub

    ''' <summary>
    ''' An empty or future date is replaced with the current moment and shown red, so a typed
    ''' tomorrow becomes now. Any valid past or current date turns the text black again. CDate reads
    ''' the text with the current culture.
    ''' </summary>
    Private Sub TARIH_BUYUK_OLAMAZ(sender As Object, e As EventArgs)
        Dim dateEdt As DevExpress.XtraEditors.DateEdit
        dateEdt = TryCast(sender, DevExpress.XtraEditors.DateEdit)

        If String.IsNullOrWhiteSpace(dateEdt.Text) OrElse CDate(dateEdt.Text) > Date.Now Then
            dateEdt.EditValue = Date.Now
            dateEdt.ForeColor = Color.Red
        Else
            dateEdt.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Applies entry behaviour to TextEdit-based editors only. ToolTipTitle serves as a marker: "Z"
    ''' flags a required field and the MASK_ values pick a numeric mask, so one editor can be
    ''' required or masked, but not both.
    ''' </summary>
    Private Sub Zorunlu_renk_degisimi(ByRef nesne As Control)
        If TypeOf nesne Is DevExpress.XtraEditors.TextEdit Then

            Dim txt As DevExpress.XtraEditors.TextEdit
            txt = TryCast(nesne, DevExpress.XtraEditors.TextEdit)

            ' Enter moves focus to the next control, except on these two named fields.
            If Not (txt.Name = "txtArama" Or txt.Name = "KART_NO") Then
                txt.EnterMoveNextControl = True
            End If

            ' Turning off the mouse wheel stops scrolling over a focused editor from stepping its
            ' value.
            txt.Properties.AllowMouseWheel = False

            If txt.ToolTipTitle = "Z" Then

                txt.Properties.NullValuePrompt = Cevir("ZORUNLU")
                txt.Properties.NullValuePromptShowForEmptyValue = True
                txt.Properties.ShowNullValuePromptWhenFocused = True

            Else
                ' Otherwise a prompt set in the designer is itself used as a resource key and
                ' replaced by its translation when one exists.
                If Not String.IsNullOrWhiteSpace(txt.Properties.NullValuePrompt.ToString) Then
                    Dim istem = Cevir(txt.Properties.NullValuePrompt.ToString.Trim)
                    If istem.ExNotEmpty Then txt.Properties.NullValuePrompt = istem
                    txt.Properties.NullValuePromptShowForEmptyValue = True
                    txt.Properties.ShowNullValuePromptWhenFocused = True
                End If
            End If

            SetMask(txt)

        End If
    End Sub

    ''' <summary>
    ''' Chooses a numeric mask from ToolTipTitle. The two amount masks reuse Sabitler's display
    ''' format strings with the composite wrapper stripped, so "{0:n2}" would become "n2", and they
    ''' add live thousands grouping. MASK_INT and MASK_TERAZI get fixed 0- and 3-decimal masks
    ''' without grouping. Unmatched titles leave the mask untouched.
    ''' </summary>
    Public Sub SetMask(textEdit As DevExpress.XtraEditors.TextEdit)
        If textEdit.ToolTipTitle = "MASK_ALT" Then
            textEdit.Properties.Mask.MaskType = MaskType.Numeric
            textEdit.Properties.Mask.EditMask = Sabitler.SayiFormatiToplam.Replace("{0:", "").Replace("}", "")

            ' Removing the handler first keeps exactly one subscription however often SetMask
            ' runs. The direct call then groups any text already present.
            RemoveHandler textEdit.TextChanged, AddressOf TutarGrupla_TextChanged
            AddHandler textEdit.TextChanged, AddressOf TutarGrupla_TextChanged
            TutarGrupla_TextChanged(textEdit, EventArgs.Empty)

        ElseIf textEdit.ToolTipTitle = "MASK_SATIR" Then
            textEdit.Properties.Mask.MaskType = MaskType.Numeric
            textEdit.Properties.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")

            RemoveHandler textEdit.TextChanged, AddressOf TutarGrupla_TextChanged
            AddHandler textEdit.TextChanged, AddressOf TutarGrupla_TextChanged
            TutarGrupla_TextChanged(textEdit, EventArgs.Empty)

        ElseIf textEdit.ToolTipTitle = "MASK_INT" Then
            textEdit.Properties.Mask.MaskType = MaskType.Numeric
            textEdit.Properties.Mask.EditMask = "f0"
            textEdit.Properties.Mask.UseMaskAsDisplayFormat = True

        ElseIf textEdit.ToolTipTitle = "MASK_TERAZI" Then
            textEdit.Properties.Mask.MaskType = MaskType.Numeric
            textEdit.Properties.Mask.EditMask = "f3"
        End If
    End Sub

    ''' <summary>
    ''' MASK_ALT ve MASK_SATIR alanlarında girilen sayıyı anında binlik olarak biçimlendirir.
    ''' Örn: 1000000 → 1.000.000  |  1234,56 → 1.234,56
    ''' Geçerli kültürün binlik ve ondalık ayraçları kullanılır.
    ''' </summary>
    Private Shared Sub TutarGrupla_TextChanged(sender As Object, e As EventArgs)
        ' Without this guard the assignment below would re-enter the handler.
        If _tutarGruplaniyor Then Return
        Dim txt = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        If txt Is Nothing Then Return
        Dim yeni = BinlikGrupla(txt.Text)
        If yeni <> txt.Text Then
            _tutarGruplaniyor = True
            txt.Text = yeni
            ' Replacing Text resets the caret, so the caret is put at the end. An edit in the
            ' middle of the number therefore also moves the caret to the end.
            txt.SelectionStart = txt.Text.Length
            txt.SelectionLength = 0
            _tutarGruplaniyor = False
        End If
    End Sub

    ''' <summary>
    ''' Metni binlik/ondalık formatına çevirir.
    ''' Negatif değerler ve kısmi girişler (yalnızca tam kısım, ayraç vb.) desteklenir.
    ''' Geçersiz giriş olduğu gibi geri döndürülür.
    ''' </summary>
    Friend Shared Function BinlikGrupla(metin As String) As String
        If String.IsNullOrEmpty(metin) Then Return metin

        Dim culture = System.Globalization.CultureInfo.CurrentCulture
        Dim grupAyrac = culture.NumberFormat.NumberGroupSeparator
        Dim ondalikAyrac = culture.NumberFormat.NumberDecimalSeparator

        ' Worked example in a culture with "." grouping and "," decimals: "-1234567,8" sets
        ' negatif and drops the "-" to give "1234567,8". It splits into "1234567" and "8", the
        ' integer formats as "1.234.567", and the parts reassemble as "-1.234.567,8".
        Dim negatif = metin.StartsWith("-")
        ' Existing group separators are removed so grouping is rebuilt from scratch: "1.2345"
        ' becomes "12345" and then "12.345".
        Dim temiz = metin.Replace(grupAyrac, "")
        If negatif Then temiz = temiz.Substring(1)

        Dim ondalikIdx = temiz.IndexOf(ondalikAyrac)
        Dim ondalikVar = ondalikIdx >= 0

        Dim tamKisim As String
        Dim ondalikKisim As String = ""

        If ondalikVar Then
            tamKisim = temiz.Substring(0, ondalikIdx)
            ' Only the first decimal separator splits the text. Everything after it, even a second
            ' separator, is kept verbatim.
            ondalikKisim = temiz.Substring(ondalikIdx + 1)
        Else
            tamKisim = temiz
        End If

        ' Sadece "-" veya "-," gibi durumlar
        Dim formatliTam As String
        Dim sayi As Decimal
        ' Partial input is handled here: "-" returns "-", and "," returns "0,".
        If tamKisim = "" Then
            formatliTam = If(ondalikVar, "0", "")
        ElseIf Decimal.TryParse(tamKisim, sayi) Then
            ' TryParse fails on letters or beyond Decimal's range, and the input then comes back
            ' unchanged. "#,##0" drops leading zeros, so "007" becomes "7".
            formatliTam = sayi.ToString("#,##0", culture)
        Else
            Return metin ' hatalı giriş, olduğu gibi bırak
        End If

        Dim sonuc = formatliTam
        If ondalikVar Then sonuc &= ondalikAyrac & ondalikKisim
        If negatif Then sonuc = "-" & sonuc

        Return sonuc
    End Function

    ''' <summary>
    ''' Overload used by Degis. The control's Name is the key, and Text is kept when no translation
    ''' exists.
    ''' </summary>
    Private Sub Change(ByRef nesne As Control)
        Dim baslik = Cevir(nesne.Name)
        If baslik.ExNotEmpty Then
            nesne.Text = baslik
        End If
    End Sub

    Private Sub ChangeFormDevex(ByRef nesne As Form)
        Dim baslik = Cevir(nesne.Name)
        If baslik.ExNotEmpty Then
            nesne.Text = baslik
        End If
    End Sub

    ''' <summary>
    ''' Each column's FieldName is its caption key. Header and row fonts are set even when no
    ''' translation is found, and no once-only flag guards this, so it repeats on every call.
    ''' </summary>
    Private Sub ChangDevexTreeList(ByRef devex As TreeList)

        devex.Appearance.Row.Font = Sabitler.Font

        For i = 0 To devex.Columns.Count - 1
            Dim baslik = Cevir(devex.Columns.Item(i).FieldName)
            If baslik.ExNotEmpty Then
                devex.Columns.Item(i).Caption = baslik
            End If
            devex.Columns.Item(i).AppearanceHeader.Font = Sabitler.FontBuyuk
        Next
    End Sub

    ''' <summary>
    ''' Blanks cells whose display text is a numeric zero, such as "0,00", while the cell value
    ''' itself stays unchanged. On Error Resume Next drops any conversion error so drawing
    ''' continues.
    ''' </summary>
    Private Sub Alternatif_satirRengi_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs)
        On Error Resume Next
        If IsNumeric(e.DisplayText) AndAlso Sabitler.CDec_(e.DisplayText, 0) = 0 Then
            e.DisplayText = String.Empty
        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Styles and translates every view of a grid once. Disabled grids are skipped, and
    ''' DilUygulandi stops the work on later calls. Row height depends on the view name, captions
    ''' come from column FieldNames, and decimal and date columns of a DataTable source get formats
    ''' and editors.
    ''' </summary>
    Private Sub ChangeDEvexGrid(devex As DXSample.MyGridControl)
        Dim grd As DevExpress.XtraGrid.Views.Grid.GridView
        Dim baslik As String
        Dim sutunadi As String
        If devex.Enabled = True Then
            If Not devex.DilUygulandi Then

                For k As Integer = 0 To devex.Views.Count - 1


                    grd = TryCast(devex.Views.Item(k), DevExpress.XtraGrid.Views.Grid.GridView)

                    grd.Appearance.GroupPanel.BackColor = Color.White
                    grd.Appearance.HeaderPanel.BackColor = Color.White

                    grd.OptionsView.AllowHtmlDrawHeaders = True
                    grd.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                    grd.ColumnPanelRowHeight = 45
                    If grd.Name.ToString = "PAKET_SERVIS_GW" Then
                        grd.RowHeight = 50
                    ElseIf grd.Name.ToString = "REZERVASYON_GW" Then
                        grd.RowHeight = 60
                    Else
                        grd.RowHeight = 35
                    End If

                    grd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat

                    For l As Integer = 0 To grd.Columns.Count - 1

                        grd.Columns(l).AppearanceHeader.Font = Sabitler.FontBuyuk
                        grd.Columns(l).AppearanceCell.Font = Sabitler.FontGrid
                        sutunadi = grd.Columns(l).FieldName
                        ' An empty FieldName skips only this column's caption and formatting.
                        If String.IsNullOrWhiteSpace(sutunadi) Then Continue For
                        baslik = Cevir(sutunadi.ToString)

                        If Not String.IsNullOrWhiteSpace(baslik.ToString) Then
                            grd.Columns.Item(l).Caption = baslik
                        End If

                        ' A column absent from the DataTable, such as an unbound one, makes
                        ' Columns.Item throw, and the empty Catch then skips formatting for it.
                        Try
                            'devex datasource datatable olmasını kontrol ediyor*****
                            If TypeOf devex.DataSource Is DataTable Then

                                'RapordaKi kar maliyet kolonlarında virgülden sonra 2 hane gösterilmesi gerekiyor
                                If (TryCast(devex.DataSource, DataTable).Columns.Item(sutunadi).DataType.Name = GetType(Decimal).Name) Then

                                    grd.Columns(sutunadi).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                                    ' By De Morgan this is true when the view name equals
                                    ' RAPOR_GW, CARI_GW or PAKET_SERVIS_GW. Those views get the
                                    ' total format, and every other view gets the row format plus
                                    ' the Sabitler.Sayi editor.
                                    If Not (grd.Name <> Rapor.RAPOR_GW.Name AndAlso grd.Name <> CariSecFrm.CARI_GW.Name) OrElse
                                        grd.Name = PaketServisFrm.PAKET_SERVIS_GW.Name Then

                                        grd.Columns(sutunadi).DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
                                    Else
                                        grd.Columns(sutunadi).DisplayFormat.FormatString = Sabitler.SayiFormatiSatir
                                        grd.Columns(sutunadi).ColumnEdit = Sabitler.Sayi
                                    End If

                                ElseIf (TryCast(devex.DataSource, DataTable).Columns.Item(sutunadi).DataType.Name = GetType(DateTime).Name) Then

                                    ' Only read-only views get the date-time editor, and editable
                                    ' views keep their default editor.
                                    If Not grd.Editable Then
                                        grd.Columns(sutunadi).ColumnEdit = Sabitler.TarihSaat

                                    End If

                                End If

                            End If

                        Catch ex As Exception
                        End Try

                        ' Set inside the column loop, so a grid whose views have no columns is
                        ' processed again on the next call.
                        devex.DilUygulandi = True
                    Next

                    baslik = Cevir(grd.ViewCaption.ToString)
                    If Not String.IsNullOrWhiteSpace(baslik.ToString) Then
                        grd.ViewCaption = baslik
                    End If
                    ' Remove-then-add keeps a single CustomDrawCell and RowStyle subscription.
                    RemoveHandler grd.CustomDrawCell, New DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventHandler(AddressOf Alternatif_satirRengi_CustomDrawCell)
                    AddHandler grd.CustomDrawCell, New DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventHandler(AddressOf Alternatif_satirRengi_CustomDrawCell)
                    RemoveHandler grd.RowStyle, AddressOf GridViewRowStyle
                    AddHandler grd.RowStyle, AddressOf GridViewRowStyle

                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-applies focused-cell colours on every row-style call. Rows get a zebra tint unless the
    ''' view's Tag is PAKET or ENT. Odd positive handles are tinted, so handle 3 (3 Mod 2 = 1) is
    ''' tinted but 4 is not, and negative group-row handles never are.
    ''' </summary>
    Private Sub GridViewRowStyle(sender As Object, e As RowStyleEventArgs)
        Dim view As GridView = TryCast(sender, GridView)
        view.Appearance.FocusedCell.BackColor = Color.Crimson
        view.Appearance.FocusedCell.ForeColor = Color.White
        If IsNothing(view.Tag) OrElse Not view.Tag.ToString.Trim.In({"PAKET", "ENT"}) Then
            If e.RowHandle > 0 AndAlso e.RowHandle Mod 2 <> 0 Then
                e.Appearance.BackColor = Color.LavenderBlush
                e.Appearance.ForeColor = Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lookup order is EkListe, then the key as given, then Temiz(key), then Temiz of the
    ''' upper-cased Turkcelestir form. Every result, even a miss, is cached under the original key,
    ''' so the yoksaGelenidon value of the first call decides later results. Cevir never returns
    ''' Nothing, and an empty or missing key gives an empty string.
    ''' </summary>
    Public Function Cevir(gelen As String, Optional yoksaGelenidon As Boolean = False) As String

        Dim Fcevrilmis As String = Nothing
        If IsNothing(gelen) OrElse Not gelen.ExNotEmpty Then Return String.Empty


        If EkListe.ContainsKey(gelen) Then
            Fcevrilmis = EkListe.Item(gelen)
        Else
            Fcevrilmis = Sabitler.ResourceManeger.GetString(gelen, Sabitler.Kultur)

            If IsNothing(Fcevrilmis) Then
                Fcevrilmis = Sabitler.ResourceManeger.GetString(Temiz(gelen), Sabitler.Kultur)

                ' ResourceManager.GetString returns Nothing for an unknown key, which is what
                ' triggers each fallback.
                If IsNothing(Fcevrilmis) Then
                    Fcevrilmis = Sabitler.ResourceManeger.GetString(Temiz(Sabitler.Turkcelestir(gelen.ToUpper())), Sabitler.Kultur)
                End If
            End If

            If yoksaGelenidon AndAlso IsNothing(Fcevrilmis) Then Fcevrilmis = gelen

            EkListe.Add(gelen, If(Not IsNothing(Fcevrilmis), Fcevrilmis, String.Empty))
        End If

        Return If(Not IsNothing(Fcevrilmis), Fcevrilmis, String.Empty)
    End Function

    ''' <summary>
    ''' Removes every marker wherever it occurs, case-sensitively and in this order, not only as a
    ''' prefix. "FK_CARI_ID_99" becomes "CARI_ID" and "colTUTAR" becomes "TUTAR". It throws on
    ''' Nothing, so Cevir checks its key first.
    ''' </summary>
    Public Function Temiz(gelen As String) As String
        Return gelen.ToString _
        .Replace("_99", "") _
        .Replace("FK_", "") _
        .Replace("KT_", "") _
        .Replace("TR_", "") _
        .Replace("_STRING", "") _
        .Replace("BK_", "") _
        .Replace("unbound", "") _
        .Replace("RP_", "") _
        .Replace("col", "") _
        .Replace("kol", "") _
        .Replace("TT_", "") _
        .Replace("LNG_", "") _
        .Replace("DEC_", "") _
        .Replace("STR_", "")
    End Function


    ''' <summary>
    ''' Only the flag changes and nothing is released. No other member reads _disposed, and
    ''' GetInstance keeps returning the same instance afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Protected Overridable Sub Dispose(disposing As Boolean)

        If Me._disposed Then Return

        Me._disposed = True

    End Sub

End Class
