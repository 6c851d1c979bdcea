// Stand-in for DevExpress.XtraTab (DevExpress WinForms): a tab control and its pages. A page with
// PageVisible False is taken off the tab strip and put back at its place when shown again; custom
// header buttons are drawn at the right end of the tab strip.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraTab
{
    public class PageAppearance
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);
    public class TabPageChangingEventArgs : TabPageChangedEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) : base(prevPage, page) { }
        public bool Cancel { get; set; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        XtraTabPage prev;
        readonly List<XtraTabPage> allPages = new List<XtraTabPage>();
        readonly List<Button> headerButtons = new List<Button>();
        bool placing;

        public XtraTabControl() { CustomHeaderButtons = new DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection(PlaceHeaderButtons); }
        public DevExpress.XtraTab.Buttons.CustomHeaderButtonCollection CustomHeaderButtons { get; }
        public event DevExpress.XtraTab.ViewInfo.CustomHeaderButtonEventHandler CustomHeaderButtonClick;

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            var p = e.Control as XtraTabPage;
            if (p == null || placing) return;
            if (!allPages.Contains(p)) allPages.Add(p);
            p.Owner = this;
            if (!p.PageVisible) { placing = true; try { base.TabPages.Remove(p); } finally { placing = false; } }
        }

        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            if (!placing) allPages.Remove(e.Control as XtraTabPage);
        }

        /// <summary>All pages, hidden ones included, in the order they were added.</summary>
        public new XtraTabPageCollection TabPages { get { return new XtraTabPageCollection(this, allPages); } }

        /// <summary>Takes a page off the strip, or puts it back after the visible pages that came before it.</summary>
        internal void SetPageVisible(XtraTabPage page, bool visible)
        {
            placing = true;
            try
            {
                if (!visible) { base.TabPages.Remove(page); return; }
                if (base.TabPages.Contains(page)) return;
                int at = 0;
                foreach (var p in allPages) { if (p == page) break; if (base.TabPages.Contains(p)) at++; }
                base.TabPages.Insert(at, page);
            }
            finally { placing = false; }
        }

        /// <summary>One button per custom header button, right to left from the control's top-right corner.</summary>
        void PlaceHeaderButtons()
        {
            if (CustomHeaderButtons == null) return;
            while (headerButtons.Count > CustomHeaderButtons.Count) { headerButtons[headerButtons.Count - 1].Dispose(); headerButtons.RemoveAt(headerButtons.Count - 1); }
            if (Parent == null) return;
            int x = Right;
            for (int i = 0; i < CustomHeaderButtons.Count; i++)
            {
                var hb = CustomHeaderButtons[i];
                if (headerButtons.Count <= i)
                {
                    var b = new Button { Size = new Size(28, Math.Max(20, ItemSize.Height)), FlatStyle = FlatStyle.Flat, TabStop = false };
                    int index = i;
                    b.Click += (s, e) => CustomHeaderButtonClick?.Invoke(this, new DevExpress.XtraTab.ViewInfo.CustomHeaderButtonEventArgs(CustomHeaderButtons[index], SelectedTabPage));
                    headerButtons.Add(b);
                }
                var btn = headerButtons[i];
                btn.Text = hb.Caption.Length > 0 ? hb.Caption : hb.Kind == ButtonPredefines.Close ? "X" : hb.Kind.ToString();
                btn.Visible = Visible && hb.Visible;
                btn.Enabled = hb.Enabled;
                // Each custom header button is a separate Windows Forms button, added to the
                // parent's controls and laid over the control's top-right corner. DevExpress
                // instead paints these buttons inside the tab header itself.
                if (btn.Parent != Parent) Parent.Controls.Add(btn);
                x -= btn.Width + 2;
                btn.Location = new Point(x, Top + 1);
                btn.BringToFront();
            }
        }

        protected override void OnParentChanged(EventArgs e) { base.OnParentChanged(e); PlaceHeaderButtons(); }
        protected override void OnLocationChanged(EventArgs e) { base.OnLocationChanged(e); PlaceHeaderButtons(); }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); PlaceHeaderButtons(); }
        protected override void OnVisibleChanged(EventArgs e) { base.OnVisibleChanged(e); PlaceHeaderButtons(); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        public BorderStyles BorderStyle { get; set; }
        public BorderStyles BorderStylePage { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public string PaintStyleName { get; set; } = "";
        /// <summary>
        /// Only stored here, so False leaves the tab strip showing, unlike DevExpress, where it
        /// hides the page headers.
        /// </summary>
        public DefaultBoolean ShowTabHeader { get; set; }
        /// <summary>Headers in several rows when True (Windows Forms' Multiline).</summary>
        public new DefaultBoolean Multiline
        {
            get { return base.Multiline ? DefaultBoolean.True : DefaultBoolean.False; }
            set { base.Multiline = value == DefaultBoolean.True; }
        }

        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set { SelectedTab = value; }
        }
        public int SelectedTabPageIndex { get { return allPages.IndexOf(SelectedTabPage); } set { SelectedTabPage = allPages[value]; } }

        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;

        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            var a = new TabPageChangingEventArgs(SelectedTabPage, e.TabPage as XtraTabPage);
            SelectedPageChanging?.Invoke(this, a);
            e.Cancel = a.Cancel;
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            var now = SelectedTabPage;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, now));
            prev = now;
        }

        public void BeginInit() { }
        public void EndInit() { prev = SelectedTabPage; }
    }

    /// <summary>The pages of an XtraTabControl, typed as XtraTabPage.</summary>
    public class XtraTabPageCollection : IEnumerable<XtraTabPage>
    {
        readonly XtraTabControl owner;
        readonly List<XtraTabPage> pages;
        internal XtraTabPageCollection(XtraTabControl owner, List<XtraTabPage> pages) { this.owner = owner; this.pages = pages; }
        public XtraTabPage this[int index] { get { return pages[index]; } }
        public int Count { get { return pages.Count; } }
        public void Add(XtraTabPage page) { owner.Controls.Add(page); }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) Add(p); }
        public IEnumerator<XtraTabPage> GetEnumerator() { return new List<XtraTabPage>(pages).GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class XtraTabPage : TabPage
    {
        public PageAppearance Appearance { get; } = new PageAppearance();
        public bool AlwaysScrollActiveControlIntoView { get; set; } = true;
        internal XtraTabControl Owner;
        bool pageVisible = true;
        /// <summary>False takes the page's tab off its tab control; True puts it back.</summary>
        public bool PageVisible
        {
            get { return pageVisible; }
            set { if (pageVisible == value) return; pageVisible = value; Owner?.SetPageVisible(this, value); }
        }
        /// <summary>
        /// This maps to the Windows Forms Enabled, which disables the page's controls but leaves
        /// its tab selectable. In DevExpress, a page with PageEnabled False cannot be selected.
        /// </summary>
        public bool PageEnabled { get { return Enabled; } set { Enabled = value; } }
        /// <summary>
        /// Only stored, so the image is never drawn on the page's tab, unlike DevExpress, which
        /// shows it in the header.
        /// </summary>
        public System.Drawing.Image Image { get; set; }
    }
}

