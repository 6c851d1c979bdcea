/*
 * Checks that ConfigFile, given one connection string, writes erp12.exe.config into the current
 * directory with a fixed skeleton of five sections, the connection under connectionStrings with
 * the SqlClient provider, and default appSettings. The test points the process at a fresh temp
 * folder so the file lands there, then restores the old directory and deletes the folder in
 * finally.
 */
using System;
using System.IO;
using System.Xml;
using Xunit;

namespace ErpKurulumArac.Tests
{
    public class ConfigFileTests
    {
        [Fact]
        public void SaveWritesSkeletonWithConnectionStrings()
        {
            // Saved so finally can put the process back where other tests expect it.
            string eski = Environment.CurrentDirectory;
            // The "N" format gives 32 hex digits with no hyphens, so each run gets its own folder.
            string klasor = Path.Combine(Path.GetTempPath(), "erpkurulum_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(klasor);
            try
            {
                Environment.CurrentDirectory = klasor;
                ConfigFile config = new ConfigFile();
                config.ConnectionStringAdd("MERKEZ", "Data Source=127.0.0.1;Initial Catalog=ERP");
                config.Save();

                XmlDocument doc = new XmlDocument();
                // Loading from klasor only works because Save wrote relative to the current
                // directory set above.
                doc.Load(Path.Combine(klasor, "erp12.exe.config"));
                XmlElement root = doc.DocumentElement;
                Assert.Equal("configuration", root.Name);
                // Sections are compared by position, so they must be the first five children in
                // this order.
                Assert.Equal(new[] { "configSections", "connectionStrings", "appSettings", "system.diagnostics", "system.web" },
                    new[] { root.ChildNodes[0].Name, root.ChildNodes[1].Name, root.ChildNodes[2].Name, root.ChildNodes[3].Name, root.ChildNodes[4].Name });
                XmlNode add = root.SelectSingleNode("connectionStrings/add");
                Assert.Equal("MERKEZ", add.Attributes["name"].Value);
                Assert.Equal("Data Source=127.0.0.1;Initial Catalog=ERP", add.Attributes["connectionString"].Value);
                Assert.Equal("System.Data.SqlClient", add.Attributes["providerName"].Value);
                Assert.Equal("tr-TR", root.SelectSingleNode("appSettings/add[@key='Language']").Attributes["value"].Value);
                // The ServiceUri entry carries exactly one attribute, its key, and no value
                // attribute.
                Assert.Single(root.SelectSingleNode("appSettings/add[@key='ClientSettingsProvider.ServiceUri']").Attributes);
                // Values holding '=' are kept whole.
                Assert.Contains("Version = 8.0.0.0", root.SelectSingleNode("system.diagnostics/sharedListeners/add").Attributes["type"].Value);
            }
            finally
            {
                // Restoring first means the folder is no longer the working directory when it is
                // deleted, with everything Save wrote.
                Environment.CurrentDirectory = eski;
                Directory.Delete(klasor, true);
            }
        }
    }
}
