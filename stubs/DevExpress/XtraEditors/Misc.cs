// Stand-in for smaller pieces of DevExpress WinForms that the screens place: error provider, wait panel,
// vertical grid, bar dock area and the default look-and-feel component.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { None, Default, Information, Warning, Critical, User1, User2, User3, User4, User5, User6, User7, User8, User9 }

    public class DXErrorProvider : ErrorProvider
    {
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : base(container) { }
        public void SetError(Control control, string errorText, ErrorType errorType) { SetError(control, errorText); }
        public bool HasErrors { get; private set; }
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
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDescription { get; } = new AppearanceObject();
        public string Caption { get { return caption; } set { caption = value ?? ""; base.Text = caption + Environment.NewLine + description; } }
        public string Description { get { return description; } set { description = value ?? ""; base.Text = caption + Environment.NewLine + description; } }
        public int ImageHorzOffset { get; set; }
    }
}

namespace DevExpress.XtraVerticalGrid
{
    public class VGridAppearances
    {
        public AppearanceObject FixedLine { get; } = new AppearanceObject();
        public AppearanceObject HorzLine { get; } = new AppearanceObject();
        public AppearanceObject VertLine { get; } = new AppearanceObject();
    }
    public class VGridOptionsBehavior { public bool AutoFocusNewRecord { get; set; } public bool Editable { get; set; } = true; }
    public class VGridOptionsView { public int MaxRowAutoHeight { get; set; } public int MinRowAutoHeight { get; set; } }

    /// <summary>A vertical (property) grid: the selected object's properties, one per row.</summary>
    public class VGridControl : PropertyGrid
    {
        public VGridAppearances Appearance { get; } = new VGridAppearances();
        public VGridOptionsBehavior OptionsBehavior { get; } = new VGridOptionsBehavior();
        public VGridOptionsView OptionsView { get; } = new VGridOptionsView();
    }
}

namespace DevExpress.XtraBars
{
    public class BarDockControl : Control { }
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
