/*
 * Keeps a marketplace copy of product data and stock quantities in step with a SQL Server
 * database. StartAsync first installs the change table and two stored procedures, then logs in,
 * then starts a thread that loops until Stop is called. Each pass sends changed product rows and
 * marks their change rows as sent. It then sends stock quantities that differ from those saved in
 * a JSON file by the last accepted send. The lstStock field and that file are shared between
 * GetStockList and the loop, so a list must be fetched before it is saved.
 */
using ERPServis.Data;
using FastReport.Data;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Utility;


namespace ERPServis
{
    /// <summary>
    /// One task instance works on a single database, given by selectdb, which must be set before
    /// StartAsync because every step uses it.
    /// </summary>
    class taskBurdanbiStok : ITask
    {
        /// <summary>
        /// The file holds the stock list from the last accepted send; GetStockList compares fresh
        /// quantities against it.
        /// </summary>
        private string laststockListFileName = Basic.ServicePath + "BBLastStockQuantity.Json";
        public taskBurdanbiStok()
        {

            this.Name = "Burdan Bi StokGönder";
            // Periot is in minutes: the loop sleeps 60000 * Periot ms, so 2 gives a two-minute
            // pause between passes.
            this.Periot = 2;
            this.Status = "Stop";
            this.startTime = DateTime.Now;
            this.setKey = '8';
        }
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

        void ITask.Start() { StartAsync(); }
        /// <summary>
        /// Runs in order: the SQL objects first, so the loop's EXEC calls find them; then the worker
        /// thread is made, so the task control finds it during the login; it starts after login and
        /// lives as long as its loop. A start after Stop clears the flag: a thread still alive goes
        /// on, and a finished one, which cannot be started again, is replaced by a new one.
        /// </summary>
        async public void StartAsync()
        {
            StokTriggerSet();
            taskStop = false;
            if (taskThread != null && taskThread.IsAlive)
            {
                return;
            }
            taskThread = new Thread(taskBBProductUpdateAsync);
            await BurdanBiReConnect();
            // The thread name joins the task name with the database name, for example "Burdan Bi
            // StokGönder[name]".
            taskThread.Name = this.Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }
        /// <summary>
        /// Login errors are logged and never rethrown, so the caller goes on even without a token.
        /// The main loop calls this again after any failed pass.
        /// </summary>
        private async Task BurdanBiReConnect()
        {
            try
            {
                DataBaseLayer dt = new DataBaseLayer();
              
                // The user name is the AD of the first CARI row with CARI_TUR=2; if there is none,
                // an empty string goes to SetConfig.
                string username = dt.GetString(selectdb,"SELECT TOP 1 AD FROM CARI WHERE CARI_TUR=2", "");
                Start.SetConfig(selectdb.ConnectionString, username,"E");
                await BiLogin.GetInstance.Init();
               LoginResult loginResult= BiLogin.GetInstance.Login;
                Log.Add("Bilgi", "BBLogin",loginResult.token);

            }
            catch (Exception ex)
            {
                Log.Add("Login Hata", this.Name, ex.Message);
            }
        }

