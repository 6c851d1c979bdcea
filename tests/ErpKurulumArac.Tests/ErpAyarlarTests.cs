/*
 * Tests ErpAyarlar, which loads connections from ERP12.exe.config and P_POS.exe.Config beside the
 * program and writes them back through Kaydet, and AnaForm, which lists them and opens a tool
 * panel. Each test starts from fresh copies of the sample files made in the constructor, and
 * Dispose deletes both configs together with every backup beside them. The assembly attribute
 * turns off parallel runs for all test classes here, because these tests share files and static
 * state such as DataLayer.logYaz and the process working directory.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using ErpKurulumArac;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ErpKurulumArac.Tests
{
    /// <summary>
    /// ErpAyarlar reads and writes the two config files beside the running program
    /// (Application.StartupPath, the test host's folder here): the samples are copied there and
    /// removed, with the backups, afterwards. Needs MONO_IOMAP=all for the backslash paths.
    /// </summary>
    public class ErpAyarlarTests : IDisposable
    {
        /// <summary>
        /// ErpAyarlar reads from this folder, so the samples must be copied here rather than into a
        /// temp folder.
        /// </summary>
        static readonly string Klasor = Application.StartupPath;
        static readonly string Ornekler = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Samples");

        public ErpAyarlarTests()
        {
            // Overwrite is allowed so that a copy left behind by an aborted run does not make the
            // constructor throw.
            File.Copy(Path.Combine(Ornekler, "ERP12.exe.config"), Path.Combine(Klasor, "ERP12.exe.config"), true);
            File.Copy(Path.Combine(Ornekler, "P_POS.exe.Config"), Path.Combine(Klasor, "P_POS.exe.Config"), true);
        }

        public void Dispose()
        {
            // The trailing wildcard also matches the backups, for example ERP12.exe.config
            // followed by a dot and ten digits.
            foreach (string f in Directory.GetFiles(Klasor, "ERP12.exe.config*").Concat(Directory.GetFiles(Klasor, "P_POS.exe.Config*")))
                File.Delete(f);
        }

        /// <summary>
        /// Backups are files named dosya plus a dot and a suffix; the filter drops the config
        /// itself in case the pattern also matches it.
        /// </summary>
        static string[] Yedekler(string dosya)
        {
            return Directory.GetFiles(Klasor, dosya + ".*").Where(f => !f.EndsWith(dosya)).ToArray();
        }

        static XmlNode Baglanti(string dosya, string ad)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(Path.Combine(Klasor, dosya));
            // Returns null when no entry has that name, so a later .Attributes call fails with a
            // NullReferenceException.
            return doc.SelectSingleNode("/configuration/connectionStrings/add[@name='" + ad + "']");
        }

        [Fact]
        public void ReadsBothConfigFiles()
        {
            ErpAyarlar ayarlar = new ErpAyarlar();

            // Entries from ERP12.exe.config keep their file order, MERKEZ first and SUBE second.
            Assert.Equal(new[] { "MERKEZ", "SUBE" }, ayarlar.DBList.Select(d => d.Text));
            DatabaseInfo merkez = ayarlar.DBList[0];
            Assert.Equal(@"SRV01\SQL2019", merkez.Host);
            Assert.Equal("ERP_MERKEZ", merkez.DataCatalog);
            Assert.Equal("sa", merkez.Userid);
            // User and password come from fields parsed out of each connection string.
            Assert.Equal("eski1", merkez.Password);
            Assert.Equal(@".\SQLEXPRESS", ayarlar.DBPcPosLocal.Host);
            Assert.Equal("POS_LOCAL", ayarlar.DBPcPosLocal.DataCatalog);
            Assert.Equal("SERVER", ayarlar.DBPcPosServer.Text);
        }

        [Fact]
        public void MainFormListsConnectionsAndOpensToolPanel()
        {
            using (AnaForm form = new AnaForm())
            {
                Func<string, object> alan = ad => typeof(AnaForm).GetField(ad, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(form);
                form.Show();
                ListBox veritabanlari = (ListBox)alan("lbVeritabanlari");
                // Four entries are expected for the two sample files.
                Assert.Equal(4, veritabanlari.Items.Count);

                // Choosing a database and then the "Sorgu Çalıştır" tool makes the form build the
                // query panel into splitContainer1's Panel2.
                veritabanlari.SelectedIndex = 0;
                ((ListBox)alan("lstIslemler")).SelectedItem = "Sorgu Çalıştır";

                SplitContainer sc = (SplitContainer)alan("splitContainer1");
                Assert.Single(sc.Panel2.Controls.Find("txCommand", true));
                // The panel receives the selected DatabaseInfo object itself, not a copy of it.
                Assert.Same(veritabanlari.Items[0], sc.Tag);
            }
        }

        [Fact]
        public void KaydetWritesChangedConnectionAndKeepsBackup()
        {
            ErpAyarlar ayarlar = new ErpAyarlar();
            DatabaseInfo sube = ayarlar.DBList[1];
            sube.Host = "YENISRV";
            sube.Password = "yeni2";

            ayarlar.Kaydet();

            string yeni = Baglanti("ERP12.exe.config", "SUBE").Attributes["connectionString"].Value;
            Assert.Contains("Data Source=YENISRV", yeni);
            Assert.Contains("Password=yeni2", yeni);
            Assert.Contains("Data Source=SRV01", Baglanti("ERP12.exe.config", "MERKEZ").Attributes["connectionString"].Value);

            // Single requires exactly one backup per save.
            string yedek = Yedekler("ERP12.exe.config").Single();
            Assert.Matches(@"ERP12\.exe\.config\.\d{10}$", yedek);
            // The backup keeps the old content, where SUBE still pointed at SRV02.
            Assert.Contains("Data Source=SRV02", File.ReadAllText(yedek));
            // The POS file is left alone until one of its connections is changed.
            Assert.Empty(Yedekler("P_POS.exe.Config"));
        }

        [Fact]
        public void KaydetWritesPosConnectionsWhenChanged()
        {
            ErpAyarlar ayarlar = new ErpAyarlar();
            ayarlar.DBPcPosServer.Host = "127.0.0.1";
            // The string is rebuilt after Host changes; setting the flag then tells Kaydet to
            // rewrite the POS file.
            ayarlar.DBPcPosServer.ConnectionStringCreate();
            ayarlar.PCPosDbDegisti = true;

            ayarlar.Kaydet();

            Assert.Contains("Data Source=127.0.0.1", Baglanti("P_POS.exe.Config", "SERVER").Attributes["connectionString"].Value);
            Assert.Contains("POS_LOCAL", Baglanti("P_POS.exe.Config", "LOCAL").Attributes["connectionString"].Value);
            // The POS backup still holds the original server name.
            Assert.Contains(@"SRV01\SQL2019", File.ReadAllText(Yedekler("P_POS.exe.Config").Single()));
        }

        [Fact]
        public void KaydetKeepsThePosConfigsOtherConnections()
        {
            string pos = Path.Combine(Klasor, "P_POS.exe.Config");
            // Works only if the sample contains this exact closing tag with two leading spaces;
            // otherwise Replace changes nothing and the check below meets a null node.
            File.WriteAllText(pos, File.ReadAllText(pos).Replace("  </connectionStrings>",
                "    <add name=\"FRNCSM\" connectionString=\"Data Source=SRV03;Initial Catalog=FRANCHISE\" />\r\n  </connectionStrings>"));
            ErpAyarlar ayarlar = new ErpAyarlar();
            // Set without changing any value, so Kaydet rewrites the POS file and the test can
            // check that unmanaged entries like FRNCSM are kept.
            ayarlar.PCPosDbDegisti = true;

            ayarlar.Kaydet();

            Assert.Equal("Data Source=SRV03;Initial Catalog=FRANCHISE", Baglanti("P_POS.exe.Config", "FRNCSM").Attributes["connectionString"].Value);
            Assert.Contains("POS_LOCAL", Baglanti("P_POS.exe.Config", "LOCAL").Attributes["connectionString"].Value);
        }
    }
}
