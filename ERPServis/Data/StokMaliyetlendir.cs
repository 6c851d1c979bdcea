/*
 * Matches open stock receipts against open stock issues, product by product, and writes each
 * matched quantity as a FIS_DETAY_MALIYET row. MaliyetOlustur first deletes stale allocation rows,
 * then reads every open receipt line once into tbGirisler, derives the distinct products from it
 * and starts four threads. Each thread repeatedly claims the next block of up to 100 product ids
 * from the lock-guarded cursor kalanStokId. For each product it queries the open issues and pairs
 * them with the product's receipts in row order, sending one INSERT per matched quantity. With
 * lokasyonBazli set, the same pairing is done separately for every LOKASYON row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Threading;
using System.Diagnostics;

namespace ERPServis.Data
{
    class StokMaliyetlendir
    {
        /// <summary>
        /// Set by MaliyetOlustur before the threads start; the worker threads and the per-product
        /// queries read the connection string from here.
        /// </summary>
        string CS = string.Empty;

        /// <summary>
        /// Both tables are filled by MaliyetOlustur before any worker starts. tbStoklar holds one
        /// row per STOK value found among the open receipts.
        /// </summary>
        DataTable tbGirisler;
        DataTable tbStoklar;

        /// <summary>
        /// kilit guards kalanStokId, the highest product id handed out so far. The cursor starts at
        /// 0 and only grows, so a product id of 0 or below is never claimed, and a second
        /// MaliyetOlustur on the same instance continues after the last id of the first.
        /// </summary>
        object kilit = new object();
        int kalanStokId = 0;

        /// <summary>
        /// Makes every batch run BaslaLokasyonBazli instead of Basla, and changes the FIS_TURU
        /// exclusion in girisleriOku; being public, it can also be set after construction.
        /// </summary>
        public bool lokasyonBazli = false;

        public StokMaliyetlendir()
        {
            this.lokasyonBazli = false;
        }

        public StokMaliyetlendir(bool LokasyonBazli)
        {
            this.lokasyonBazli = LokasyonBazli;
        }

        /// <summary>
        /// Returns as soon as the four workers have started; their completion is observed through
        /// AllTaskStop.
        /// </summary>
        public void MaliyetOlustur(string connectionString)
        {
            CS = connectionString;
            Console.WriteLine("DataBase : " + CS);

            Console.WriteLine("Başlama : " + DateTime.Now.ToString());

            // Cleanup runs before the receipts are read, so that KALAN no longer counts the
            // allocation rows it deletes.
            silinenleriTemizle(connectionString);

            tbGirisler = girisleriOku(connectionString);

            DataView dv = new DataView(tbGirisler);

            // ToTable(true, ...) keeps distinct STOK values, so each product appears once. A
            // product with open issues but no open receipt is not in this list and is never
            // visited.
            tbStoklar = dv.ToTable(true,new string[] { "STOK" });
            DataColumn dc = new DataColumn("OK", Type.GetType("System.Boolean"));
            dc.DefaultValue = false;
            tbStoklar.Columns.Add(dc);

            Console.WriteLine("Girişler : " + tbGirisler.Rows.Count.ToString() + " , Stok : " + tbStoklar.Rows.Count.ToString() + "\r\n");

            // All four threads run GorevBaslat on this same instance and share tbGirisler,
            // tbStoklar and the cursor; the cursor is advanced only under kilit.
            Task1 = new Thread(new ThreadStart(GorevBaslat));
            Task2 = new Thread(new ThreadStart(GorevBaslat));
            Task3 = new Thread(new ThreadStart(GorevBaslat));
            Task4 = new Thread(new ThreadStart(GorevBaslat));

            Task1.Name="Gorev 1";
            Task2.Name="Gorev 2";
            Task3.Name="Gorev 3";
            Task4.Name="Gorev 4";

            Task1.Start();
            Task2.Start();
            Task3.Start();
            Task4.Start();
        }

        private void GorevBaslat()
        {
            System.Diagnostics.Stopwatch perf = new System.Diagnostics.Stopwatch();
            perf.Start();
            // Clone copies the columns but no rows, giving each thread a private batch table for
            // StokAl to fill.
            DataTable tbStk = tbStoklar.Clone();
            StokAl(ref tbStk);
            int tur = 0;
            // The loop stops once StokAl finds no product id above kalanStokId.
            while (tbStk.Rows.Count > 0)
            {
                tur++;
                // A failed query is logged and ends this batch; the next run takes its products again.
                try
                {
                    if (lokasyonBazli)
                        BaslaLokasyonBazli(tbStk,tbGirisler, CS);
                    else
                        Basla(tbStk, tbGirisler, CS);
                }
                catch (Exception ex)
                {
                    Log.Add("Hata", Thread.CurrentThread.Name, ex.Message);
                }

                // ImportRow appends, so the finished batch is cleared before the next one is
                // claimed.
                tbStk.Rows.Clear();
                StokAl(ref tbStk);
                Console.WriteLine(Thread.CurrentThread.Name + " ("+tur.ToString()+")" + perf.Elapsed.ToString());
                perf.Restart();
            }
            Thread.CurrentThread.Abort();
            Console.WriteLine(Thread.CurrentThread.Name + " OK");
            tbStk.Dispose();
        }

        private void StokAl(ref DataTable tbStk)
        {
            // Reading and advancing kalanStokId happen under one lock, so two threads never
            // receive the same product.
            lock (kilit)
            {
                var rows = tbStoklar.Select("STOK>" + kalanStokId.ToString(), "STOK ASC");
                int ct = 0;
                foreach (var r in rows)
                {
                    // Caps a batch at 100 rows: when ct reaches 100 the loop breaks before
                    // importing. Example: ids 1 to 250 give batches ending at 100, 200 and 250,
                    // followed by an empty one that ends the worker's loop.
                    if (ct > 99) { break; }
                    tbStk.ImportRow(r);
                    // Select sorts by STOK ascending, since the last imported id becomes the new
                    // lower bound.
                    kalanStokId = int.Parse(r["STOK"].ToString());
                    ct++;
                }
            }
        }

        /// <summary>
        /// For each product in the batch, walks its receipts (rows of the tbGirisler snapshot) and
        /// its issues (queried now) with one index each, allocating the smaller open amount per
        /// step until either list is used up. Receipt KALAN values are not updated in the snapshot;
        /// each product is claimed by one thread once per run, so nothing reads them again.
        /// </summary>
        private void Basla(DataTable STK, DataTable GIR, string connectionString)
        {
            Console.ForegroundColor = ConsoleColor.Gray;

            foreach (DataRow dr in STK.Rows)
            {
                List<string> GirisCikisler = new List<string>();
                var giris = GIR.Select("STOK=" + dr["STOK"].ToString());
                // Issues are queried here per product rather than taken from a preloaded table, so
                // their KALAN reflects allocations already stored.
                var cikis = cikisListe(dr["STOK"].ToString());

                int g1 = 0;
                int g2 = 0;
                // A product with no open receipt or no open issue gets no allocation rows.
                if (giris.Length == 0 | cikis.Length==0) { continue; }

                // mg and mc hold the lines' full quantities and are only written into the INSERT;
                // kg and kc hold what is still open and drive the matching.
                decimal mg = decimal.Parse(giris[g1]["MIKTAR_GIRIS"].ToString());
                decimal mc = decimal.Parse(cikis[g2]["MIKTAR_CIKIS"].ToString());
                decimal kg = decimal.Parse(giris[g1]["KALAN"].ToString());
                decimal kc = decimal.Parse(cikis[g2]["KALAN"].ToString());

                bool gorevTamam = true;
                // Example: receipts open 10 and 5, issues open 4 and 8. Step 1 allocates 4
                // (receipt left 6, issue done, next issue 8). Step 2 allocates 6 (receipt done,
                // next receipt 5, issue left 2). Step 3 allocates 2 (receipt left 3, issues done),
                // and the loop ends with 3 of the second receipt still open.
                while (gorevTamam)
                {
                    decimal miktar = kc;
                    if (kc > kg) { miktar = kg; }

                    // MIKTAR_KALAN is the receipt's open quantity after this step. Replace turns a
                    // comma decimal separator from the current culture into the dot a SQL numeric
                    // literal needs.
                    GirisCikisler.Add("INSERT INTO FIS_DETAY_MALIYET (STOK,FIS_DETAY_GIRIS,FIS_DETAY_CIKIS,MIKTAR_GIRIS,MIKTAR_CIKIS,MIKTAR,MIKTAR_KALAN) VALUES (" + dr["STOK"].ToString() + "," + giris[g1]["ID"].ToString() + "," + cikis[g2]["ID"].ToString() + "," + mg.ToString("#0.#00000").Replace(",", ".") + "," + mc.ToString("#0.#00000").Replace(",", ".") + "," + miktar.ToString("#0.#00000").Replace(",", ".") + "," + (kg - miktar).ToString("#0.#00000").Replace(",", ".") + ")");
                    kg -= miktar;
                    kc -= miktar;

                    // Both checks can fire in the same step when the two open amounts were equal;
                    // either list running out ends the product.
                    if (kg <= 0)
                    {
                        g1++;
                        if (giris.Length == g1)
                            gorevTamam = false;
                        else
                        {
                            kg = decimal.Parse(giris[g1]["KALAN"].ToString());
                            mg = decimal.Parse(giris[g1]["MIKTAR_GIRIS"].ToString());
                        }
                    }
                    if (kc <= 0)
                    {
                        g2++;
                        if (cikis.Length == g2)
                            gorevTamam = false;
                        else
                        {
                            kc = decimal.Parse(cikis[g2]["KALAN"].ToString());
                            mc = decimal.Parse(cikis[g2]["MIKTAR_CIKIS"].ToString());
                        }
                    }
                }

                // All INSERTs of one product go through a single SqlExecute call on a fresh
                // connection.
                SqlExecute(GirisCikisler,connectionString);

                GirisCikisler.Clear();

                Console.ForegroundColor = ConsoleColor.Yellow;
            }
        }

        /// <summary>
        /// Same matching as Basla, repeated for every LOKASYON row. Receipts and issues are both
        /// restricted to that location, so quantities never cross locations. The location table is
        /// read again on each batch, and if it has no rows the batch writes nothing.
        /// </summary>
        private void BaslaLokasyonBazli(DataTable STK, DataTable GIR, string connectionString)
        {
            var tLokasyon = GetTable("SELECT * FROM LOKASYON", CS, "");

            if (tLokasyon == null || tLokasyon.Rows.Count < 1) { return; }

            foreach (DataRow rLokasyon in tLokasyon.Rows)
            {
                // The location ID must parse as int; a value that does not throws, and
                // GorevBaslat's catch ends the batch.
                int lokasyonId = int.Parse(rLokasyon["ID"].ToString());

                Console.ForegroundColor = ConsoleColor.Gray;

                foreach (DataRow dr in STK.Rows)
                {
                    List<string> GirisCikisler = new List<string>();
                    var giris = GIR.Select("STOK=" + dr["STOK"].ToString() + " AND LOKASYON=" + lokasyonId);
                    var cikis = cikisListe(dr["STOK"].ToString(), lokasyonId.ToString());

                    int g1 = 0;
                    int g2 = 0;
                    if (giris.Length == 0 | cikis.Length == 0) { continue; }

                    decimal mg = decimal.Parse(giris[g1]["MIKTAR_GIRIS"].ToString());
                    decimal mc = decimal.Parse(cikis[g2]["MIKTAR_CIKIS"].ToString());
                    decimal kg = decimal.Parse(giris[g1]["KALAN"].ToString());
                    decimal kc = decimal.Parse(cikis[g2]["KALAN"].ToString());

                    bool gorevTamam = true;
                    while (gorevTamam)
                    {
                        decimal miktar = kc;
                        if (kc > kg) { miktar = kg; }

                        GirisCikisler.Add("INSERT INTO FIS_DETAY_MALIYET (STOK,FIS_DETAY_GIRIS,FIS_DETAY_CIKIS,MIKTAR_GIRIS,MIKTAR_CIKIS,MIKTAR,MIKTAR_KALAN) VALUES (" + dr["STOK"].ToString() + "," + giris[g1]["ID"].ToString() + "," + cikis[g2]["ID"].ToString() + "," + mg.ToString("#0.#00000").Replace(",", ".") + "," + mc.ToString("#0.#00000").Replace(",", ".") + "," + miktar.ToString("#0.#00000").Replace(",", ".") + "," + (kg - miktar).ToString("#0.#00000").Replace(",", ".") + ")");
                        kg -= miktar;
                        kc -= miktar;

                        if (kg <= 0)
                        {
                            g1++;
                            if (giris.Length == g1)
                                gorevTamam = false;
                            else
                            {
                                kg = decimal.Parse(giris[g1]["KALAN"].ToString());
                                mg = decimal.Parse(giris[g1]["MIKTAR_GIRIS"].ToString());
                            }
                        }
                        if (kc <= 0)
                        {
                            g2++;
                            if (cikis.Length == g2)
                                gorevTamam = false;
                            else
                            {
                                kc = decimal.Parse(cikis[g2]["KALAN"].ToString());
                                mc = decimal.Parse(cikis[g2]["MIKTAR_CIKIS"].ToString());
                            }
                        }
                    }

                    SqlExecute(GirisCikisler, connectionString);

                    GirisCikisler.Clear();

                    Console.ForegroundColor = ConsoleColor.Yellow;
                }
            }
        }

        private DataRow[] girisListe(string stokNo)
        {
            string sqlGiris = @"SELECT LG.STOK,LG.LOKASYON,LG.FIS_TARIHI,LG.ID,LG.FIS,LG.FIS_TURU,LG.IADE,LG.MIKTAR_GIRIS,LG.MIKTAR_GIRIS-COALESCE(LG.TESLIM,0) KALAN FROM (
		SELECT D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_GIRIS
		,SUM(M.MIKTAR) TESLIM
		FROM FIS_DETAY D
		JOIN FIS_TURU T ON T.ID=D.FIS_TURU
		LEFT JOIN FIS_DETAY_MALIYET M ON M.FIS_DETAY_GIRIS=D.ID
		WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0 AND D.STOK=@STOK
		AND D.MIKTAR_GIRIS>0 AND D.FIS_TURU NOT IN (13,14) 
		GROUP BY D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_GIRIS,D.MIKTAR_GIRIS
		) AS LG
		WHERE LG.MIKTAR_GIRIS>COALESCE(LG.TESLIM,0)";
            var tb = GetTable(sqlGiris, CS, new SqlParameter[] { new SqlParameter("@STOK", stokNo) });
            return tb.Select();
        }

        /// <summary>
        /// Returns the product's issue lines that still have an open amount. KALAN is MIKTAR_CIKIS
        /// minus the summed MIKTAR of the allocation rows pointing at the line, and the outer WHERE
        /// drops lines with nothing left. The query has no ORDER BY, so the rows come back in the
        /// server's order.
        /// </summary>
        private DataRow[] cikisListe(string stokNo)
        {
            string sqlCikis = @"SELECT LC.STOK,LC.LOKASYON,LC.FIS_TARIHI,LC.ID,LC.FIS,LC.FIS_TURU,LC.IADE,LC.MIKTAR_CIKIS,LC.MIKTAR_CIKIS-COALESCE(LC.TESLIM,0) KALAN FROM (
		SELECT D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS
		,SUM(COALESCE(M.MIKTAR,0)) AS TESLIM
		FROM FIS_DETAY D
		JOIN FIS_TURU T ON T.ID=D.FIS_TURU
		LEFT JOIN FIS_DETAY_MALIYET M ON M.FIS_DETAY_CIKIS=D.ID
		WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0 AND D.STOK=@STOK 
		AND D.MIKTAR_CIKIS>0 AND D.FIS_TURU NOT IN (13,14) --AND M.MASRAF_STOK=0
		GROUP BY D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS) AS LC
		WHERE LC.MIKTAR_CIKIS>COALESCE(LC.TESLIM,0)";
            if (lokasyonBazli)
                sqlCikis = sqlCikis.Replace("(13,14)", "14");
            var tb = GetTable(sqlCikis, CS, new SqlParameter[] { new SqlParameter("@STOK", stokNo) });
            return tb.Select();    
        }

        private DataRow[] cikisListe(string stokNo,string lokasyon)
        {
            string sqlCikis = @"SELECT LC.STOK,LC.LOKASYON,LC.FIS_TARIHI,LC.ID,LC.FIS,LC.FIS_TURU,LC.IADE,LC.MIKTAR_CIKIS,LC.MIKTAR_CIKIS-COALESCE(LC.TESLIM,0) KALAN FROM (
		SELECT D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS
		,SUM(COALESCE(M.MIKTAR,0)) AS TESLIM
		FROM FIS_DETAY D
		JOIN FIS_TURU T ON T.ID=D.FIS_TURU
		LEFT JOIN FIS_DETAY_MALIYET M ON M.FIS_DETAY_CIKIS=D.ID
		WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0 AND D.STOK=@STOK AND D.LOKASYON=@LOKASYON
		AND D.MIKTAR_CIKIS>0 AND D.FIS_TURU NOT IN (14) --AND M.MASRAF_STOK=0
		GROUP BY D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS) AS LC
		WHERE LC.MIKTAR_CIKIS>COALESCE(LC.TESLIM,0)";
            if (lokasyonBazli)
                sqlCikis = sqlCikis.Replace("(13,14)", "14");
            var tb = GetTable(sqlCikis, CS, new SqlParameter[] { new SqlParameter("@STOK", stokNo), new SqlParameter("@LOKASYON", lokasyon) });

            return tb.Select();
        }

        /// <summary>
        /// Loads every open receipt line for all products in one query. LEFT JOIN leaves TESLIM
        /// NULL for a line with no allocation, and COALESCE makes it 0, so KALAN equals the full
        /// quantity. Example: MIKTAR_GIRIS 10 with allocations 4 and 3 gives TESLIM 7 and KALAN 3;
        /// with all 10 allocated, the outer WHERE drops the line.
        /// </summary>
        private DataTable girisleriOku(string connectionString)
        {
            Stopwatch perf = new Stopwatch();
            perf.Start();

            string sqlGiris = @"SELECT LG.STOK,LG.LOKASYON,LG.FIS_TARIHI,LG.ID,LG.FIS,LG.FIS_TURU,LG.IADE,LG.MIKTAR_GIRIS,LG.MIKTAR_GIRIS-COALESCE(LG.TESLIM,0) KALAN FROM (
		SELECT D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_GIRIS
		,SUM(M.MIKTAR) TESLIM
		FROM FIS_DETAY D
		JOIN FIS_TURU T ON T.ID=D.FIS_TURU
		LEFT JOIN FIS_DETAY_MALIYET M ON M.FIS_DETAY_GIRIS=D.ID
		WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0 --AND M.MASRAF_STOK=0
		AND D.MIKTAR_GIRIS>0 AND D.FIS_TURU NOT IN (13,14) 
		GROUP BY D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_GIRIS,D.MIKTAR_GIRIS
		) AS LG
		WHERE LG.MIKTAR_GIRIS>COALESCE(LG.TESLIM,0)";
            // In location mode only FIS_TURU 13 is excluded, so type 14 lines also count as
            // receipts.
            if (lokasyonBazli)
                sqlGiris = sqlGiris.Replace("(13,14)", "(13)");
            DataTable tb = GetTable(sqlGiris, connectionString, "");

            Console.WriteLine("Girişler Okundu...!"+ perf.Elapsed.ToString());

            return tb;
        }

        private DataTable cikislariOku(string connectionString)
        {
            Stopwatch perf = new Stopwatch();
            perf.Start();

            string sqlCikis = @"SELECT LC.STOK,LC.LOKASYON,LC.FIS_TARIHI,LC.ID,LC.FIS,LC.FIS_TURU,LC.IADE,LC.MIKTAR_CIKIS,LC.MIKTAR_CIKIS-COALESCE(LC.TESLIM,0) KALAN FROM (
		SELECT D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS
		,SUM(COALESCE(M.MIKTAR,0)) AS TESLIM
		FROM FIS_DETAY D
		JOIN FIS_TURU T ON T.ID=D.FIS_TURU
		LEFT JOIN FIS_DETAY_MALIYET M ON M.FIS_DETAY_CIKIS=D.ID
		WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0
		AND D.MIKTAR_CIKIS>0 AND D.FIS_TURU NOT IN (13,14) --AND M.MASRAF_STOK=0
		GROUP BY D.STOK,D.LOKASYON,D.FIS_TARIHI,D.ID,D.FIS,D.FIS_TURU,T.IADE,D.MIKTAR_CIKIS) AS LC
		WHERE LC.MIKTAR_CIKIS>COALESCE(LC.TESLIM,0)";
            if (lokasyonBazli)
                sqlCikis = sqlCikis.Replace("(13,14)", "14");
            DataTable tb = GetTable(sqlCikis, connectionString, "");

            perf.Stop();
            Console.WriteLine("Girişler Okundu...!" + perf.Elapsed.ToString());
 
            return tb;
        }

        /// <summary>
        /// Deletes allocation rows whose issue or receipt line no longer exists, whose issue line
        /// is flagged invoiced, or whose totals exceed the receipt or issue quantity. A delete that
        /// fails or times out is passed on, so no allocation runs on the rows it left.
        /// </summary>
        private void silinenleriTemizle(string connectionString)
        {
            Stopwatch perf = new Stopwatch();
            perf.Start();
            string DL="DELETE D FROM FIS_DETAY_MALIYET D LEFT JOIN FIS_DETAY FD ON FD.ID=D.FIS_DETAY_CIKIS WHERE FD.ID IS NULL";
            SqlExecute(DL,connectionString);
            DL = "DELETE D FROM FIS_DETAY_MALIYET D LEFT JOIN FIS_DETAY FD ON FD.ID=D.FIS_DETAY_GIRIS WHERE FD.ID IS NULL";
            SqlExecute(DL, connectionString);
            DL = @"	DELETE D FROM FIS_DETAY_MALIYET D LEFT JOIN FIS_DETAY FD ON FD.ID=D.FIS_DETAY_CIKIS WHERE FD.FATRALANDIRILMIS_IRSALIYEMI=1";
            SqlExecute(DL, connectionString);
            // Window sums total the allocations per receipt line and per issue line. When a total
            // exceeds the quantity stored in the allocation rows, every row of that line is
            // deleted, since all of them carry the same sum. Example: allocations 6 and 5 against
            // MIKTAR_GIRIS 10 give GIR 11, so both rows go and the receipt is matched again from
            // scratch.
            DL = "DELETE M FROM FIS_DETAY_MALIYET M WHERE ID IN (SELECT ID FROM ( SELECT M.ID,M.MIKTAR_CIKIS,M.MIKTAR_GIRIS ,SUM(MIKTAR) OVER (PARTITION BY FIS_DETAY_GIRIS) GIR ,SUM(MIKTAR) OVER (PARTITION BY FIS_DETAY_CIKIS) CIK FROM FIS_DETAY_MALIYET M) A WHERE A.GIR>A.MIKTAR_GIRIS OR A.CIK>A.MIKTAR_CIKIS)";
            SqlExecute(DL, connectionString);
            perf.Stop();
            Console.WriteLine("Silinmiş,Mükerrer ve Dönüşmüş Hareketler Temizlendi..."+ perf.Elapsed.ToString());
        }
        /// <summary>
        /// Any exception is passed on to the caller, so a failure is not mistaken for no rows.
        /// </summary>
        public DataTable GetTable(string komut, string connectionString, string tableName = "")
        {
            DataTable tb = new DataTable();
            if (tableName != "") { tb.TableName = tableName; }
            using (SqlConnection conn = new SqlConnection(connectionString))
            {
                conn.Open();
                using (SqlCommand cmd = new SqlCommand(komut, conn))
                {
                    using (SqlDataAdapter da = new SqlDataAdapter(cmd))
                    {
                        da.Fill(tb);
                        return tb;
                    }
                }
            }
        }

        /// <summary>
        /// Parameterised variant used by the per-product queries. A null array runs the command
        /// without parameters; exceptions pass through as in the other overload.
        /// </summary>
        public DataTable GetTable(string komut, string connectionString, SqlParameter[] parametreler)
        {
            DataTable tb = new DataTable();
            using (SqlConnection conn = new SqlConnection(connectionString))
            {
                conn.Open();
                using (SqlCommand cmd = new SqlCommand(komut, conn))
                {
                    if (parametreler != null) { cmd.Parameters.AddRange(parametreler); }
                    using (SqlDataAdapter da = new SqlDataAdapter(cmd))
                    {
                        da.Fill(tb);
                        return tb;
                    }
                }
            }
        }

        /// <summary>
        /// Any exception is passed on to the caller, as in GetTable.
        /// </summary>
        public bool SqlExecute(string komut, string connectionString)
        {
            using (SqlConnection conn = new SqlConnection(connectionString))
            {
                conn.Open();
                using (SqlCommand cmd = new SqlCommand(komut, conn))
                {
                    cmd.ExecuteNonQuery();
                    return true;
                }
            }
        }
        /// <summary>
        /// Runs the statements one after another on one connection and command, with no
        /// transaction. If one throws, those before it stay applied, the rest are skipped, and
        /// false is returned without logging.
        /// </summary>
        public bool SqlExecute(List<string> komut, string connectionString)
        {
            using (SqlConnection conn = new SqlConnection(connectionString))
            {
                try
                {
                    conn.Open();
                    using (SqlCommand cmd = new SqlCommand())
                    {
                        cmd.Connection = conn;
                        foreach (var c in komut)
                        {
                            cmd.CommandText = c;
                            cmd.ExecuteNonQuery();
                        }
                        return true;
                    }
                }
                catch (Exception)
                {
                    return false;
                }
            }
        }

        /// <summary>
        /// Created in MaliyetOlustur and null until then.
        /// </summary>
        Thread Task1;
        Thread Task2;
        Thread Task3;
        Thread Task4;


        /// <summary>
        /// Call only after MaliyetOlustur, since the thread fields are null before it. Returns
        /// false while any thread's state equals ThreadState.Running; every other state, Unstarted,
        /// Stopped or WaitSleepJoin among them, counts as stopped.
        /// </summary>
        public bool AllTaskStop()
        {
            if (Task1.ThreadState == System.Threading.ThreadState.Running) { return false; }
            if (Task2.ThreadState == System.Threading.ThreadState.Running) { return false; }
            if (Task3.ThreadState == System.Threading.ThreadState.Running) { return false; }
            if (Task4.ThreadState == System.Threading.ThreadState.Running) { return false; }

            return true;
        }
    }
}
