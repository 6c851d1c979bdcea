// Stand-in for FastReport's Report class (outside library, not served): loads a report design
// (.frx XML) from text, keeps its connections and parameters, and "prepares" it as a list of text
// lines that the exports write out. No layout engine.
using System;
using System.Collections.Generic;
using System.Xml;

namespace FastReport
{
    public class Report : IDisposable
    {
        public string FileName { get; set; }
        public Dictionary Dictionary { get; } = new Dictionary();
        public Dictionary<string, object> Parameters { get; } = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        public XmlDocument Design { get; private set; }
        public List<string> PreparedLines { get; } = new List<string>();
        public bool IsPrepared { get; private set; }

        public void LoadFromString(string text)
        {
            var doc = new XmlDocument();
            doc.LoadXml(text);
            Design = doc;
            Dictionary.Connections.Clear();
            foreach (XmlElement el in doc.GetElementsByTagName("*"))
            {
                if (el.HasAttribute("ConnectionString"))
                    Dictionary.Connections.Add(new Data.DataConnectionBase { Name = el.GetAttribute("Name"), ConnectionString = el.GetAttribute("ConnectionString") });
                else if (el.LocalName == "Parameter" && el.HasAttribute("Name"))
                    Parameters[el.GetAttribute("Name")] = el.GetAttribute("Expression");
            }
        }

        public void SetParameterValue(string complexName, object value)
        {
            Parameters[complexName] = value;
        }

        /// <summary>Collects the texts of the design's objects, with [Parameter] references filled in.</summary>
        public bool Prepare()
        {
            if (Design == null) throw new InvalidOperationException("Report design not loaded");
            PreparedLines.Clear();
            foreach (XmlElement el in Design.GetElementsByTagName("*"))
            {
                if (!el.HasAttribute("Text")) continue;
                string text = el.GetAttribute("Text");
                foreach (var p in Parameters)
                    text = text.Replace("[" + p.Key + "]", Convert.ToString(p.Value));
                PreparedLines.Add(text);
            }
            IsPrepared = true;
            return true;
        }

        public void Dispose()
        {
            Design = null;
            PreparedLines.Clear();
        }
    }

    /// <summary>The report's data dictionary: its connections.</summary>
    public class Dictionary
    {
        public List<Data.DataConnectionBase> Connections { get; } = new List<Data.DataConnectionBase>();
    }
}

namespace FastReport.Data
{
    public class DataConnectionBase
    {
        public string Name { get; set; }
        public string ConnectionString { get; set; }
    }
}

namespace FastReport.Utils
{
    public static class Config
    {
        public static ReportSettings ReportSettings { get; } = new ReportSettings();
    }

    public class ReportSettings
    {
        public bool ShowProgress { get; set; } = true;
    }
}
