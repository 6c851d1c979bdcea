// Stand-in for FastReport's data and settings types (outside library, not served): connections,
// report parameters (a parameter's Expression is a literal: "quoted text" or a plain value),
// registered data sources, and the global report settings.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace FastReport.Data
{
    public class DataConnectionBase
    {
        public string Name { get; set; }
        public string ConnectionString { get; set; }
        public bool LoginPrompt { get; set; }
        public int CommandTimeout { get; set; } = 30;
    }

    public class MsSqlDataConnection : DataConnectionBase
    {
    }

    public class Parameter
    {
        public string Name { get; set; }
        public string Expression { get; set; } = "";
        public object Value { get; set; }

        /// <summary>Value when set, else the Expression read as a literal ("text" gives text).</summary>
        public object Evaluate()
        {
            if (Value != null) return Value;
            string e = Expression ?? "";
            if (e.Length >= 2 && e[0] == '"' && e[e.Length - 1] == '"') return e.Substring(1, e.Length - 2);
            return e;
        }
    }

    public class ParameterCollection : List<Parameter>
    {
        public Parameter FindByName(string name)
        {
            return this.FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
        }
    }

    public class DataComponentBase
    {
        public string Name { get; set; }
        public string Alias { get; set; }
        public bool Enabled { get; set; }
    }

    public class DataSourceBase : DataComponentBase
    {
        public DataTable Table { get; set; }
    }

    public class TableDataSource : DataSourceBase
    {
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
