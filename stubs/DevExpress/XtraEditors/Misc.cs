// Stand-in for smaller pieces of DevExpress WinForms that the screens place: error provider, wait panel,
// vertical grid, bars and the default look-and-feel component.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.DXErrorProvider
{
    /// <summary>
    /// Imitates the DevExpress error provider, wait panel, vertical grid, bar and look-and-feel
    /// with plain Windows Forms controls. The vertical grid is a two-column DataGridView that shows
    /// and edits only the first record of a DataTable or DataView.
    /// </summary>
    public enum ErrorType { None, Default, Information, Warning, Critical, User1, User2, User3, User4, User5, User6, User7, User8, User9 }

    public class DXErrorProvider : ErrorProvider
    {
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : base(container) { }
        /// <summary>
        /// The error type is dropped here, so every error shows the standard icon. DevExpress picks
        /// the icon from the type.
        /// </summary>
        public void SetError(Control control, string errorText, ErrorType errorType) { SetError(control, errorText); }
        public bool HasErrors { get; private set; }
        /// <summary>
        /// Unlike DevExpress, HasErrors here stays true after each error is cleared with an empty
        /// text, and it becomes false only when ClearErrors runs.
        /// </summary>
        public new void SetError(Control control, string errorText) { base.SetError(control, errorText); HasErrors = !string.IsNullOrEmpty(errorText) || HasErrors; }
        public void ClearErrors() { Clear(); HasErrors = false; }
    }
}

namespace DevExpress.XtraWaitForm
{
    /// <summary>A "please wait" panel: caption over description.</summary>
    public class ProgressPanel : Label
    {
        string caption = "", description = "";
        public ProgressPanel() { TextAlign = System.Drawing.ContentAlignment.MiddleCenter; }
        /// <summary>
        /// The Appearance objects, ImageHorzOffset and AutoHeight are only kept here. The label
        /// shows caption and description as two lines of plain text, with no wait animation.
        /// </summary>
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDescription { get; } = new AppearanceObject();
        public string Caption { get { return caption; } set { caption = value ?? ""; base.Text = caption + Environment.NewLine + description; } }
        public string Description { get { return description; } set { description = value ?? ""; base.Text = caption + Environment.NewLine + description; } }
        public int ImageHorzOffset { get; set; }
        public bool AutoHeight { get; set; }
    }
}

namespace DevExpress.XtraVerticalGrid.Rows
{
    public class RowProperties
    {
        internal BaseRow Row;
        string caption = "";
        public string FieldName { get; set; } = "";
        public string Caption { get { return caption; } set { caption = value ?? ""; Row?.Changed(); } }
        public DevExpress.XtraEditors.Repository.RepositoryItem RowEdit { get; set; }
        public bool ReadOnly { get; set; }
    }

    public class BaseRow
    {
        internal VGridControl Grid;
        bool visible = true;
        int height = -1;
        public BaseRow() { Properties = new RowProperties { Row = this }; }
        public RowProperties Properties { get; }
        public int Index { get; internal set; }
        public bool Visible { get { return visible; } set { visible = value; Changed(); } }
        public int Height { get { return height; } set { height = value; Changed(); } }
        internal void Changed() { Grid?.ShowRow(this); }
    }

    public class EditorRow : BaseRow { }

    public class VGridRows : System.Collections.CollectionBase
    {
        public BaseRow this[int index] { get { return (BaseRow)List[index]; } }
        public BaseRow this[string fieldName] { get { foreach (BaseRow r in List) if (r.Properties.FieldName == fieldName) return r; return null; } }
        internal void Add(BaseRow row) { row.Index = List.Add(row); }
    }
}

namespace DevExpress.XtraVerticalGrid
{
    using DevExpress.XtraVerticalGrid.Rows;

    public class VGridAppearances
    {
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
        public AppearanceObject HorzLine { get; } = new AppearanceObject();
        public AppearanceObject VertLine { get; } = new AppearanceObject();
        public AppearanceObject RowHeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject RecordValue { get; } = new AppearanceObject();
    }
    public class VGridOptionsBehavior { public bool AutoFocusNewRecord { get; set; } public bool Editable { get; set; } = true; }
    public class VGridOptionsView { public int MaxRowAutoHeight { get; set; } public int MinRowAutoHeight { get; set; } }

