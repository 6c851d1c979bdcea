/*
 * Pushes stock quantities per barcode and location from the ERP database to a remote site. It
 * sends each change as a SQL statement in a JSON POST. StartAsync first makes sure two stored
 * procedures exist. Each cycle then runs B2B_STOK_MIKTAR to get only rows that differ from the
 * local cache table B2B_BARKOD_MIKTAR. For each row it sends a remote delete and insert. It
 * updates the cache only when the remote insert answers 200, so rows that failed come back on the
 * next cycle.
 */
using Newtonsoft.Json;
using System;
using System.Data;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading;

namespace ERPServis
{
    internal class taskZenlenixMiktar : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

        /// <summary>
        /// Read from the "emexpaket" setting and used as a path segment of the remote URL. When
        /// empty, no request is sent and WebKomutCalistir returns false.
        /// </summary>
        public string NorsatiaPaket { get; set; }

        /// <summary>
        /// Read from FIRMASABITLERI when the job starts and sent as QrCode with every command.
        /// </summary>
        public string fsNorsatiaPaket { get; set; }

        public taskZenlenixMiktar()
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;

            Name = "Zenlenix Stok Miktar Güncelle";
            Periot = 5;
            Status = "Stop";
            setKey = '4';
            startTime = DateTime.Now;
            // Both settings must exist. For a missing key AppSettings returns null and ToString
            // throws, so construction fails.
            NorsatiaPaket = System.Configuration.ConfigurationManager.AppSettings["emexpaket"].ToString();

            string Periotstr = System.Configuration.ConfigurationManager.AppSettings["norsatiaPaketPeriot"].ToString();