namespace DevExpress.XtraTab.Buttons
{
    public class CustomHeaderButton
    {
        public CustomHeaderButton() { }
        public CustomHeaderButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
        public System.Drawing.Image Image { get; set; }
    }

    public class CustomHeaderButtonCollection : System.Collections.CollectionBase
    {
        readonly Action changed;
        internal CustomHeaderButtonCollection(Action changed) { this.changed = changed; }
        public CustomHeaderButton this[int index] { get { return (CustomHeaderButton)List[index]; } }
        public int Add(CustomHeaderButton button) { return List.Add(button); }
        public void AddRange(CustomHeaderButton[] buttons) { foreach (var b in buttons) List.Add(b); }
        protected override void OnInsertComplete(int index, object value) { changed(); }
        protected override void OnRemoveComplete(int index, object value) { changed(); }
        protected override void OnClearComplete() { changed(); }
    }
}

namespace DevExpress.XtraTab.ViewInfo
{
    public class CustomHeaderButtonEventArgs : EventArgs
    {
        public CustomHeaderButtonEventArgs(DevExpress.XtraTab.Buttons.CustomHeaderButton button, XtraTabPage activePage) { Button = button; ActivePage = activePage; }
        public DevExpress.XtraTab.Buttons.CustomHeaderButton Button { get; }
        public XtraTabPage ActivePage { get; }
    }
    public delegate void CustomHeaderButtonEventHandler(object sender, CustomHeaderButtonEventArgs e);
}
