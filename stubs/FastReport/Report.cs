// Stand-in for FastReport's Report class (outside library, not served): loads a report design
// (.frx XML, from a file, a string or base64) and keeps its connections, parameters, data sources, pages and
// the data the code registers. Prepare renders the design as plain text lines: every text object with
// its [Parameter] and [Source.Column] references filled in, a data band repeated once per row of
// its registered data source. Print writes that text to a spool file named after the printer,
// Export hands it to an export. No layout engine, no real printer.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

namespace FastReport
{
    public enum TextQuality { Default, Regular, ClearType, AntiAlias, SingleBPP, SystemDefault }

    public class Report : IDisposable
    {
        public string FileName { get; set; }
        public Dictionary Dictionary { get; } = new Dictionary();
        /// <summary>The loaded design (.frx XML), or null before Load/LoadFromString.</summary>
        public XmlDocument DesignDocument { get; private set; }
        public PageCollection Pages { get; } = new PageCollection();
        public PrintSettings PrintSettings { get; } = new PrintSettings();
        public bool SmoothGraphics { get; set; } = true;
        public TextQuality TextQuality { get; set; }
        public global::FastReport.Preview.PreviewControl Preview { get; set; }
        /// <summary>The prepared text, one entry per line; PreparedPages keeps them per page.</summary>
        public List<string> PreparedLines { get; } = new List<string>();
        public List<List<string>> PreparedPages { get; } = new List<List<string>>();
        public bool IsPrepared { get; private set; }

        /// <summary>Parameter values by name (the dictionary's parameters).</summary>
        public Dictionary<string, object> Parameters
        {
            get { return Dictionary.Parameters.ToDictionary(p => p.Name, p => p.Evaluate(), StringComparer.OrdinalIgnoreCase); }
        }

        public void Load(string fileName)
        {
            LoadFromString(File.ReadAllText(fileName));
            FileName = fileName;
        }

        /// <summary>Reads a design given as .frx XML or as the base64 text SaveToStringBase64 makes.</summary>
        public void LoadFromString(string text)
        {
            string xml = text.TrimStart();
            if (!xml.StartsWith("<")) xml = Encoding.UTF8.GetString(Convert.FromBase64String(xml.Trim()));
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            DesignDocument = doc;
            IsPrepared = false;
            Dictionary.Connections.Clear();
            Dictionary.Parameters.Clear();
            Dictionary.DataSources.Clear();
            Pages.Clear();
            foreach (XmlElement el in doc.GetElementsByTagName("*"))
            {
                if (el.HasAttribute("ConnectionString"))
                    Dictionary.Connections.Add(new Data.MsSqlDataConnection { Name = el.GetAttribute("Name"), ConnectionString = el.GetAttribute("ConnectionString") });
                else if (el.LocalName == "Parameter" && el.HasAttribute("Name"))
                    Dictionary.Parameters.Add(new Data.Parameter { Name = el.GetAttribute("Name"), Expression = el.GetAttribute("Expression") });
                else if (el.LocalName == "TableDataSource" && el.HasAttribute("Name"))
                    // A data source the design uses: the data registered under its name fills it.
                    Dictionary.DataSources.Add(new Data.TableDataSource { Name = el.GetAttribute("Name"),
                        Alias = el.HasAttribute("Alias") ? el.GetAttribute("Alias") : el.GetAttribute("Name"), Enabled = el.GetAttribute("Enabled") != "false" });
                else if (el.LocalName == "ReportPage")
                    Pages.Add(new ReportPage { Name = el.GetAttribute("Name"), Element = el });
            }
        }

        /// <summary>The design as base64 of its XML (an empty design when nothing was loaded).</summary>
        public string SaveToStringBase64()
        {
            string xml = DesignDocument != null ? DesignDocument.OuterXml : "<?xml version=\"1.0\" encoding=\"utf-8\"?><Report><ReportPage Name=\"Page1\"/></Report>";
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(xml));
        }

        public void SetParameterValue(string complexName, object value)
        {
            var p = Dictionary.Parameters.FindByName(complexName);
            if (p == null) Dictionary.Parameters.Add(p = new Data.Parameter { Name = complexName });
            p.Value = value;
        }

        public void RegisterData(DataSet data)
        {
            foreach (DataTable t in data.Tables) RegisterData(t, t.TableName);
        }

        public void RegisterData(DataSet data, string name)
        {
            RegisterData(data);
        }

