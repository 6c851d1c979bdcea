using System;
using System.Collections.Concurrent;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace ErpTestSema
{
    /// <summary>
    /// A fresh catalog of the SQL Server stand-in (127.0.0.1,1433) with the product's schema: the *.sql files of
    /// P_POS/Database run in name order, split on their GO lines, as the stand-in's --init loads them.
    /// Each catalog is made once per test run.
    /// </summary>
    static class Sema
    {
        internal const string Sunucu = "Data Source=127.0.0.1,1433;User ID=sa;Password=Erp.12345;Initial Catalog=";
        static readonly ConcurrentDictionary<string, Lazy<string>> Kataloglar = new ConcurrentDictionary<string, Lazy<string>>();

        /// <summary>The connection string of the catalog, made from master and the schema on first use.</summary>
        internal static string Katalog(string ad)
        {
            return Kataloglar.GetOrAdd(ad, k => new Lazy<string>(() => Olustur(k))).Value;
        }

        static string Olustur(string ad)
        {
            string klasor = AppDomain.CurrentDomain.BaseDirectory;
            while (klasor != null && !Directory.Exists(Path.Combine(klasor, "P_POS", "Database")))
                klasor = Path.GetDirectoryName(klasor.TrimEnd(Path.DirectorySeparatorChar));
            if (klasor == null) throw new DirectoryNotFoundException("P_POS/Database");
            using (var c = new SqlConnection(Sunucu + "master"))
            {
                c.Open();
                foreach (var k in new[] { "IF DB_ID('" + ad + "') IS NOT NULL DROP DATABASE " + ad, "CREATE DATABASE " + ad })
                    using (var cmd = new SqlCommand(k, c)) cmd.ExecuteNonQuery();
            }
            using (var c = new SqlConnection(Sunucu + ad))
            {
                c.Open();
                foreach (var dosya in Directory.GetFiles(Path.Combine(klasor, "P_POS", "Database"), "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal))
                    foreach (var parca in Regex.Split(File.ReadAllText(dosya), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                        if (parca.Trim().Length > 0)
                            using (var cmd = new SqlCommand(parca, c))
                                try { cmd.ExecuteNonQuery(); }
                                catch (SqlException e) { throw new InvalidOperationException(Path.GetFileName(dosya) + ": " + e.Message, e); }
            }
            return Sunucu + ad;
        }
    }
}
