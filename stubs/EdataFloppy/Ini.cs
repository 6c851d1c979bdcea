// Stand-in for the IniFile helper shipped with the Edata.Floppy SDK: reads and writes one
// [section] key=value ini file. Like the Windows profile functions it wraps, every read looks at
// the file as it is now and every write goes to the file at once, so several instances on one
// file (P_POS keeps some open for a form's lifetime) see each other's values.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace IniFile
{
    public class Ini : IDisposable
    {
        private readonly string _path;
        private readonly List<KeyValuePair<string, Dictionary<string, string>>> _sections = new List<KeyValuePair<string, Dictionary<string, string>>>();

        public Ini(string folder, string fileName)
        {
            _path = Path.Combine(folder ?? "", fileName);
        }

        private void Load()
        {
            _sections.Clear();
            if (!File.Exists(_path)) return;
            Dictionary<string, string> current = null;
            foreach (var raw in File.ReadAllLines(_path))
            {
                var line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]"))
                    current = Section(line.Substring(1, line.Length - 2));
                else if (current != null && line.Contains("="))
                    current[line.Substring(0, line.IndexOf('='))] = line.Substring(line.IndexOf('=') + 1);
            }
        }

        private Dictionary<string, string> Section(string name)
        {
            foreach (var s in _sections)
                if (s.Key == name) return s.Value;
            var d = new Dictionary<string, string>();
            _sections.Add(new KeyValuePair<string, Dictionary<string, string>>(name, d));
            return d;
        }

        public void WriteString(string section, string key, string value)
        {
            Load();
            Section(section)[key] = value ?? "";
            var sb = new StringBuilder();
            foreach (var s in _sections)
            {
                sb.AppendLine("[" + s.Key + "]");
                foreach (var kv in s.Value) sb.AppendLine(kv.Key + "=" + kv.Value);
            }
            File.WriteAllText(_path, sb.ToString());
        }

        public string ReadString(string section, string key, string defaultValue = "")
        {
            Load();
            return Section(section).TryGetValue(key, out var v) ? v : defaultValue;
        }

        public string GetString(string section, string key, string defaultValue)
        {
            return ReadString(section, key, defaultValue);
        }

        /// <summary>The value's leading digits as a number (0 when it has none); the default when the key is missing.</summary>
        public int GetInteger(string section, string key, int defaultValue)
        {
            var text = ReadString(section, key, null);
            if (text == null) return defaultValue;
            text = text.Trim();
            var n = 0;
            while (n < text.Length && (char.IsDigit(text[n]) || (n == 0 && text[n] == '-'))) n++;
            int value;
            return int.TryParse(text.Substring(0, n), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, out value) ? value : 0;
        }

        /// <summary>True when the value is 1.</summary>
        public bool GetBoolean(string section, string key, bool defaultValue)
        {
            return GetInteger(section, key, defaultValue ? 1 : 0) == 1;
        }

        public void Dispose()
        {
        }
    }
}
