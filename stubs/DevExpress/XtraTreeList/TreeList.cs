// Stand-in for DevExpress.XtraTreeList (DevExpress WinForms): a tree view filled from a data source
// whose rows point to their parent by ParentFieldName.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListColumn
    {
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int VisibleIndex { get; set; }
        public int Width { get; set; }
        public DevExpress.Utils.AppearanceObject AppearanceHeader { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject AppearanceCell { get; } = new DevExpress.Utils.AppearanceObject();
    }

    public class TreeListColumnCollection : CollectionBase
    {
        public TreeListColumn this[int index] { get { return (TreeListColumn)List[index]; } }
        public TreeListColumn this[string fieldName] { get { foreach (TreeListColumn c in List) if (c.FieldName == fieldName) return c; return null; } }
        public TreeListColumn Add() { var c = new TreeListColumn(); List.Add(c); return c; }
        public int Add(TreeListColumn column) { return List.Add(column); }
        public void AddRange(TreeListColumn[] columns) { foreach (var c in columns) List.Add(c); }
        public TreeListColumn AddField(string fieldName) { var c = new TreeListColumn { FieldName = fieldName, Caption = fieldName }; List.Add(c); return c; }
    }
}

namespace DevExpress.XtraTreeList
{
    using DevExpress.XtraTreeList.Columns;

    public class TreeListOptionsBehavior
    {
        public bool EnableFiltering { get; set; }
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    /// <summary>
    /// Nothing in this stub reads these flags. In DevExpress, they toggle the column headers, the
    /// grid lines, the row indicator and the node check boxes.
    /// </summary>
    public class TreeListOptionsView
    {
        public bool ShowIndentAsRowStyle { get; set; }
        public bool ShowColumns { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowCheckBoxes { get; set; }
    }

    public class TreeListAppearanceCollection
    {
        public DevExpress.Utils.AppearanceObject Row { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject FocusedNode { get; } = new DevExpress.Utils.AppearanceObject();
        public DevExpress.Utils.AppearanceObject HeaderPanel { get; } = new DevExpress.Utils.AppearanceObject();
    }

    /// <summary>
    /// Built on a Windows Forms TreeView, so each node shows the text of one column only.
    /// DevExpress's TreeList shows every visible column as cells beside each node.
    /// </summary>
    public class TreeList : TreeView, ISupportInitialize
    {
        object dataSource;
        public TreeList() { Appearance.Row.Changed += (s, e) => Appearance.Row.ApplyTo(this); }
        /// <summary>The data source's columns; one is added for each column the source brings.</summary>
        public TreeListColumnCollection Columns { get; } = new TreeListColumnCollection();
        public TreeListAppearanceCollection Appearance { get; } = new TreeListAppearanceCollection();
        string keyFieldName = "ID", parentFieldName = "ParentID", displayFieldName = "";

        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();

        public string KeyFieldName { get { return keyFieldName; } set { keyFieldName = value ?? ""; Fill(); } }
        public string ParentFieldName { get { return parentFieldName; } set { parentFieldName = value ?? ""; Fill(); } }
        /// <summary>The column whose text each node shows: the first one that is neither key nor parent when not set.</summary>
        public string DisplayFieldName { get { return displayFieldName; } set { displayFieldName = value ?? ""; Fill(); } }
        public object DataSource { get { return dataSource; } set { dataSource = value; Fill(); } }

        public void BeginInit() { }
        public void EndInit() { Fill(); }

        /// <summary>Builds the nodes: rows whose parent key is found under that parent, the rest at the root.
        /// Each node's Tag is its DataRow.</summary>
        void Fill()
        {
            DataTable t = dataSource as DataTable ?? (dataSource as DataView)?.Table;
            BeginUpdate();
            try
            {
                Nodes.Clear();
                if (t == null) return;
                foreach (DataColumn c in t.Columns) if (Columns[c.ColumnName] == null) Columns.AddField(c.ColumnName);
                if (!t.Columns.Contains(keyFieldName)) return;
                string shown = displayFieldName;
                if (!t.Columns.Contains(shown))
                    foreach (DataColumn c in t.Columns)
                        if (c.ColumnName != keyFieldName && c.ColumnName != parentFieldName) { shown = c.ColumnName; break; }
                var byKey = new Hashtable();
                foreach (DataRow r in t.Rows)
                    byKey[r[keyFieldName].ToString()] = new TreeNode(t.Columns.Contains(shown) ? r[shown].ToString() : r[keyFieldName].ToString()) { Tag = r };
                foreach (DataRow r in t.Rows)
                {
                    var node = (TreeNode)byKey[r[keyFieldName].ToString()];
                    var parent = t.Columns.Contains(parentFieldName) ? (TreeNode)byKey[r[parentFieldName].ToString()] : null;
                    if (parent != null && parent != node) parent.Nodes.Add(node); else Nodes.Add(node);
                }
            }
            finally { EndUpdate(); }
        }
    }
}
