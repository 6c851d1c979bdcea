/*
 * Tests the service's tasks and posts. It covers task creation from each database's task string,
 * restarts by the task control, the Burdanbi stock loop and its baseline file, Servis.Set and the
 * command file, and the posts of turnover, open receipts, Zenlenix commands and e-documents. One
 * LocalWeb fixture serves every test in the class: it answers each path with a fixed body and
 * records every request, so a test reads what was posted through BodyOf. Private members are
 * reached by reflection through Call. Tests share static state such as Basic.taskList,
 * Basic.threadTaskControl and files under Basic.ServicePath, and the assembly runs them one at a
 * time.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Reflection;
using System.Text;
using System.Threading;
using ERPServis;
using Newtonsoft.Json.Linq;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace ERPServis.Tests
{
    /// <summary>Local HTTP endpoint on 127.0.0.1:18765 (the address in the test App.config) that records every request.</summary>
    public sealed class LocalWeb : IDisposable
    {
        readonly HttpListener listener = new HttpListener();
        /// <summary>
        /// Each entry is a request's path and query paired with its body, in arrival order. The
        /// queue is concurrent because the serving thread adds entries while tests read them.
        /// </summary>
        public readonly ConcurrentQueue<KeyValuePair<string, string>> Requests = new ConcurrentQueue<KeyValuePair<string, string>>();

        /// <summary>
        /// Listening starts before the serving thread exists, so requests made at once wait in the
        /// listener's queue, and Start throws if the prefix is already in use.
        /// </summary>
        public LocalWeb()
        {
            listener.Prefixes.Add("http://127.0.0.1:18765/");
            listener.Start();
            // A background thread, so the listener's loop never keeps the test process alive.
            new Thread(Serve) { IsBackground = true }.Start();
        }

        /// <summary>
        /// Handles one request at a time. It reads the whole body as UTF-8, records it, then writes
        /// the fixed answer for the path.
        /// </summary>
        void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                // GetContext throws once Dispose has closed the listener, and that ends the loop.
                try { ctx = listener.GetContext(); } catch { return; }
                string body;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) body = r.ReadToEnd();
                // Recorded before the response is closed, so when a sender's call has returned,
                // its request is already in Requests.
                Requests.Enqueue(new KeyValuePair<string, string>(ctx.Request.Url.PathAndQuery, body));
                // The match uses AbsolutePath, which has no query string, while the recorded key
                // keeps the query.
                var path = ctx.Request.Url.AbsolutePath;
                // The marketplace login (taskBurdanbiStok): its api address is this listener, its session a cookie.
                if (path == "/bb/api/pos/login") ctx.Response.AddHeader("Set-Cookie", "sid=bb1; Path=/");
                // Any path not listed gets the plain body OK. TurnoverPost expects the address on
                // the /ip page to come back as the static IP.
                byte[] answer = Encoding.UTF8.GetBytes(path == "/ip" ? "<html><body>Current IP Address: 10.20.30.40</body></html>"
                    : path == "/auth/login" ? "{\"isSuccessed\":true,\"accessToken\":\"t1\"}"
                    : path == "/mustahsil/get" ? "{\"status\":\"ACCEPTED\",\"statusEnumValue\":3}"
                    : path == "/mustahsil/send" ? "{\"status\":\"ACCEPTED\",\"documentId\":\"MUS2026000000001\",\"documentUuid\":\"u-3\"}"
                    : path == "/invoice/send" ? "{\"status\":\"success\",\"invoiceId\":\"FTR2026000000001\",\"invoiceUUID\":\"u-2\"}"
                    : path == "/bb/api/pos/login" ? "{\"api\":\"http://127.0.0.1:18765/bb\",\"changedAt\":\"2000-01-01T00:00:00\"}"
                    : path == "/archive/send" ? "{\"status\":\"success\",\"invoiceId\":\"ARS2026000000001\",\"invoiceUUID\":\"u-1\",\"documentUrl\":\"x\"}" : "OK");
                ctx.Response.OutputStream.Write(answer, 0, answer.Length);
                ctx.Response.Close();
            }
        }

        /// <summary>
        /// Gives the body of the latest request whose path and query start with the given prefix,
        /// or null when none matched. After two archive sends, BodyOf("/archive/send") gives the
        /// second body.
        /// </summary>
        public string BodyOf(string path)
        {
            return Requests.Where(r => r.Key.StartsWith(path)).Select(r => r.Value).LastOrDefault();
        }

        public void Dispose() { listener.Close(); }
    }

    /// <summary>
    /// IClassFixture makes one LocalWeb for the whole class and disposes it after the last test.
    /// </summary>
    public class ERPServisTests : IClassFixture<LocalWeb>
    {
        readonly LocalWeb web;
        public ERPServisTests(LocalWeb web) { this.web = web; }

        /// <summary>
        /// A Type as target means a static method, and any other object an instance method, public
        /// or not. GetMethod matches by name alone. Invoke passes args as given, so a ref
        /// parameter's new value comes back in that same array, which StockCosting relies on.
        /// </summary>
        static object Call(object target, string method, params object[] args)
        {
            var t = target as Type ?? target.GetType();
            var flags = BindingFlags.NonPublic | BindingFlags.Public | (target is Type ? BindingFlags.Static : BindingFlags.Instance);
            return t.GetMethod(method, flags).Invoke(target is Type ? null : target, args);
        }

        /// <summary>
        /// Points at a port with a one-second connect timeout where no database answers, so
        /// database work in these tasks fails fast. taskString selects which tasks are made.
        /// </summary>
        static dbItem Db(string taskString)
        {
            return new dbItem { Name = "ERP12", ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=ERP12;User ID=sa;Password=x;Connect Timeout=1", taskString = taskString };
        }

        [Fact]
        public void TaskCreate_AddsBasicTaskAndOneFreshTaskPerKey()
        {
            // Here "0158" yields the basic task followed by one task per character:
            // taskMaliyetlendir, taskKasaCepteCiroGonder, taskEFaturaGonder and taskBurdanbiStok.
            var db = Db("0158");
            Call(new taskManager(), "taskCreate", new List<dbItem> { db });

            Assert.Equal(new[] { typeof(taskErpBasicTask), typeof(taskMaliyetlendir), typeof(taskKasaCepteCiroGonder), typeof(taskEFaturaGonder), typeof(taskBurdanbiStok) },
                Basic.taskList.Select(t => t.GetType()).ToArray());
            // Every created task holds the very same dbItem instance, not a copy.
            Assert.All(Basic.taskList, t => Assert.Same(db, t.selectdb));

            // The list is rebuilt rather than appended to. Each database contributes its basic
            // task, then one task per character: "34" gives the Kasa Cepte open receipts and
            // Zenlenix tasks, and "267" gives the static IP, e-dispatch and e-mustahsil tasks.
            Call(new taskManager(), "taskCreate", new List<dbItem> { Db("34"), Db("267") });
            Assert.Equal(new[] { "taskErpBasicTask", "taskKasaCepteAcikFisler", "taskZenlenixMiktar", "taskErpBasicTask", "taskStatikIpGonder", "taskEIrsaliyeGonder", "taskEMustahsilGonder" },
                Basic.taskList.Select(t => t.GetType().Name).ToArray());
        }

        [Fact]
        public void TaskControl_RestartsATaskWhoseThreadEnded()
        {
            // With taskStop set, the task's thread is expected to end shortly after it starts.
            var task = new taskEFaturaGonder { selectdb = Db("5"), taskStop = true };
            task.StartAsync();
            var ended = task.taskThread;
            Assert.True(ended.Join(10000));
            // The control only sees the tasks in Basic.taskList, so the ended task is put there
            // alone.
            Basic.taskList = new List<ITask> { task };
            // taskControlRun runs on a background thread so that it cannot hold the process open
            // after the test.
            new Thread(() => Call(typeof(taskManager), "taskControlRun")) { IsBackground = true }.Start();
            // The control drops the ended thread before the task makes and starts its new one.
            for (int i = 0; i < 100 && (task.taskThread == null || ReferenceEquals(task.taskThread, ended) || (task.taskThread.ThreadState & ThreadState.Unstarted) != 0); i++) Thread.Sleep(100);
            // The wait above polls every 100 ms, up to about 10 s, for a new thread that has
            // started.
            Assert.NotSame(ended, task.taskThread);
            // The restarted thread must also end within 10 s.
            Assert.True(task.taskThread.Join(10000));
        }

        [Fact]
        public void BasicTask_StartsTheControlAgainOnANewThreadWhenItsThreadEnded()
        {
            // An already finished thread stands for a control thread that has died.
            var ended = new Thread(() => { });
            ended.Start();
            Assert.True(ended.Join(10000));
            Basic.threadTaskControl = ended;
            var task = new taskErpBasicTask { selectdb = Db("") };
            task.StartAsync();
            // Starting the basic task must put a new, live thread into Basic.threadTaskControl.
            Assert.True(SpinWait.SpinUntil(() => Basic.threadTaskControl != ended && Basic.threadTaskControl.IsAlive, 10000));
            // Made background after the check, so neither the new control thread nor the task
            // thread holds the process open.
            Basic.threadTaskControl.IsBackground = true;
            task.Stop();
            task.taskThread.IsBackground = true;
        }

        [Fact]
        public void BurdanbiStock_TheTaskThreadLivesAsLongAsItsLoop()
        {
            var conn = ErpTestSema.Sema.Katalog("ERPSERVIS_BBLOOP");
            // Seeds one published product with a group, tax, unit, barcode and a price in list
            // 1051, the list that WEB_FIYAT_ID now names. It also adds a change record for the
            // STOK table.
            DatabaseTests.Calistir("ERPSERVIS_BBLOOP",
                "UPDATE FIRMASABITLERI SET WEB_FIYAT_ID = 1051",
                "INSERT INTO STOK_GRUP (ID, USTID, AD, WEBDEYAYINLANIRMI) VALUES (1001, 0, N'Gıda', 1)",
                "INSERT INTO STOK_VERGI (ID, AD, KDV_PAREKENDE) VALUES (1001, N'%20', 20)",
                "INSERT INTO STOK_BIRIM (ID, AD) VALUES (1001, N'Adet')",
                "INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI, STOK_VERGI, STOK_GRUP) VALUES (1001, N'Bal', 1, 1001, 1001)",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, STOK_BIRIM, CARPAN, VARSAYILAN) VALUES (1011, 1001, 1001, 1, 1)",
                "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1021, 1011, N'8680901')",
                "INSERT INTO STOK_STOK_BIRIM_FIYAT (ID, STOK_STOK_BIRIM, STOK_FIYAT_AD, FIYAT) VALUES (1031, 1011, 1051, 150)",
                "INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES, TABLO, ISLEM, TARIH) VALUES (1001, N'STOK', 2, GETDATE())");
            var task = new taskBurdanbiStok { selectdb = new dbItem { Name = "BBLOOP", ConnectionString = conn, taskString = "8" } };
            task.StartAsync();
            // The task control (taskControlRun) reads the thread at once and restarts the task when it has stopped.
            Assert.NotNull(task.taskThread);
            // Waits up to 60 s for a product-card post to the listener that carries the seeded
            // barcode.
            Assert.True(SpinWait.SpinUntil(() => web.Requests.Any(r => r.Key == "/bb/api/satis/urunkart" && r.Value.Contains("8680901")), 60000));
            // The loop sends the product once, then sleeps two minutes before its next pass: its thread lives on.
            Assert.False(task.taskThread.Join(2000));
            // Exactly one such post has been made so far, so the loop does not resend the product
            // on its first pass.
            Assert.Single(web.Requests, r => r.Key == "/bb/api/satis/urunkart" && r.Value.Contains("8680901"));
            task.Stop();
            task.taskThread.IsBackground = true;
        }

        [Fact]
        public void BurdanbiStock_StartAfterStopRunsTheLoopAgain()
        {
            // no pause between passes, so a stopped loop ends at once
            var task = new taskBurdanbiStok { selectdb = new dbItem { Name = "BBDUR", ConnectionString = ErpTestSema.Sema.Katalog("ERPSERVIS_BBDUR"), taskString = "8" }, Periot = 0 };
            try
            {
                task.StartAsync();
                // The thread is made by StartAsync, and the wait gives it up to 60 s to be
                // running.
                Assert.True(SpinWait.SpinUntil(() => task.taskThread.IsAlive, 60000));
                task.Stop();
                Assert.True(task.taskThread.Join(60000));

                // A second StartAsync on the stopped task must run a new loop that is still alive
                // 2 s later.
                task.StartAsync();
                Assert.True(SpinWait.SpinUntil(() => task.taskThread.IsAlive, 60000));
                Assert.False(task.taskThread.Join(2000));
            }
            finally
            {
                // Stopped in finally, so a failed assertion does not leave the loop running into
                // later tests.
                task.Stop();
            }
        }

        [Fact]
        public void BurdanbiStock_AfterMoreThan1000ChangesTheUnchangedItemStaysInTheBaseline()
        {
            var conn = ErpTestSema.Sema.Katalog("ERPSERVIS_BBCOK");
            var komutlar = new List<string>();
            // Builds 1002 items in batches of up to 500. The batches start at 2001, 2501 and 3001,
            // and the last holds Math.Min(500, 3003 - 3001) = 2 items, 3001 and 3002.
            for (int ilk = 2001; ilk <= 3002; ilk += 500)
            {
                var idler = Enumerable.Range(ilk, Math.Min(500, 3003 - ilk)).ToArray();
                // Row ids of the related tables are the item id plus 2000, 4000 and 6000, so each
                // row's keys follow from its item, and each barcode is BB plus the id.
                komutlar.Add("INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI) VALUES " + string.Join(", ", idler.Select(id => $"({id}, N'Ürün {id}', 1)")));
                komutlar.Add("INSERT INTO STOK_STOK_BIRIM (ID, STOK, CARPAN) VALUES " + string.Join(", ", idler.Select(id => $"({id + 2000}, {id}, 1)")));
                komutlar.Add("INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES " + string.Join(", ", idler.Select(id => $"({id + 4000}, {id + 2000}, N'BB{id}')")));
                // 5 in of every item but the last, which stays at 0
                komutlar.Add("INSERT INTO FIS_DETAY (ID, FIS, STOK, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES " + string.Join(", ", idler.Where(id => id < 3002).Select(id => $"({id + 6000}, 1, {id}, 5, 0, 0)")));
            }
            DatabaseTests.Calistir("ERPSERVIS_BBCOK", komutlar.ToArray());
            // the last accepted send had every item at 0
            string temel = Basic.ServicePath + "BBLastStockQuantity.Json";
            // The baseline lists all 1002 barcodes at quantity 0, so the first pass sees 1001
            // changed items and logs "Miktar  = 1001" with the task's name.
            File.WriteAllText(temel, new JArray(Enumerable.Range(2001, 1002).Select(id => new JObject { ["Barkod"] = "BB" + id, ["EticaretSite"] = 0, ["Miktar"] = 0.0, ["DisSistemRef"] = id.ToString() })).ToString());
            // A fresh name, so the log line matched below can only come from this task.
            var task = new taskBurdanbiStok { selectdb = new dbItem { Name = "BBCOK-" + Guid.NewGuid().ToString("N"), ConnectionString = conn, taskString = "8" } };
            try
            {
                task.StartAsync();
                // the log is read as the service writes it, with the sharing its appends need
                Assert.True(SpinWait.SpinUntil(() => { using (var r = new StreamReader(new FileStream(Log.logFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))) return r.ReadToEnd().Contains("Miktar  = 1001 | " + task.selectdb.Name); }, 60000));

                // a later change of the item that had not changed is found
                DatabaseTests.Calistir("ERPSERVIS_BBCOK", "INSERT INTO FIS_DETAY (ID, FIS, STOK, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES (9002, 1, 3002, 7, 0, 0)");
                // By now the first pass has stored its result as the baseline. Adding 7 to item
                // 3002 alone must yield only BB3002 at 7, so 3002 stayed in the baseline at 0.
                var degisen = (System.Collections.IList)Call(task, "GetStockList");
                Assert.Equal(new[] { "BB3002|7" }, degisen.Cast<Utility.BurdanbiStokMiktar>().Select(m => m.Barkod + "|" + m.Miktar).ToArray());
            }
            finally
            {
                task.Stop();
                // Made background so that a stopped but still sleeping loop cannot hold the
                // process open.
                if (task.taskThread != null) task.taskThread.IsBackground = true;
                // The baseline is removed so later Burdanbi tests do not start from it.
                File.Delete(temel);
            }
        }

        [Fact]
        public void BurdanbiStock_AnItemNewSinceTheBaselineIsSent()
        {
            var conn = ErpTestSema.Sema.Katalog("ERPSERVIS_BBYENI");
            DatabaseTests.Calistir("ERPSERVIS_BBYENI",
                "INSERT INTO STOK (ID, AD, WEBDEYAYINLANIRMI) VALUES (1001, N'Bal', 1), (1002, N'Reçel', 1)",
                "INSERT INTO STOK_STOK_BIRIM (ID, STOK, CARPAN) VALUES (1011, 1001, 1), (1012, 1002, 1)",
                "INSERT INTO STOK_BARKOD (ID, STOK_STOK_BIRIM, BARKOD) VALUES (1021, 1011, N'BY1'), (1022, 1012, N'BY2')",
                "INSERT INTO FIS_DETAY (ID, FIS, STOK, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES (1031, 1, 1001, 3, 0, 0), (1032, 1, 1002, 4, 0, 0)");
            // the last accepted send was made before the second item was published
            string temel = Basic.ServicePath + "BBLastStockQuantity.Json";
            // The baseline knows BY1 at 3, the quantity it still has, and does not know BY2 at
            // all.
            File.WriteAllText(temel, new JArray(new JObject { ["Barkod"] = "BY1", ["EticaretSite"] = 0, ["Miktar"] = 3.0, ["DisSistemRef"] = "1001" }).ToString());
            try
            {
                // The task below has no selectdb, so the catalog it reads is the one set here
                // through Utility.Start.SetConfig.
                Utility.Start.SetConfig(conn, "", "E");
                var degisen = (System.Collections.IList)Call(new taskBurdanbiStok(), "GetStockList");
                // BY1 is unchanged and left out, while BY2, missing from the baseline, counts as
                // changed with its quantity 4.
                Assert.Equal(new[] { "BY2|4" }, degisen.Cast<Utility.BurdanbiStokMiktar>().Select(m => m.Barkod + "|" + m.Miktar).ToArray());
            }
            finally
            {
                File.Delete(temel);
            }
        }

        [Fact]
        public void DatabaseList_ReadFromServisSet()
        {
            // Each line is name|connection string|task string. Line B has no third field.
            File.WriteAllLines(Basic.ServicePath + "Servis.Set", new[] { "A|Data Source=127.0.0.1;Initial Catalog=ERPA|015", "B|Data Source=127.0.0.1;Initial Catalog=ERPB" });
            // dbList is static, so it is cleared and the assertions see only what this load reads.
            Basic.dbList.Clear();
            try { Basic.erpDataBaseListLoad(); }
            finally { File.Delete(Basic.ServicePath + "Servis.Set"); }

            Assert.Equal(new[] { "A", "B" }, Basic.dbList.Select(d => d.Name).ToArray());
            Assert.Equal("ERPA", Basic.dbList[0].GetValue("Initial Catalog"));
            Assert.Equal("015", Basic.dbList[0].taskString);
            // A line without a task string gets "0".
            Assert.Equal("0", Basic.dbList[1].taskString);
        }

        [Fact]
        public void CommandFile_TaskListsTasks_OtherTextAnswersWithCommandList()
        {
            string cmd = Basic.ServicePath + "Cmd.Txt", list = Basic.ServicePath + "TaskList.Txt", result = Basic.ServicePath + "Result.Txt";
            // File.Delete does nothing for a missing file, so these calls only make sure that the
            // waits below see files made by this test.
            File.Delete(list); File.Delete(result);
            var tm = new taskManager();
            Call(tm, "taskCreate", new List<dbItem> { Db("1") });
            // Before the tasks and the control thread are started, as while the service is starting.
            Basic.threadTaskControl = null;
            // messageCommandControl keeps polling for Cmd.Txt and is left running on a background
            // thread.
            new Thread(() => Call(tm, "messageCommandControl")) { IsBackground = true }.Start();

            File.WriteAllText(cmd, "Task", Encoding.UTF8);
            // A handled command file is deleted. "Task" writes TaskList.Txt with one "display name
            // > database name" line per task.
            Assert.True(SpinWait.SpinUntil(() => !File.Exists(cmd) && File.Exists(list), 10000));
            string text = File.ReadAllText(list);
            Assert.Contains("ERP12 Genel Görevler > ERP12", text);
            Assert.Contains("Kasa Cepte Ciro Gönder > ERP12", text);

            File.WriteAllText(cmd, "Durdur", Encoding.UTF8);
            Assert.True(SpinWait.SpinUntil(() => !File.Exists(cmd) && File.Exists(result), 10000));
            // An unknown command is answered in Result.Txt as "Komut Hatalı" followed by the
            // command text.
            Assert.Contains("Komut Hatalı | Durdur", File.ReadAllText(result));
        }

        /// <summary>
        /// One summary row, with AD as a string and every other column a decimal, in the column
        /// order the row values follow.
        /// </summary>
        static DataTable OzetListe()
        {
            var t = new DataTable();
            foreach (var c in new[] { "ID", "AD", "BUGUN", "BUHAFTA", "BUAY", "GENEL_TOPLAM", "NAKIT", "KREDI_KARTI", "PUAN", "YEMEK_CEKI", "VERESIYE", "IKRAM", "ACIK_HESAP_NAKIT", "ACIK_HESAP_ODEME", "MASRAF_TUTAR", "ACIK_MASALAR", "IADELER" })
                t.Columns.Add(c, c == "AD" ? typeof(string) : typeof(decimal));
            // In the post, ID becomes Lokasyon 7, BUGUN becomes Today 150.5, KREDI_KARTI becomes
            // KrediKarti 90.5 and ACIK_MASALAR becomes AcikMasalar 30.
            t.Rows.Add(7m, "Merkez", 150.5m, 900m, 4000m, 150.5m, 60m, 90.5m, 0m, 0m, 0m, 12m, 0m, 0m, 5m, 30m, 0m);
            return t;
        }

        [Fact]
        public void TurnoverPost_SendsThePackedRow()
        {
            // GetStaticIp reads the listener's /ip page, so DataSource is the address shown there.
            var p = new Packed(OzetListe().Rows[0]) { DatabaseName = "ERP12", DataSource = Basic.GetStaticIp() };
            new SendPacked().Send(p);

            var json = JObject.Parse(web.BodyOf("/Data/SetRaporServis.php"));
            Assert.Equal(7, (long)json["Lokasyon"]);
            Assert.Equal("Merkez", (string)json["LokasyonAd"]);
            Assert.Equal(150.5m, (decimal)json["Today"]);
            Assert.Equal(90.5m, (decimal)json["KrediKarti"]);
            Assert.Equal(30m, (decimal)json["AcikMasalar"]);
            Assert.Equal("ERP12", (string)json["DatabaseName"]);
            Assert.Equal("10.20.30.40", (string)json["DataSource"]);
        }

        [Fact]
        public void OpenReceiptsPost_SendsTheReceiptRows()
        {
            var t = new DataTable();
            t.Columns.Add("ID", typeof(long)); t.Columns.Add("MASA", typeof(string)); t.Columns.Add("STOK", typeof(string)); t.Columns.Add("TUTAR", typeof(decimal));
            // Both rows belong to receipt 41. The backslash and the Turkish letters in the table
            // name must come through the JSON encoding unchanged.
            t.Rows.Add(41L, @"Bahçe\M3", "Çay", 54m);
            t.Rows.Add(41L, @"Bahçe\M3", "Tost", 36m);
            new SendAcikFisler().Send(new PackedAcikFisler { DatabaseName = "ERP12", DataSource = "10.20.30.40", tbFisler = t });

            var token = JToken.Parse(web.BodyOf("/data/SetBekleyenFisler.php"));
            // The body may be a JSON string that holds the object, or the object itself, and both
            // forms are accepted.
            var json = token.Type == JTokenType.String ? JObject.Parse((string)token) : (JObject)token;
            Assert.Equal("ERP12", (string)json["DatabaseName"]);
            var rows = (JArray)json["tbFisler"];
            Assert.Equal(2, rows.Count);
            Assert.Equal(@"Bahçe\M3", (string)rows[0]["MASA"]);
            Assert.Equal("Tost", (string)rows[1]["STOK"]);
            Assert.Equal(36m, (decimal)rows[1]["TUTAR"]);
        }

        [Fact]
        public void ZenlenixPost_SendsTheCommandWithThePackageCode()
        {
            var task = new taskZenlenixMiktar { fsNorsatiaPaket = "QR-1" };
            using (var client = new HttpClient())
                Assert.True((bool)Call(task, "WebKomutCalistir", client, "DELETE FROM stok_miktar WHERE barkod_id=5 and lokasyon=2"));

            var json = JObject.Parse(web.BodyOf("/paket1/Classes/Data/veri.php"));
            Assert.Equal("DELETE FROM stok_miktar WHERE barkod_id=5 and lokasyon=2", (string)json["Sql"]);
            Assert.Equal("QR-1", (string)json["QrCode"]);
        }

        /// <summary>The e-document library on a catalog of the product's schema (SQL Server stand-in, 127.0.0.1,1433).</summary>
        [Fact]
        public void EDocuments_SenderFromEbelgeChoosesTheIntegratorClient()
        {
            // The seed is one EBELGE row with integrator 7 and e-invoice enabled, a company
            // address, and series ARS of type 2 and MUS of type 4.
            var conn = ErpTestSema.Sema.Katalog("ERPSERVIS_EBELGE");
            Func<string, string[], object> calistir = DatabaseTests.Calistir;
            calistir("ERPSERVIS_EBELGE", new[] {
                "INSERT INTO EBELGE (LOKASYON, AD, VERGI_NUMARASI, ENTEGRATOR, E_FATURA, FATURA_FIRMA_KODU, FATURA_KULLANICI_ADI, FATURA_SIFRE) VALUES (0, N'Firma', N'1234567890', 7, 1, N'FK1', N'kul', N'sif')",
                "INSERT INTO EBELGE_FIRMA_ADRES (ADRES, IL, ILCE) VALUES (N'Cad. 1', N'Ankara', N'Cankaya')",
                "INSERT INTO E_FATURA_SERILERI (SERI, FK_EBELGE_TIPI, LOKASYON) VALUES (N'ARS', 2, 0), (N'MUS', 4, 0)" });

            // Sabitler keeps what Start reads, so Start is run again after each change to EBELGE
            // below.
            EFatura.Sabitler.Start(conn, "ADMIN");
            Assert.True(EFatura.Sabitler.EConsts.Fatura && EFatura.Sabitler.EConsts.Arsiv);
            Assert.Equal("FK1", EFatura.EbelgeConsts.GetInstance.FirmaKodu);
            Assert.Equal("Ankara", EFatura.Sabitler.Gonderici.Il);
            // Only the type 2 series, ARS, is listed as an archive series.
            Assert.Equal("ARS", EFatura.Sabitler.Gonderici.ArsivSerileri.Single());
            var fatura = new EFatura.FactoryEFatura().Instance();
            // For the invoice client an empty UUID gives 0 and a set one gives 1.
            Assert.Equal(0, fatura.GetStatus(5, ""));
            Assert.Equal(1, fatura.GetStatus(5, "uuid-1"));
            // a receipt whose data cannot be read goes nowhere and stays unstamped
            var donus = fatura.SendEArsiv(5, 4, "FK1");
            // The failure shows as ErrorCode -1 and an empty BelgeNo, with no archive post made.
            Assert.Equal(-1, donus.ErrorCode);
            Assert.Equal("", donus.BelgeNo);
            Assert.DoesNotContain(web.Requests, r => r.Key.StartsWith("/archive/send"));
            var mustahsil = new EFatura.FactoryMustahsil().instance();
            Assert.Equal("", mustahsil.GetStatus(5, ""));
            // For the mustahsil client an empty UUID gives "". A set one is sent to /mustahsil/get
            // and gives the listener's statusEnumValue 3 as text.
            Assert.Equal("3", mustahsil.GetStatus(5, "uuid-1"));
            Assert.Contains("uuid-1", web.BodyOf("/mustahsil/get"));

            // with the receipt's rows (read through the schema's E_FATURA_* procedures) the e-archive document goes and is stamped
            calistir("ERPSERVIS_EBELGE", new[] {
                "INSERT INTO CARI (KOD, AD, VERGI_NUMARASI) VALUES (N'EB-1', N'Deneme Market', N'11111111111')",
                "INSERT INTO FK_STOK_BRIM_EFATURA (ID, KOD, AD) VALUES (1, N'C62', N'Adet')",
                "INSERT INTO STOK_BIRIM (ID, AD, FK_STOK_BRIM_EFATURA) VALUES (1, N'Adet', 1)",
                "INSERT INTO STOK (AD) VALUES (N'Elma Sirkesi')",
                "INSERT INTO FIS (ID, FIS_TURU, CARI, FIS_TARIHI, FIS_BASIM_TIPI, SATIR_TOPLAM, KDV_TOPLAM, GENELTOPLAM, E_FATURA_GIDIS_KODU_GECICI) "
                    + "SELECT 5, 2, ID, '2026-01-02 10:20:30', 4, 100, 18, 118, CAST(NEWID() AS NVARCHAR(50)) FROM CARI WHERE KOD = N'EB-1'",
                "INSERT INTO FIS_DETAY (ID, FIS, STOK, STOK_BIRIM, MIKTAR_FIS, FIYAT, TUTAR, KDV_TOPTAN, TOPLAM_KDV, TOPLAM_KDV_MATRAHI) "
                    + "SELECT 51, 5, ID, 1, 2, 50, 100, 18, 18, 100 FROM STOK WHERE AD = N'Elma Sirkesi'",
                "INSERT INTO FINANS (ID, FIS) VALUES (52, 5)" });
            donus = fatura.SendEArsiv(5, 4, "FK1");
            // The error message is the assertion's text, so a failed send shows why it failed.
            Assert.True("ARS2026000000001" == donus.BelgeNo, donus.ErrorMesage);
            Assert.Equal("u-1", donus.Uid);
            // invoiceIdPrefix comes from the archive series, and invoiceData is the UBL XML
            // encoded in Base64.
            var govde = JObject.Parse(web.BodyOf("/archive/send"));
            Assert.Equal("ARS", (string)govde["invoiceIdPrefix"]);
            var ubl = Encoding.UTF8.GetString(Convert.FromBase64String((string)govde["invoiceData"]));
            Assert.Contains(">Elma Sirkesi</cbc:Name>", ubl);
            // the line's quantity carries the unit's e-invoice code, not its name
            Assert.Contains("unitCode=\"C62\">2</cbc:InvoicedQuantity>", ubl);
            // GENELTOPLAM 118 is written with two decimals.
            Assert.Contains(">118.00</cbc:PayableAmount>", ubl);
            // The stamp writes the document number to FIS.BELGENO and to the finance row, and the
            // UUID to E_FATURA_GIDIS_KODU.
            Assert.Equal("ARS2026000000001|u-1|ARS2026000000001", calistir("ERPSERVIS_EBELGE", new[] {
                "SELECT F.BELGENO + '|' + F.E_FATURA_GIDIS_KODU + '|' + N.BELGENO FROM FIS F JOIN FINANS N ON N.FIS = F.ID WHERE F.ID = 5" }));

            calistir("ERPSERVIS_EBELGE", new[] { "UPDATE EBELGE SET ENTEGRATOR=1" });
            EFatura.Sabitler.Start(conn, "ADMIN");
            // With integrator 1 the factory gives no client.
            Assert.Null(new EFatura.FactoryEFatura().Instance());
            calistir("ERPSERVIS_EBELGE", new[] { "UPDATE EBELGE SET E_FATURA=0" });
            EFatura.Sabitler.Start(conn, "ADMIN");
            // With E_FATURA off, both the invoice and the dispatch flags are off after the
            // restart.
            Assert.False(EFatura.Sabitler.EConsts.Fatura || EFatura.Sabitler.EConsts.Irsaliye);
        }

        [Fact]
        public void StockCosting_HandsOutProductsInBatchesOfAtMost100()
        {
            var sm = new ERPServis.Data.StokMaliyetlendir();
            var stoklar = new DataTable();
            stoklar.Columns.Add("STOK", typeof(long));
            stoklar.Columns.Add("OK", typeof(bool));
            for (int i = 1; i <= 250; i++) stoklar.Rows.Add((long)i, false);
            // Injects 250 stocks, none handed out yet, into the private table that StokAl draws
            // from.
            typeof(ERPServis.Data.StokMaliyetlendir).GetField("tbStoklar", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(sm, stoklar);

            var sizes = new List<int>();
            for (int i = 0; i < 4; i++)
            {
                // Clone copies the columns without rows, so each call starts from an empty table
                // of the same shape.
                var batch = stoklar.Clone();
                var args = new object[] { batch };
                Call(sm, "StokAl", args);
                // StokAl takes the table by ref, so its result is read back from the args array.
                batch = (DataTable)args[0];
                sizes.Add(batch.Rows.Count);
                // The third call starts at stock 201, after the first two calls handed out stocks
                // 1 to 200.
                if (i == 2) Assert.Equal(201L, batch.Rows[0]["STOK"]);
            }
            // 250 stocks come out as 100, 100 and 50, and a fourth call gets nothing.
            Assert.Equal(new[] { 100, 100, 50, 0 }, sizes.ToArray());
        }

        [Fact]
        public void StockCosting_ACleanupDeleteThatTimesOutStopsTheRun()
        {
            var conn = ErpTestSema.Sema.Katalog("ERPSERVIS_MALIYETKILIT");
            DatabaseTests.Calistir("ERPSERVIS_MALIYETKILIT",
                "INSERT INTO FIS_TURU (ID, AD, IADE, GIRIS) VALUES (1, N'Alış', 0, 1), (2, N'Satış', 0, -1)",
                "INSERT INTO FIS_DETAY (ID, STOK, LOKASYON, FIS_TARIHI, FIS, FIS_TURU, MIKTAR_GIRIS, MIKTAR_CIKIS, FATRALANDIRILMIS_IRSALIYEMI) VALUES (1,7,1,'2024-01-01',1,1,10,0,0), (3,7,1,'2024-01-03',3,2,0,4,0)",
                // an allocation of a deleted issue line
                "INSERT INTO FIS_DETAY_MALIYET (STOK,FIS_DETAY_GIRIS,FIS_DETAY_CIKIS,MIKTAR_GIRIS,MIKTAR_CIKIS,MIKTAR,MIKTAR_KALAN) VALUES (7,1,99,10,1,1,9)");
            // another session holds the allocation table past the cleanup's timeout
            using (var baska = new SqlConnection(conn))
            {
                baska.Open();
                using (var tr = baska.BeginTransaction())
                {
                    // The open transaction holds a lock on that row until it ends, so the
                    // cleanup's delete waits and times out.
                    new SqlCommand("UPDATE FIS_DETAY_MALIYET SET MIKTAR_KALAN = 9 WHERE FIS_DETAY_CIKIS = 99", baska, tr).ExecuteNonQuery();
                    // The timeout must leave MaliyetOlustur as a SqlException. Leaving the using
                    // blocks rolls back the uncommitted update.
                    Assert.ThrowsAny<SqlException>(() => new ERPServis.Data.StokMaliyetlendir().MaliyetOlustur(conn));
                }
            }
        }

        [Fact]
        public void EDocumentTasks_AProcedureThatKeepsFailingGivesNoTable()
        {
            // The database does not answer, so the procedure's result never has its columns; a small
            // stack, as an endless rebuild would overflow it.
            foreach (var task in new object[] { new taskEMustahsilGonder { selectdb = Db("7") }, new taskEFaturaGonder { selectdb = Db("5") } })
            {
                // The text "none" tells apart a call that never assigned tb from one that returned
                // null.
                object tb = "none";
                // Runs on a thread with a 256 KB stack. A thrown exception is stored in tb, so it
                // fails Assert.Null and does not crash the test thread.
                var t = new Thread(() => { try { tb = Call(task, "GetTableEFatura", "", false); } catch (Exception e) { tb = e; } }, 256 * 1024);
                t.Start();
                // Both attempts must finish within 30 s, in spite of the one-second connect
                // timeouts.
                Assert.True(t.Join(30000));
                Assert.Null(tb);
            }
        }
    }
}
