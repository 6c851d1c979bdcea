// Stand-in for the tile menu of DevExpress.XtraEditors (DevExpress WinForms): TileControl lays its groups'
// items out as buttons; clicking one raises the item's ItemClick.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// Imitates the DevExpress tile menu with flat Buttons in a FlowLayoutPanel. Each item's button
    /// shows the non-empty texts of its elements on separate lines, with the first element image
    /// that is set. Groups add no captions or spacing, and a click on an enabled item raises both
    /// the item's ItemClick and the control's ItemClick.
    /// </summary>
    public enum TileItemSize { Default, Small, Medium, Wide, Large }
    public enum TileItemContentAlignment { Default, TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight, Manual }

    public class TileItemEventArgs : EventArgs
    {
        public TileItemEventArgs(TileItem item) { Item = item; }
        public TileItem Item { get; }
    }
    public delegate void TileItemClickEventHandler(object sender, TileItemEventArgs e);

    public class TileItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Selected { get; } = new AppearanceObject();
    }

    public class TileItemElement
    {
        internal TileItem Owner;
        string text = "";
        /// <summary>
        /// Setting an element's Image does not refresh the button here. Text changes and the item's
        /// own Image and ItemSize setters do refresh it.
        /// </summary>
        public string Text { get { return text; } set { text = value ?? ""; Owner?.Refresh(); } }
        public Image Image { get; set; }
        public Size ImageSize { get; set; }
        public TileItemContentAlignment TextAlignment { get; set; }
        public TileItemContentAlignment ImageAlignment { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class TileItemElementCollection : CollectionBase
    {
        readonly TileItem owner;
        internal TileItemElementCollection(TileItem owner) { this.owner = owner; }
        public TileItemElement this[int index] { get { return (TileItemElement)List[index]; } }
        public int Add(TileItemElement element) { element.Owner = owner; int i = List.Add(element); owner.Refresh(); return i; }
    }

    public class TileItem : Component
    {
        internal readonly Button Face = new Button { Margin = new Padding(4), FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.BottomLeft };
        TileItemSize size;
        bool visible = true;

        public TileItem()
        {
            Elements = new TileItemElementCollection(this);
            Face.Click += (s, e) => { if (Enabled) ItemClick?.Invoke(this, new TileItemEventArgs(this)); };
            // Only the Normal appearance reaches the button. Hovered, Pressed and Selected are
            // kept but never drawn here.
            AppearanceItem.Normal.Changed += (s, e) => AppearanceItem.Normal.ApplyTo(Face);
            Refresh();
        }

        public event TileItemClickEventHandler ItemClick;
        public TileItemElementCollection Elements { get; }
        public TileItemAppearances AppearanceItem { get; } = new TileItemAppearances();
        /// <summary>The normal appearance (AppearanceItem.Normal).</summary>
        public AppearanceObject Appearance { get { return AppearanceItem.Normal; } }
        public bool AllowSelectAnimation { get; set; } = true;
        public string Name { get; set; } = "";
        public int Id { get; set; }
        public object Tag { get; set; }
        public bool Checked { get; set; }
        public bool Enabled { get { return Face.Enabled; } set { Face.Enabled = value; } }
        public bool Visible { get { return visible; } set { visible = value; Face.Visible = value; } }
        public TileItemSize ItemSize { get { return size; } set { size = value; Refresh(); } }
        /// <summary>The text of the first element.</summary>
        public string Text
        {
            get { return Elements.Count > 0 ? Elements[0].Text : ""; }
            set { if (Elements.Count == 0) Elements.Add(new TileItemElement()); Elements[0].Text = value; }
        }
        public Image Image
        {
            get { return Elements.Count > 0 ? Elements[0].Image : null; }
            set { if (Elements.Count == 0) Elements.Add(new TileItemElement()); Elements[0].Image = value; Refresh(); }
        }
        public void PerformClick() { Face.PerformClick(); }

        internal void Refresh()
        {
            var texts = new System.Collections.Generic.List<string>();
            Image img = null;
            foreach (TileItemElement e in Elements) { if (e.Text.Length > 0) texts.Add(e.Text); if (img == null) img = e.Image; }
            Face.Text = string.Join(Environment.NewLine, texts);
            Face.Image = img;
            // Tile sizes are fixed pixels here: Small 70×70, Wide 310×150, Large 310×310, and
            // Default or Medium 150×150. The control's ItemSize is not used, unlike DevExpress,
            // where it sets the tile size.
            Face.Size = size == TileItemSize.Small ? new Size(70, 70) : size == TileItemSize.Wide ? new Size(310, 150)
                      : size == TileItemSize.Large ? new Size(310, 310) : new Size(150, 150);
        }
    }

    public class TileItemCollection : CollectionBase
    {
        internal TileGroup Owner;
        public TileItem this[int index] { get { return (TileItem)List[index]; } }
        public int Add(TileItem item) { return List.Add(item); }
        public void AddRange(TileItem[] items) { foreach (var i in items) List.Add(i); }
        public void Remove(TileItem item) { List.Remove(item); }
        public bool Contains(TileItem item) { return List.Contains(item); }
        protected override void OnInsertComplete(int index, object value) { Owner?.Control?.Rebuild(); }
        protected override void OnRemoveComplete(int index, object value) { Owner?.Control?.Rebuild(); }
        protected override void OnClearComplete() { Owner?.Control?.Rebuild(); }
    }

    public class TileGroup : Component
    {
        internal TileControl Control;
        public TileGroup() { Items = new TileItemCollection { Owner = this }; }
        public TileItemCollection Items { get; }
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get; set; } = true;
    }

    public class TileGroupCollection : CollectionBase
    {
        readonly TileControl owner;
        internal TileGroupCollection(TileControl owner) { this.owner = owner; }
        public TileGroup this[int index] { get { return (TileGroup)List[index]; } }
        public int Add(TileGroup group) { return List.Add(group); }
        public void AddRange(TileGroup[] groups) { foreach (var g in groups) List.Add(g); }
        public void Remove(TileGroup group) { List.Remove(group); }
        protected override void OnInsertComplete(int index, object value) { ((TileGroup)value).Control = owner; owner.Rebuild(); }
        protected override void OnRemoveComplete(int index, object value) { ((TileGroup)value).Control = null; owner.Rebuild(); }
        protected override void OnClearComplete() { owner.Rebuild(); }
    }

    public class TileControl : FlowLayoutPanel
    {
        public TileControl() { Groups = new TileGroupCollection(this); AutoScroll = true; }
        public TileGroupCollection Groups { get; }
        public new AppearanceObject AppearanceItem { get; } = new AppearanceObject();
        public int ItemSize { get; set; } = 120;
        public int MaxId { get; set; }
        public bool AllowDrag { get; set; }
        public bool AllowSelectedItem { get; set; }
        public Orientation Orientation { get; set; }
        public int RowCount { get; set; }
        public int IndentBetweenItems { get; set; }
        public int IndentBetweenGroups { get; set; }
        public event TileItemClickEventHandler ItemClick;

        /// <summary>Puts the button of every item of every group on the control, in order.</summary>
        internal void Rebuild()
        {
            SuspendLayout();
            Controls.Clear();
            foreach (TileGroup g in Groups)
                foreach (TileItem i in g.Items)
                {
                    Controls.Add(i.Face);
                    i.Face.Click -= FaceClick;
                    i.Face.Click += FaceClick;
                }
            ResumeLayout();
        }

        void FaceClick(object sender, EventArgs e)
        {
            foreach (TileGroup g in Groups)
                foreach (TileItem i in g.Items)
                    if (i.Face == sender && i.Enabled) ItemClick?.Invoke(this, new TileItemEventArgs(i));
        }
    }
}
