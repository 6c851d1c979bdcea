// Stand-in for FastReport's preview control and report designer window (outside library, not
// served): the preview shows the prepared report's text lines in a read-only text box; the
// designer window shows the design's XML, editable, and takes the edited text back into the report
// when closed. No visual designer.
using System.Windows.Forms;

namespace FastReport.Preview
{
    public class PreviewControl : UserControl
    {
        readonly TextBox text = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Font = new System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9f) };

        public PreviewControl()
        {
            Controls.Add(text);
        }

        public void ShowReport(Report report)
        {
            if (!report.IsPrepared) report.Prepare();
            text.Text = string.Join("\r\n", report.PreparedLines);
        }
    }
}

namespace FastReport.Design
{
    public class Designer
    {
        public bool AskSave { get; set; } = true;
        public Report Report { get; set; }
    }
}

namespace FastReport.Design.StandardDesigner
{
    public class DesignerForm : Form
    {
        readonly TextBox text = new TextBox { Multiline = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, AcceptsReturn = true, AcceptsTab = true };

        public Designer Designer { get; } = new Designer();

        public DesignerForm()
        {
            Text = "Designer";
            Width = 800;
            Height = 600;
            Controls.Add(text);
        }

        protected override void OnShown(System.EventArgs e)
        {
            base.OnShown(e);
            if (Designer.Report != null && Designer.Report.DesignDocument != null)
                text.Text = Designer.Report.DesignDocument.OuterXml;
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            if (Designer.Report != null && text.Text.Trim().Length > 0)
                Designer.Report.LoadFromString(text.Text);
            base.OnFormClosed(e);
        }
    }
}
