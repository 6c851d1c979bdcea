// Stand-in for DevExpress.XtraGrid (DevExpress WinForms): GridControl is a DataGridView, its MainView a
// GridView that reads and writes the rows of the grid's DataSource by row handle (= row index).
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.Data
{
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum ColumnSortOrder { None, Ascending, Descending }
    public enum CollectionChangeAction { Add, Remove, Refresh }
    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs() { }
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);
}

namespace DevExpress.XtraGrid
{
    public class GridControl : DataGridView, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue + 1;
        public const int AutoFilterRowHandle = int.MinValue + 2;
        public const int NewItemRowHandle = int.MinValue + 3;
        BaseView mainView;
        object dataSource;

        public GridControl()
        {
            AllowUserToAddRows = false;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            RowHeadersVisible = false;
            BackgroundColor = SystemColors.Window;
        }

        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                mainView = value;
                if (value != null)
                {
                    value.GridControl = this;
                    if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                    (value as ColumnView)?.Hook();
                }
                ApplyColumns();
            }
        }
        public ArrayList ViewCollection { get; } = new ArrayList();
        public ArrayList Views { get { return ViewCollection; } }
        public BaseView DefaultView { get { return mainView; } }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();

        DevExpress.XtraGrid.Registrator.InfoCollection availableViews;
        /// <summary>The kinds of view this grid can create, by name.</summary>
        public DevExpress.XtraGrid.Registrator.InfoCollection AvailableViews
        {
            get
            {
                if (availableViews == null) { availableViews = new DevExpress.XtraGrid.Registrator.InfoCollection(); RegisterAvailableViewsCore(availableViews); }
                return availableViews;
            }
        }
        protected virtual void RegisterAvailableViewsCore(DevExpress.XtraGrid.Registrator.InfoCollection collection)
        {
            collection.Add(new DevExpress.XtraGrid.Registrator.GridInfoRegistrator());
            collection.Add(new DevExpress.XtraGrid.Registrator.LayoutViewInfoRegistrator());
        }
        public BaseView CreateView(string viewName) { return AvailableViews[viewName]?.CreateView(this); }

        /// <summary>With no rows, the main view may draw over the empty grid (CustomDrawEmptyForeground).</summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (mainView is ColumnView v && Rows.Count == 0)
                v.RaiseCustomDrawEmptyForeground(new CustomDrawEventArgs(e.Graphics, ClientRectangle));
        }

        protected override void OnCellBeginEdit(DataGridViewCellCancelEventArgs e)
        {
            base.OnCellBeginEdit(e);
            if (mainView is ColumnView v && !e.Cancel)
            {
                var c = new CancelEventArgs();
                v.RaiseShowingEditor(c);
                e.Cancel = c.Cancel;
            }
        }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        /// <summary>
        /// This stub ignores UseEmbeddedNavigator and shows no record navigator, whereas DevExpress
        /// draws its navigator bar along the bottom of the grid when the property is true.
        /// </summary>
        public bool UseEmbeddedNavigator { get; set; }
        public new object DataSource
        {
            get { return dataSource; }
            set { if (base.DataSource != null) base.DataSource = null; dataSource = value; ApplyColumns(); base.DataSource = value; }
        }
        public new BaseView FocusedView { get { return mainView; } }
        public void BeginInit() { }
        public void EndInit() { ApplyColumns(); }
        /// <summary>The main view's RowStyle and RowCellStyle handlers colour each cell as it is drawn.</summary>
        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            var view = mainView as GridView;
            if (view == null || e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var row = new RowStyleEventArgs(e.RowIndex);
            view.RaiseRowStyle(row);
            var cell = new RowCellStyleEventArgs(e.RowIndex, view.Columns.ColumnByFieldName(Columns[e.ColumnIndex].DataPropertyName));
            view.RaiseRowCellStyle(cell);
            foreach (var a in new[] { row.Appearance, cell.Appearance })
            {
                if (!a.BackColor.IsEmpty) e.CellStyle.BackColor = a.BackColor;
                if (!a.ForeColor.IsEmpty) e.CellStyle.ForeColor = a.ForeColor;
                if (a.Font != null) e.CellStyle.Font = a.Font;
            }
        }

        /// <summary>The main view's CustomDrawCell may change a cell's text, font, colours and alignment, or draw it itself (Handled).</summary>
        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e)
        {
            base.OnCellPainting(e);
            var view = mainView as GridView;
            if (e.Handled || view == null || !view.HasCustomDrawCell || e.RowIndex < 0 || e.ColumnIndex < 0) return;
            string text = e.FormattedValue?.ToString() ?? "";
            var a = new RowCellCustomDrawEventArgs(e.Graphics, e.CellBounds, e.RowIndex, view.Columns.ColumnByFieldName(Columns[e.ColumnIndex].DataPropertyName), e.Value) { DisplayText = text };
            view.RaiseCustomDrawCell(a);
            if (a.Handled) { e.Handled = true; return; }
            if (a.Appearance.Font != null) e.CellStyle.Font = a.Appearance.Font;
            if (!a.Appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = a.Appearance.ForeColor;
            if (!a.Appearance.BackColor.IsEmpty) e.CellStyle.BackColor = a.Appearance.BackColor;
            var h = a.Appearance.TextOptions.HAlignment;
            if (h != HorzAlignment.Default)
                e.CellStyle.Alignment = h == HorzAlignment.Center ? DataGridViewContentAlignment.MiddleCenter : h == HorzAlignment.Far ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
            if (a.DisplayText == text) return;
            bool selected = (e.State & DataGridViewElementStates.Selected) != 0;
            e.PaintBackground(e.ClipBounds, selected);
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis
                      | (h == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : h == HorzAlignment.Far ? TextFormatFlags.Right : TextFormatFlags.Left);
            TextRenderer.DrawText(e.Graphics, a.DisplayText, e.CellStyle.Font, e.CellBounds, selected ? e.CellStyle.SelectionForeColor : e.CellStyle.ForeColor, flags);
            e.Handled = true;
        }

        /// <summary>Each row takes the main view's RowHeight, then what its CalcRowHeight handlers give it.</summary>
        protected override void OnRowPrePaint(DataGridViewRowPrePaintEventArgs e)
        {
            base.OnRowPrePaint(e);
            var view = mainView as GridView;
            if (view == null || e.RowIndex < 0 || e.RowIndex >= Rows.Count) return;
            var r = Rows[e.RowIndex];
            var a = new RowHeightEventArgs(e.RowIndex, view.RowHeight > 0 ? view.RowHeight : r.Height);
            view.RaiseCalcRowHeight(a);
            if (a.RowHeight > 0 && a.RowHeight != r.Height) r.Height = a.RowHeight;
        }

        public void RefreshDataSource() { (BindingContext?[dataSource] as CurrencyManager)?.Refresh(); }

        /// <summary>Columns set on the main view are the grid's columns; with none, the data source's columns show.</summary>
        internal void ApplyColumns()
        {
            var view = mainView as ColumnView;
            // A view without columns makes one for each field of the data bound to it (OptionsBehavior.AutoPopulateColumns).
            DataTable t = dataSource as DataTable ?? (dataSource as DataView)?.Table;
            if (view != null && view.Columns.Count == 0 && t != null && (view as DevExpress.XtraGrid.Views.Grid.GridView)?.OptionsBehavior.AutoPopulateColumns != false)
                foreach (DataColumn c in t.Columns) view.Columns.AddField(c.ColumnName);
            if (view == null || view.Columns.Count == 0) { AutoGenerateColumns = true; return; }
            AutoGenerateColumns = false;
            Columns.Clear();
            foreach (GridColumn c in view.Columns.Cast<GridColumn>().OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex))
            {
                // Every column becomes a plain text box column here, whatever its ColumnEdit,
                // Fixed or AppearanceCell says. DevExpress uses the assigned in-place editor (a
                // check box, a lookup and so on), pins fixed columns to the side, and applies the
                // column's cell appearance.
                DataGridViewColumn g = new DataGridViewTextBoxColumn();
                g.Name = string.IsNullOrEmpty(c.Name) ? c.FieldName : c.Name;
                g.DataPropertyName = c.FieldName;
                g.HeaderText = string.IsNullOrEmpty(c.Caption) ? c.FieldName : c.Caption;
                g.Visible = c.Visible;
                if (c.Width > 0) g.Width = c.Width;
                g.ReadOnly = !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                if (c.DisplayFormat.FormatString.Length > 0) g.DefaultCellStyle.Format = c.DisplayFormat.FormatString;
                Columns.Add(g);
            }
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum FixedStyle { None, Left, Right }

    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowFocus { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool FixedWidth { get; set; }
        public DefaultBoolean AllowSort { get; set; }
    }

    public class GridColumnSummaryItem
    {
        public DevExpress.Data.SummaryItemType SummaryType { get; set; }
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
    }

    public class GridColumn
    {
        bool visible;
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public string Name { get; set; } = "";
        public bool Visible { get { return visible; } set { visible = value; if (!value) VisibleIndex = -1; } }
        /// <summary>
        /// Setting VisibleIndex in this stub leaves Visible as it is, so a column shows only while
        /// Visible is true. In DevExpress, a VisibleIndex of 0 or more makes the column visible,
        /// and -1 hides it.
        /// </summary>
        public int VisibleIndex { get; set; } = -1;
        public int Width { get; set; }
        public int MinWidth { get; set; }
        public object Tag { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public RepositoryItem ColumnEdit { get; set; }
        public FixedStyle Fixed { get; set; }
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public GridColumnSummaryItem SummaryItem { get; } = new GridColumnSummaryItem();
        public DevExpress.Data.UnboundColumnType UnboundType { get; set; }
        public int AbsoluteIndex { get; internal set; }
        public int ColumnHandle { get { return AbsoluteIndex; } }
        public ColumnView View { get; internal set; }

        DevExpress.Data.ColumnSortOrder sortOrder;
        /// <summary>Sorts the grid's table by this column.</summary>
        public DevExpress.Data.ColumnSortOrder SortOrder
        {
            get { return sortOrder; }
            set
            {
                sortOrder = value;
                var v = View?.GridControl?.DataSource as DataView ?? (View?.GridControl?.DataSource as DataTable)?.DefaultView;
                // This stub sorts by writing the bound DataView's Sort, which replaces any sort
                // set through another column, so only one column sorts at a time. DevExpress sorts
                // inside the grid's own data controller, leaves the source's Sort untouched and
                // can sort by several columns.
                if (v != null) v.Sort = value == DevExpress.Data.ColumnSortOrder.None ? "" : "[" + FieldName + "]" + (value == DevExpress.Data.ColumnSortOrder.Descending ? " DESC" : " ASC");
            }
        }

        int groupIndex = -1;
        /// <summary>Grouping is not drawn; setting the index ends the grouping at once (EndGrouping).</summary>
        public int GroupIndex
        {
            get { return groupIndex; }
            set { groupIndex = value; (View as GridView)?.RaiseEndGrouping(); }
        }
        public override string ToString() { return FieldName; }
    }

    public class GridColumnCollection : CollectionBase
    {
        public GridColumn this[int index] { get { return (GridColumn)List[index]; } }
        public GridColumn this[string fieldName] { get { return ColumnByFieldName(fieldName); } }
        internal ColumnView View;
        public GridColumn Add(GridColumn column) { column.AbsoluteIndex = List.Add(column); column.View = View; return column; }
        public bool Contains(GridColumn column) { return column != null && List.Contains(column); }
        public int IndexOf(GridColumn column) { return List.IndexOf(column); }
        public void Remove(GridColumn column) { List.Remove(column); }
        public GridColumn AddField(string fieldName) { return Add(new GridColumn { FieldName = fieldName, Visible = true, VisibleIndex = Count }); }
        public GridColumn AddVisible(string fieldName) { return AddField(fieldName); }
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddField(fieldName); c.Caption = caption; return c; }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Add(c); }
        public GridColumn ColumnByFieldName(string fieldName)
        {
            foreach (GridColumn c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class RowCellCustomDrawEventArgs : EventArgs
    {
        public RowCellCustomDrawEventArgs(Graphics graphics, Rectangle bounds, int rowHandle, GridColumn column, object cellValue)
        { Graphics = graphics; Bounds = bounds; RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = cellValue?.ToString() ?? ""; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public string DisplayText { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool Handled { get; set; }
    }
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    public class BaseView : Component, ISupportInitialize
    {
        public GridControl GridControl { get; set; }
        public string Name { get; set; } = "";
        public string ViewCaption { get; set; } = "";
        public object Tag { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public void BeginInit() { }
        public void EndInit() { GridControl?.ApplyColumns(); }
        protected virtual string ViewName { get { return "BaseView"; } }
        public virtual bool Editable { get { return true; } }
        internal string Kind { get { return ViewName; } }

        DevExpress.XtraGrid.Scrolling.ScrollInfo scrollInfo;
        public DevExpress.XtraGrid.Scrolling.ScrollInfo ScrollInfo { get { return scrollInfo ?? (scrollInfo = CreateScrollInfo()); } }
        protected virtual DevExpress.XtraGrid.Scrolling.ScrollInfo CreateScrollInfo() { return new DevExpress.XtraGrid.Scrolling.ScrollInfo(this); }
    }

    public class ColumnView : BaseView
    {
        public ColumnView() { Columns.View = this; ActiveFilter = new ViewFilter(this); }
        public GridColumnCollection Columns { get; } = new GridColumnCollection();
        public object DataSource { get { return GridControl?.DataSource; } }
        public ViewFilter ActiveFilter { get; }

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event CancelEventHandler ShowingEditor;
        public event CustomDrawEventHandler CustomDrawEmptyForeground;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        internal void RaiseShowingEditor(CancelEventArgs e) { ShowingEditor?.Invoke(this, e); }
        internal void RaiseCustomDrawEmptyForeground(CustomDrawEventArgs e) { CustomDrawEmptyForeground?.Invoke(this, e); }
        public event CellValueChangedEventHandler CellValueChanged;
        public event DevExpress.Data.SelectionChangedEventHandler SelectionChanged;
        public event EventHandler DoubleClick;
        public event EventHandler Click;

        int lastFocused = GridControl.InvalidRowHandle;
        GridControl hooked;

        internal void Hook()
        {
            if (GridControl == null || hooked == GridControl) return;
            hooked = GridControl;
            hooked.CurrentCellChanged += (s, e) =>
            {
                int now = FocusedRowHandle;
                if (now == lastFocused) return;
                int prev = lastFocused; lastFocused = now;
                FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, now));
            };
            hooked.CellValueChanged += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
                var c = Columns.ColumnByFieldName(hooked.Columns[e.ColumnIndex].DataPropertyName);
                CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, c, hooked.Rows[e.RowIndex].Cells[e.ColumnIndex].Value));
            };
            // Handlers always receive default arguments here: Action is Add and ControllerRow is 0
            // for every change. DevExpress reports the actual action and row.
            hooked.SelectionChanged += (s, e) => SelectionChanged?.Invoke(this, new DevExpress.Data.SelectionChangedEventArgs());
            hooked.DoubleClick += (s, e) => DoubleClick?.Invoke(this, e);
            hooked.KeyDown += (s, e) => KeyDown?.Invoke(this, e);
            hooked.KeyUp += (s, e) => KeyUp?.Invoke(this, e);
            hooked.KeyPress += (s, e) => KeyPress?.Invoke(this, e);
            hooked.MouseDown += (s, e) => MouseDown?.Invoke(this, e);
            hooked.MouseUp += (s, e) => MouseUp?.Invoke(this, e);
            hooked.Click += (s, e) => Click?.Invoke(this, e);
        }

        DataGridView Grid { get { Hook(); return GridControl; } }

        public int RowCount { get { return Grid?.Rows.Count ?? 0; } }
        public int DataRowCount { get { return RowCount; } }

        public int FocusedRowHandle
        {
            get { var g = Grid; return g?.CurrentCell == null ? GridControl.InvalidRowHandle : g.CurrentCell.RowIndex; }
            set
            {
                var g = Grid;
                if (g == null || value < 0 || value >= g.Rows.Count) return;
                int col = g.CurrentCell?.ColumnIndex ?? FirstVisibleColumn(g);
                if (col >= 0) g.CurrentCell = g.Rows[value].Cells[col];
            }
        }

        static int FirstVisibleColumn(DataGridView g)
        {
            foreach (DataGridViewColumn c in g.Columns) if (c.Visible) return c.Index;
            return -1;
        }

        public GridColumn FocusedColumn
        {
            get
            {
                var g = Grid;
                if (g?.CurrentCell == null) return null;
                return Columns.ColumnByFieldName(g.Columns[g.CurrentCell.ColumnIndex].DataPropertyName);
            }
            set
            {
                var g = Grid;
                if (g?.CurrentCell == null || value == null) return;
                foreach (DataGridViewColumn c in g.Columns)
                    if (c.DataPropertyName == value.FieldName && c.Visible) { g.CurrentCell = g.Rows[g.CurrentCell.RowIndex].Cells[c.Index]; return; }
            }
        }

        /// <summary>The data item of a row: a DataRowView for a table or view, else the list item.</summary>
        public object GetRow(int rowHandle)
        {
            var g = Grid;
            if (g == null || rowHandle < 0 || rowHandle >= g.Rows.Count) return null;
            return g.Rows[rowHandle].DataBoundItem;
        }

        public DataRow GetDataRow(int rowHandle) { return (GetRow(rowHandle) as DataRowView)?.Row; }
        public DataRow GetFocusedDataRow() { return GetDataRow(FocusedRowHandle); }
        public object GetFocusedRow() { return GetRow(FocusedRowHandle); }
        public bool IsFilterRow(int rowHandle) { return rowHandle == GridControl.AutoFilterRowHandle; }
        public bool IsRowSelected(int rowHandle) { var g = Grid; return g != null && rowHandle >= 0 && rowHandle < g.Rows.Count && g.Rows[rowHandle].Selected; }
        public void DeleteSelectedRows() { foreach (int h in GetSelectedRows().Reverse()) DeleteRow(h); }
        /// <summary>
        /// Both methods do nothing in this stub, so each row selected or cleared between them
        /// raises SelectionChanged at once. DevExpress holds those notifications back until
        /// EndSelection.
        /// </summary>
        public void BeginSelection() { }
        public void EndSelection() { }

        /// <summary>Writes the columns' order, visibility and widths.</summary>
        public void SaveLayoutToXml(string path)
        {
            var root = new System.Xml.Linq.XElement("Layout");
            foreach (GridColumn c in Columns)
                root.Add(new System.Xml.Linq.XElement("Column", new System.Xml.Linq.XAttribute("FieldName", c.FieldName),
                    new System.Xml.Linq.XAttribute("VisibleIndex", c.VisibleIndex), new System.Xml.Linq.XAttribute("Visible", c.Visible),
                    new System.Xml.Linq.XAttribute("Width", c.Width)));
            new System.Xml.Linq.XDocument(root).Save(path);
        }
        /// <summary>Puts back what SaveLayoutToXml wrote, for the columns that still exist.</summary>
        public void RestoreLayoutFromXml(string path)
        {
            foreach (var e in System.Xml.Linq.XDocument.Load(path).Root.Elements("Column"))
            {
                var c = Columns.ColumnByFieldName((string)e.Attribute("FieldName"));
                if (c == null) continue;
                c.Visible = (bool)e.Attribute("Visible");
                c.VisibleIndex = (int)e.Attribute("VisibleIndex");
                c.Width = (int)e.Attribute("Width");
            }
            GridControl?.ApplyColumns();
        }

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            object item = GetRow(rowHandle);
            if (item == null) return null;
            if (item is DataRowView v) return v.Row.Table.Columns.Contains(fieldName) ? v[fieldName] : null;
            var p = TypeDescriptor.GetProperties(item)[fieldName];
            return p?.GetValue(item);
        }
        public object GetRowCellValue(int rowHandle, GridColumn column) { return column == null ? null : GetRowCellValue(rowHandle, column.FieldName); }
        public object GetFocusedRowCellValue(string fieldName) { return GetRowCellValue(FocusedRowHandle, fieldName); }
        public object GetFocusedRowCellValue(GridColumn column) { return GetRowCellValue(FocusedRowHandle, column); }
        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            return column == null ? "" : column.DisplayFormat.GetDisplayText(GetRowCellValue(rowHandle, column));
        }

        public void SetRowCellValue(int rowHandle, string fieldName, object value)
        {
            object item = GetRow(rowHandle);
            if (item == null) return;
            if (item is DataRowView v) v[fieldName] = value ?? DBNull.Value;
            else TypeDescriptor.GetProperties(item)[fieldName]?.SetValue(item, value);
            GridControl.InvalidateRow(rowHandle);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, Columns.ColumnByFieldName(fieldName), value));
        }
        public void SetRowCellValue(int rowHandle, GridColumn column, object value) { SetRowCellValue(rowHandle, column.FieldName, value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }

        public void DeleteRow(int rowHandle)
        {
            object item = GetRow(rowHandle);
            if (item is DataRowView v) v.Delete();
            else if (item != null && GridControl.DataSource is IList l && !l.IsReadOnly) l.Remove(item);
        }

        public int[] GetSelectedRows()
        {
            var g = Grid;
            if (g == null) return new int[0];
            return g.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).OrderBy(i => i).ToArray();
        }
        public void SelectRow(int rowHandle) { var g = Grid; if (g != null && rowHandle >= 0 && rowHandle < g.Rows.Count) g.Rows[rowHandle].Selected = true; }
        public void UnselectRow(int rowHandle) { var g = Grid; if (g != null && rowHandle >= 0 && rowHandle < g.Rows.Count) g.Rows[rowHandle].Selected = false; }
        public void ClearSelection() { Grid?.ClearSelection(); }
        public void SelectAll() { Grid?.SelectAll(); }

        public void MoveNext() { FocusedRowHandle = FocusedRowHandle + 1; }
        public void MovePrev() { FocusedRowHandle = FocusedRowHandle - 1; }
        public void MoveFirst() { FocusedRowHandle = 0; }
        public void MoveLast() { FocusedRowHandle = RowCount - 1; }
        public void ShowEditor() { Grid?.BeginEdit(true); }
        public void CloseEditor() { Grid?.EndEdit(); }
        public bool PostEditor() { return Grid?.EndEdit() ?? false; }
        public bool UpdateCurrentRow()
        {
            var g = Grid;
            if (g == null) return false;
            g.EndEdit();
            (g.BindingContext?[g.DataSource] as CurrencyManager)?.EndCurrentEdit();
            return true;
        }
        public void RefreshData() { GridControl?.RefreshDataSource(); GridControl?.Invalidate(); }
        public void BestFitColumns() { Grid?.AutoResizeColumns(); }
        public void PopulateColumns()
        {
            Columns.Clear();
            DataTable t = GridControl?.DataSource as DataTable ?? (GridControl?.DataSource as DataView)?.Table;
            if (t != null) foreach (DataColumn c in t.Columns) Columns.AddField(c.ColumnName);
            GridControl?.ApplyColumns();
        }

        /// <summary>A filter in DataView RowFilter syntax on the grid's table or view.</summary>
        public string ActiveFilterString
        {
            // This stub reads and writes the RowFilter of the source's DataView, which filters the
            // data source itself and uses DataView syntax. DevExpress keeps its filter inside the
            // view, in its own criteria language, and leaves the source's RowFilter alone.
            get { return (GridControl?.DataSource as DataView ?? (GridControl?.DataSource as DataTable)?.DefaultView)?.RowFilter ?? ""; }
            set
            {
                var v = GridControl?.DataSource as DataView ?? (GridControl?.DataSource as DataTable)?.DefaultView;
                // The same filter again changes nothing (the rows and their selection stay).
                if (v != null && v.RowFilter != (value ?? "")) v.RowFilter = value ?? "";
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }

    /// <summary>
    /// No setting here is read by this stub's grid, which draws no group panel, footer, auto-filter
    /// row, view caption or row indicator, whatever these are set to. DevExpress shows the group
    /// panel and the indicator by default.
    /// </summary>
    public class GridOptionsView
    {
        public bool ShowGroupPanel { get; set; } = true;
        public bool ColumnAutoWidth { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowFooter { get; set; }
        public bool RowAutoHeight { get; set; }
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowHorizontalLines { get; set; } = true;
        public bool ShowVerticalLines { get; set; } = true;
        public bool AllowHtmlDrawHeaders { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public DefaultBoolean ColumnHeaderAutoHeight { get; set; }
        public bool ShowViewCaption { get; set; }
        public bool AllowCellMerge { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
    }
    public class GridOptionsSelection
    {
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        /// <summary>
        /// MultiSelect is not applied to the DataGridView, which allows several selected rows by
        /// default. As a result, several rows can be selected here even while this is false, unlike
        /// DevExpress, which then keeps a single selected row.
        /// </summary>
        public bool MultiSelect { get; set; }
        public GridMultiSelectMode MultiSelectMode { get; set; }
        public int CheckBoxSelectorColumnWidth { get; set; }
        public bool UseIndicatorForSelection { get; set; } = true;
    }
    public class GridOptionsBehavior
    {
        /// <summary>
        /// Editable and ReadOnly only feed GridView.Editable and are not applied to the cells, so
        /// users can still edit when Editable is false. In DevExpress, Editable set to false keeps
        /// every in-place editor from opening.
        /// </summary>
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public EditorShowMode EditorShowMode { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
    }
    public class GridOptionsCustomization
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
    }
    /// <summary>
    /// None of these appearances is applied by this stub. Only the Appearance objects filled by the
    /// RowStyle, RowCellStyle and CustomDrawCell handlers change how cells look. DevExpress paints
    /// rows, headers, focus and even or odd rows from these appearances.
    /// </summary>
    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject VertLine { get; } = new AppearanceObject();
        public AppearanceObject HorzLine { get; } = new AppearanceObject();
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
    }

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);
    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// HighPriority is ignored. In this stub, the cell's RowCellStyle colours and font are
        /// always applied after the row's and win. In DevExpress, a row style marked HighPriority
        /// overrides the cell appearances.
        /// </summary>
        public bool HighPriority { get; set; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    public class RowHeightEventArgs : EventArgs
    {
        public RowHeightEventArgs(int rowHandle, int rowHeight) { RowHandle = rowHandle; RowHeight = rowHeight; }
        public int RowHandle { get; }
        public int RowHeight { get; set; }
    }
    public delegate void RowHeightEventHandler(object sender, RowHeightEventArgs e);

    public class GridView : ColumnView
    {
        public GridView() { }
        public GridView(GridControl grid) { grid.MainView = this; }
        protected override string ViewName { get { return "GridView"; } }
        public override bool Editable { get { return OptionsBehavior.Editable && !OptionsBehavior.ReadOnly; } }
        public bool IsMultiSelect { get { return OptionsSelection.MultiSelect; } }
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public int ViewCaptionHeight { get; set; } = -1;
        public int FixedLineWidth { get; set; } = 2;
        /// <summary>
        /// Both methods are empty, because this stub draws no group rows. In DevExpress they expand
        /// or collapse every group row of a grouped view.
        /// </summary>
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        public event EventHandler EndGrouping;
        internal void RaiseEndGrouping() { EndGrouping?.Invoke(this, EventArgs.Empty); }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public int ColumnPanelRowHeight { get; set; } = -1;
        public int RowHeight { get; set; } = -1;
        public int IndicatorWidth { get; set; } = -1;

        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event RowCellStyleEventHandler RowCellStyle;
        public event RowStyleEventHandler RowStyle;
        public event RowHeightEventHandler CalcRowHeight;

        internal bool HasCustomDrawCell { get { return CustomDrawCell != null; } }
        internal void RaiseCustomDrawCell(RowCellCustomDrawEventArgs e) { CustomDrawCell?.Invoke(this, e); }
        internal void RaiseRowCellStyle(RowCellStyleEventArgs e) { RowCellStyle?.Invoke(this, e); }
        internal void RaiseRowStyle(RowStyleEventArgs e) { RowStyle?.Invoke(this, e); }
        internal void RaiseCalcRowHeight(RowHeightEventArgs e) { CalcRowHeight?.Invoke(this, e); }
    }
}
