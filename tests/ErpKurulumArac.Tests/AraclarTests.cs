/*
 * Drives the setup tool's main window in the test process. The constructor creates four catalogs,
 * writes two connection config files beside the test executable and shows AnaForm. Each test picks
 * a connection and a job through the form's private list boxes, fills the job's controls in the
 * right panel, raises clicks by reflection and checks the catalogs with direct SQL. Kapat closes
 * and counts the message boxes a step opens, and several tests assert that count. Some tests call
 * RaporTransfer, EkIslemler or EsZamanlama directly on their own catalogs instead of going through
 * the form.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using ErpTestSema;
using Xunit;

namespace ErpKurulumArac.Tests
{
    /// <summary>
    /// The tool's jobs as its main window starts them: a connection of ERP12.exe.config or P_POS.exe.Config (written
    /// beside the program, on catalogs of the product's schema), then the job from the list. Message boxes are closed.
    /// </summary>
    public class AraclarTests : IDisposable
    {
        /// <summary>
        /// The running executable's folder: the config files are written here and the backup test
        /// looks for .Bak files here.
        /// </summary>
        static readonly string Klasor = Application.StartupPath;
        /// <summary>
        /// Tests seed these shared catalogs with distinct ID ranges (11xx, 12xx, 13xx, ...).
        /// </summary>
        const string Arac = "ERPKURULUM_ARAC", Barkod = "ERPKURULUM_BARKOD", Local = "ERPKURULUM_LOCAL", Server = "ERPKURULUM_SERVER";
        /// <summary>
        /// xUnit builds a new instance per test, so every test gets freshly written configs and a
        /// new form, which Dispose closes.
        /// </summary>
        readonly AnaForm form;

        public AraclarTests()
        {
            // The catalogs exist and the config files are written before AnaForm is constructed
            // and shown.
            foreach (var k in new[] { Arac, Barkod, Local, Server }) Sema.Katalog(k);
            Yaz("ERP12.exe.config", "ARAC", Arac, "BARKOD", Barkod);
            Yaz("P_POS.exe.Config", "LOCAL", Local, "SERVER", Server);
            form = new AnaForm();
            form.Show();
        }

        public void Dispose()
        {
            // Deletes every file starting with either config name, including copies with a suffix.
            form.Dispose();
            foreach (string f in Directory.GetFiles(Klasor, "ERP12.exe.config*").Concat(Directory.GetFiles(Klasor, "P_POS.exe.Config*")))
                File.Delete(f);
        }

        static void Yaz(string dosya, params string[] adKatalog)
        {
            // Takes the arguments as name/catalog pairs: ("ARAC", Arac, "BARKOD", Barkod) gives
            // two <add> entries. Sunucu's "Initial Catalog=" is stripped and re-appended with the
            // catalog, so each string ends in exactly one such key. An odd count throws at
            // adKatalog[i + 1].
            var satirlar = new List<string> { "<?xml version=\"1.0\" encoding=\"utf-8\"?>", "<configuration>", "  <connectionStrings>" };
            for (int i = 0; i < adKatalog.Length; i += 2)
                satirlar.Add("    <add name=\"" + adKatalog[i] + "\" connectionString=\"" + Sema.Sunucu.Replace("Initial Catalog=", "") + "Initial Catalog=" + adKatalog[i + 1] + "\" providerName=\"System.Data.SqlClient\" />");
            satirlar.AddRange(new[] { "  </connectionStrings>", "</configuration>" });
            File.WriteAllLines(Path.Combine(Klasor, dosya), satirlar);
        }

        /// <summary>
        /// Reads a private instance field of the form by name. An unknown name gives a null
        /// FieldInfo and a NullReferenceException; a wrong T throws InvalidCastException.
        /// </summary>
        T Alan<T>(string ad) { return (T)typeof(AnaForm).GetField(ad, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form); }

        /// <summary>
        /// The selected job's controls are placed in the split container's second panel.
        /// </summary>
        Control Panel { get { return Alan<SplitContainer>("splitContainer1").Panel2; } }

        /// <summary>
        /// Searches all levels below the panel; Single throws when the name is missing or appears
        /// twice.
        /// </summary>
        T Bul<T>(string ad) where T : Control { return (T)Panel.Controls.Find(ad, true).Single(); }

        /// <summary>
        /// Takes the first button with that text in depth-first order, parent before children.
        /// </summary>
        Button Dugme(string yazi) { return AltKontroller(Panel).OfType<Button>().First(b => b.Text == yazi); }

        static IEnumerable<Control> AltKontroller(Control c) { return c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(AltKontroller(x))); }

        /// <summary>Chooses connection veritabani (0 ARAC, 1 BARKOD, 2 LOCAL, 3 SERVER) and the job, closing what it opens.</summary>
        int Sec(int veritabani, string islem)
        {
            // The connection is chosen first so the job loads against it. Choosing the job runs
            // inside Kapat because some jobs (backup, barcodes) run and show a box at once.
            Alan<ListBox>("lbVeritabanlari").SelectedIndex = veritabani;
            return Kapat(() => Alan<ListBox>("lstIslemler").SelectedItem = islem);
        }

        /// <summary>Chooses the combo's entry of that ID, as a click on it does.</summary>
        static void SecId(ComboBox c, long id)
        {
            // Builds the list of IDs from the rows' ID column, mapping DBNull to 0. IndexOf gives
            // -1 for an absent ID, which clears the selection. Setting SelectedIndex raises the
            // selection events the form reacts to.
            c.SelectedIndex = c.Items.Cast<DataRowView>().Select(r => r["ID"] is DBNull ? 0L : Convert.ToInt64(r["ID"])).ToList().IndexOf(id);
        }

        /// <summary>
        /// Control.OnClick is protected; invoking it raises Click directly, without the enabled and
        /// visible checks Button.PerformClick makes.
        /// </summary>
        static void Tikla(Control c) { typeof(Control).GetMethod("OnClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(c, new object[] { EventArgs.Empty }); }

        /// <summary>Runs the job, closing each form it opens (the program's message boxes); gives how many were closed.</summary>
        static int Kapat(Action is_)
        {
            // Snapshot of the windows already open; only forms opened after it are closed.
            var acik = Application.OpenForms.Cast<Form>().ToList();
            int kapanan = 0;
            // The Windows Forms timer ticks on the UI thread only while a message loop runs, such
            // as the loop of a modal box shown inside is_; it checks every 100 ms. A form first
            // shown after is_ returns is not closed, and disposing the timer stops it.
            using (var t = new Timer { Interval = 100 })
            {
                t.Tick += (s, e) =>
                {
                    // Copied with ToList because closing a form changes Application.OpenForms
                    // during the enumeration.
                    foreach (var f in Application.OpenForms.Cast<Form>().Where(f => !acik.Contains(f)).ToList()) { f.Close(); kapanan++; }
                };
                t.Start();
                is_();
            }
            return kapanan;
        }

        static object Deger(string katalog, string sql)
        {
            // A new connection per call. ExecuteScalar gives the first column of the first row,
            // null when there is no row and DBNull for a NULL value.
            using (var c = new SqlConnection(Sema.Sunucu + katalog))
            using (var cmd = new SqlCommand(sql, c)) { c.Open(); return cmd.ExecuteScalar(); }
        }

        static void Calistir(string katalog, params string[] komutlar)
        {
            // Runs the statements in order, each on its own connection, so no transaction spans
            // them.
            foreach (var k in komutlar) Deger(katalog, k);
        }

        static string[] Satirlar(string katalog, string sql)
        {
            var t = new DataTable();
            using (var da = new SqlDataAdapter(sql, Sema.Sunucu + katalog)) da.Fill(t);
            // Same row format as the service tests: decimals use "0.##" in the invariant culture
            // (4.40 → "4.4") and nulls become empty fields.
            return t.Select().Select(r => string.Join(",", r.ItemArray.Select(v => v is decimal d ? d.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture) : Convert.ToString(v)))).ToArray();
        }

        [Fact]
        public void ReportExport_WritesTheChosenReportWithItsSchema()
        {
            Calistir(Arac, "INSERT INTO RAPOR_LISTE (ID, RAPOR_ADI, ACIKLAMA) VALUES (701, N'Satış Raporu', N'günlük satış'), (702, N'Stok Listesi', N'depo stokları')");
            Sec(0, "Rapor Export");
            var liste = Bul<ComboBox>("cmbRaporList");
            var raporlar = ((DataTable)liste.DataSource).Select().Select(r => r["RAPOR_ADI"].ToString()).ToArray();
            Assert.Contains("Satış Raporu", raporlar);
            Assert.Contains("Stok Listesi", raporlar);
            // nothing chosen yet: the export button opens no file dialog
            Assert.Equal(0, Kapat(() => Tikla(Bul<Button>("btExport"))));

            SecId(liste, 702);
            // The form keeps the chosen row in the combo's parent Tag and the connection's
            // DatabaseInfo in the grandparent Tag.
            var secilen = (DataRow)liste.Parent.Tag;
            Assert.Equal("depo stokları", Bul<Label>("lbBilgi").Text);
            string dosya = Path.Combine(Path.GetTempPath(), "rapor_" + Guid.NewGuid().ToString("N") + ".erpRapor");
            try
            {
                // The export is called directly with a temporary path, skipping the save dialog
                // the button would open.
                Assert.True(new RaporTransfer().RaporExport(Convert.ToInt32(secilen["ID"]), ((DatabaseInfo)liste.Parent.Parent.Tag).ConnectionString, dosya));
                var okunan = new DataTable();
                okunan.ReadXml(dosya);
                Assert.Equal("RAPOR_LISTE", okunan.TableName);
                // Skip(1) drops the first column, the ID, leaving name and description.
                Assert.Equal("Stok Listesi|depo stokları", string.Join("|", okunan.Rows.Cast<DataRow>().Single().ItemArray.Skip(1)));
            }
            finally { File.Delete(dosya); }
        }

        [Fact]
        public void PriceListCopy_RaisesTheSourcePricesIntoTheTargetList_AndLogsEachChange()
        {
            // User 5 is the one expected in the change log. Both lists include VAT (KDV_DAHILMI
            // 1).
            Calistir(Arac,
                "INSERT INTO KULLANICI_BILGILERI (ID, AD) VALUES (5, N'yonetici')",
                "INSERT INTO STOK_FIYAT_AD (ID, AD, KDV_DAHILMI) VALUES (1131, N'KAYNAK-FL', 1), (1132, N'HEDEF-FL', 1)",
                "INSERT INTO STOK (ID, AD) VALUES (1101, N'Kalem'), (1102, N'Silgi')",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, CARPAN, VARSAYILAN) VALUES (1111, 1101, 1, 1), (1112, 1102, 1, 1)",
                // the source list prices both units; the target has an old price for the first
                "INSERT INTO STOK_STOK_BIRIM_FIYAT (ID, STOK_STOK_BIRIM, DOVIZ_AD, STOK_FIYAT_AD, FIYAT, KDV_DAHILMI) VALUES (1121, 1111, 1, 1131, 10, 1), (1122, 1112, 1, 1131, 4, 1), (1123, 1111, 1, 1132, 7, 1)");
            const long kaynak = 1131, hedef = 1132;
            string hedefFiyatlar = "SELECT STOK_STOK_BIRIM, FIYAT FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD = " + hedef + " ORDER BY STOK_STOK_BIRIM";

            Sec(0, "Fiyat Listesi Kopyala");
            SecId(Bul<ComboBox>("cmbKaynakFiyat"), kaynak);
            Bul<RadioButton>("rbArtirKopyala").Checked = true;
            Bul<TextBox>("txOran").Text = "10";
            Bul<CheckBox>("chkSadeceBosFiyat").Checked = false;
            // no target chosen: the tool asks for one and writes nothing
            Assert.Equal(1, Kapat(() => Tikla(Bul<Button>("btnBaslat"))));
            // The target list still holds only its old price.
            Assert.Equal(new[] { "1111,7" }, Satirlar(Arac, hedefFiyatlar));

            SecId(Bul<ComboBox>("cmbHedefFiyat"), hedef);
            // With a target chosen, the job runs and again closes one box.
            Assert.Equal(1, Kapat(() => Tikla(Bul<Button>("btnBaslat"))));

            // Worked through for a 10% raise: 10 → 11 replaces the old 7 for unit 1111
            // (chkSadeceBosFiyat is off, so existing prices are overwritten too), and 4 → 4.4
            // becomes a new row for 1112.
            Assert.Equal(new[] { "1111,11", "1112,4.4" }, Satirlar(Arac, hedefFiyatlar));
            long yeni = Convert.ToInt64(Deger(Arac, "SELECT ID FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD = " + hedef + " AND STOK_STOK_BIRIM = 1112"));
            // The new price row's ID is registered in SEQUNCES under its table.
            Assert.Equal("STOK_STOK_BIRIM_FIYAT", Deger(Arac, "SELECT TABLO FROM SEQUNCES WHERE ID = " + yeni));
            // The new row is logged twice (ISLEM 1 and 2) by user 5, while the replaced row 1123
            // is logged only with ISLEM 2.
            Assert.Equal(new[] { "1,5", "2,5" }, Satirlar(Arac, "SELECT ISLEM, KULLANICI FROM SEQUNCES_DEGISIKLIK WHERE SEQUNCES = " + yeni + " ORDER BY ISLEM"));
            Assert.Equal(new[] { "2,5" }, Satirlar(Arac, "SELECT ISLEM, KULLANICI FROM SEQUNCES_DEGISIKLIK WHERE SEQUNCES = 1123"));
        }

        [Fact]
        public void PriceListCopy_ToTheNewPriceEntry_WritesNoPrices()
        {
            Calistir(Arac,
                "INSERT INTO STOK (ID, AD) VALUES (1151, N'Defter')",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, CARPAN, VARSAYILAN) VALUES (1161, 1151, 1, 1)");

            Sec(0, "Fiyat Listesi Kopyala");
            // the new-price entry's name prompt is closed, as a cancel does; then the job is started
            Kapat(() => SecId(Bul<ComboBox>("cmbHedefFiyat"), 900000000000000000));
            // Switches to the empty-price mode before starting.
            Bul<RadioButton>("rbBosFiyat").Checked = true;
            Assert.Equal(1, Kapat(() => Tikla(Bul<Button>("btnBaslat"))));

            // No price rows are written under list 0.
            Assert.Equal(0, Convert.ToInt32(Deger(Arac, "SELECT COUNT(*) FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_FIYAT_AD = 0")));
        }

        [Fact]
        public void Barcodes_GiveEachUnitWithoutOneTheNextCodeOfItsKind_OnlyOnce()
        {
            // Settings: weighing flag 27, company barcode prefix 869123. Units 1211–1213 have no
            // barcode; 1214 holds the company's last code.
            Calistir(Barkod,
                "UPDATE FIRMASABITLERI SET TERAZITARTIMBAYRAGI1 = N'27', FIRMAN_BARKOD_BASLANGIGI = N'869123'",
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1201, N'Adet'), (1202, N'Kg')",
                "INSERT INTO STOK (ID, AD) VALUES (1201, N'Elma'), (1202, N'Armut')",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (1211, 1201, 1201, 1, 1), (1212, 1202, 1202, 1, 1), (1213, 1201, 1201, 6, 0), (1214, 1202, 1201, 1, 0)",
                // the company's last barcode, on a unit that keeps it
                "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1221, 1214, N'8691230000015')");
            // The inner join lists only units that have a barcode.
            string barkodlar = "SELECT SSB.ID, B.BARKOD FROM STOK_STOK_BIRIM SSB JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM = SSB.ID ORDER BY SSB.ID";

            // Choosing this job runs it at once and closes one box.
            Assert.Equal(1, Sec(1, "Barkodsuzlara Barkod Üret"));

            // Worked through: after the seeded serial 1, unit 1211 gets serial 2 and 1213 serial
            // 3, each ending in its EAN-13 check digit (5, 2). Unit 1212, whose unit is Kg, gets a
            // short code starting with the weighing flag. 1214 keeps its barcode.
            Assert.Equal(new[] { "1211,8691230000025", "1212,2700001", "1213,8691230000032", "1214,8691230000015" }, Satirlar(Barkod, barkodlar));
            // Exactly the three new barcodes are logged as inserts.
            Assert.Equal(3, Convert.ToInt32(Deger(Barkod, "SELECT COUNT(*) FROM SEQUNCES_DEGISIKLIK WHERE TABLO = N'STOK_BARKOD' AND ISLEM = 1")));
            // a second run finds every unit with its barcode
            Alan<ListBox>("lstIslemler").SelectedIndex = -1;
            Assert.Equal(1, Sec(1, "Barkodsuzlara Barkod Üret"));
            Assert.Equal(4, Satirlar(Barkod, barkodlar).Length);
        }

        [Fact]
        public void Barcodes_GiveAUnitOfSeveralTheBarcodeOfItsSingleUnitAsInnerBarcode()
        {
            const string katalog = "ERPKURULUM_ICBARKOD";
            Sema.Katalog(katalog);
            Calistir(katalog,
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1501, N'Adet')",
                "INSERT INTO STOK (ID, AD) VALUES (1501, N'Su')",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (1511, 1501, 1501, 1, 1), (1512, 1501, 1501, 12, 0)",
                "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1521, 1511, N'8690000000017')");

            // Runs the barcode job directly on its own catalog; it closes one box.
            Assert.Equal(1, Kapat(() => new EkIslemler(new DatabaseInfo(DatabaseInfo.databasetype.MsSQL, "127.0.0.1,1433", "sa", "Erp.12345", katalog)).BarkodUret()));

            // The 12-piece unit takes the single unit's barcode as its IC_BARKOD.
            Assert.Equal("8690000000017", Deger(katalog, "SELECT IC_BARKOD FROM STOK_BARKOD WHERE STOK_STOK_BIRIM = 1512"));
        }

        [Fact]
        public void Backup_WritesTheCatalogBesideTheProgram()
        {
            // Old backups are removed so Single finds only this run's file.
            foreach (var f in Directory.GetFiles(Klasor, Arac + "_*.Bak")) File.Delete(f);
            Assert.Equal(1, Sec(0, "Veritabanı Yedekle"));
            // The backup is named after the catalog followed by a suffix and .Bak.
            var yedek = Directory.GetFiles(Klasor, Arac + "_*.Bak").Single();
            try { Assert.True(new FileInfo(yedek).Length > 0); }
            finally { File.Delete(yedek); }
        }

        [Fact]
        public void ServiceInstall_OverAPreviousInstall_UnpacksTheDownloadedProgram()
        {
            // A previous install under the current directory, holding an old executable.
            string klasor = Path.Combine(Environment.CurrentDirectory, "Servis");
            Directory.CreateDirectory(klasor);
            File.WriteAllText(Path.Combine(klasor, "ERPServis.exe"), "eski");
            // The ZipArchive must be disposed before ToArray so its central directory is written
            // to the stream.
            byte[] zip;
            using (var ms = new MemoryStream())
            {
                using (var arsiv = new ZipArchive(ms, ZipArchiveMode.Create))
                using (var w = new StreamWriter(arsiv.CreateEntry("ERPServis.exe").Open())) w.Write("yeni");
                zip = ms.ToArray();
            }
            // the download address the tool asks, then the service's package
            var web = new HttpListener();
            // The local listener answers both downloads the tool makes.
            web.Prefixes.Add("http://127.0.0.1:18766/");
            web.Start();
            new System.Threading.Thread(() =>
            {
                try
                {
                    while (true)
                    {
                        // "/link" answers with a JSON string holding the package's address and any
                        // other path gets the zip. The loop ends when Close makes GetContext
                        // throw.
                        var ctx = web.GetContext();
                        byte[] cevap = ctx.Request.Url.AbsolutePath == "/link" ? Encoding.UTF8.GetBytes("\"http://127.0.0.1:18766/ERPServis.zip\"") : zip;
                        ctx.Response.OutputStream.Write(cevap, 0, cevap.Length);
                        ctx.Response.Close();
                    }
                }
                catch (Exception) { }
            }) { IsBackground = true }.Start();
            // Points the tool's link lookup at the local listener; the setting is changed in
            // memory only.
            Properties.Settings.Default["ServisLinkAdres"] = "http://127.0.0.1:18766/link";
            try
            {
                Sec(0, "ERP Servis");
                Kapat(() => Tikla(Dugme("Servis Kur")));
                // The old executable was replaced by the packaged one.
                Assert.Equal("yeni", File.ReadAllText(Path.Combine(klasor, "ERPServis.exe")));
            }
            finally
            {
                web.Close();
                Directory.Delete(klasor, true);
                // The tool leaves the downloaded package in the current directory under this name.
                File.Delete("ErpServis.zip");
            }
        }

        [Fact]
        public void TableUpdate_CopiesTheServersRowsIntoTheLocalTable()
        {
            Calistir(Server, "INSERT INTO STOK_BIRIM (ID, AD, CARPAN) VALUES (1301, N'Adet', 1), (1302, N'Koli', 12)");
            Calistir(Local, "INSERT INTO STOK_BIRIM (ID, AD, CARPAN) VALUES (1301, N'ADET ESKI', 1)");
            // Connection 2 is LOCAL from the P_POS config; the job copies from its SERVER entry.
            Sec(2, "Eş Zamanlama / Problemli Evrak");
            var ls = Alan<ListBox>("lsEsZamanlama");
            var tablo = Alan<TextBox>("txTablo");

            // a table the server does not have is only reported
            tablo.Text = "YOK_TABLO";
            // The missing table is reported in the list box without throwing.
            Tikla(Dugme("Tablo Güncelle"));
            Assert.Contains("Sunucu Veritabanında YOK_TABLO tablosu bulunamadı..!", ls.Items.Cast<string>());

            tablo.Text = "STOK_BIRIM";
            Tikla(Dugme("Tablo Güncelle"));
            Assert.Contains("STOK_BIRIM Güncelleme İşlem Tamamlandı..!", ls.Items.Cast<string>());
            Assert.Contains("STOK_BIRIM Ekleme İşlem Tamamlandı..!", ls.Items.Cast<string>());
            // The server's row overrides the local name of 1301 and adds 1302.
            // FK_STOK_BRIM_EFATURA is NULL on both sides, hence the empty last field.
            Assert.Equal(new[] { "1301,Adet,1,", "1302,Koli,12," }, Satirlar(Local, "SELECT ID, AD, CARPAN, FK_STOK_BRIM_EFATURA FROM STOK_BIRIM WHERE ID IN (1301, 1302) ORDER BY ID"));
            // No helper tables named after STOK_BIRIM are left in the local catalog.
            Assert.Equal(0, Convert.ToInt32(Deger(Local, "SELECT COUNT(*) FROM sys.tables WHERE name LIKE 'STOK_BIRIM_%'")));
        }

        [Fact]
        public void TableUpdate_CopiesABinaryColumn()
        {
            Calistir(Server, "INSERT INTO RESIM (ID, AD, RESIM, IKINCI_EKRAN, SIRA) VALUES (1351, N'logo', 0x89504E47, 0, 1)");
            Sec(2, "Eş Zamanlama / Problemli Evrak");
            Alan<TextBox>("txTablo").Text = "RESIM";
            Tikla(Dugme("Tablo Güncelle"));
            // The varbinary value comes back as byte[] and must match byte for byte.
            Assert.Equal(new byte[] { 0x89, 0x50, 0x4E, 0x47 }, Deger(Local, "SELECT RESIM FROM RESIM WHERE ID = 1351"));
        }

        [Fact]
        public void TableUpdate_WithoutTheFormsListBox_ReportsIntoItsOwn()
        {
            var bar = new ToolStripProgressBar();
            // Both constructors are tested, the second with an explicit null list box; reporting
            // the missing table must throw nothing.
            foreach (var ez in new[] { new EsZamanlama(Sema.Sunucu + Local, Sema.Sunucu + Server), new EsZamanlama(Sema.Sunucu + Local, Sema.Sunucu + Server, null) })
                Assert.Null(Record.Exception(() => ez.TabloGuncelle("YOK_TABLO", ref bar)));
        }

        [Fact]
        public void ProblemReceipts_AreListed_AndTheirCardsCreatedOnTheServer()
        {
            // Server side: the same terminal code under another ID (1402), plus template cards for
            // the missing customer, personnel and product.
            Calistir(Server,
                "INSERT INTO PC_AD (ID, KOD, AD) VALUES (1402, N'KASA-9', N'Kasa 9')",
                // the server's cards the missing ones are made from
                "INSERT INTO CARI (ID, KOD, AD, CARI_TUR, AKTIF) VALUES (1431, N'S-C', N'Şablon Müşteri', 1, 1), (1432, N'S-P', N'Şablon Personel', 2, 1)",
                "INSERT INTO POS_MASA (ID, USTID, AD) VALUES (1441, 1440, N'Salon 1')",
                "INSERT INTO STOK (ID, AD, KOD, STOK_CINSI) VALUES (1471, N'Şablon Stok', N'S-S', 1)");
            // Local side: terminal 1401, and cards the server lacks (customers 1411 and 1412,
            // table 1421, unit Tane, product 1451).
            Calistir(Local,
                "INSERT INTO PC_AD (ID, KOD, AD) VALUES (1401, N'KASA-9', N'Kasa 9')",
                "INSERT INTO CARI (ID, KOD, AD, CARI_TUR) VALUES (1411, N'L-C', N'Yeni Müşteri', 1), (1412, N'L-P', N'Garson Veli', 2)",
                "INSERT INTO POS_MASA (ID, USTID, AD) VALUES (1421, 1420, N'Teras 1')",
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1461, N'Tane')",
                "INSERT INTO STOK (ID, AD, KOD) VALUES (1451, N'Simit', N'L-S')",
                // a closed receipt never sent to the server, and one that was
                "INSERT INTO POS_GECICI (ID, PC_ID, LOKASYON, CARI, PERSONEL, MASA, KAPANDI, ANA_DATAYA_ISLENDI, BELGE_NUMARASI) VALUES "
                    + "(1481, 1401, 1, 1411, 1412, 1421, 1, 0, N'B-1481'), (1482, 1401, 1, 1411, 1412, 1421, 1, 1, N'B-1482')",
                "INSERT INTO POS_GECICI_DETAY (ID, POS_GECICI, STOK, BARKOD, STOK_BIRIM, CARPAN) VALUES (1491, 1481, 1451, N'BRK-SIMIT', 1461, 1), (1492, 1482, 1451, N'BRK-SIMIT', 1461, 1)");
            Sec(2, "Eş Zamanlama / Problemli Evrak");
            var grid = Alan<DataGridView>("grdEvrak");

            // Only closed receipts with ANA_DATAYA_ISLENDI 0 are listed, so 1482 is absent.
            Tikla(Dugme("Problemli Evraklar"));
            var evraklar = (DataTable)grid.DataSource;
            // Columns are picked by name, so the grid's column order does not matter.
            Assert.Equal("1481|B-1481|Yeni Müşteri|Teras 1|Garson Veli|KASA-9", string.Join("|", evraklar.Rows.Cast<DataRow>().Single().ItemArray.Select(Convert.ToString)
                .Where((v, i) => new[] { "ID", "BELGE_NUMARASI", "CARI_AD", "MASA_AD", "PERSONEL_AD", "PC_KOD" }.Contains(evraklar.Columns[i].ColumnName))));

            // Message boxes opened by the repair run are closed by Kapat.
            Kapat(() => Tikla(Dugme("Evrakları Düzelt")));

            Assert.Contains("TÜM KONTROLLER TAMAMLANDI", Alan<TextBox>("txDuzeltSonuc").Text);
            // Missing cards are created on the server with the local ID, name and type and the
            // code "XCari-" followed by the ID.
            Assert.Equal(new[] { "1411,Yeni Müşteri,XCari-1411,1", "1412,Garson Veli,XCari-1412,2" }, Satirlar(Server, "SELECT ID, AD, KOD, CARI_TUR FROM CARI WHERE ID IN (1411, 1412) ORDER BY ID"));
            Assert.Equal("Teras 1", Deger(Server, "SELECT AD FROM POS_MASA WHERE ID = 1421"));
            // the receipts' terminal is the server's, the unit made on both sides, the product with its barcode on the server
            Assert.Equal(new[] { "1402,1402" }, Satirlar(Local, "SELECT DISTINCT G.PC_ID, P.ID FROM POS_GECICI G JOIN PC_AD P ON P.ID = G.PC_ID WHERE G.ID IN (1481, 1482)"));
            long birim = Convert.ToInt64(Deger(Server, "SELECT ID FROM STOK_BIRIM WHERE AD = N'Tane'"));
            // The unit is created on the server and the local line takes its new ID.
            Assert.Equal(birim, Convert.ToInt64(Deger(Local, "SELECT STOK_BIRIM FROM POS_GECICI_DETAY WHERE ID = 1491")));
            // The product is created on the server as "STKX-" plus its local ID, with a unit of
            // that ID and the line's barcode.
            Assert.Equal("Simit,STKX-1451," + birim, Satirlar(Server, "SELECT S.AD, S.KOD, SSB.STOK_BIRIM FROM STOK S JOIN STOK_STOK_BIRIM SSB ON SSB.STOK = S.ID JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM = SSB.ID WHERE B.BARKOD = N'BRK-SIMIT'").Single());
        }

        [Fact]
        public void ProblemReceipts_ATerminalWhoseCodeTheServerLacksStaysAsItIs()
        {
            const string local = "ERPKURULUM_PCLOCAL", server = "ERPKURULUM_PCSERVER";
            // EsZamanlama takes the two connection strings directly, without the form.
            var ez = new EsZamanlama(Sema.Katalog(local), Sema.Katalog(server));
            Calistir(local,
                "INSERT INTO PC_AD (ID, KOD, AD) VALUES (1403, N'KASA-YOK', N'Kasa Yok')",
                "INSERT INTO POS_GECICI (ID, PC_ID, LOKASYON, CARI, PERSONEL, MASA, KAPANDI, ANA_DATAYA_ISLENDI, BELGE_NUMARASI) VALUES (1483, 1403, 1, 0, 0, 0, 1, 0, N'B-1483')");
            var grid = new DataGridView();
            ez.problemliEvrakListe(ref grid);
            var evraklar = (DataTable)grid.DataSource;
            var sonuc = new TextBox();
            // The table and the text box are passed by reference; the results are written into the
            // text box.
            Kapat(() => ez.problemliEvrakDuzelt(ref evraklar, ref sonuc));

            Assert.Contains("TÜM KONTROLLER TAMAMLANDI", sonuc.Text);
            // Terminal 1403 and its code are left unchanged.
            Assert.Equal(new[] { "1403,KASA-YOK" }, Satirlar(local, "SELECT P.ID, P.KOD FROM POS_GECICI G JOIN PC_AD P ON P.ID = G.PC_ID WHERE G.ID = 1483"));
        }

        /// <summary>Lists the problem receipts of the local catalog and fixes them against the server's, closing its message boxes.</summary>
        static void Duzelt(string local, string server)
        {
            // Lists into a fresh grid and runs the repair on that table, as the form's two buttons
            // do.
            var ez = new EsZamanlama(Sema.Katalog(local), Sema.Katalog(server));
            var grid = new DataGridView();
            ez.problemliEvrakListe(ref grid);
            var evraklar = (DataTable)grid.DataSource;
            var sonuc = new TextBox();
            Kapat(() => ez.problemliEvrakDuzelt(ref evraklar, ref sonuc));
            Assert.Contains("TÜM KONTROLLER TAMAMLANDI", sonuc.Text);
        }

        /// <summary>A closed, unsent receipt of one line in the local catalog.</summary>
        static void Fis(string local, int id, int stok, string barkod, int birim)
        {
            // The line ID is the receipt ID + 10 (1581 → 1591), with zero customer, personnel,
            // table and terminal.
            Calistir(local,
                "INSERT INTO POS_GECICI (ID, PC_ID, LOKASYON, CARI, PERSONEL, MASA, KAPANDI, ANA_DATAYA_ISLENDI, BELGE_NUMARASI) VALUES (" + id + ", 0, 1, 0, 0, 0, 1, 0, N'B-" + id + "')",
                "INSERT INTO POS_GECICI_DETAY (ID, POS_GECICI, STOK, BARKOD, STOK_BIRIM, CARPAN) VALUES (" + (id + 10) + ", " + id + ", " + stok + ", N'" + barkod + "', " + birim + ", 1)");
        }

        [Fact]
        public void ProblemReceipts_AUnitTheServerHasByNameUnderAnotherId_TakesTheServersId()
        {
            const string local = "ERPKURULUM_BRLOCAL", server = "ERPKURULUM_BRSERVER";
            foreach (var k in new[] { local, server }) Sema.Katalog(k);
            Calistir(server,
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1563, N'TABAK')",
                "INSERT INTO STOK (ID, AD, KOD, STOK_CINSI) VALUES (1571, N'Şablon Stok', N'S-S', 1)");
            Calistir(local,
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1562, N'Tabak')",
                "INSERT INTO STOK (ID, AD, KOD) VALUES (1551, N'Kumpir', N'L-K')");
            Fis(local, 1581, 1551, "BRK-KUMPIR", 1562);

            Duzelt(local, server);

            Assert.Equal(1563L, Convert.ToInt64(Deger(local, "SELECT STOK_BIRIM FROM POS_GECICI_DETAY WHERE ID = 1591")));
            // The product is created on the server with its local ID and the matched unit,
            // carrying the line's barcode.
            Assert.Equal("1551,1563", Satirlar(server, "SELECT SSB.STOK, SSB.STOK_BIRIM FROM STOK_STOK_BIRIM SSB JOIN STOK_BARKOD B ON B.STOK_STOK_BIRIM = SSB.ID WHERE B.BARKOD = N'BRK-KUMPIR'").Single());
        }

        [Fact]
        public void ProblemReceipts_ABarcodeTheServerGaveAnotherStock_MovesOnlyThatBarcodesLines()
        {
            const string local = "ERPKURULUM_BKLOCAL", server = "ERPKURULUM_BKSERVER";
            foreach (var k in new[] { local, server })
            {
                Sema.Katalog(k);
                Calistir(k,
                    "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1661, N'Adet')",
                    "INSERT INTO STOK (ID, AD, KOD) VALUES (1651, N'Ayran', N'K-1651'), (1652, N'Ayran Büyük', N'K-1652')",
                    "INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (1671, 1651, 1661, 1, 1), (1672, 1652, 1661, 1, 1)",
                    "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1681, 1671, N'BRK-AYRAN')");
            }
            // the server has moved the second barcode to the other stock
            Calistir(server, "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1682, 1672, N'BRK-BUYUK')");
            // Both lines start on stock 1651; only the one whose barcode the server gives to 1652
            // is expected to move.
            Fis(local, 1691, 1651, "BRK-AYRAN", 1661);
            Fis(local, 1692, 1651, "BRK-BUYUK", 1661);

            Duzelt(local, server);

            Assert.Equal(new[] { "BRK-AYRAN,1651", "BRK-BUYUK,1652" }, Satirlar(local, "SELECT BARKOD, STOK FROM POS_GECICI_DETAY WHERE ID IN (1701, 1702) ORDER BY ID"));
        }
    }
}