        /// <summary>
        /// Builds the change-tracking objects. It creates TABLO_DEGISIKLIK only when OBJECT_ID
        /// returns nothing, and drops and recreates both procedures every time it runs.
        /// </summary>
        private void StokTriggerSet()
        {

            DataBaseLayer dt = new DataBaseLayer();
            string sql = "SELECT OBJECT_ID('[TABLO_DEGISIKLIK]')";
            string id = dt.GetString(selectdb, sql, "0");
            // OBJECT_ID gives NULL for a missing table, which GetString returns as empty or as the
            // "0" default, so both values mean the table must be created.
            if (id == "" || id == "0")
            {
                string sqlTable = @"CREATE TABLE [dbo].[TABLO_DEGISIKLIK](
	[ID] [bigint] IDENTITY(1,2) NOT NULL,
	[TABLO] [nvarchar](50) NULL,
	[ALAN] [nvarchar](max) NULL,
	[TABLO_ID] [bigint] NULL,
	[DEGER] [nvarchar](max) NULL,
	[TARIH] [datetime] NOT NULL,
 CONSTRAINT [PK_TABLO_DEGISIKLIK] PRIMARY KEY CLUSTERED 
(
	[ID] ASC
)WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]
) ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]";
                bool def = dt.Exec(selectdb, sqlTable);
                // If the table could not be created, the procedures are not installed either,
                // because they read and write that table.
                if (!def)
                {
                    return;
                }

            }
            // The procedure takes the latest TARIH in TABLO_DEGISIKLIK as a watermark, or
            // 2000-01-01 when the table is empty. It gathers STOK_STOK_BIRIM ids whose stock,
            // unit, barcode or price (for the given price list only) changed after that watermark.
            // It stores them with DEGER=0, which marks them as not yet sent.
            string delTrigger1 = @"CREATE PROCEDURE [dbo].[YEMEK_STOK_DEGISIKLIK_BUL](@FIYATID BIGINT) AS
BEGIN

DECLARE @ITARIH DATETIME= ISNULL((SELECT MAX(TARIH) FROM TABLO_DEGISIKLIK ),'2000-01-01')

;
WITH LISTE (STOK_STOK_BIRIM) AS (
SELECT DISTINCT STOK_STOK_BIRIM.ID FROM SEQUNCES_DEGISIKLIK INNER JOIN STOK_STOK_BIRIM ON STOK_STOK_BIRIM.STOK=SEQUNCES_DEGISIKLIK.SEQUNCES WHERE TARIH>@ITARIH AND TABLO='STOK'
UNION
SELECT DISTINCT SEQUNCES FROM SEQUNCES_DEGISIKLIK INNER JOIN STOK_STOK_BIRIM ON STOK_STOK_BIRIM.ID=SEQUNCES_DEGISIKLIK.SEQUNCES  WHERE TARIH>@ITARIH AND TABLO='STOK_STOK_BIRIM'
UNION
SELECT DISTINCT STOK_BARKOD.STOK_STOK_BIRIM FROM SEQUNCES_DEGISIKLIK INNER JOIN STOK_BARKOD ON STOK_BARKOD.ID=SEQUNCES_DEGISIKLIK.SEQUNCES  WHERE TARIH>@ITARIH AND TABLO='STOK_BARKOD'
UNION
SELECT DISTINCT STOK_STOK_BIRIM_FIYAT.STOK_STOK_BIRIM FROM SEQUNCES_DEGISIKLIK INNER JOIN STOK_STOK_BIRIM_FIYAT ON STOK_STOK_BIRIM_FIYAT.ID=SEQUNCES_DEGISIKLIK.SEQUNCES  WHERE TARIH>@ITARIH AND TABLO='STOK_STOK_BIRIM_FIYAT' AND STOK_FIYAT_AD=@FIYATID
) , OLISTE AS (
	SELECT DISTINCT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_DEGISIM WHERE ISNULL(GONDERILDI,0)=0
)

INSERT INTO TABLO_DEGISIKLIK (TABLO,ALAN,TABLO_ID,DEGER,TARIH) 
SELECT N'STOK_STOK_BIRIM',N'ID',STOK_STOK_BIRIM,0,GETDATE() FROM LISTE


END"; ;
            // CREATE PROCEDURE fails if the name already exists, so an existing copy is dropped
            // first to install the current body.
            string resulttr1 = dt.GetString(selectdb, "SELECT N'T' FROM sys.procedures where name='YEMEK_STOK_DEGISIKLIK_BUL'", "H");
            if (resulttr1 == "T")
            {
                dt.Exec(selectdb, "DROP PROCEDURE YEMEK_STOK_DEGISIKLIK_BUL");
            }
            dt.Exec(selectdb, delTrigger1);
            // The outer procedure reads the web price list id, runs the change finder with it, and
            // returns one row per barcode for each unit still at DEGER=0. Fiyati is the real price
            // only when the stock, its group and the parent group (or the group itself when USTID
            // is 0 or NULL) are all flagged WEBDEYAYINLANIRMI=1. Otherwise it is 0.
            string STOK_DEGISIKLIK_PRO = @"CREATE PROCEDURE ZenlenixStokServis