            int result = 0;
            // The period stays at 5 minutes unless the setting parses as an integer.
            if (int.TryParse(Periotstr, out result))
            {
                Periot = result;
            }
        }

        void ITask.Start() { StartAsync(); }
        public void StartAsync()
        {
            // Runs on the caller's thread before the worker exists, so a database error here
            // reaches the caller and the thread is not started.
            ProcedureKontrol();
            fsNorsatiaPaket = Basic.DL.GetString(selectdb, "SELECT TOP 1 NORSATIA_PAKET FROM FIRMASABITLERI", string.Empty);
            if (taskThread == null)
            {
                taskThread = new Thread(new ThreadStart(taskStokMiktarUpdate));
            }
            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }


        private void taskStokMiktarUpdate()
        {

            startTime = DateTime.Now;
            while (!taskStop)
            {
                try
                {
                    DataTable dt = new DataTable();

                    Basic.DL.DataTableFill(selectdb, ref dt, "EXEC B2B_STOK_MIKTAR");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        // A new client is made each cycle and shared by every row in that cycle.
                        HttpClient httpClient = new HttpClient();
                        httpClient.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

                        foreach (DataRow dr in dt.Rows)
                        {
                            //   id mevcut_miktar lokasyon
                            long barkod_id = 0;
                            // A value that fails to parse stays 0, and that 0 still goes into the
                            // SQL sent below.
                            long.TryParse(dr["ID"].ToString(), out barkod_id);
                            long lokasyon = 0;
                            long.TryParse(dr["LOKASYON"].ToString(), out lokasyon);
                            decimal mevcut_miktar = 0;
                            decimal.TryParse(dr["MIKTAR"].ToString(), out mevcut_miktar);

                            // The delete's result is ignored. Only the insert decides whether the
                            // local cache is updated.
                            string delSqlStr = "DELETE FROM stok_miktar WHERE barkod_id=" + barkod_id + " and lokasyon=" + lokasyon;
                            WebKomutCalistir(httpClient, delSqlStr);

                            // The format always gives five decimals, and the comma is replaced for
                            // cultures that use one as the separator. For example, 12.5 becomes
                            // "12.50000" and 3 becomes "3.00000".
                            var insSqlStr = "INSERT INTO stok_miktar (barkod_id,miktar,lokasyon) Values (" + barkod_id + "," + mevcut_miktar.ToString("#0.#0000").Replace(",", ".") + "," + lokasyon + ")";
                            var result = WebKomutCalistir(httpClient, insSqlStr);
                            if (result)
                            {
                                // Replacing the cache row makes B2B_STOK_MIKTAR skip this barcode
                                // and location until its quantity changes again.
                                Basic.DL.Exec(selectdb, "DELETE FROM B2B_BARKOD_MIKTAR WHERE ID=" + barkod_id + " AND LOKASYON=" + lokasyon);
                                Basic.DL.Exec(selectdb, "INSERT INTO B2B_BARKOD_MIKTAR (ID,MEVCUT,LOKASYON) VALUES (" + barkod_id + "," + mevcut_miktar.ToString("#0.#0000").Replace(",", ".") + "," + lokasyon + ")");
                            }
                        }
                    }
                }
                catch (Exception e)
                {
                    Log.Add("Hata", Name, e.Message);
                }

                Thread.Sleep(1000 * 60 * Periot);
            }
        }


        /// <summary>
        /// Sends each published stock's in-stock flag as stok.aktif, using the rows
        /// B2B_STOK_KONTROL returns. It caches each sent flag in B2B_MEVCUT, so only changed flags
        /// come back.
        /// </summary>
        private void taskAktifValueSetStart()
        {
            startTime = DateTime.Now;
            while (!taskStop)
            {
                try
                {
                    DataTable dt = new DataTable();

                    Basic.DL.DataTableFill(selectdb, ref dt, "EXEC B2B_STOK_KONTROL");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        HttpClient httpClient = new HttpClient();
                        httpClient.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

                        foreach (DataRow dr in dt.Rows)
                        {
                            // A DURUM of "TRUE", in any letter case, becomes 1. Anything else,
                            // including null, becomes 0.
                            string durum = dr["DURUM"].ToString().ToUpper() == "TRUE" ? "1" : "0";
                            long stok = 0;
                            long.TryParse(dr["STOK"].ToString(), out stok);

                            string insSqlStr = "update stok set aktif=" + durum + " Where id=" + stok.ToString();
                            // Rows whose STOK does not parse to a positive id are skipped before
                            // any request is made.
                            if (stok > 0 && WebKomutCalistir(httpClient, insSqlStr))
                            {
                                Basic.DL.Exec(selectdb, "DELETE FROM B2B_MEVCUT WHERE STOK=" + stok);
                                Basic.DL.Exec(selectdb, "INSERT INTO B2B_MEVCUT (STOK,AKTIF) VALUES (" + stok + "," + durum + ")");
                            }
                        }
                    }
                }
                catch (Exception e)
                {
                    Log.Add("Hata", Name, e.Message);
                }
                Thread.Sleep(1000 * 60 * Periot);
            }
        }

        /// <summary>
        /// Posts synchronously by blocking on .Result. The URL is the ZenlenixWebUrl setting +
        /// package + "/Classes/Data/veri.php". Returns true only for HTTP 200.
        /// </summary>
        private bool WebKomutCalistir(HttpClient client, string komut)
        {
            if (NorsatiaPaket != null && NorsatiaPaket != "")
            {
                var dto = new JsonObject { Sql = komut, QrCode = fsNorsatiaPaket };

                var Json = JsonConvert.SerializeObject(dto);

                HttpContent cont = new StringContent(Json, Encoding.UTF8, "application/json");

                var result = client.PostAsync(System.Configuration.ConfigurationManager.AppSettings["ZenlenixWebUrl"] + NorsatiaPaket + "/Classes/Data/veri.php", cont).Result;

                var conte = result.Content.ReadAsStringAsync().Result;

                return result.StatusCode == HttpStatusCode.OK;
            }

            return false;
        }

        private void ProcedureKontrol()
        {
            // Creates each procedure only when sys.procedures has none by that name, so an
            // existing procedure keeps its current body.
            if (!Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='B2B_STOK_KONTROL'", false))
            {
                // The procedure creates B2B_MEVCUT on first use, then returns published stocks
                // whose has-quantity flag differs from the cached one or has no cache row.
                string komut = @"CREATE PROCEDURE B2B_STOK_KONTROL AS 
BEGIN

IF NOT EXISTS(SELECT * FROM SYS.tables WHERE name='B2B_MEVCUT') SELECT CAST(0 AS bigint) STOK,CAST(1 AS BIT) AS AKTIF,CAST(0 AS DECIMAL(18,8)) AS MEVCUT INTO B2B_MEVCUT

;

WITH Stoklar AS (
	SELECT ID
	FROM STOK 
	WHERE WEBDEYAYINLANIRMI=1
), StokAdet As (
	SELECT
		D.STOK,SUM(MIKTAR_GIRIS-MIKTAR_CIKIS) AS MEVCUT
	FROM FIS_DETAY D
	INNER JOIN Stoklar ON Stoklar.ID=D.STOK
	WHERE D.FATRALANDIRILMIS_IRSALIYEMI=0
	AND D.LOKASYON IN (75919)
	GROUP BY D.STOK
)


SELECT 
STOKLAR.ID AS STOK, CAST(CASE WHEN ISNULL(StokAdet.MEVCUT,0)>0 THEN 1 ELSE 0 END AS BIT) DURUM
FROM Stoklar 
LEFT JOIN StokAdet ON StokAdet.STOK=Stoklar.ID
LEFT JOIN B2B_MEVCUT ON B2B_MEVCUT.STOK=Stoklar.ID
WHERE B2B_MEVCUT.AKTIF IS NULL OR B2B_MEVCUT.AKTIF<>CAST(CASE WHEN ISNULL(StokAdet.MEVCUT,0)>0 THEN 1 ELSE 0 END AS BIT)


END";
                Basic.DL.Exec(selectdb, komut);
            }
            if (!Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='B2B_STOK_MIKTAR'", false))
            {
                // The procedure creates B2B_BARKOD_MIKTAR or adds its LOKASYON column if missing.
                // It then returns barcode and location totals that have no cache row or a
                // different cached quantity.
                string komut = @"CREATE PROCEDURE B2B_STOK_MIKTAR AS
BEGIN
	IF NOT EXISTS(SELECT * FROM SYS.tables WHERE name='B2B_BARKOD_MIKTAR') SELECT CAST(0 AS bigint) ID,CAST(0 AS DECIMAL(18,8)) AS MEVCUT,CAST(0 AS bigint) AS LOKASYON  INTO B2B_BARKOD_MIKTAR
	IF NOT EXISTS(SELECT c.column_id from sys.all_columns c inner join sys.tables t on t.object_id=c.object_id where t.name='B2B_BARKOD_MIKTAR' and c.name='LOKASYON') ALTER TABLE B2B_BARKOD_MIKTAR ADD LOKASYON BIGINT
	SELECT L.ID,L.MIKTAR,L.LOKASYON FROM (
		SELECT
		STOK_BARKOD.ID,LOKASYON,SUM(FIS_DETAY.MIKTAR_GIRIS-FIS_DETAY.MIKTAR_CIKIS) MIKTAR
		FROM FIS_DETAY
		INNER JOIN STOK ON STOK.ID=FIS_DETAY.STOK
		INNER JOIN STOK_BARKOD ON STOK_BARKOD.BARKOD=FIS_DETAY.BARKOD
		WHERE FIS_DETAY.FATRALANDIRILMIS_IRSALIYEMI=0 AND STOK.WEBDEYAYINLANIRMI=1
		GROUP BY STOK_BARKOD.ID,LOKASYON
	) AS L
	LEFT JOIN (SELECT DISTINCT ID,LOKASYON, MEVCUT FROM B2B_BARKOD_MIKTAR ) M ON M.ID=L.ID AND M.LOKASYON=L.LOKASYON
	WHERE M.ID IS NULL OR L.MIKTAR<>M.MEVCUT
END";
                Basic.DL.Exec(selectdb, komut);
            }

        }

        public void Stop()
        {
            taskStop = true;
        }
    }

    /// <summary>
    /// Request body for WebKomutCalistir. ImageData is never set here, so it is serialized as null.
    /// </summary>
    class JsonObject
    {
        public string QrCode { get; set; }
        public string Sql { get; set; }
        public string ImageData { get; set; }
    }
}
