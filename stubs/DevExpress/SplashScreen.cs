// Stand-in for DevExpress.XtraSplashScreen.SplashScreenManager and DevExpress.XtraWaitForm.WaitForm
// (DevExpress WinForms): one "please wait" form at a time, shown over the other windows until closed.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small borderless form whose caption and description the program sets while it works.</summary>
    public class WaitForm : DevExpress.XtraEditors.XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.None;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            TopMost = true;
        }
        public string Caption { get; private set; } = "";
        public string Description { get; private set; } = "";
        public virtual void SetCaption(string caption) { Caption = caption ?? ""; }
        public virtual void SetDescription(string description) { Description = description ?? ""; }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
    }
}

namespace DevExpress.XtraSplashScreen
{
    /// <summary>Shows and closes the wait form. Default is the manager while a form is open, else Nothing.</summary>
    public class SplashScreenManager
    {
        static SplashScreenManager current;
        Form form;

        public static SplashScreenManager Default { get { return current; } }
        public Form ActiveForm { get { return form; } }
        public bool IsSplashFormVisible { get { return form != null && form.Visible; } }

        public static void ShowForm(Type formType) { ShowForm(null, formType, false, false, false); }
        public static void ShowForm(Form parentForm, Type formType) { ShowForm(parentForm, formType, false, false, false); }
        public static void ShowForm(Form parentForm, Type formType, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened)
        {
            if (current != null)
            {
                if (throwExceptionIfAlreadyOpened) throw new InvalidOperationException("Splash form has already been displayed.");
                return;
            }
            var f = (Form)Activator.CreateInstance(formType);
            f.ShowInTaskbar = false;
            f.TopMost = true;
            if (parentForm != null && !parentForm.IsDisposed && parentForm.Visible)
            {
                f.StartPosition = FormStartPosition.Manual;
                f.Location = new Point(parentForm.Left + (parentForm.Width - f.Width) / 2, parentForm.Top + (parentForm.Height - f.Height) / 2);
            }
            current = new SplashScreenManager { form = f };
            f.Show();
            f.Refresh();
        }

        public static void CloseForm() { CloseForm(false); }
        public static void CloseForm(bool throwExceptionIfAlreadyClosed)
        {
            var m = current;
            if (m == null)
            {
                if (throwExceptionIfAlreadyClosed) throw new InvalidOperationException("Splash form is not displayed.");
                return;
            }
            current = null;
            if (!m.form.IsDisposed) m.form.Close();
        }

        public void SetWaitFormCaption(string caption)
        {
            if (form is XtraWaitForm.WaitForm w) { w.SetCaption(caption); w.Refresh(); }
        }
        public void SetWaitFormDescription(string description)
        {
            if (form is XtraWaitForm.WaitForm w) { w.SetDescription(description); w.Refresh(); }
        }
        public void SendCommand(Enum cmd, object arg) { (form as XtraWaitForm.WaitForm)?.ProcessCommand(cmd, arg); }
    }
}
