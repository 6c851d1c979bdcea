/*
 * Sends mobile-created producer receipts to the e-müstahsil service, using the same pass structure
 * as the e-invoice task. StartAsync makes sure E_MUSTAHSIL_MOBIL_GONDERILMEMIS exists and starts
 * EMustahsilGonder. On each pass EMustahsilGonder fetches up to 20 pending rows through
 * GetTableEFatura, may assign a final document number from the temporary GUID, checks the status,
 * and sends rows of print type 13. Failed IDs are kept in a local list and left out of the next
 * queries, and the list is cleared after roughly an hour so those IDs are retried. Stop sets
 * taskStop, which the loop reads at the start of each pass.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading;
using Extensions;

namespace ERPServis
{
    class taskEMustahsilGonder : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }
        public taskEMustahsilGonder()
        {
            Name = "EMüstahsil Gönder";
            // Wait between passes in minutes; the loop sleeps 60000 * Periot milliseconds.
            Periot = 1;
            Status = "Stop";
            startTime = DateTime.Now;
            setKey = '7';
        }

        void ITask.Start() { StartAsync(); }
        /// <summary>
        /// The procedure is ensured before the thread starts. A still-running thread is kept and
        /// resumed; otherwise a new thread is created, since a Thread can be started only once.
        /// </summary>
        public void StartAsync()
        {
            ProcedureControl();
            taskStop = false;
            if (taskThread != null && taskThread.IsAlive)
                return;
            taskThread = new Thread(EMustahsilGonder);
            taskThread.CurrentCulture = SetCulture();
            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        private void EMustahsilGonder()
        {            
            startTime = DateTime.Now;
            var LastUpdate = DateTime.Now;
            // IDs that failed on earlier passes; they are sent to the procedure to be excluded
            // from its results.
            List<string> list_GonderilememisFiller = new List<string>();
            while (!taskStop)
            {
                    if (list_GonderilememisFiller == null)
                        list_GonderilememisFiller = new List<string>();
                    // A pass runs only with network access and with the e-invoice or e-archive
                    // flag on, and only after the settings have been loaded for this database.
                    if (EFatura.Sabitler.IsConnededNet())
                    {
                        EFatura.Sabitler.Start(selectdb.ConnectionString, "ADMIN");
                        if (EFatura.Sabitler.EConsts.Fatura || EFatura.Sabitler.EConsts.Arsiv)
                        {
                            // FactoryMustahsil supplies the sender; when it returns null, nothing
                            // is sent on this pass.
                            var iefatura = new EFatura.FactoryMustahsil().instance();
                            if (iefatura != null)
                            {
                                DataTable tbFatura;
                                // The failed list is emptied when more than 60 minutes have passed
                                // since LastUpdate. LastUpdate keeps pace with the current time
                                // while the list is empty, so the hour is counted from the first
                                // pass that has failures.
                                if (list_GonderilememisFiller.Count > 0)
                                {
                                    var gecenSure = DateTime.Now - LastUpdate;
                                    if(gecenSure.TotalMinutes > 60)
                                    {
                                        list_GonderilememisFiller.Clear();
                                        LastUpdate = DateTime.Now;
                                    }
                                    Log.Add("HATA", "Gönderilemeyen " + list_GonderilememisFiller.Count + " Fiş, " + gecenSure.TotalMinutes + " dk.");

                                }
                                else
                                    LastUpdate = DateTime.Now;
                                tbFatura = GetTableEFatura(String.Join(",", list_GonderilememisFiller.ToArray()));
                                if (tbFatura != null && tbFatura.Rows.Count > 0)
                                {
                                    // Only print type 13 is sent; rows of other types are passed
                                    // over and join the failed list.
                                    var efaturaFisBasimTipleri = new int[1] { 13 };
                                    foreach (DataRow rowFatura in tbFatura.Rows)
                                    {
                                        try
                                        {
                                            long fisId = 0;
                                            long.TryParse(rowFatura["ID"].ToString(), out fisId);
                                            if (fisId != 0)
                                            {
                                                var strUid = "";
                                                if (rowFatura["E_FATURA_GIDIS_KODU"].ToString().ExNotEmpty<string>())
                                                    strUid = rowFatura["E_FATURA_GIDIS_KODU"].ToString();
                                                var str_belgeNo = "";
                                                if (rowFatura["E_FATURA_BELGE_NO_GEICICI"].ToString().ExNotEmpty<string>())
                                                    str_belgeNo = rowFatura["E_FATURA_BELGE_NO_GEICICI"].ToString();
                                                var strGecici = string.Empty;
                                                if (rowFatura["E_FATURA_GIDIS_KODU_GECICI"].ToString().ExNotEmpty<string>())
                                                    strGecici = rowFatura["E_FATURA_GIDIS_KODU_GECICI"].ToString();

                                                #region belge no geçicinden aktar
                                                // The temporary number is checked by length only: it
                                                // must be exactly 7 characters after trimming, with
                                                // no year check.
                                                if (strGecici.ExNotEmpty<string>() && strGecici.ExIsGuid() && str_belgeNo.ExNotEmpty<string>() && str_belgeNo.Trim().Length == 7)
                                                {
                                                    // sonuc ends true only if a FIS row has this GUID,
                                                    // no FIS row with this GUID has a 16-character
                                                    // temporary number, and AS_EBELGE_GUID has no row
                                                    // for it. GetString returns "0" when no row is
                                                    // found.
                                                    var sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + strGecici + "'", "0");
                                                    bool sonuc = sql_result != "0";
                                                    if (sonuc)
                                                    {
                                                        sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + strGecici + "' AND LEN(E_FATURA_BELGE_NO_GEICICI)=16", "0");
                                                        sonuc = sql_result == "0";
                                                    }
                                                    sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 BELGENO FROM AS_EBELGE_GUID WHERE BELGE_UID='" + strGecici + "'", "0");
                                                    if (sonuc)
                                                    {
                                                        sonuc = sql_result == "0";
                                                    }
                                                    if (sonuc)
                                                    {
                                                        // When AS_E_BELGE_NO_VER returns nothing, the ID
                                                        // joins the failed list and the row is skipped.
                                                        sql_result = Basic.DL.GetString(selectdb, "EXEC AS_E_BELGE_NO_VER @GUID='" + strGecici + "',@NERDEN='SERVIS'", "");
                                                        if (sql_result.ExEmpty())
                                                        {
                                                            list_GonderilememisFiller.Add(fisId.ToString());
                                                            Log.Add("Hata", "Belge no alınamadı, Komut : EXEC AS_E_BELGE_NO_VER '" + strGecici + "'");
                                                            continue;
                                                        }
                                                    }
                                                }
                                                #endregion

                                                // A status of "0" from GetStatus puts the document
                                                // on the failed list and skips it; any other status
                                                // lets the row go on to sending.
                                                if (iefatura.GetStatus(fisId, strUid) == "0")
                                                {
                                                    list_GonderilememisFiller.Add(fisId.ToString());
                                                    continue;
                                                }
                                                int basimTipi = 0;
                                                int.TryParse(rowFatura["FIS_BASIM_TIPI"].ToString(), out basimTipi);
                                                if (efaturaFisBasimTipleri.Contains(basimTipi))
                                                {
                                                    EFatura.EbelgeDonus retBelge = null;
                                                    // Sending counts as successful only when the
                                                    // returned BelgeNo has 16 characters. An empty
                                                    // value, or one of another length, marks the
                                                    // document as failed, and that value is what gets
                                                    // logged.
                                                    retBelge = iefatura.Send(fisId);
                                                    if (retBelge.BelgeNo.ExEmpty() || retBelge.BelgeNo.Length != 16)
                                                    {
                                                        list_GonderilememisFiller.Add(fisId.ToString());
                                                        Log.Add("Hata", "e-Müstahsil Gönderilemedi. " + strGecici + " , Hata : " + retBelge.BelgeNo);

                                                    }
                                                }
                                                else
                                                    list_GonderilememisFiller.Add(fisId.ToString());
                                            }
                                        }
                                        catch (Exception ex)
                                        {
                                            // Any exception while handling a row puts that ID on
                                            // the failed list when it parses, and logs the
                                            // message; the remaining rows are still processed.
                                            long fisid_long = 0;
                                            if (long.TryParse(rowFatura["ID"].ToString(), out fisid_long))
                                                list_GonderilememisFiller.Add(rowFatura["ID"].ToString());
                                            Log.Add("Hata", Name, ex.Message);
                                        }
                                    }
                                    tbFatura.Dispose();
                                    tbFatura = null;
                                }
                            }
                        }

                    }
                // Runs after every pass, including passes skipped for lack of network.
                Thread.Sleep(60000 * Periot);
            }
        }

        /// <summary>
        /// Runs the procedure with the comma list of excluded IDs and checks for all eight expected
        /// columns. If one is missing, the procedure is dropped, rebuilt by ProcedureControl, and
        /// the call is repeated once; if columns are still missing, null is returned.
        /// </summary>
        DataTable GetTableEFatura(string GonderilmeyecekFisler, bool yenidenKuruldu = false)
        {
            var tb = new System.Data.DataTable("EFATURA");
            Basic.DL.DataTableFill(selectdb, ref tb, " EXEC E_MUSTAHSIL_MOBIL_GONDERILMEMIS @IDLER='" + GonderilmeyecekFisler + "'");
            var columsName = new List<string>();
            columsName.AddRange(new string[] { "ID", "FIS_BASIM_TIPI", "E_FATURA_GIDIS_KODU", "NAME", "ALIAS", "E_FATURA_BELGE_NO_GEICICI", "E_FATURA_GIDIS_KODU_GECICI", "BELGENO" });
            foreach (string colName in columsName)
            {
                if (!tb.Columns.Contains(colName))
                {
                    if (yenidenKuruldu) return null;
                    Basic.DL.Exec(selectdb, "DROP PROCEDURE E_MUSTAHSIL_MOBIL_GONDERILMEMIS");
                    ProcedureControl();
                    return GetTableEFatura(GonderilmeyecekFisler, true);
                }
            }
            return tb;
        }

        /// <summary>
        /// Builds a Turkish culture with '.' as the decimal separator and ',' as the group
        /// separator, and dates written as dd.MM.yyyy; for example, 1234.5 formatted with N2 gives
        /// "1,234.50".
        /// </summary>
        System.Globalization.CultureInfo SetCulture()
        {
            var culture = new System.Globalization.CultureInfo("TR");
            culture.NumberFormat.NumberDecimalSeparator = ".";
            culture.NumberFormat.NumberGroupSeparator = ",";
            culture.NumberFormat.CurrencyDecimalSeparator = ".";
            culture.NumberFormat.CurrencyGroupSeparator = ",";
            culture.DateTimeFormat.DateSeparator = ".";
            culture.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy";
            culture.DateTimeFormat.LongDatePattern = "d MMMM yyyy dddd";
            return culture;
        }

        /// <summary>
        /// Creates the procedure only when sys.procedures has no row with its name; an existing
        /// procedure is not changed.
        /// </summary>
        void ProcedureControl()
        {
            var prosedur_kontrol =
                Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='E_MUSTAHSIL_MOBIL_GONDERILMEMIS'", false);
            if (!prosedur_kontrol)
            {
                // Differs from the e-invoice query in using document type 37 and in joining CARI
                // with a LEFT JOIN. Receipts without a matching customer are therefore still
                // returned, with NULL NAME and ALIAS.
                var _procedure_command = @"CREATE PROCEDURE E_MUSTAHSIL_MOBIL_GONDERILMEMIS (@IDLER NVARCHAR(MAX)='') AS
BEGIN
	SELECT TOP 20 FIS.ID,FIS_BASIM_TIPI,E_FATURA_GIDIS_KODU ,M.NAME,M.ALIAS,FIS.E_FATURA_BELGE_NO_GEICICI,FIS.E_FATURA_GIDIS_KODU_GECICI,FIS.BELGENO
	FROM FIS
	LEFT JOIN CARI ON CARI.ID=FIS.CARI
	LEFT JOIN E_FATURA_MUKELLEFLERI M ON (CARI.VERGI_NUMARASI = M.TAXID_PERSONELID OR CARI.KIMLIK_NO =M.TAXID_PERSONELID) 
	WHERE FIS_TURU IN (37) AND ISNULL(E_FATURA_GIDIS_KODU,N'')=N'' 
	AND ISNULL(E_FATURA_GIDIS_KODU_GECICI,N'')<>N''
	AND ISNULL(E_FATURA_BELGE_NO_GEICICI,N'')<>N''
    AND ISNULL(FIS.MOBIL_MI,0)=1
    AND (@IDLER='' OR FIS.ID NOT IN (SELECT deger FROM dbo.fn_Split_bigint(@IDLER,',')))
	ORDER BY FIS_TARIHI,FIS.ID
END";
                Basic.DL.Exec(selectdb, _procedure_command);
            }
        }
        public void Stop()
        {
            // The loop reads this flag only at the start of a pass, so a running pass and its
            // sleep finish first.
            taskStop = true;
        }
    }
}