        public void RegisterData(DataTable data, string name)
        {
            var ds = Dictionary.DataSources.FirstOrDefault(d => string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase));
            if (ds == null) Dictionary.DataSources.Add(ds = new Data.TableDataSource { Name = name, Alias = name });
            ds.Table = data;
            IsPrepared = false;   // the next Print or Show prepares with this data
        }

        public Data.DataSourceBase GetDataSource(string alias)
        {
            return Dictionary.DataSources.FirstOrDefault(d => string.Equals(d.Alias, alias, StringComparison.OrdinalIgnoreCase) || string.Equals(d.Name, alias, StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>Renders the design's text objects, page by page, with parameters and data filled in.</summary>
        public bool Prepare()
        {
            if (DesignDocument == null) throw new InvalidOperationException("Report design not loaded");
            PreparedPages.Clear();
            PreparedLines.Clear();
            var roots = Pages.Count > 0 ? Pages.Select(p => (XmlElement)p.Element) : new[] { DesignDocument.DocumentElement };
            foreach (var root in roots)
            {
                var lines = new List<string>();
                Render(root, null, lines);
                PreparedPages.Add(lines);
                PreparedLines.AddRange(lines);
            }
            IsPrepared = true;
            return true;
        }

        void Render(XmlElement el, DataRow row, List<string> lines)
        {
            if (el.LocalName == "DataBand" && row == null)
            {
                var source = GetDataSource(el.GetAttribute("DataSource"));
                if (source != null)
                {
                    if (source.Enabled && source.Table != null)
                        foreach (DataRow r in source.Table.Rows)
                            RenderChildren(el, r, lines);
                    return;
                }
            }
            if (el.HasAttribute("Text")) lines.Add(Fill(el.GetAttribute("Text"), row));
            RenderChildren(el, row, lines);
        }

        void RenderChildren(XmlElement el, DataRow row, List<string> lines)
        {
            foreach (XmlNode child in el.ChildNodes)
                if (child is XmlElement) Render((XmlElement)child, row, lines);
        }

        string Fill(string text, DataRow row)
        {
            return Regex.Replace(text, @"\[([^\[\]]+)\]", m =>
            {
                string name = m.Groups[1].Value;
                var p = Dictionary.Parameters.FindByName(name);
                if (p != null) return Convert.ToString(p.Evaluate());
                int dot = name.LastIndexOf('.');
                if (dot > 0)
                {
                    var source = GetDataSource(name.Substring(0, dot));
                    string column = name.Substring(dot + 1);
                    DataRow r = row != null && source != null && row.Table == source.Table ? row
                        : source != null && source.Table != null && source.Table.Rows.Count > 0 ? source.Table.Rows[0] : null;
                    if (r != null && r.Table.Columns.Contains(column)) return Convert.ToString(r[column]);
                }
                return m.Value;
            });
        }

        /// <summary>Prints the prepared text to the spool file of PrintSettings (see PrintSettings.SpoolFile).</summary>
        public void Print()
        {
            if (!IsPrepared) Prepare();
            string file = PrintSettings.SpoolFile();
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            var sb = new StringBuilder();
            for (int copy = 0; copy < Math.Max(1, PrintSettings.Copies); copy++)
                foreach (var page in PreparedPages)
                    sb.Append(string.Join(Environment.NewLine, page)).Append(Environment.NewLine).Append('\f');
            File.AppendAllText(file, sb.ToString(), Encoding.UTF8);
        }

        public void Export(global::FastReport.Export.ExportBase export, string fileName)
        {
            if (!IsPrepared) Prepare();
            using (var stream = File.Create(fileName))
                export.Export(this, stream);
        }

        public void Export(global::FastReport.Export.ExportBase export, Stream stream)
        {
            if (!IsPrepared) Prepare();
            export.Export(this, stream);
        }

        /// <summary>Prepares the report and shows its text in a modal preview window.</summary>
        public void Show()
        {
            Prepare();
            ShowPrepared();
        }

        /// <summary>Shows the prepared text in Preview when one is set, else in a modal preview window.</summary>
        public void ShowPrepared()
        {
            if (Preview != null)
            {
                Preview.ShowReport(this);
                return;
            }
            using (var form = new System.Windows.Forms.Form { Text = FileName ?? "Report", Width = 600, Height = 800 })
            {
                var pc = new global::FastReport.Preview.PreviewControl { Dock = System.Windows.Forms.DockStyle.Fill, Parent = form };
                pc.ShowReport(this);
                form.ShowDialog();
            }
        }

        /// <summary>Opens the design in the designer window (modal).</summary>
        public bool Design()
        {
            using (var form = new global::FastReport.Design.StandardDesigner.DesignerForm())
            {
                form.Designer.Report = this;
                form.ShowDialog();
            }
            return true;
        }

        public void Dispose()
        {
            DesignDocument = null;
            PreparedLines.Clear();
            PreparedPages.Clear();
        }
    }

    /// <summary>The report's data dictionary: connections, parameters and registered data.</summary>
    public class Dictionary
    {
        public List<Data.DataConnectionBase> Connections { get; } = new List<Data.DataConnectionBase>();
        public Data.ParameterCollection Parameters { get; } = new Data.ParameterCollection();
        public List<Data.DataSourceBase> DataSources { get; } = new List<Data.DataSourceBase>();

        /// <summary>Relations come from the DataSet's own relations here; nothing to rebuild.</summary>
        public void UpdateRelations()
        {
        }
    }

    public class PrintSettings
    {
        public string Printer { get; set; } = "";
        public bool ShowDialog { get; set; } = true;
        public int Copies { get; set; } = 1;
        public bool PrintToFile { get; set; }
        public string PrintToFileName { get; set; }

        /// <summary>PrintToFileName when PrintToFile is set, else &lt;temp&gt;/FastReport-print/&lt;Printer&gt;.txt.</summary>
        public string SpoolFile()
        {
            if (PrintToFile && !string.IsNullOrEmpty(PrintToFileName)) return Path.GetFullPath(PrintToFileName);
            string name = string.IsNullOrEmpty(Printer) ? "default" : string.Concat(Printer.Split(Path.GetInvalidFileNameChars()));
            return Path.Combine(Path.GetTempPath(), "FastReport-print", name + ".txt");
        }
    }

    public class ReportPage
    {
        public string Name { get; set; }
        public bool Visible { get; set; } = true;
        internal XmlElement Element { get; set; }
    }

    public class PageCollection : List<ReportPage>
    {
    }
}
