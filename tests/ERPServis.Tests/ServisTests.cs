/*
 * Runs the service end to end. Each test seeds a fresh catalog, starts the built service under
 * mono-service in a temporary folder whose Servis.Set names the job and its connection, then polls
 * until the job's effect appears. It polls the database, the service's log, a local SMTP server or
 * the requests recorded by the shared LocalWeb fixture, then asserts on the result. Servis owns
 * the process and its folder, and LocalSmtp owns the mail listener; both must be disposed so the
 * fixed SMTP port is free again. A failed wait prints the service's log as the assertion message.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using ErpTestSema;
using Newtonsoft.Json.Linq;
using Xunit;

namespace ERPServis.Tests
{
    /// <summary>
    /// The service as README starts it: mono-service (in the foreground) runs ERPServis.exe from a folder of its own
    /// with the given Servis.Set lines and this test's config (every address on this test's listeners).
    /// </summary>
    sealed class Servis : IDisposable
    {
        /// <summary>
        /// A new GUID without dashes per instance keeps runs apart; Log, the command-file paths and
        /// Dispose all work inside this folder.
        /// </summary>
        public readonly string Klasor = Path.Combine(Path.GetTempPath(), "erpservis_" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// Kept so Dispose can end the service; the process is the service itself because it runs
        /// in the foreground.
        /// </summary>
        readonly Process islem;

        public Servis(params string[] servisSet)
        {
            // The test's output folder, which holds the built service executable and its
            // dependencies.
            string kaynak = AppDomain.CurrentDomain.BaseDirectory;
            Directory.CreateDirectory(Klasor);
            // Only .dll and .exe files are copied. The test config is copied separately under the
            // name ERPServis.exe.config, which .NET loads as the executable's configuration.
            foreach (var f in Directory.GetFiles(kaynak).Where(f => f.EndsWith(".dll") || f.EndsWith(".exe")))
                File.Copy(f, Path.Combine(Klasor, Path.GetFileName(f)));
            File.Copy(Path.Combine(kaynak, "ERPServis.Tests.dll.config"), Path.Combine(Klasor, "ERPServis.exe.config"));
            // Each argument becomes one line of Servis.Set, for example "MAIL|<connection>" or
            // "CIRO|<connection>|1"; the tests give one line per catalog to run.
            File.WriteAllLines(Path.Combine(Klasor, "Servis.Set"), servisSet);
            // --no-daemon keeps mono-service in the foreground so Kill ends the service. The lock
            // file and the working directory (-l, -d) both point into the per-test folder.
            var psi = new ProcessStartInfo("mono-service", "--no-daemon -l:" + Path.Combine(Klasor, "servis.lock") + " -d:" + Klasor + " ERPServis.exe")
            { UseShellExecute = false, WorkingDirectory = Klasor };
            // Lets Mono resolve file paths regardless of letter case and backslash separators.
            psi.EnvironmentVariables["MONO_IOMAP"] = "all";
            // Start returns at once; readiness is observed only through Bekle.
            islem = Process.Start(psi);
        }

        /// <summary>The service's log (Erp12Servis&lt;date&gt;.txt).</summary>
        public string Log
        {
            // Joins every matching log file, or returns an empty string before the first one
            // exists. FileShare.ReadWrite | Delete lets these files be opened while the running
            // service still holds them for writing.
            get
            {
                var sb = new StringBuilder();
                foreach (var f in Directory.GetFiles(Klasor, "Erp12Servis*.txt"))
                    using (var r = new StreamReader(new FileStream(f, FileMode.Open, FileAccess.Read, FileShare.ReadWrite | FileShare.Delete)))
                        sb.Append(r.ReadToEnd());
                return sb.ToString();
            }
        }

        /// <summary>
        /// Polls kosul until it is true or saniye seconds pass (90 s → 90000 ms for SpinUntil), and
        /// returns false on timeout. An exception from the condition counts as false, so a query on
        /// a row or object the service has not written yet keeps waiting instead of failing.
        /// </summary>
        public bool Bekle(Func<bool> kosul, int saniye = 90)
        {
            return SpinWait.SpinUntil(() => { try { return kosul(); } catch (Exception) { return false; } }, saniye * 1000);
        }

        public void Dispose()
        {
            // Kills the process only if it is still running. It then waits up to 10 s so the
            // process releases the folder's files before the delete. Errors are swallowed so
            // disposal never hides the test's own assertion.
            try { if (!islem.HasExited) islem.Kill(); islem.WaitForExit(10000); } catch (Exception) { }
            // Recursive; if a file is still locked the temporary folder stays behind.
            try { Directory.Delete(Klasor, true); } catch (Exception) { }
        }
    }

    /// <summary>A local SMTP server on 127.0.0.1:18725 (the mail account of the test's LOKASYON row) keeping each message.</summary>
    sealed class LocalSmtp : IDisposable
    {
        /// <summary>
        /// The fixed loopback port matches EMAIL_HOST/EMAIL_PORTNO of the mail test's LOKASYON row.
        /// A second instance's Start fails while one is listening.
        /// </summary>
        readonly TcpListener listener = new TcpListener(IPAddress.Loopback, 18725);
        /// <summary>
        /// Each entry holds the MAIL/RCPT lines of one message followed by its DATA lines, joined
        /// with \n. The queue is concurrent because every session runs on its own thread.
        /// </summary>
        public readonly ConcurrentQueue<string> Mesajlar = new ConcurrentQueue<string>();

        public LocalSmtp()
        {
            // Listening starts before the accept thread so the service can connect as soon as the
            // constructor returns.
            listener.Start();
            new Thread(() =>
            {
                // The accept loop ends when Dispose's Stop makes AcceptTcpClient throw. Each
                // client gets its own background thread, so a stuck session blocks no other, and
                // none of them keeps the test process alive.
                while (true)
                {
                    TcpClient c;
                    try { c = listener.AcceptTcpClient(); } catch (Exception) { return; }
                    new Thread(() => Oturum(c)) { IsBackground = true }.Start();
                }
            }) { IsBackground = true }.Start();
        }

        /// <summary>
        /// Server side of a minimal SMTP dialogue: every command gets a success reply, credentials
        /// and addresses are never checked, and unknown commands also get 250.
        /// </summary>
        void Oturum(TcpClient c)
        {
            using (c)
            using (var s = c.GetStream())
            using (var r = new StreamReader(s, Encoding.ASCII))
            using (var w = new StreamWriter(s, Encoding.ASCII) { NewLine = "\r\n", AutoFlush = true })
            {
                w.WriteLine("220 localhost");
                // zarf gathers the MAIL FROM and RCPT TO lines of the current message and is
                // cleared after each DATA. This lets tests find a message by its sender or any
                // recipient.
                string satir, zarf = "";
                while ((satir = r.ReadLine()) != null)
                {
                    // Upper-cased only for matching; stored lines keep the client's case, so tests
                    // match "RCPT TO:<...>" as sent.
                    var komut = satir.ToUpperInvariant();
                    // The multi-line EHLO reply uses "250-" for continuation and "250 " for the
                    // last line. Advertising AUTH lets the service's client log in with the
                    // location's user and password. The AUTH LOGIN branch reads and discards the
                    // two credential lines.
                    if (komut.StartsWith("EHLO")) { w.WriteLine("250-localhost"); w.WriteLine("250 AUTH LOGIN PLAIN"); }
                    else if (komut.StartsWith("AUTH LOGIN")) { w.WriteLine("334 VXNlcm5hbWU6"); r.ReadLine(); w.WriteLine("334 UGFzc3dvcmQ6"); r.ReadLine(); w.WriteLine("235 OK"); }
                    else if (komut.StartsWith("AUTH")) w.WriteLine("235 OK");
                    else if (komut.StartsWith("MAIL") || komut.StartsWith("RCPT")) { zarf += satir + "\n"; w.WriteLine("250 OK"); }
                    else if (komut.StartsWith("DATA"))
                    {
                        // Reads the body up to the lone "." line, or to end of stream. Lines are
                        // kept as received, without undoing dot-stuffing.
                        w.WriteLine("354 go");
                        var sb = new StringBuilder(zarf);
                        while ((satir = r.ReadLine()) != null && satir != ".") sb.Append(satir).Append('\n');
                        // Queued before the 250 reply, so the message is already counted by the
                        // time the client sees success.
                        Mesajlar.Enqueue(sb.ToString());
                        zarf = "";
                        w.WriteLine("250 OK");
                    }
                    else if (komut.StartsWith("QUIT")) { w.WriteLine("221 bye"); return; }
                    else w.WriteLine("250 OK");
                }
            }
        }

        /// <summary>The decoded base64 parts of a message (its attachment).</summary>
        public static string Ekler(string mesaj)
        {
            // The pattern matches a base64 transfer-encoding header, any further header lines, a
            // blank line, then one or more base64 lines. The captured lines are joined without
            // newlines, decoded and read as UTF-8, and all parts are concatenated. It relies on
            // Oturum's \n line ends, and a message without a base64 part gives an empty string.
            var sb = new StringBuilder();
            foreach (Match m in Regex.Matches(mesaj, @"Content-Transfer-Encoding: base64\n(?:[^\n]+\n)*\n((?:[A-Za-z0-9+/=]+\n)+)", RegexOptions.IgnoreCase))
                sb.Append(Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups[1].Value.Replace("\n", ""))));
            return sb.ToString();
        }

        /// <summary>
        /// Stopping ends the accept loop; sessions already open run on until their client quits.
        /// </summary>
        public void Dispose() { listener.Stop(); }
    }

    /// <summary>
    /// Each job of the service run from its start (mono-service) on catalogs of the product's schema; the rows are the
    /// test's own, the objects the service creates at start (KC_OZET_LISTE_BUGUN, KC_ACIK_FISLER, ...) its own.
    /// </summary>
    public class ServisTests : IClassFixture<LocalWeb>
    {
        /// <summary>
        /// The shared fixture the service's configured addresses point at. Each recorded request
        /// exposes its path as Key and its body as Value, and BodyOf gives the body posted to a
        /// path.
        /// </summary>
        readonly LocalWeb web;
        public ServisTests(LocalWeb web) { this.web = web; }

        /// <summary>
        /// Returns the scalar result of a single statement through DatabaseTests.Calistir.
        /// </summary>
        static object Deger(string katalog, string sql) { return DatabaseTests.Calistir(katalog, sql); }

        static DataTable Tablo(string katalog, string sql)
        {
            var t = new DataTable();
            // The adapter opens and closes its own connection; the connection string is
            // Sema.Sunucu followed by the catalog name.
            using (var da = new SqlDataAdapter(sql, Sema.Sunucu + katalog)) da.Fill(t);
            return t;
        }

        static string[] Satirlar(string katalog, string sql)
        {
            // Each row becomes its values joined with commas. Decimals use "0.##" in the invariant
            // culture (4.40 → "4.4", 10.00 → "10"), DBNull becomes "" (so "1103,," is a row with
            // two nulls), and bit columns become True/False.
            return Tablo(katalog, sql).Select().Select(r => string.Join(",", r.ItemArray.Select(v => v is decimal d ? d.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture) : Convert.ToString(v)))).ToArray();
        }

        static JObject Json(string govde)
        {
            // A body may be a JSON object or a JSON string holding an object's text, in which case
            // the string is parsed again. Any other shape throws the cast, which inside Bekle just
            // means "not yet".
            var token = JToken.Parse(govde);
            return token.Type == JTokenType.String ? JObject.Parse((string)token) : (JObject)token;
        }

        [Fact]
        public void MailJobs_SendTheDesignOfEachDueJobToItsAddress_AndCloseEveryJob()
        {
            // Creates the catalog; the returned connection string goes into the Servis.Set line.
            var conn = Sema.Katalog("ERPSERVIS_MAIL");
            // The LOKASYON row is the sending account, pointed at LocalSmtp. Jobs 601–603 fell due
            // five minutes ago and 604 falls due tomorrow. 601 lists two recipients separated by a
            // semicolon, 602 uses the [CARI] placeholder for customer ML-1's EMAIL, and 603 is not
            // an address. Design 501 prints its FISID parameter, so each attachment shows the
            // job's ISLEM_ID.
            DatabaseTests.Calistir("ERPSERVIS_MAIL",
                "INSERT INTO LOKASYON (AD, EMAIL_ADRES, EMAIL_HOST, EMAIL_PORTNO, EMAIL_USER, EMAIL_PASSWORD, SSL) VALUES (N'Mail Şube', N'servis@erp.test', N'127.0.0.1', N'18725', N'servis', N'p1', 0)",
                "INSERT INTO CARI (KOD, AD, EMAIL) VALUES (N'ML-1', N'Mail Müşteri', N'musteri@erp.test')",
                "INSERT INTO RAPOR_BELGE (ID, RAPOR_ID, FORM, RAPOR, DOSYA) VALUES (501, 1, N'Fatura', 0, N'<?xml version=\"1.0\" encoding=\"utf-8\"?><Report><Dictionary>"
                    + "<MsSqlDataConnection Name=\"Connection\" ConnectionString=\"x\"/><Parameter Name=\"FISID\" DataType=\"System.String\"/></Dictionary>"
                    + "<ReportPage Name=\"Page1\"><TextObject Name=\"T1\" Text=\"Fatura No: [FISID]\"/></ReportPage></Report>')",
                "INSERT INTO GOREVLER (ID, GOREV_TURU, AKTIF, BASLAMA_TARIHI, EMAIL, BELGE_DIZAYN, ISLEM_ID, CARI) VALUES "
                    + "(601, N'MAILGONDER', 1, DATEADD(MINUTE, -5, GETDATE()), N'alici@erp.test;kopya@erp.test', 501, 77, NULL), "
                    + "(602, N'MAILGONDER', 1, DATEADD(MINUTE, -5, GETDATE()), N'[CARI]', 501, 78, (SELECT ID FROM CARI WHERE KOD = N'ML-1')), "
                    + "(603, N'MAILGONDER', 1, DATEADD(MINUTE, -5, GETDATE()), N'adres-degil', 501, 79, NULL), "
                    + "(604, N'MAILGONDER', 1, DATEADD(DAY, 1, GETDATE()), N'yarin@erp.test', 501, 80, NULL)");

            // The SMTP listener starts before the service so its first send finds the port open.
            using (var smtp = new LocalSmtp())
            using (var servis = new Servis("MAIL|" + conn))
            {
                // The run is complete at three closed jobs and two messages. 601 and 602 are sent,
                // 603 is closed without a message, and 604 stays open because it is not due.
                Assert.True(servis.Bekle(() => Convert.ToInt32(Deger("ERPSERVIS_MAIL", "SELECT COUNT(*) FROM GOREVLER WHERE AKTIF = 0")) == 3 && smtp.Mesajlar.Count == 2), servis.Log);

                // 604 keeps AKTIF 1 with an empty SONUC. 603's SONUC ends with the rejected text
                // itself.
                Assert.Equal(new[] { "601,False,Mail Gönderildi", "602,False,Mail Gönderildi", "603,False,Gönderilecek mail adresi geçersiz adres-degil", "604,True," },
                    Satirlar("ERPSERVIS_MAIL", "SELECT ID, AKTIF, SONUC FROM GOREVLER ORDER BY ID"));
                var mesajlar = smtp.Mesajlar.ToArray();
                // Both of 601's recipients go into one message as two RCPT lines, so exactly one
                // message carries the first recipient.
                var ilk = mesajlar.Single(m => m.Contains("<alici@erp.test>"));
                Assert.Contains("RCPT TO:<kopya@erp.test>", ilk);
                // The design was filled with FISID = ISLEM_ID 77 before being attached.
                Assert.True(LocalSmtp.Ekler(ilk).Contains("Fatura No: 77"), ilk);
                Assert.Contains("Fatura No: 78", LocalSmtp.Ekler(mesajlar.Single(m => m.Contains("RCPT TO:<musteri@erp.test>"))));
                // The envelope sender is the location's EMAIL_ADRES.
                Assert.Contains("MAIL FROM:<servis@erp.test>", ilk);
            }
        }

        [Fact]
        public void StockCosting_MatchesIssuesToReceiptsFirstInFirstOut_InEachDatabase()
        {
            // Two catalogs served by one service run show the job working on each database
            // separately.
            var kataloglar = new[] { "ERPSERVIS_MALIYET1", "ERPSERVIS_MALIYET2" };
            foreach (var k in kataloglar)
            {
                Sema.Katalog(k);
                DatabaseTests.Calistir(k,
                    "INSERT INTO FIS_TURU (ID, AD, IADE, GIRIS) VALUES (1, N'Alış', 0, 1), (2, N'Satış', 0, -1)",
                    // Receipts 1 (10) and 2 (5), issues 3 (4) and 4 (8) of product 7; an allocation of a deleted issue line.
                    "INSERT INTO FIS_DETAY (ID, STOK, LOKASYON, FIS_TARIHI, FIS, FIS_TURU, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES "
                        + "(1,7,1,'2024-01-01',1,1,10,0,0), (2,7,1,'2024-01-02',2,1,5,0,0), (3,7,1,'2024-01-03',3,2,0,4,0), (4,7,1,'2024-01-04',4,2,0,8,0)",
                    "INSERT INTO FIS_DETAY_MALIYET (STOK,FIS_DETAY_GIRIS,FIS_DETAY_CIKIS,MIKTAR_GIRIS,MIKTAR_CIKIS,MIKTAR,MIKTAR_KALAN) VALUES (7,1,99,10,1,1,9)");
            }

            using (var servis = new Servis(kataloglar.Select(k => k + "|" + Sema.Sunucu + k + "|0").ToArray()))
                Assert.True(servis.Bekle(() => kataloglar.All(k => Convert.ToInt32(Deger(k, "SELECT COUNT(*) FROM FIS_DETAY_MALIYET WHERE STOK = 7 AND FIS_DETAY_CIKIS <> 99")) == 3)
                    && Regex.Matches(servis.Log, @"Stok Maliyetlendir \| Tamamlandı").Count == 2), servis.Log);

            foreach (var k in kataloglar)
                Assert.Equal(new[] { "1,3,4,6", "1,4,6,0", "2,4,2,3" },
                    Satirlar(k, "SELECT FIS_DETAY_GIRIS, FIS_DETAY_CIKIS, MIKTAR, MIKTAR_KALAN FROM FIS_DETAY_MALIYET WHERE STOK = 7 ORDER BY ID"));
        }

        [Fact]
        public void Turnover_PostsTodaysTotalsOfEachSalesLocation()
        {
            var conn = Sema.Katalog("ERPSERVIS_CIRO");
            // Expected totals: Today and GenelToplam are 100 + 50 − 20 = 130. Cash is 100 taken
            // minus 20 paid back = 80, card is 50, returns are 20, and the unclosed POS_GECICI
            // gives 30 in open tables.
            DatabaseTests.Calistir("ERPSERVIS_CIRO",
                "INSERT INTO LOKASYON (AD, LOKASYON_TURU) VALUES (N'Ciro Şube', 1007)",
                "INSERT INTO FIS_TURU (ID, AD, IADE, GIRIS) VALUES (11, N'Perakende Satış', 0, -1), (12, N'Perakende İade', 1, 1)",
                "INSERT INTO FINANS_ISLEM_TURU (ID, AD, BORCLU, ALACAKLI) VALUES (1, N'Nakit Tahsilat', N'K', N'C'), (2, N'Nakit Ödeme', N'C', N'K'), (15, N'Kredi Kartı', N'B', N'C')",
                // Two sales (100 in cash, 50 by card) and a return of 20 paid back in cash, all today; an open table of 30.
                "INSERT INTO FIS (ID, LOKASYON, FIS_TURU, FIS_TARIHI, GENELTOPLAM, FIS_CARIYI_ETKILERMI) SELECT 901, ID, 11, GETDATE(), 100, 1 FROM LOKASYON WHERE AD = N'Ciro Şube'",
                "INSERT INTO FIS (ID, LOKASYON, FIS_TURU, FIS_TARIHI, GENELTOPLAM, FIS_CARIYI_ETKILERMI) SELECT 902, ID, 11, GETDATE(), 50, 1 FROM LOKASYON WHERE AD = N'Ciro Şube'",
                "INSERT INTO FIS (ID, LOKASYON, FIS_TURU, FIS_TARIHI, GENELTOPLAM, FIS_CARIYI_ETKILERMI) SELECT 903, ID, 12, GETDATE(), 20, 1 FROM LOKASYON WHERE AD = N'Ciro Şube'",
                "INSERT INTO FINANS_DETAY (ID, FIS, FINANS_ISLEM_TURU, TUTAR, KUR) VALUES (911, 901, 1, 100, 1), (912, 902, 15, 50, 1), (913, 903, 2, 20, 1)",
                "INSERT INTO POS_GECICI (PC_ID, LOKASYON, TUTAR, ODENEN_TUTAR, KAPANDI) SELECT 1, ID, 30, 0, 0 FROM LOKASYON WHERE AD = N'Ciro Şube'");
            // The location's ID picks this catalog's post among everything the shared fixture has
            // recorded.
            long lokasyon = Convert.ToInt64(Deger("ERPSERVIS_CIRO", "SELECT ID FROM LOKASYON WHERE AD = N'Ciro Şube'"));

            // Waits for a post to the report path that carries this location.
            using (var servis = new Servis("CIRO|" + conn + "|1"))
                Assert.True(servis.Bekle(() => web.Requests.Any(r => r.Key == "/Data/SetRaporServis.php" && (long)Json(r.Value)["Lokasyon"] == lokasyon)), servis.Log);

            // The last matching post is checked in case the job posted more than once.
            var json = Json(web.Requests.Last(r => r.Key == "/Data/SetRaporServis.php" && (long)Json(r.Value)["Lokasyon"] == lokasyon).Value);
            Assert.Equal("Ciro Şube", (string)json["LokasyonAd"]);
            Assert.Equal("ERPSERVIS_CIRO", (string)json["DatabaseName"]);
            Assert.Equal(130m, (decimal)json["Today"]);
            Assert.Equal(130m, (decimal)json["GenelToplam"]);
            Assert.Equal(80m, (decimal)json["Nakit"]);
            Assert.Equal(50m, (decimal)json["KrediKarti"]);
            Assert.Equal(20m, (decimal)json["Iadeler"]);
            Assert.Equal(30m, (decimal)json["AcikMasalar"]);
        }

        [Fact]
        public void StaticIp_PostsTheNewAddressWithTheKey_ADatabaseWithoutKeyIsOnlyLogged()
        {
            // The first catalog keeps VKASACEPTEIP as created; the second's view is replaced so it
            // holds an address and a key.
            var anahtarsiz = Sema.Katalog("ERPSERVIS_IP1");
            var anahtarli = Sema.Katalog("ERPSERVIS_IP2");
            // The key entered for the second database, kept in the view as the service keeps it.
            DatabaseTests.Calistir("ERPSERVIS_IP2", "DROP VIEW VKASACEPTEIP", "CREATE VIEW VKASACEPTEIP AS SELECT N'1.2.3.4' AS IP, N'KEY-ERP' AS KEYSTR");

            // Both catalogs are served by one service run.
            using (var servis = new Servis("IP1|" + anahtarsiz + "|2", "IP2|" + anahtarli + "|2"))
            {
                // The run is complete when the keyed catalog's stored address has changed to the
                // new one and the log reports the keyless catalog.
                Assert.True(servis.Bekle(() => (string)Deger("ERPSERVIS_IP2", "SELECT IP FROM VKASACEPTEIP") == "10.20.30.40"
                    && servis.Log.Contains("Kasa Cepte Key Bulunamadı")), servis.Log);
                // The post carries the key and the new address.
                var json = Json(web.BodyOf("/data/outLineEntry.php"));
                Assert.Equal("KEY-ERP", (string)json["key"]);
                Assert.Equal("10.20.30.40", (string)json["value"]);
                // The key is left as stored.
                Assert.Equal("KEY-ERP", Deger("ERPSERVIS_IP2", "SELECT KEYSTR FROM VKASACEPTEIP"));
                // The keyless catalog's address stays NULL; it is only logged.
                Assert.Equal(DBNull.Value, Deger("ERPSERVIS_IP1", "SELECT IP FROM VKASACEPTEIP"));
            }
        }

        [Fact]
        public void OpenReceipts_PostsTheLinesOfEveryOpenReceipt()
        {
            var conn = Sema.Katalog("ERPSERVIS_ACIK");
            DatabaseTests.Calistir("ERPSERVIS_ACIK",
                "INSERT INTO POS_BOLUM (ID, AD) VALUES (1, N'Bahçe')",
                "INSERT INTO POS_MASA (ID, USTID, AD) VALUES (1001, 1, N'M3')",
                "INSERT INTO POS_SIPARIS_TIPI (ID, AD) VALUES (1, N'Masa')",
                "INSERT INTO CARI (ID, KOD, AD, CARI_TUR) VALUES (1001, N'AF-G', N'Garson Ali', 2)",
                "INSERT INTO STOK (ID, AD) VALUES (1001, N'Çay'), (1002, N'Tost')",
                // An open receipt of 100 with a customer discount of 10 and a closed one.
                "INSERT INTO POS_GECICI (ID, PC_ID, LOKASYON, MASA, POS_SIPARIS_TIPI, PERSONEL, KISI, TUTAR, CARI_INDIRIM_TOPLAMI, KAPANDI) VALUES "
                    + "(1041, 1, 1, 1001, 1, 1001, 2, 100, 10, 0), (1042, 1, 1, 0, 1, 1001, 1, 25, 0, 1)",
                "INSERT INTO POS_GECICI_DETAY (ID, POS_GECICI, STOK, MIKTAR, TUTAR) VALUES (1051, 1041, 1001, 3, 60), (1052, 1041, 1002, 1, 40), (1053, 1042, 1002, 1, 25)");

            using (var servis = new Servis("ACIK|" + conn + "|3"))
                Assert.True(servis.Bekle(() => web.Requests.Any(r => r.Key == "/data/SetBekleyenFisler.php" && (string)Json(r.Value)["DatabaseName"] == "ERPSERVIS_ACIK")), servis.Log);

            // Lines are sorted before comparing because their order in tbFisler is not fixed.
            var json = Json(web.Requests.Last(r => r.Key == "/data/SetBekleyenFisler.php" && (string)Json(r.Value)["DatabaseName"] == "ERPSERVIS_ACIK").Value);
            Assert.Equal(new[] { "1041|Bahçe\\M3|Garson Ali|Masa|Çay|54", "1041|Bahçe\\M3|Garson Ali|Masa|Tost|36" },
                ((JArray)json["tbFisler"]).Select(r => string.Join("|", (long)r["ID"], (string)r["MASA"], (string)r["PERSONEL"], (string)r["POS_SIPARIS_TIPI"], (string)r["STOK"], ((decimal)r["TUTAR"]).ToString("0.##"))).OrderBy(s => s).ToArray());
        }

        [Fact]
        public void ZenlenixStock_PostsTheQuantityOfEachPublishedBarcode_AndKeepsWhatWasSent()
        {
            var conn = Sema.Katalog("ERPSERVIS_ZEN");
            // Expected quantities: barcode 8690001 has 10 in and 3 out, giving 7, and 8690002 has
            // 4. 8690003 belongs to product 1002, which has WEBDEYAYINLANIRMI 0.
            DatabaseTests.Calistir("ERPSERVIS_ZEN",
                "UPDATE FIRMASABITLERI SET NORSATIA_PAKET = N'QR-ZEN'",
                "INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI) VALUES (1001, N'Web Ürün', 1), (1002, N'Mağaza Ürün', 0)",
                "INSERT INTO STOK_BARKOD (ID, BARKOD) VALUES (1011, N'8690001'), (1012, N'8690002'), (1013, N'8690003')",
                // 10 in and 3 out of the first barcode, 4 in of the second, at location 1; the unpublished product is left out.
                "INSERT INTO FIS_DETAY (ID, FIS, STOK, LOKASYON, BARKOD, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES "
                    + "(1021, 1, 1001, 1, N'8690001', 10, 0, 0), (1022, 2, 1001, 1, N'8690001', 0, 3, 0), (1023, 1, 1001, 1, N'8690002', 4, 0, 0), (1024, 1, 1002, 1, N'8690003', 9, 0, 0)");

            // B2B_BARKOD_MIKTAR keeps what was sent; the wait needs its two rows with ID > 0.
            using (var servis = new Servis("ZEN|" + conn + "|4"))
                Assert.True(servis.Bekle(() => Convert.ToInt32(Deger("ERPSERVIS_ZEN", "SELECT COUNT(*) FROM B2B_BARKOD_MIKTAR WHERE ID > 0")) == 2), servis.Log);

            Assert.Equal(new[] { "1011,7,1", "1012,4,1" }, Satirlar("ERPSERVIS_ZEN", "SELECT ID, MEVCUT, LOKASYON FROM B2B_BARKOD_MIKTAR WHERE ID > 0 ORDER BY ID"));
            // Only commands carrying this company's NORSATIA_PAKET value as QrCode are kept, so
            // posts from other catalogs are skipped.
            var komutlar = web.Requests.Where(r => r.Key == "/paket1/Classes/Data/veri.php").Select(r => JObject.Parse(r.Value)).Where(j => (string)j["QrCode"] == "QR-ZEN").Select(j => (string)j["Sql"]).ToArray();
            // Each barcode's row at its location is deleted and then inserted with the new
            // quantity. The patterns accept 7, 7.0 or 7.00 because the decimal's text form may
            // carry zeros.
            Assert.Contains("DELETE FROM stok_miktar WHERE barkod_id=1011 and lokasyon=1", komutlar);
            Assert.Contains(komutlar, k => Regex.IsMatch(k, @"^INSERT INTO stok_miktar \(barkod_id,miktar,lokasyon\) Values \(1011,7\.?0*,1\)$"));
            Assert.Contains(komutlar, k => Regex.IsMatch(k, @"^INSERT INTO stok_miktar \(barkod_id,miktar,lokasyon\) Values \(1012,4\.?0*,1\)$"));
            // No command mentions the unpublished product's barcode.
            Assert.DoesNotContain(komutlar, k => k.Contains("1013"));
        }

        [Fact]
        public void EDocuments_SendTheMobileDocumentsOfTheListsAndStampThem()
        {
            var conn = Sema.Katalog("ERPSERVIS_EBELGE2");
            // 1103's totals are SATIR_TOTAL 90 and GENELTOPLAM 108, while its line is 100 + 18.
            // Only customer 1001's tax number is in E_FATURA_MUKELLEFLERI and
            // E_IRSALIYE_MUKELLEFLERI; customer 1002 is not.
            DatabaseTests.Calistir("ERPSERVIS_EBELGE2",
                "INSERT INTO EBELGE (LOKASYON, AD, VERGI_NUMARASI, ENTEGRATOR, E_FATURA, FATURA_ALIAS, FATURA_FIRMA_KODU, FATURA_KULLANICI_ADI, FATURA_SIFRE) VALUES (0, N'Firma', N'1234567890', 7, 1, N'urn:gb', N'FK1', N'kul', N'sif')",
                "INSERT INTO EBELGE_FIRMA_ADRES (ADRES, IL, ILCE) VALUES (N'Cad. 1', N'Ankara', N'Cankaya')",
                "INSERT INTO E_FATURA_SERILERI (SERI, FK_EBELGE_TIPI, LOKASYON) VALUES (N'FTR', 1, 0), (N'ARS', 2, 0), (N'IRS', 3, 0), (N'MUS', 4, 0)",
                "INSERT INTO CARI (ID, KOD, AD, VERGI_NUMARASI) VALUES (1001, N'EB-KAYITLI', N'Kayıtlı Market', N'2222222222'), (1002, N'EB-ARSIV', N'Arşiv Market', N'11111111111')",
                "INSERT INTO E_FATURA_MUKELLEFLERI (TAXID_PERSONELID, NAME, ALIAS) VALUES (N'2222222222', N'KAYITLI MARKET A.Ş.', N'urn:mail:kayitli')",
                "INSERT INTO E_IRSALIYE_MUKELLEFLERI (TAXID_PERSONELID, NAME, ALIAS) VALUES (N'2222222222', N'KAYITLI MARKET A.Ş.', N'urn:mail:irs')",
                "INSERT INTO FK_STOK_BRIM_EFATURA (ID, KOD, AD) VALUES (1, N'C62', N'Adet')",
                "INSERT INTO STOK_BIRIM (ID, AD, FK_STOK_BRIM_EFATURA) VALUES (1, N'Adet', 1)",
                "INSERT INTO STOK (ID, AD) VALUES (1001, N'Elma Sirkesi')",
                // Mobile documents: an invoice to a registered user, an e-archive invoice, one whose totals do not match its
                // lines (a mistake the document check finds), a despatch and a producer receipt numbered by the service.
                "INSERT INTO FIS (ID, FIS_TURU, CARI, FIS_TARIHI, FIS_BASIM_TIPI, SATIR_TOPLAM, KDV_TOPLAM, GENELTOPLAM, MOBIL_MI, E_FATURA_GIDIS_KODU_GECICI, E_FATURA_BELGE_NO_GEICICI) VALUES "
                    + "(1101, 2, 1001, DATEADD(HOUR, -2, GETDATE()), 3, 100, 18, 118, 1, N'11111111-1111-1111-1111-000000001101', N'FTR2026000000007'), "
                    + "(1102, 2, 1002, DATEADD(HOUR, -2, GETDATE()), 4, 100, 18, 118, 1, N'11111111-1111-1111-1111-000000001102', N'ARS2026000000008'), "
                    + "(1103, 2, 1002, DATEADD(HOUR, -2, GETDATE()), 4, 90, 18, 108, 1, N'11111111-1111-1111-1111-000000001103', N'ARS2026000000009'), "
                    + "(1104, 6, 1001, DATEADD(HOUR, -2, GETDATE()), 0, 100, 18, 118, 1, N'11111111-1111-1111-1111-000000001104', N'IRS2026'), "
                    + "(1105, 37, 1002, DATEADD(HOUR, -2, GETDATE()), 13, 100, 0, 100, 1, N'11111111-1111-1111-1111-000000001105', N'MUS2026')",
                "INSERT INTO FIS_DETAY (ID, FIS, STOK, STOK_BIRIM, MIKTAR_FIS, FIYAT, TUTAR, KDV_TOPTAN, TOPLAM_KDV, TOPLAM_KDV_MATRAHI) VALUES "
                    + "(1111, 1101, 1001, 1, 2, 50, 100, 18, 18, 100), (1112, 1102, 1001, 1, 2, 50, 100, 18, 18, 100), (1113, 1103, 1001, 1, 2, 50, 100, 18, 18, 100), "
                    + "(1114, 1104, 1001, 1, 2, 50, 100, 18, 18, 100), (1115, 1105, 1001, 1, 2, 50, 100, 0, 0, 100)");

            // The service runs this catalog's e-document jobs.
            using (var servis = new Servis("EBELGE|" + conn + "|567"))
            {
                // The wait needs three documents with a send code, plus log lines for the failed
                // e-archive document (1103) and the despatch.
                Assert.True(servis.Bekle(() => Convert.ToInt32(Deger("ERPSERVIS_EBELGE2", "SELECT COUNT(*) FROM FIS WHERE ISNULL(E_FATURA_GIDIS_KODU, N'') <> N''")) == 3
                    && servis.Log.Contains("e-ArşivFatura Gönderilemedi") && servis.Log.Contains("e-İrsaliye")), servis.Log);

                // 1101, 1102 and 1105 get a send code and a BELGENO numbered from 1 in their
                // series, regardless of the temporary number's own sequence (7, 8). 1103 is
                // refused by the line check and 1104, the despatch, is not sent, so both keep
                // empty fields.
                Assert.Equal(new[] { "1101,u-2,FTR2026000000001", "1102,u-1,ARS2026000000001", "1103,,", "1104,,", "1105,u-3,MUS2026000000001" },
                    Satirlar("ERPSERVIS_EBELGE2", "SELECT ID, E_FATURA_GIDIS_KODU, BELGENO FROM FIS ORDER BY ID"));
                // the producer receipt got its number from its series and year
                Assert.Equal("MUS2026000000001", Deger("ERPSERVIS_EBELGE2", "SELECT BELGENO FROM AS_EBELGE_GUID WHERE BELGE_UID = N'11111111-1111-1111-1111-000000001105'"));
                // The invoice to the registered customer is addressed to the alias from
                // E_FATURA_MUKELLEFLERI.
                Assert.Contains("urn:mail:kayitli", web.BodyOf("/invoice/send"));
                Assert.Contains("Satır toplamlarında hata var", servis.Log);
                // despatches are listed, but no client here sends them
                Assert.Equal("1104", Convert.ToString(Deger("ERPSERVIS_EBELGE2", "EXEC E_IRSALIYE_MOBIL_GONDERILMEMIS @IDLER=''")));
            }
        }

        [Fact]
        public void BurdanbiStock_SendsTheChangedProductsAndTheirShelfQuantities()
        {
            var conn = Sema.Katalog("ERPSERVIS_BB");
            // Price list 1051 becomes the company's web price list. Both products are recorded in
            // SEQUNCES_DEGISIKLIK as changed just now. Expected shelf quantities are 12 for the
            // first product and 5 − 2 = 3 for the second.
            DatabaseTests.Calistir("ERPSERVIS_BB",
                "INSERT INTO STOK_FIYAT_AD (ID, AD) VALUES (1051, N'WEB')",
                "UPDATE FIRMASABITLERI SET WEB_FIYAT_ID = 1051",
                "INSERT INTO CARI (KOD, AD, CARI_TUR) VALUES (N'BB-1', N'magaza', 2)",
                "INSERT INTO STOK_GRUP (ID, USTID, AD, WEBDEYAYINLANIRMI) VALUES (1001, 0, N'Gıda', 1)",
                "INSERT INTO STOK_VERGI (ID, AD, KDV_PAREKENDE) VALUES (1001, N'%20', 20)",
                "INSERT INTO FK_STOK_BRIM_EFATURA (ID, KOD, AD) VALUES (1001, N'C62', N'Adet')",
                "INSERT INTO STOK_BIRIM (ID, AD, FK_STOK_BRIM_EFATURA) VALUES (1001, N'Adet', 1001)",
                "INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI, STOK_VERGI, STOK_GRUP) VALUES (1001, N'Zeytinyağı', 1, 1001, 1001), (1002, N'Peynir', 1, 1001, 1001)",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (1011, 1001, 1001, 1, 1), (1012, 1002, 1001, 1, 1)",
                "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1021, 1011, N'8680001'), (1022, 1012, N'8680002')",
                "INSERT INTO STOK_STOK_BIRIM_FIYAT (ID, STOK_STOK_BIRIM, STOK_FIYAT_AD, FIYAT) VALUES (1031, 1011, 1051, 250), (1032, 1012, 1051, 90)",
                // both products were changed just now; 12 of the first in stock, 5 in and 2 out of the second
                "INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, TABLO, ISLEM, TARIH) VALUES (1001, N'STOK', 2, GETDATE()), (1002, N'STOK', 2, GETDATE())",
                "INSERT INTO FIS_DETAY (ID, FIS, STOK, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES (1041, 1, 1001, 12, 0, 0), (1042, 1, 1002, 5, 0, 0), (1043, 2, 1002, 0, 2, 0)");

            using (var servis = new Servis("BB|" + conn + "|8"))
            {
                // Completion is read from the log line the job writes at its end.
                Assert.True(servis.Bekle(() => servis.Log.Contains("Burdan Bi StokGönder | Tamamlandı.")), servis.Log);
                Assert.Contains("Miktar  = 2", servis.Log);
                // Product cards may be posted in several requests and more than once, hence
                // SelectMany and Distinct. Each card carries the barcode, the name, the web list
                // price, the retail VAT of 20, the UBL unit code from FK_STOK_BRIM_EFATURA and the
                // product ID as external reference.
                var urunler = web.Requests.Where(r => r.Key == "/bb/api/satis/urunkart").SelectMany(r => JArray.Parse(r.Value));
                Assert.Equal(new[] { "8680001|Zeytinyağı|250|20|C62|1001", "8680002|Peynir|90|20|C62|1002" },
                    urunler.Select(u => string.Join("|", (string)u["Barkod"], (string)u["Adi"], ((decimal)u["Fiyati"]).ToString("0.##"), ((decimal)u["Kdv"]).ToString("0.##"), (string)u["BirimUBL"], (string)u["disSistemRef"])).Distinct().OrderBy(s => s).ToArray());
                // Shelf quantities are posted as one array; Miktar is read as a double, so 12.0
                // prints as 12.
                var miktarlar = JArray.Parse(web.BodyOf("/bb/api/satis/rafmiktar"));
                Assert.Equal(new[] { "8680001|12|1001", "8680002|3|1002" },
                    miktarlar.Select(m => string.Join("|", (string)m["Barkod"], (double)m["Miktar"], (string)m["DisSistemRef"])).OrderBy(s => s).ToArray());
                // One TABLO_DEGISIKLIK entry set per product unit (1011, 1012) is left for the
                // sent units.
                Assert.Equal(2, Convert.ToInt32(Deger("ERPSERVIS_BB", "SELECT COUNT(DISTINCT TABLO_ID) FROM TABLO_DEGISIKLIK WHERE TABLO = N'STOK_STOK_BIRIM'")));
            }
        }

        [Fact]
        public void CommandFile_TaskListsTheTasks_OtherTextAnswersWithTheCommandList()
        {
            // The command file needs no seeded rows.
            var conn = Sema.Katalog("ERPSERVIS_TEST");
            using (var servis = new Servis("KOMUT|" + conn + "|1"))
            {
                // The service reads Cmd.Txt from its own folder and answers in TaskList.Txt or
                // Result.Txt there.
                string cmd = Path.Combine(servis.Klasor, "Cmd.Txt"), list = Path.Combine(servis.Klasor, "TaskList.Txt"), result = Path.Combine(servis.Klasor, "Result.Txt");
                // The command is written only after the service has logged its started task list.
                Assert.True(servis.Bekle(() => servis.Log.Contains("TASK LIST (Completed)")), servis.Log);

                // "Task" is answered by removing Cmd.Txt and writing TaskList.Txt, which lists
                // each task with its Servis.Set name; the wait is cut to 20 s.
                File.WriteAllText(cmd, "Task", Encoding.UTF8);
                Assert.True(servis.Bekle(() => !File.Exists(cmd) && File.Exists(list), 20), servis.Log);
                string text = File.ReadAllText(list);
                Assert.Contains("ERP12 Genel Görevler > KOMUT", text);
                Assert.Contains("Kasa Cepte Ciro Gönder > KOMUT", text);

                // An unknown command is also consumed, and Result.Txt reports it as faulty
                // together with the command list.
                File.WriteAllText(cmd, "Durdur", Encoding.UTF8);
                Assert.True(servis.Bekle(() => !File.Exists(cmd) && File.Exists(result), 20), servis.Log);
                Assert.Contains("Komut Hatalı | Durdur", File.ReadAllText(result));
            }
        }
    }
}