AS
BEGIN

DECLARE @FIYAT AS BIGINT = (SELECT WEB_FIYAT_ID FROM FIRMA_SABITERI);

EXEC YEMEK_STOK_DEGISIKLIK_BUL @FIYATID=@FIYAT
;

WITH LISTE AS (
				SELECT DISTINCT T.TABLO_ID AS ID FROM TABLO_DEGISIKLIK T WHERE T.DEGER=0 AND T.TABLO='STOK_STOK_BIRIM'
			  ),
	 STK AS (
			SELECT
				BAR.BARKOD AS Barkod
				,V.KDV_PAREKENDE AS Kdv
				,STOK.AD AS Adi
				,SB.AD AS Birimi
				,SSB.CARPAN AS BirimCarpan
				,EFAT.KOD AS BirimUBL
				,STOK_RENK.AD AS Renk
				,STOK_BEDEN.AD AS Beden
				,STOK_DROP.AD AS [Drop]
				,CASE WHEN AG.WEBDEYAYINLANIRMI=1 AND SG.WEBDEYAYINLANIRMI=1 AND STOK.WEBDEYAYINLANIRMI=1 THEN  F.FIYAT ELSE 0 END AS Fiyati
				,SSB.STOK AS disSistemRef	
			FROM STOK_STOK_BIRIM SSB
			INNER JOIN STOK_BIRIM SB ON SB.ID=SSB.STOK_BIRIM
			INNER JOIN STOK_BARKOD BAR ON BAR.STOK_STOK_BIRIM= SSB.ID
			INNER JOIN STOK_STOK_BIRIM_FIYAT F ON F.STOK_STOK_BIRIM=SSB.ID
			INNER JOIN STOK ON STOK.ID=SSB.STOK
			INNER JOIN STOK_VERGI V ON V.ID=STOK.STOK_VERGI
			INNER JOIN STOK_GRUP SG ON SG.ID=STOK.STOK_GRUP
			LEFT JOIN STOK_GRUP AG ON AG.ID= IIF(ISNULL(SG.USTID,0)=0,SG.ID,SG.USTID)
			LEFT JOIN FK_STOK_BRIM_EFATURA EFAT ON EFAT.ID=SB.FK_STOK_BRIM_EFATURA
			LEFT JOIN STOK_RENK ON STOK_RENK.ID=BAR.STOK_RENK
			LEFT JOIN STOK_BEDEN ON STOK_BEDEN.ID=BAR.STOK_BEDEN
			LEFT JOIN STOK_DROP ON STOK_DROP.ID=BAR.STOK_DROP
			WHERE SSB.ID IN (SELECT ID FROM LISTE)
			AND F.STOK_FIYAT_AD=@FIYAT
			)

	SELECT Cast(0 as Bit) As EticaretSite
	,CAST(0 as Bit) As Silindi
	,Barkod
	,Kdv
	,Adi
	,Birimi
	,BirimCarpan
	,BirimUBL
	,N'' as Notlar
	,N'' As AciklamaHtml
	,Renk
	,Beden
	,[Drop]
	,N'' Kapasite
	,Fiyati
	,Cast(0 As Decimal(18,8)) As PiyasaFiyati
	,disSistemRef
	FROM STK

