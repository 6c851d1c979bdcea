// Stand-in for DevExpress.XtraBars.Docking (DevExpress WinForms): dock panels are Windows Forms panels
// docked to a side of the manager's form, each with a caption bar and a control container; the
// manager saves and restores their sides and sizes as XML.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.XtraBars.Docking.Helpers;

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible, Hidden, AutoHide }

    /// <summary>
    /// Nothing in this stub reads these flags, and the caption bar is a plain label with no
    /// buttons. In DevExpress they show or hide the panel's caption buttons and allow or forbid
    /// floating and fill docking.
    /// </summary>
    public class DockPanelOptions
    {
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
        public bool ShowAutoHideButton { get; set; } = true;
        public bool AllowFloating { get; set; } = true;
        public bool AllowDockFill { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
    }

    public class DockingOptions
    {
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
        public bool ShowAutoHideButton { get; set; } = true;
        public bool HideImmediatelyOnAutoHide { get; set; }
        public bool FloatOnDblClick { get; set; } = true;
    }

    /// <summary>The area inside a dock panel that holds the panel's controls.</summary>
    public class ControlContainer : Panel
    {
        public ControlContainer() { Dock = DockStyle.Fill; }
    }

    public class DockPanelCollection : CollectionBase
    {
        internal DockManager Owner;
        public DockPanel this[int index] { get { return (DockPanel)List[index]; } }
        public DockPanel this[string name] { get { foreach (DockPanel p in List) if (p.Name == name) return p; return null; } }
        public int Add(DockPanel panel) { return List.Contains(panel) ? List.IndexOf(panel) : List.Add(panel); }
        public void AddRange(DockPanel[] panels) { foreach (var p in panels) Add(p); }
        public void Remove(DockPanel panel) { List.Remove(panel); }
        public bool Contains(DockPanel panel) { return List.Contains(panel); }
        protected override void OnInsertComplete(int index, object value) { Owner?.Attach((DockPanel)value); }
    }

    /// <summary>A panel docked to one side of the form: a caption bar with its Text over its ControlContainer.</summary>
    public class DockPanel : Panel
    {
        readonly Label captionBar = new Label { Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
        DockingStyle dock = DockingStyle.Float;
        DockLayout layout;
        DockVisibility visibility = DockVisibility.Visible;

        public DockPanel() : this(true, DockingStyle.Float, null) { }
        public DockPanel(bool createControlContainer, DockingStyle dock, DockManager dockManager)
        {
            DockManager = dockManager;
            Controls.Add(captionBar);
            if (createControlContainer) Controls.Add(new ControlContainer());
            layout = new DockLayout(dock, this);
            Dock = dock;
        }

        public DockManager DockManager { get; internal set; }
        public DockPanelOptions Options { get; } = new DockPanelOptions();
        public Guid ID { get; set; } = Guid.NewGuid();
        public Size OriginalSize { get; set; }
        public Size FloatSize { get; set; }
        public Point FloatLocation { get; set; }
        public int Index { get; set; }
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        public ControlContainer ControlContainer
        {
            get { foreach (Control c in Controls) if (c is ControlContainer cc) return cc; return null; }
        }

        protected DockLayout DockLayout
        {
            get { return layout; }
            set { layout = value; ApplyLayout(); }
        }

        /// <summary>Float leaves the panel where it is placed; the other styles dock it to that side of its parent.</summary>
        public new DockingStyle Dock
        {
            get { return dock; }
            // Float only undocks the panel and leaves it inside the form here. DevExpress moves a
            // floating panel into its own floating window at FloatLocation and FloatSize.
            set
            {
                dock = value;
                base.Dock = value == DockingStyle.Left ? DockStyle.Left : value == DockingStyle.Right ? DockStyle.Right
                          : value == DockingStyle.Top ? DockStyle.Top : value == DockingStyle.Bottom ? DockStyle.Bottom
                          : value == DockingStyle.Fill ? DockStyle.Fill : DockStyle.None;
            }
        }

        /// <summary>
        /// AutoHide leaves the panel fully shown here, since only Hidden clears Visible. In
        /// DevExpress, an auto-hidden panel collapses to a tab at the form's edge and slides out
        /// when pointed at.
        /// </summary>
        public DockVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; Visible = value != DockVisibility.Hidden; }
        }

        public override string Text { get { return base.Text; } set { base.Text = value; captionBar.Text = value; } }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is ControlContainer) e.Control.BringToFront();
        }

        /// <summary>Shows or hides the caption bar and border as the panel's layout says.</summary>
        internal void ApplyLayout()
        {
            if (layout == null) return;
            captionBar.Visible = layout.CaptionShown;
            BorderStyle = layout.BorderShown ? BorderStyle.FixedSingle : BorderStyle.None;
        }
    }

    public class DockManager : Component, ISupportInitialize
    {
        ContainerControl form;

        public DockManager() { RootPanels.Owner = this; Panels.Owner = this; }
        public DockManager(ContainerControl form) : this() { Form = form; }
        public DockManager(IContainer container) : this() { container?.Add(this); }

        public DockPanelCollection Panels { get; } = new DockPanelCollection();
        public DockPanelCollection RootPanels { get; } = new DockPanelCollection();
        public DockingOptions DockingOptions { get; } = new DockingOptions();
        public System.Collections.Specialized.StringCollection TopZIndexControls { get; } = new System.Collections.Specialized.StringCollection();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();

        public ContainerControl Form
        {
            get { return form; }
            set { form = value; foreach (DockPanel p in Panels) Attach(p); }
        }

        public DockPanel this[string name] { get { return Panels[name]; } }

        /// <summary>Creates a panel with a control container, docked on the given side of the form.</summary>
        public DockPanel AddPanel(DockingStyle dock)
        {
            var p = CreateDockPanel(dock, true);
            RootPanels.Add(p);
            return p;
        }

        protected virtual DockPanel CreateDockPanel(DockingStyle dock, bool createControlContainer)
        {
            return new DockPanel(createControlContainer, dock, this);
        }

        internal void Attach(DockPanel p)
        {
            p.DockManager = this;
            if (!Panels.Contains(p)) Panels.Add(p);
            if (form != null && p.Parent == null) { form.Controls.Add(p); p.SendToBack(); }
        }

        /// <summary>Writes each panel's name, side, size and visibility.</summary>
        public void SaveLayoutToXml(string path)
        {
            var root = new XElement("DockLayout");
            foreach (DockPanel p in Panels)
                root.Add(new XElement("Panel", new XAttribute("Name", p.Name ?? ""), new XAttribute("ID", p.ID),
                    new XAttribute("Dock", p.Dock), new XAttribute("Width", p.Width), new XAttribute("Height", p.Height),
                    new XAttribute("Visibility", p.Visibility)));
            new XDocument(root).Save(path);
        }

        /// <summary>Puts back what SaveLayoutToXml wrote, matching panels by ID, else by name.</summary>
        public void RestoreLayoutFromXml(string path)
        {
            foreach (var e in XDocument.Load(path).Root.Elements("Panel"))
            {
                DockPanel found = null;
                foreach (DockPanel p in Panels)
                    if (p.ID.ToString() == (string)e.Attribute("ID") || (found == null && p.Name == (string)e.Attribute("Name"))) found = p;
                if (found == null) continue;
                found.Dock = (DockingStyle)Enum.Parse(typeof(DockingStyle), (string)e.Attribute("Dock"));
                found.Size = new Size((int)e.Attribute("Width"), (int)e.Attribute("Height"));
                found.Visibility = (DockVisibility)Enum.Parse(typeof(DockVisibility), (string)e.Attribute("Visibility"));
            }
        }

        public void BeginInit() { }
        public void EndInit() { foreach (DockPanel p in Panels) Attach(p); }
    }
}

namespace DevExpress.XtraBars.Docking.Helpers
{
    /// <summary>How a dock panel is drawn: whether it has a caption bar and a border.</summary>
    public class DockLayout
    {
        public DockLayout(DockingStyle dock, DockPanel panel) : this(dock, Size.Empty, panel) { }
        public DockLayout(DockingStyle dock, Size size, DockPanel panel) { Dock = dock; Size = size; Panel = panel; }

        public DockingStyle Dock { get; }
        public Size Size { get; }
        public DockPanel Panel { get; }
        public DockManager DockManager { get { return Panel?.DockManager; } }

        protected virtual bool HasCaption { get { return Dock != DockingStyle.Fill; } }
        protected virtual bool HasBorder { get { return true; } }
        internal bool CaptionShown { get { return HasCaption; } }
        internal bool BorderShown { get { return HasBorder; } }

        protected void LayoutChanged() { Panel?.ApplyLayout(); }
    }
}
