// Stand-in for the IniFile helper shipped with the Edata.Floppy SDK: reads and writes one
// key=value ini file, saved when disposed.
using System;
using System.Collections.Generic;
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
            Section(section)[key] = value ?? "";
        }

        public string ReadString(string section, string key, string defaultValue = "")
        {
            return Section(section).TryGetValue(key, out var v) ? v : defaultValue;
        }

        public void Dispose()
        {
            var sb = new StringBuilder();
            foreach (var s in _sections)
            {
                sb.AppendLine("[" + s.Key + "]");
                foreach (var kv in s.Value) sb.AppendLine(kv.Key + "=" + kv.Value);
            }
            File.WriteAllText(_path, sb.ToString());
        }
    }
}
