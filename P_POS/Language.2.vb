' Localizes the text of WinForms and DevExpress controls through one shared instance. The public
' Change overloads start a walk of the control tree in Degis, which picks an action by control
' type: captions, fonts, input masks, null-value prompts, and grid or tree-list column headers.
' Every lookup goes through Cevir, which tries the resource manager with several forms of the key
' and caches each result, misses included, in the shared EkListe. Grid views also get row-style
' and cell-draw handlers, and tagged date editors get a handler that pulls future dates back to
' the current time.
Imports DevExpress
Imports DevExpress.XtraTreeList
Imports Extensions
Imports P_POS.DXSample

Public Class Language
   Implements IDisposable

   ''' <summary>
   ''' The constructor is private, so the only instance comes from GetInstance.
   ''' </summary>
   Private Sub New()
   End Sub

   ''' <summary>
   ''' Lazy with its default mode creates the single instance on first access, thread-safely.
   ''' </summary>
   Private Shared ReadOnly Lazy As New Lazy(Of Language)(Function() New Language())
   ''' <summary>
   ''' Caches lookups from key to translated text, with an empty value marking a key that has no
   ''' translation. Nothing clears it, so results stay fixed for the life of the process.
   ''' </summary>
   Private Shared ReadOnly EkListe As New SortedList(Of String, String)
   Private _disposed As Boolean = False


   Public Shared ReadOnly Property GetInstance() As Language
      Get
         Return Lazy.Value
      End Get
   End Property
   Public Sub Change(ByRef gelenForm As Form)
      Dim s As String = Cevir(gelenForm.Name)
      ' Cevir never returns Nothing, so ToString cannot fail here. An empty result leaves the form
      ' title unchanged.
      If s.ToString.ExNotEmpty Then gelenForm.Text = s

      Degis(gelenForm)
   End Sub
   Public Sub Change(devexGrd As MyGridControl)
      ChangeDEvexGrid(devexGrd)
   End Sub
   Public Sub Change(treeList As TreeList)
      ChangDevexTreeList(treeList)
   End Sub
   ''' <summary>
   ''' Besides the form and its controls, translates context-menu items. Each item's text comes from
   ''' its Name, and its tooltip comes from Temiz(Name) plus "_TT". Every entry in menuler is
   ''' expected to be a ContextMenuStrip.
   ''' </summary>
   Public Sub Change(gelenForm As Form, Optional menuler As ArrayList = Nothing)

      ChangeFormDevex(gelenForm)
      Degis(gelenForm)

      If IsNothing(menuler) Then Exit Sub
      For Each cms In menuler
         Dim baslik = TryCast(cms, ContextMenuStrip)
         For i = 0 To baslik.Items.Count - 1
            Dim strTT = Cevir(Temiz(baslik.Items(i).Name.ToString) & "_TT")
            If Not IsNothing(strTT) And Not String.IsNullOrWhiteSpace(strTT) Then _
                baslik.Items(i).ToolTipText = strTT

            Dim str = Cevir(baslik.Items(i).Name.ToString)
            ' Sub-items are visited only when the parent item itself received a non-empty
            ' translation.
            If str.ExNotEmpty Then
               baslik.Items(i).Text = str
               Dim tsmi = TryCast(baslik.Items(i), ToolStripMenuItem)
               If tsmi IsNot Nothing AndAlso tsmi.DropDownItems.Count > 0 Then
                  For k = 0 To tsmi.DropDownItems.Count - 1 Step 1
                     strTT = Cevir(Temiz(tsmi.DropDownItems(k).Name.ToString) & "_TT")
                     If Not String.IsNullOrWhiteSpace(strTT) Then _
                        tsmi.DropDownItems(k).ToolTipText = strTT
                     str = Cevir(tsmi.DropDownItems(k).Name.ToString)
                     If str.ExNotEmpty Then tsmi.DropDownItems(k).Text = str
                  Next
               End If
            End If
         Next
      Next

   End Sub
   ''' <summary>
   ''' Walks the direct children and recurses into containers. The first matching branch wins, so
   ''' order matters: the lookup and date editors derive from DevExpress TextEdit and must be tested
   ''' before the TextEdit branch. Controls that match no branch are neither changed nor recursed
   ''' into.
   ''' </summary>
   Private Sub Degis(gelen As Control)
      For Each denetim As Control In gelen.Controls
         If TypeOf denetim Is XtraEditors.SimpleButton Or TypeOf denetim Is Button Then

            Change(denetim)

         ElseIf TypeOf denetim Is Label Or TypeOf denetim Is XtraEditors.LabelControl Then
            Change(denetim)
         ElseIf TypeOf denetim Is XtraEditors.LookUpEdit Then
            Dim L = TryCast(denetim, XtraEditors.LookUpEdit)
            ' Makes the drop-down list use the same font as the editor.
            L.Properties.AppearanceDropDown.Font = L.Font
            Zorunlu_renk_degisimi(denetim)
         ElseIf TypeOf denetim Is XtraEditors.SearchLookUpEdit Then
            Dim S As XtraEditors.SearchLookUpEdit = TryCast(denetim, XtraEditors.SearchLookUpEdit)
            S.Properties.View.Appearance.Row.Font = S.Font
            Zorunlu_renk_degisimi(denetim)
         ElseIf TypeOf denetim Is XtraEditors.TreeListLookUpEdit Then
            Dim TRE As XtraEditors.TreeListLookUpEdit = TryCast(denetim, XtraEditors.TreeListLookUpEdit)
            Zorunlu_renk_degisimi(denetim)
            TRE.Properties.TreeList.Appearance.Row.Font = TRE.Font

         ElseIf TypeOf denetim Is XtraEditors.DateEdit Then
            Dim DE As XtraEditors.DateEdit = TryCast(denetim, XtraEditors.DateEdit)
            ' Only date editors tagged with one of these field names get the handler that stops
            ' dates later than now. Date editors get no mask or prompt handling.
            If DE.Tag IsNot Nothing AndAlso DE.Tag.ToString.Trim.In("FIS_TARIHI", "FINANS_TARIH_TXT", "BELGE_TARIH_TXT", "PASAPORT_TARIHI") Then _
               AddHandler DE.TextChanged, AddressOf TARIH_BUYUK_OLAMAZ

         ElseIf TypeOf denetim Is XtraEditors.TextEdit Then
            Zorunlu_renk_degisimi(denetim)
         ElseIf TypeOf denetim Is ComboBox Then
            Change(denetim)
            ' Plain ComboBox and CheckBox controls also take the shared application font.
            denetim.Font = Sabitler.Font
         ElseIf TypeOf denetim Is XtraEditors.CheckEdit Then
            Change(denetim)
         ElseIf TypeOf denetim Is CheckBox Then
            Change(denetim)
            denetim.Font = Sabitler.Font


         ElseIf TypeOf denetim Is DevExpress.XtraGrid.GridControl Then
            ' A GridControl that is not a MyGridControl is left untouched.
            If TypeOf denetim Is MyGridControl Then ChangeDEvexGrid(DirectCast(denetim, MyGridControl))
         ElseIf TypeOf denetim Is TreeList Then
            ChangDevexTreeList(TryCast(denetim, TreeList))


         ElseIf TypeOf denetim Is TabPage Then
            ' Tab pages have their own caption translated before their children are walked.
            Change(denetim)
            Degis(denetim)
         ElseIf TypeOf denetim Is TableLayoutPanel Or TypeOf denetim Is GroupBox Or TypeOf denetim Is Panel Or _
                TypeOf denetim Is FlowLayoutPanel Or TypeOf denetim Is TabControl Or TypeOf denetim Is SplitContainer Then
            Degis(denetim)
         ElseIf TypeOf denetim Is DevExpress.XtraTab.XtraTabControl Then
            Degis(denetim)
         ElseIf TypeOf denetim Is QUALALIA.CustomDockPanel Then
            Degis(denetim)
         ElseIf TypeOf denetim Is DevExpress.XtraTab.XtraTabPage Then
            Change(denetim)
            Degis(denetim)

         ElseIf TypeOf denetim Is DevExpress.XtraEditors.SplitGroupPanel Then
            Degis(denetim)

         ElseIf TypeOf denetim Is DevExpress.XtraEditors.RadioGroup Then
            Degis_rg(denetim)
         End If
      Next

   End Sub

   ''' <summary>
   ''' Each item's Description serves as the lookup key and is replaced in place by the trimmed
   ''' translation.
   ''' </summary>
   Private Sub Degis_rg(nesne As Object)
      Dim rg As DevExpress.XtraEditors.RadioGroup = TryCast(nesne, DevExpress.XtraEditors.RadioGroup)

      For i = 0 To rg.Properties.Items.Count - 1 Step +1
         Dim str = Cevir(rg.Properties.Items(i).Description)
         If str.ExNotEmpty Then
            rg.Properties.Items(i).Description = str.ToString.Trim
         End If
      Next

   End Sub

   Private Sub TARIH_BUYUK_OLAMAZ(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim dte As XtraEditors.DateEdit = TryCast(sender, XtraEditors.DateEdit)
      ' Empty text, or a date after the current moment, resets the value to now and shows it in
      ' red. Any other date shows in black.
      If String.IsNullOrWhiteSpace(dte.Text) OrElse CDate(dte.Text) > Date.Now Then
         dte.EditValue = Date.Now
         dte.ForeColor = Color.Red
      Else
         dte.ForeColor = Color.Black
      End If
   End Sub
   ''' <summary>
   ''' Acts only on TextEdit-derived editors. Enter moves focus to the next control, except in the
   ''' two named fields, and the mouse wheel cannot change the value. ToolTipTitle serves as a
   ''' marker: "Z" marks a required field that gets the translated "ZORUNLU" prompt. Otherwise any
   ''' existing prompt is treated as a key and translated. A mask is applied last.
   ''' </summary>
   Private Sub Zorunlu_renk_degisimi(ByRef nesne As Control)
      If TypeOf nesne Is XtraEditors.TextEdit Then
         Dim T As XtraEditors.TextEdit = TryCast(nesne, XtraEditors.TextEdit)
         If T.Name <> "txtArama" AndAlso T.Name <> "KART_NO" Then T.EnterMoveNextControl = True

         T.Properties.AllowMouseWheel = False
         If T.ToolTipTitle = "Z".ToString Then
            T.Properties.NullValuePrompt = Cevir("ZORUNLU")
            T.Properties.NullValuePromptShowForEmptyValue = True
            T.Properties.ShowNullValuePromptWhenFocused = True

         ElseIf Not String.IsNullOrWhiteSpace(T.Properties.NullValuePrompt.ToString) Then
            Dim istem = Cevir(T.Properties.NullValuePrompt.ToString.Trim)
            If istem.ExNotEmpty Then T.Properties.NullValuePrompt = istem
            T.Properties.NullValuePromptShowForEmptyValue = True
            T.Properties.ShowNullValuePromptWhenFocused = True
         End If

         SetMask(T)

      End If
   End Sub
   ''' <summary>
   ''' ToolTipTitle selects one of four numeric masks, and any other value leaves the mask as it is.
   ''' For MASK_ALT, a format such as "{0:n2}" becomes "f2".
   ''' </summary>
   Public Sub SetMask(ByVal textEdit As XtraEditors.TextEdit)
      If textEdit.ToolTipTitle = "MASK_ALT".ToString Then
         textEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
         textEdit.Properties.Mask.EditMask = Sabitler.SayiFormatiToplam.Replace("{0:", "").Replace("}", "").Replace("n", "f") ' "d" hatalı "f" düzeltme.
         Exit Sub
      End If
      If textEdit.ToolTipTitle = "MASK_SATIR".ToString Then
         textEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
         ' Unlike MASK_ALT, the format letter is kept and only the "{0:" and "}" wrappers are
         ' removed.
         textEdit.Properties.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")
         Exit Sub
      End If
      If textEdit.ToolTipTitle = "MASK_INT".ToString Then
         textEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
         textEdit.Properties.Mask.EditMask = "f0".ToString
         ' Only this whole-number mask is also used as the display format.
         textEdit.Properties.Mask.UseMaskAsDisplayFormat = True
         Exit Sub
      End If
      If textEdit.ToolTipTitle = "MASK_TERAZI".ToString Then
         textEdit.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
         textEdit.Properties.Mask.EditMask = "f3".ToString
         Exit Sub
      End If

   End Sub
   ''' <summary>
   ''' The control's Name is the key, and Text changes only when a non-empty translation exists.
   ''' </summary>
   Private Sub Change(ByRef nesne As Control)
      Dim s As String = Cevir(nesne.Name)
      If s.ExNotEmpty Then nesne.Text = s
   End Sub
   Private Sub ChangeFormDevex(ByRef nesne As Form)
      Dim s As String = Cevir(nesne.Name)
      If s.ExNotEmpty Then nesne.Text = s
   End Sub
   Private Sub ChangDevexTreeList(ByRef devex As TreeList)
      devex.Appearance.Row.Font = Sabitler.Font

      For i = 0 To devex.Columns.Count - 1
         ' Column captions are looked up by FieldName rather than by column name.
         Dim Caption As String = Cevir(devex.Columns.Item(i).FieldName)
         If Caption.ExNotEmpty Then devex.Columns.Item(i).Caption = Caption
         devex.Columns(i).AppearanceHeader.Font = Sabitler.FontBuyuk
      Next
   End Sub
   ''' <summary>
   ''' Blanks numeric cells whose value is zero, so zero amounts appear empty. Any conversion error
   ''' is swallowed and the text stays as it was.
   ''' </summary>
   Private Sub Alternatif_satirRengi_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base. _
                               RowCellCustomDrawEventArgs)
      On Error Resume Next
      If IsNumeric(e.DisplayText) Then
         If Sabitler.CDec_(e.DisplayText, 0) = 0 Then e.DisplayText = String.Empty
      End If
      Err.Clear()
   End Sub

   Private Sub ChangeDEvexGrid(ByVal devex As MyGridControl)
      Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
      ' Disabled grids and grids already marked by DilUygulandi are skipped, so each grid is
      ' styled and translated once.
      If Not devex.Enabled Then Exit Sub
      If devex.DilUygulandi Then Exit Sub

      For i = 0 To devex.Views.Count - 1 Step 1
         gv = TryCast(devex.Views.Item(i), DevExpress.XtraGrid.Views.Grid.GridView)
         gv.Appearance.GroupPanel.BackColor = Color.White
         gv.Appearance.HeaderPanel.BackColor = Color.White

         gv.OptionsView.AllowHtmlDrawHeaders = True
         gv.Appearance.HeaderPanel.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
         gv.ColumnPanelRowHeight = 45

         ' Row height depends on the view name: 50 for PAKET_SERVIS_GW, 60 for REZERVASYON_GW and
         ' 35 for all others.
         If gv.Name.ToString = "PAKET_SERVIS_GW" Then
            gv.RowHeight = 50
         ElseIf gv.Name.ToString = "REZERVASYON_GW" Then
            gv.RowHeight = 60
         Else
            gv.RowHeight = 35
         End If

         gv.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat 'Kenarlık

         Dim expr As String
         Dim Caption As String
         For k = 0 To gv.Columns.Count - 1 Step +1
            gv.Columns(k).AppearanceHeader.Font = Sabitler.FontBuyuk
            gv.Columns(k).AppearanceCell.Font = Sabitler.FontGrid

            expr = gv.Columns(k).FieldName
            ' Columns without a FieldName still get fonts but skip captions and formatting.
            If String.IsNullOrWhiteSpace(expr) Then Continue For

            Caption = Cevir(expr.ToString)
            If Not String.IsNullOrWhiteSpace(Caption.ToString) Then _
                    gv.Columns(k).Caption = Caption


            Try
               If Not devex.DataSource Is Nothing AndAlso TypeOf devex.DataSource Is DataTable Then
                  ' Type names are compared as strings. Decimal columns in the report,
                  ' customer-selection and package-service views use the total format. Other views
                  ' use the row format plus the Sabitler.Sayi editor.
                  If TryCast(devex.DataSource, DataTable).Columns(expr).DataType.Name = GetType(Decimal).Name Then
                     gv.Columns(expr).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                     If gv.Name = Rapor.RAPOR_GW.Name OrElse gv.Name = CariSecFrm.CARI_GW.Name OrElse gv.Name = PaketServisFrm.PAKET_SERVIS_GW.Name Then
                        gv.Columns(expr).DisplayFormat.FormatString = Sabitler.SayiFormatiToplam
                     Else
                        gv.Columns(expr).DisplayFormat.FormatString = Sabitler.SayiFormatiSatir
                        gv.Columns(expr).ColumnEdit = Sabitler.Sayi
                     End If
                  ElseIf TryCast(devex.DataSource, DataTable).Columns(expr).DataType.Name = GetType(DateTime).Name AndAlso gv.Editable = False Then
                     gv.Columns(expr).ColumnEdit = Sabitler.TarihSaat
                  End If

               End If
            Catch ex As Exception
            End Try

            ' The flag is set inside the column loop, so a grid is marked only once a view has at
            ' least one column.
            devex.DilUygulandi = True
         Next

         Caption = Cevir(gv.ViewCaption.ToString)
         If Not String.IsNullOrWhiteSpace(Caption.ToString) Then _
            gv.ViewCaption = Caption

         ' Removing before adding keeps exactly one subscription per view, even if the view is
         ' processed again.
         RemoveHandler gv.CustomDrawCell, AddressOf Alternatif_satirRengi_CustomDrawCell
         AddHandler gv.CustomDrawCell, AddressOf Alternatif_satirRengi_CustomDrawCell

         RemoveHandler gv.RowStyle, AddressOf GridViewRowStyle
         AddHandler gv.RowStyle, AddressOf GridViewRowStyle
      Next


   End Sub

   ''' <summary>
   ''' Shades odd row handles greater than zero (1, 3, 5…) unless the view's Tag is PAKET or ENT.
   ''' Row 0 and negative handles keep the default look. Focused-cell colors are set again on every
   ''' call.
   ''' </summary>
   Private Sub GridViewRowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
      Dim GV As XtraGrid.Views.Grid.GridView = TryCast(sender, XtraGrid.Views.Grid.GridView)
      GV.Appearance.FocusedCell.BackColor = Color.Crimson
      GV.Appearance.FocusedCell.ForeColor = Color.White

      If IsNothing(GV.Tag) OrElse Not GV.Tag.ToString.Trim.In("PAKET", "ENT") Then
         If e.RowHandle > 0 AndAlso e.RowHandle Mod 2 <> 0 Then
            e.Appearance.BackColor = Color.LavenderBlush
            e.Appearance.ForeColor = Color.Black
         End If
      End If
   End Sub
   ''' <summary>
   ''' Looks up the raw key first, then Temiz(key), then Temiz of the upper-cased key after
   ''' Turkcelestir, all in Sabitler.Kultur. For example, "colMIKTAR" with no resource of its own is
   ''' found as "MIKTAR" and cached under "colMIKTAR". With yoksaGelenidon the key itself is
   ''' returned on a miss. The first result is cached either way, so later calls with a different
   ''' flag get that cached value.
   ''' </summary>
   Public Function Cevir(ByVal gelen As String, Optional yoksaGelenidon As Boolean = False) As String
      Dim temp As String = Nothing
      If IsNothing(gelen) Then Return String.Empty
      If Not gelen.ExNotEmpty Then Return String.Empty

      ' Cache hits return at once, including cached misses, which come back as empty.
      If EkListe.ContainsKey(gelen) Then Return EkListe(gelen)

      temp = Sabitler.ResourceManeger.GetString(gelen, Sabitler.Kultur)
      If IsNothing(temp) Then temp = Sabitler.ResourceManeger.GetString(Temiz(gelen), Sabitler.Kultur)
      If IsNothing(temp) Then temp = Sabitler.ResourceManeger.GetString(Temiz(Sabitler.Turkcelestir(gelen.ToUpper)), Sabitler.Kultur)
      If yoksaGelenidon AndAlso IsNothing(temp) Then temp = gelen

      EkListe.Add(gelen, If(Not IsNothing(temp), temp, String.Empty))

      If IsNothing(temp) Then Return String.Empty
      Return temp

   End Function
   Public Function Temiz(ByVal gelen As String) As String
      ' Removes each listed fragment wherever it occurs, case-sensitively and in this order. For
      ' example, "colFK_CARI_ID" loses "FK_" and then "col", leaving "CARI_ID".
      Return gelen.ToString.Replace("_99", "").Replace("FK_", "").Replace("KT_", "").Replace("TR_", "").Replace("_STRING", "") _
         .Replace("BK_", "").Replace("unbound", "").Replace("RP_", "").Replace("col", "").Replace("kol", "").Replace("TT_", "").Replace("LNG_", "").Replace("DEC_", "").Replace("STR_", "")
   End Function
   Public Sub Dispose() Implements IDisposable.Dispose

      Dispose(True)
      GC.SuppressFinalize(Me)
   End Sub

   ''' <summary>
   ''' Only sets the flag. No member checks it, so the shared instance keeps working after Dispose.
   ''' </summary>
   Protected Overridable Sub Dispose(disposing As Boolean)

      If _disposed Then Exit Sub
      _disposed = True
   End Sub

End Class