    /// <summary>A vertical grid: one line per field of the data source, its caption on the left and the first
    /// record's value on the right. Edited values go back into the record.</summary>
    public class VGridControl : DataGridView
    {
        object dataSource;
        bool filling;

        public VGridControl()
        {
            AllowUserToAddRows = false; AllowUserToDeleteRows = false; RowHeadersVisible = false; ColumnHeadersVisible = false;
            Columns.Add("Caption", ""); Columns.Add("Value", "");
            Columns[0].ReadOnly = true;
            Appearance.RowHeaderPanel.Changed += (s, e) =>
            {
                if (Appearance.RowHeaderPanel.Font != null) Columns[0].DefaultCellStyle.Font = Appearance.RowHeaderPanel.Font;
                if (!Appearance.RowHeaderPanel.BackColor.IsEmpty) Columns[0].DefaultCellStyle.BackColor = Appearance.RowHeaderPanel.BackColor;
            };
        }

        public VGridAppearances Appearance { get; } = new VGridAppearances();
        public VGridOptionsBehavior OptionsBehavior { get; } = new VGridOptionsBehavior();
        public VGridOptionsView OptionsView { get; } = new VGridOptionsView();
        public new VGridRows Rows { get; } = new VGridRows();
        public int RowHeaderWidth { get { return Columns[0].Width; } set { Columns[0].Width = Math.Max(2, value); } }
        public int RecordWidth { get { return Columns[1].Width; } set { Columns[1].Width = Math.Max(2, value); } }

        DataTable Table { get { return dataSource as DataTable ?? (dataSource as DataView)?.Table; } }

        /// <summary>
        /// Only a DataTable or DataView fills this grid, and any other source leaves it empty,
        /// whereas DevExpress binds further kinds of source. Each set rebuilds one row per data
        /// column and shows only the first record, not one column per record.
        /// </summary>
        public new object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                filling = true;
                try
                {
                    base.Rows.Clear();
                    Rows.Clear();
                    var t = Table;
                    if (t == null) return;
                    foreach (DataColumn c in t.Columns)
                    {
                        var r = new EditorRow { Grid = this };
                        r.Properties.FieldName = c.ColumnName;
                        r.Properties.Caption = c.ColumnName;
                        Rows.Add(r);
                        base.Rows.Add(c.ColumnName, t.Rows.Count > 0 ? t.Rows[0][c] : null);
                    }
                }
                finally { filling = false; }
            }
        }

        public object GetCellValue(BaseRow row, int recordIndex)
        {
            var t = Table;
            if (t == null || row == null || recordIndex < 0 || recordIndex >= t.Rows.Count) return null;
            return t.Rows[recordIndex][row.Properties.FieldName];
        }

        public void SetCellValue(BaseRow row, int recordIndex, object value)
        {
            var t = Table;
            if (t == null || row == null || recordIndex < 0 || recordIndex >= t.Rows.Count) return;
            t.Rows[recordIndex][row.Properties.FieldName] = value ?? DBNull.Value;
            if (recordIndex == 0) { filling = true; try { base.Rows[row.Index].Cells[1].Value = value; } finally { filling = false; } }
        }

        internal void ShowRow(BaseRow r)
        {
            if (r.Index >= base.Rows.Count) return;
            var g = base.Rows[r.Index];
            g.Cells[0].Value = r.Properties.Caption;
            g.Visible = r.Visible;
            if (r.Height > 0) g.Height = r.Height;
        }

        protected override void OnCellValueChanged(DataGridViewCellEventArgs e)
        {
            base.OnCellValueChanged(e);
            if (filling || e.ColumnIndex != 1 || e.RowIndex < 0 || e.RowIndex >= Rows.Count) return;
            var t = Table;
            if (t == null || t.Rows.Count == 0) return;
            try { t.Rows[0][Rows[e.RowIndex].Properties.FieldName] = base.Rows[e.RowIndex].Cells[1].Value ?? DBNull.Value; }
            catch (ArgumentException) { }
        }
    }
}

namespace DevExpress.XtraBars
{
    public class BarDockControl : Control { }
    /// <summary>A tool bar (kept as its caption and visibility).</summary>
    public class Bar : Component
    {
        public string BarName { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get; set; } = true;
    }
}

namespace DevExpress.LookAndFeel
{
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container?.Add(this); }
        public UserLookAndFeel LookAndFeel { get { return UserLookAndFeel.Default; } }
    }
}