END";
            string resulttr2 = dt.GetString(selectdb, "SELECT N'T' FROM sys.procedures where name='ZenlenixStokServis'", "H");
            if (resulttr2 == "T")
            {
                dt.Exec(selectdb, "DROP PROCEDURE ZenlenixStokServis");
            }
            dt.Exec(selectdb, STOK_DEGISIKLIK_PRO);
        }
        /// <summary>
        /// The worker loop. Each pass runs the product phase, then the stock phase, then sleeps.
        /// Any exception ends the current pass early and leads to a re-login.
        /// </summary>
        private void taskBBProductUpdateAsync()
        {
            startTime = DateTime.Now;
            while (!taskStop)
            {
                try
                {
                    //Ürün gönderimi
                    string sqlSonBirimDegisimId = "SELECT TOP 1 ID FROM  STOK_STOK_BIRIM_DEGISIM ORDER BY ID DESC";
                    // The highest change id is read after the procedure has recorded this pass's
                    // changes, so the change rows of the products it returned can be marked as sent.
                    string sqlSonDegisiklikId = "SELECT TOP 1 ID FROM TABLO_DEGISIKLIK ORDER BY ID DESC";
                    long sonBirimDegisimId = DataLayer.GetInstance.GetLong(ref sqlSonBirimDegisimId).Value;
                    int changeproduct = 0;
                    // Running the procedure also records new changes, so this call both finds and
                    // returns the unsent product rows.
                    List<BurdanbiUrun> lst = DataLayer.GetInstance.GetList<BurdanbiUrun>("EXEC ZenlenixStokServis");
                    long sonDegisiklikId = DataLayer.GetInstance.GetLong(ref sqlSonDegisiklikId).Value;
                    // Packets shrink from 50 to 10 to 1 over at most three passes. When packetSize
                    // is 1 the list is not fetched again, so the loop ends after that pass.
                    int packetSize = 50;
                    while (lst != null && lst.Count > 0)
                    {
                        for (int v = 0; v < lst.Count; v += packetSize)
                        {

                            // The last packet holds the remainder. For example, 120 rows give
                            // packets at offsets 0, 50 and 100 with sizes 50, 50 and 20.
                            int count = lst.Count - v;
                            if (count > packetSize)
                            {
                                count = packetSize;
                            }
                            List<BurdanbiUrun> newList = lst.GetRange(v, count);
                            if (newList != null && newList.Count > 0)
                            {
                                // Each packet overwrites BurdanBiStok.Json in the application
                                // folder, so the file shows only the last packet tried.
                                System.IO.File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory.TrimEnd('\\') + "\\BurdanBiStok.Json", JsonConvert.SerializeObject(newList));
                                ResultBurdanbi result = BurdanbiSend.SendProduct(newList).GetAwaiter().GetResult();
                                if (result.Status)
                                {
                                    // This is assigned, not added, so the final log shows the size
                                    // of the most recently accepted packet.
                                    changeproduct = newList.Count;
                                    var prlist = newList.Select(p => p.Barkod).Distinct().ToList();
                                    // Single quotes inside barcodes are doubled and a null barcode
                                    // becomes an empty string before it goes into the IN list.
                                    // Every change row for a unit that owns one of the sent
                                    // barcodes is set to DEGER=1.
                                    string sql = @"UPDATE TABLO_DEGISIKLIK SET DEGER=1 WHERE ID<=" + sonDegisiklikId.ToString() + @" AND TABLO_ID IN (SELECT STOK_STOK_BIRIM FROM STOK_BARKOD WHERE BARKOD IN ('" + string.Join("','", prlist.Select(x => (x ?? "").Replace("'", "''")).ToArray()) + "'))";
                                    Basic.DL.Exec(selectdb, sql);

                                }
                                else
                                {
                                    Log.Add("Hata", this.Name + ": PacketSize :" + lst.Count + "/" + v + " ", result.ErrorMessage.ToString());
                                }
                                newList = null;
                            }
                        }
                        lst.Clear();
                        if (packetSize != 1)
                        {
                            // The procedure runs again after the pass, and returns only the rows
                            // that are still unsent, such as rows from rejected packets.
                            lst = DataLayer.GetInstance.GetList<BurdanbiUrun>("EXEC ZenlenixStokServis", false, 4 * 60, "LOCAL");
                        }
                        if (lst.Count > 0)
                        {
                            // Rows left over after a full pass are retried in smaller packets, so
                            // one rejected row affects fewer other rows. Any rows still left stay
                            // at DEGER=0 for the next cycle.
                            packetSize = (packetSize == 50 ? 10 : 1);
                        }
                    }
                    //Stok Gönderimi
                    int updateStock = 0;
                    // The loop runs until a fresh comparison with the saved file finds no quantity
                    // that differs, or until a send is rejected; the next pass sends those again.
                    List<BurdanbiStokMiktar> stockList = GetStockList();
                    while (stockList != null && stockList.Count > 0)
                    {
                        if (stockList != null && stockList.Count > 0)
                        {
                            // Up to 1000 items go in one call. On success the whole current list
                            // in lstStock becomes the new baseline.
                            if (stockList.Count <= 1000)
                            {
                                ResultBurdanbi result = BurdanbiSend.SendStock(stockList).GetAwaiter().GetResult();
                                if (result.Status == true)
                                {
                                    updateStock = stockList.Count;
                                    System.IO.File.WriteAllText(laststockListFileName, JsonConvert.SerializeObject(lstStock, Formatting.Indented));
                                }
                                else
                                {
                                    Log.Add("Hata", this.Name, result.ErrorMessage);
                                    break;
                                }

                            }
                            else
                            {
                                Log.Add(this.Name, "StockItemCount=" + stockList.Count, selectdb.Name);
                                List<BurdanbiStokMiktar> stocksd = new List<BurdanbiStokMiktar>();
                                List<BurdanbiStokMiktar> okunan = new List<BurdanbiStokMiktar>();
                                // Larger lists go in groups of 1000. A group is sent when it is
                                // full and before the next item is added. For example, 2500 items
                                // are sent as 1000, 1000 and then the remaining 500 after the
                                // loop.
                                for (int v = 0; v < stockList.Count; v += 1)
                                {
                                    if (stocksd.Count == 1000)
                                    {
                                        ResultBurdanbi result = BurdanbiSend.SendStock(stocksd).GetAwaiter().GetResult();
                                        if (result.Status)
                                        {
                                            updateStock += 1000;
                                            // Items from accepted groups are collected; the
                                            // baseline is written only when all were accepted.
                                            okunan.AddRange(stocksd.ToArray());
                                            Log.Add(this.Name, "StockItem=" + v, selectdb.Name);
                                        }
                                        else
                                        {
                                            Log.Add("Hata", this.Name, result.ErrorMessage);
                                        }
                                        stocksd.Clear();
                                    }
                                    stocksd.Add(stockList[v]);

                                }
                                if (stocksd.Count > 0)
                                {
                                    ResultBurdanbi result = BurdanbiSend.SendStock(stocksd).GetAwaiter().GetResult();
                                    if (result.Status)
                                    {
                                        updateStock += stocksd.Count;
                                        okunan.AddRange(stocksd.ToArray());
                                    }
                                    else
                                    {
                                        Log.Add("Hata", this.Name, result.ErrorMessage);
                                    }
                                    stocksd.Clear();
                                }
                                if (okunan.Count < stockList.Count)
                                    break;
                                // As above, the whole current list becomes the new baseline.
                                System.IO.File.WriteAllText(laststockListFileName, JsonConvert.SerializeObject(lstStock, Formatting.Indented));
                                stocksd = null;
                                okunan = null;
                            }

                        }
                        stockList.Clear();
                        // Fetching again compares against the file written just now, so items that
                        // were accepted drop out of the next result.
                        stockList = GetStockList();
                    }
                    Log.Add(this.Name, $"Tamamlandı. Değişen Stok = {changeproduct}, Miktar  = {updateStock}", selectdb.Name);
                    lst = null;
                    stockList = null;

                }
                catch (Exception ex)
                {
                    // Logs in again before logging the error, so the next pass starts with a fresh
                    // session.
                    BurdanBiReConnect().GetAwaiter().GetResult();
                    Log.Add("Hata", this.Name, ex.Message);
                }
                // The sleep also follows a failed pass. Stop is checked only at the top of the
                // loop, so the thread exits after the current pass and its sleep.
                System.Threading.Thread.Sleep(60000 * Periot);
            }
        }


        /// <summary>
        /// Holds the latest result of ZenlenixStokMiktar. It is filled by GetStockList and later
        /// saved by the loop as the baseline.
        /// </summary>
        List<BurdanbiStokMiktar> lstStock;

        /// <summary>
        /// Returns the stock rows whose quantity differs from the saved baseline.
        /// </summary>
        private List<BurdanbiStokMiktar> GetStockList()
        {
            if (lstStock == null)
            {
                lstStock = new List<BurdanbiStokMiktar>();
            }
            if (lstStock.Count > 0)
            {
                lstStock.Clear();
            }
             lstStock = DataLayer.GetInstance.GetList<BurdanbiStokMiktar>("EXEC ZenlenixStokMiktar");
            // An empty or null result means nothing to compare, so an empty list is returned and
            // the stock loop stops.
            if (lstStock == null || lstStock.Count == 0)
            {
                return new List<BurdanbiStokMiktar>();
            }
            else
            {
                if (System.IO.File.Exists(this.laststockListFileName))
                {
                    try
                    {
                        List<BurdanbiStokMiktar> eski = JsonConvert.DeserializeObject<List<BurdanbiStokMiktar>>(System.IO.File.ReadAllText(this.laststockListFileName));
                        if (eski != null && eski.Count > 0)
                        {
                            // The join and the "from d in sonuc" step act as a left join on
                            // DisSistemRef and Barkod. A row that is missing from the file has no
                            // saved quantity, so it counts as changed; EticaretSite is taken from
                            // the saved entry where there is one.
                            var query = from lst in lstStock
                                        join old in eski on new { lst.DisSistemRef, lst.Barkod } equals new { old.DisSistemRef, old.Barkod } into sonuc
                                        from d in sonuc.DefaultIfEmpty()
                                        select new { lst.Barkod, EticaretSite = d?.EticaretSite ?? lst.EticaretSite, Miktar = d?.Miktar, lst.DisSistemRef, MiktarNew = lst.Miktar };
                            List<BurdanbiStokMiktar> lstd = new List<BurdanbiStokMiktar>();
                            foreach (var item in query)
                            {
                                // Only changed quantities are sent, using the new value. For
                                // example, saved 5 and current 3 gives one item with Miktar 3.
                                if (item.Miktar != item.MiktarNew)
                                {
                                    lstd.Add(new BurdanbiStokMiktar() { Barkod = item.Barkod, EticaretSite = item.EticaretSite, Miktar = item.MiktarNew, DisSistemRef = item.DisSistemRef });
                                }
                            }
                            return lstd;
                        }
                        else
                        {
                            // A file that holds an empty or null list gives no changes, even when
                            // current stock rows exist.
                            return new List<BurdanbiStokMiktar>();
                        }
                    }
                    catch (Exception ex)
                    {
                        // A file that cannot be read or parsed is logged, and no stock is sent in
                        // that pass.
                        Log.Add("Hata", this.Name, ex.Message);
                        return new List<BurdanbiStokMiktar>();
                    }
                }
                else
                {
                    // With no baseline file, such as on the first run, every current row counts as
                    // changed.
                    return lstStock;
                }
            }
        }

        /// <summary>
        /// Only sets the flag. The loop thread notices it at its next check and is not interrupted.
        /// </summary>
        public void Stop()
        {
            taskStop = true;
        }
    }
}
