// Stand-in for DevExpress.XtraBars.Alerter (DevExpress WinForms): AlertControl shows a small
// always-on-top message window that closes itself after AutoFormDelay milliseconds.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Alerter
{
    public enum AlertFormLocation { TopLeft, TopRight, BottomLeft, BottomRight }
    public enum AlertFormShowingEffect { FadeIn, SlideHorizontal, SlideVertical, MoveHorizontal, MoveVertical }
    public enum AlertFormCloseReason { UserClosing, TimeUp }

    public class AlertInfo
    {
        public AlertInfo(string caption, string text) { Caption = caption ?? ""; Text = text ?? ""; }
        public AlertInfo(string caption, string text, Image image) : this(caption, text) { Image = image; }
        public string Caption { get; set; }
        public string Text { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
    }

    public class AlertFormEventArgs : EventArgs
    {
        public AlertFormEventArgs(AlertForm form) { AlertForm = form; Location = form.Location; }
        public AlertForm AlertForm { get; }
        public Point Location { get; set; }
    }
    public delegate void AlertFormEventHandler(object sender, AlertFormEventArgs e);

    public class AlertFormClosingEventArgs : AlertFormEventArgs
    {
        public AlertFormClosingEventArgs(AlertForm form, AlertFormCloseReason reason) : base(form) { CloseReason = reason; }
        public AlertFormCloseReason CloseReason { get; }
        public bool Cancel { get; set; }
    }
    public delegate void AlertFormClosingEventHandler(object sender, AlertFormClosingEventArgs e);

    public class AlertClickEventArgs : EventArgs
    {
        public AlertClickEventArgs(AlertInfo info, AlertForm form) { Info = info; AlertForm = form; }
        public AlertInfo Info { get; }
        public AlertForm AlertForm { get; }
    }
    public delegate void AlertClickEventHandler(object sender, AlertClickEventArgs e);

    /// <summary>The message window: caption over text; a click anywhere on it is the alert's click.</summary>
    public class AlertForm : Form
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, AutoSize = false, Height = 34 };
        readonly Label text = new Label { Dock = DockStyle.Fill };
        readonly Timer timer = new Timer();
        AlertFormCloseReason reason = AlertFormCloseReason.UserClosing;

        internal AlertForm(AlertControl owner, AlertInfo info)
        {
            Owner_ = owner; Info = info;
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            ShowInTaskbar = false; TopMost = true; StartPosition = FormStartPosition.Manual;
            Size = new Size(360, 140);
            BackColor = SystemColors.Info;
            caption.Text = Strip(info.Caption); text.Text = Strip(info.Text);
            owner.AppearanceCaption.ApplyTo(caption);
            owner.AppearanceText.ApplyTo(text);
            Controls.Add(text); Controls.Add(caption);
            EventHandler click = (s, e) => owner.RaiseAlertClick(this);
            Click += click; caption.Click += click; text.Click += click;
            timer.Interval = Math.Max(1, owner.AutoFormDelay);
            timer.Tick += (s, e) => { timer.Stop(); reason = AlertFormCloseReason.TimeUp; Close(); };
        }

        internal AlertControl Owner_ { get; }
        public AlertInfo Info { get; }
        /// <summary>1 is opaque, 0 invisible.</summary>
        public double OpacityLevel { get { return Opacity; } set { Opacity = value; } }

        /// <summary>Text written with HTML tags shows without them.</summary>
        static string Strip(string s) { return System.Text.RegularExpressions.Regex.Replace(s ?? "", "<[^>]*>", ""); }

        protected override void OnShown(EventArgs e) { base.OnShown(e); timer.Start(); }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            base.OnFormClosing(e);
            var a = new AlertFormClosingEventArgs(this, reason);
            Owner_.RaiseFormClosing(a);
            e.Cancel = a.Cancel;
            reason = AlertFormCloseReason.UserClosing;
        }

        protected override void Dispose(bool disposing) { if (disposing) timer.Dispose(); base.Dispose(disposing); }
    }

    public class AlertControl : Component
    {
        public AlertControl() { }
        public AlertControl(IContainer container) { container?.Add(this); }

        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceText { get; } = new AppearanceObject();
        public int AutoFormDelay { get; set; } = 7000;
        public AlertFormLocation FormLocation { get; set; } = AlertFormLocation.BottomRight;
        public int FormMaxCount { get; set; }
        public AlertFormShowingEffect FormShowingEffect { get; set; }
        public bool AllowHtmlText { get; set; }
        public bool ShowPinButton { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool AutoHeight { get; set; }

        public event AlertFormEventHandler BeforeFormShow;
        public event AlertFormClosingEventHandler FormClosing;
        public event AlertClickEventHandler AlertClick;

        public void Show(Form owner, string caption, string text) { Show(owner, new AlertInfo(caption, text)); }
        public void Show(Form owner, string caption, string text, Image image) { Show(owner, new AlertInfo(caption, text, image)); }

        /// <summary>Places the window at FormLocation's corner of the screen (or where BeforeFormShow puts it) and shows it.</summary>
        public void Show(Form owner, AlertInfo info)
        {
            var f = new AlertForm(this, info);
            Rectangle s = Screen.PrimaryScreen.WorkingArea;
            bool right = FormLocation == AlertFormLocation.TopRight || FormLocation == AlertFormLocation.BottomRight;
            bool bottom = FormLocation == AlertFormLocation.BottomLeft || FormLocation == AlertFormLocation.BottomRight;
            f.Location = new Point(right ? s.Right - f.Width : s.Left, bottom ? s.Bottom - f.Height : s.Top);
            var e = new AlertFormEventArgs(f);
            BeforeFormShow?.Invoke(this, e);
            f.Location = e.Location;
            f.Show();
        }

        internal void RaiseAlertClick(AlertForm f) { AlertClick?.Invoke(this, new AlertClickEventArgs(f.Info, f)); }
        internal void RaiseFormClosing(AlertFormClosingEventArgs e) { FormClosing?.Invoke(this, e); }
    }
}
