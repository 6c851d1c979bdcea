/*
 * Describes one configured database: its name, its connection string and a task string whose
 * characters choose which tasks run on it. Setting ConnectionString rebuilds a key-value
 * dictionary of its parts, which GetValue looks up. GetConnectionStringNoPassword gives a masked
 * copy that is used for logs and name checks.
 */
using System;
using System.Collections.Generic;

namespace ERPServis
{
    class dbItem
    {
        public string Name { get; set; }
        private string connectionString;
        private Dictionary<string, string> getValue { get; set; }
        public string taskString { get; set; }
        public string ConnectionString
        {
            get { return connectionString; }
            set
            {
                connectionString = value;
                createDictionary();
            }
        }

        private void createDictionary()
        {
            if (getValue == null) getValue = new Dictionary<string, string>();
            getValue.Clear();
            // Parts are split on ; and then on =, keeping the text between the first and second =.
            // For example, Data Source=srv;Initial Catalog=ERP12 maps Data Source to srv and
            // Initial Catalog to ERP12. Keys are case-sensitive, and a repeated key makes Add
            // throw.
            string[] constr = connectionString.Split(';');
            if (constr.Length > 0)
            {
                foreach (var item in constr)
                {
                    if (item.Contains("="))
                    {
                        getValue.Add(item.Split('=')[0], item.Split('=')[1]);
                    }
                }
            }
        }

        public string GetValue(string valueName)
        {
            // A missing key or an unset connection string gives an empty string.
            if (getValue != null && getValue.Count > 0 & getValue.ContainsKey(valueName))
            {
                return getValue[valueName];
            }
            else return "";
        }

        public string GetConnectionStringNoPassword()
        {
            string[] hepsi = this.ConnectionString.Split(';');
            string sonuc = string.Empty;

            foreach (var item in hepsi)
            {
                // Only parts that start with Password=, in any letter case, are masked. Every part
                // is rejoined with a trailing ;, so A=1;Password=x becomes A=1;Password=********;.
                if (item.ToUpper().StartsWith("PASSWORD="))
                {
                    sonuc += "Password=********;";
                }
                else
                {
                    sonuc += item + ";";
                }
            }

            return sonuc;

        }
    }
}
