// Stand-in for DevExpress.XtraTreeList (DevExpress WinForms): a tree view filled from a data source
// whose rows point to their parent by ParentFieldName.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsBehavior
    {
        public bool EnableFiltering { get; set; }
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    public class TreeListOptionsView
    {
        public bool ShowIndentAsRowStyle { get; set; }
        public bool ShowColumns { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowCheckBoxes { get; set; }
    }

    public class TreeList : TreeView, ISupportInitialize
    {
        object dataSource;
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
                if (t == null || !t.Columns.Contains(keyFieldName)) return;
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
