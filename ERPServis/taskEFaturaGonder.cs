/*
 * Sends mobile-created sales documents to the e-invoice or e-archive service, with one worker
 * thread per database. StartAsync makes sure the E_FATURA_MOBIL_GONDERILMEMIS procedure exists and
 * then starts EFaturaGonder. On each pass EFaturaGonder fetches up to 20 pending rows through
 * GetTableEFatura, may assign a final document number from the temporary GUID, checks the status,
 * and sends each row according to its print type. IDs that fail are kept in a local list and
 * passed back to the procedure, so they are skipped for roughly an hour before they are retried.
 * The caller sets selectdb and taskStop through the ITask properties, and it reads startTime the
 * same way.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading;
using Extensions;

namespace ERPServis
{
    class taskEFaturaGonder : ITask
    {
        public string Name { get; set; }
        /// <summary>
        /// Wait between passes, in minutes. EFaturaGonder sleeps 60000 * Periot milliseconds, so
        /// the default of 1 gives one-minute passes.
        /// </summary>
        public int Periot { get; set; }
        public string Status { get; set; }
        /// <summary>
        /// Target database. Its ConnectionString and Name are read both on start and on every pass,
        /// so it must be set before StartAsync is called.
        /// </summary>
        public dbItem selectdb { get; set; }
        /// <summary>
        /// Read only at the top of each pass, so the current pass and its sleep always finish
        /// before the loop ends.
        /// </summary>
        public bool taskStop { get; set; }
        /// <summary>
        /// Created on the first StartAsync and kept afterwards. A Thread object can be started only
        /// once, so StartAsync is meant to run a single time per instance.
        /// </summary>
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }
        public taskEFaturaGonder()
        {
            Name = "EFatura Gönder";
            Periot = 1;
            Status = "Stop";
            startTime = DateTime.Now;
            setKey = '5';
        }

        /// <summary>
        /// Creates E_FATURA_MOBIL_GONDERILMEMIS when sys.procedures has no row with that name;
        /// GetBool returns its false default when the query yields nothing. An existing procedure
        /// is left as it is, and GetTableEFatura recreates it if its result lacks an expected
        /// column.
        /// </summary>
        private void ProcedureControl()
        {
            var prosedur_kontrol =
                Basic.DL.GetBool(selectdb,
                "select TOP 1 CAST(1 as bit) E from sys.procedures where name='E_FATURA_MOBIL_GONDERILMEMIS'", false);
            if(!prosedur_kontrol)
            {
                // The procedure returns at most 20 mobile documents of types 2, 3, 35 and 10 that
                // have no final send code but do have a temporary code and a temporary document
                // number, oldest date first. NAME and ALIAS come from a LEFT JOIN on tax or
                // identity number, so they are NULL when the customer is not listed. @IDLER is a
                // comma list of FIS IDs to exclude, e.g. '101,205'; an empty string excludes
                // nothing.
                var _procedure_command = @"CREATE PROCEDURE E_FATURA_MOBIL_GONDERILMEMIS (@IDLER NVARCHAR(MAX)='') AS 
                    BEGIN
	                    SELECT TOP 20 FIS.ID,FIS_BASIM_TIPI,E_FATURA_GIDIS_KODU ,M.NAME,M.ALIAS,FIS.E_FATURA_BELGE_NO_GEICICI,FIS.E_FATURA_GIDIS_KODU_GECICI
	                    ,FIS.BELGENO
	                    FROM FIS
	                    INNER JOIN CARI ON CARI.ID=FIS.CARI
	                    LEFT JOIN E_FATURA_MUKELLEFLERI M ON (CARI.VERGI_NUMARASI = M.TAXID_PERSONELID OR CARI.KIMLIK_NO =M.TAXID_PERSONELID) 
	                    WHERE FIS_TURU IN (2,3,35,10) AND ISNULL(E_FATURA_GIDIS_KODU,N'')=N'' 
	                    AND ISNULL(E_FATURA_GIDIS_KODU_GECICI,N'')<>N''
	                    AND ISNULL(E_FATURA_BELGE_NO_GEICICI,N'')<>N''
                        AND ISNULL(FIS.MOBIL_MI,0)=1
                        AND (@IDLER='' OR FIS.ID NOT IN (SELECT deger FROM dbo.fn_Split_bigint(@IDLER,',')))
	                    ORDER BY FIS_TARIHI,FIS.ID
                    END";
                Basic.DL.Exec(selectdb, _procedure_command);
            }            
        }
        void ITask.Start() { StartAsync(); }
        /// <summary>
        /// The procedure check runs on the calling thread before the worker starts, so the first
        /// pass can already execute it. The thread name joins the task name and database name, e.g.
        /// "EFatura Gönder[X]".
        /// </summary>
        public void StartAsync()
        {
            ProcedureControl();
            if (taskThread == null)
                taskThread = new Thread(EFaturaGonder);
            // Number and date text produced on the worker thread follows this culture rather than
            // the machine's.
            taskThread.CurrentCulture = SetCulture();
            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        /// <summary>
        /// Builds a Turkish culture that uses '.' as the decimal separator and ',' as the group
        /// separator for both numbers and currency, with dates written as dd.MM.yyyy. For example,
        /// 1234.5 formatted with N2 gives "1,234.50".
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

        private void EFaturaGonder()
        {
            startTime = DateTime.Now;
            DateTime LastUpdate = DateTime.Now;
            // IDs of documents that failed on earlier passes. The list is local to the thread, so
            // it is lost when the loop ends.
            List<string> list_GonderilemeyenFisler = new List<string>();
            while (!taskStop)
            {
                    if (list_GonderilemeyenFisler == null)
                        list_GonderilemeyenFisler = new List<string>();
                    // Without network access the whole pass is skipped and the loop only sleeps.
                    if (EFatura.Sabitler.IsConnededNet())
                    {
                        // Settings are loaded for this database's connection string on every pass,
                        // before the Fatura and Arsiv flags are read.
                        EFatura.Sabitler.Start(selectdb.ConnectionString, "ADMIN");
                        if (EFatura.Sabitler.EConsts.Fatura || EFatura.Sabitler.EConsts.Arsiv)
                        {
                            // When the factory returns null, the pass sends nothing.
                            var iefatura = new EFatura.FactoryEFatura().Instance();
                            if (iefatura != null)
                            {
                                DataTable tbFatura;
                                if (list_GonderilemeyenFisler.Count > 0)
                                {
                                    // The failed list is emptied once more than 60 minutes have
                                    // passed since LastUpdate; for example, failures first seen at
                                    // minute 0 are retried on the first pass after minute 60.
                                    // While the list is empty, LastUpdate keeps pace with the
                                    // current time, so the hour is counted from the first pass
                                    // that has failures.
                                    var gecenSure = (DateTime.Now - LastUpdate);
                                    if (gecenSure.TotalMinutes > 60)
                                    {
                                        list_GonderilemeyenFisler.Clear();
                                        LastUpdate = DateTime.Now;
                                    }
                                    // Logged on every pass that has failures and only after the
                                    // possible clear, so the count can read 0.
                                    Log.Add("HATA", "Gönderilemeyen " + list_GonderilemeyenFisler.Count + " Fiş, " + gecenSure.TotalMinutes + " dk.");

                                }
                                else
                                    LastUpdate = DateTime.Now;
                                // Failed IDs go to the procedure as a comma list, so those
                                // documents are not fetched again and the next 20 in line can come
                                // through.
                                tbFatura = GetTableEFatura(string.Join(",", list_GonderilemeyenFisler.ToArray()));
                                if (tbFatura != null && tbFatura.Rows.Count > 0)
                                {
                                    // Print types handled here. Any other type is passed over
                                    // without a log entry and joins the failed list.
                                    var efaturaFisBasimTipleri = new int[4] { 3, 4, 5, 8 };
                                    foreach (DataRow rowFatura in tbFatura.Rows)
                                    {
                                        try
                                        {
                                            // An ID that cannot be parsed, or that is zero, is
                                            // ignored.
                                            long fisId = 0;
                                            long.TryParse(rowFatura["ID"].ToString(), out fisId);
                                            if (fisId != 0)
                                            {
                                                // The procedure returns only rows whose
                                                // E_FATURA_GIDIS_KODU is empty or NULL, so strUid
                                                // stays empty for them.
                                                var strUid = "";
                                                if (rowFatura["E_FATURA_GIDIS_KODU"].ToString().ExNotEmpty<string>())
                                                    strUid = rowFatura["E_FATURA_GIDIS_KODU"].ToString();

                                                {
                                                    var str_belgeNo = "";
                                                    if (rowFatura["E_FATURA_BELGE_NO_GEICICI"].ToString().ExNotEmpty<string>())
                                                        str_belgeNo = rowFatura["E_FATURA_BELGE_NO_GEICICI"].ToString();
                                                    // A missing temporary number puts the ID on the
                                                    // failed list, and the row is skipped.
                                                    if (str_belgeNo.ExEmpty())
                                                    {
                                                        list_GonderilemeyenFisler.Add(fisId.ToString());
                                                        Log.Add("Hata", "Geçici belge no Boş " + fisId.ToString());
                                                        continue;
                                                    }
                                                    var strGecici = "";
                                                    if (rowFatura["E_FATURA_GIDIS_KODU_GECICI"].ToString().ExNotEmpty<string>())
                                                        strGecici = rowFatura["E_FATURA_GIDIS_KODU_GECICI"].ToString();

                                                    #region belge no geçicinden aktar
                                                    // A final number is requested only when the
                                                    // temporary code is a GUID and the temporary number
                                                    // passes ExCheckBelgeNo. Each GetString below falls
                                                    // back to "0" when no row comes back, and "0" is
                                                    // treated as no match.
                                                    if (strGecici.ExNotEmpty<string>() && strGecici.ExIsGuid() && str_belgeNo.ExNotEmpty<string>() && str_belgeNo.ExCheckBelgeNo())
                                                    {
                                                        var sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + strGecici + "'", "0");
                                                        bool sonuc = sql_result != "0";
                                                        // After this step, sonuc is true only if some FIS
                                                        // row with this GUID has a 16-character temporary
                                                        // number.
                                                        if (sonuc)
                                                        {
                                                            sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + strGecici + "' AND LEN(E_FATURA_BELGE_NO_GEICICI)=16", "0");
                                                            sonuc = sql_result != "0";
                                                        }
                                                        // This lookup runs whatever sonuc is; its result is
                                                        // used only while sonuc is still true, and an
                                                        // existing AS_EBELGE_GUID row stops the number
                                                        // request.
                                                        sql_result = Basic.DL.GetString(selectdb, "SELECT TOP 1 BELGENO FROM AS_EBELGE_GUID WHERE BELGE_UID='" + strGecici + "'", "0");
                                                        if (sonuc)
                                                        {
                                                            sonuc = sql_result == "0";
                                                        }
                                                        if (sonuc)
                                                        {
                                                            // When AS_E_BELGE_NO_VER returns nothing, the row is
                                                            // logged, joins the failed list and is skipped
                                                            // for this pass.
                                                            sql_result = Basic.DL.GetString(selectdb, "EXEC AS_E_BELGE_NO_VER @GUID='" + strGecici + "',@NERDEN='SERVIS'", "");
                                                            if (sql_result.ExEmpty())
                                                            {
                                                                list_GonderilemeyenFisler.Add(fisId.ToString());
                                                                Log.Add("Hata", "Belge no alınamadı, Komut : EXEC AS_E_BELGE_NO_VER '" + strGecici + "'");
                                                                continue;
                                                            }
                                                        }
                                                    }
                                                    #endregion

                                                    // A non-zero status from GetStatus puts the ID on
                                                    // the failed list and skips the row.
                                                    if (iefatura.GetStatus(fisId, strUid) != 0)
                                                    {
                                                        list_GonderilemeyenFisler.Add(fisId.ToString());
                                                        continue;
                                                    }
                                                    int basimTipi = 0;
                                                    // A print type that cannot be parsed becomes 0,
                                                    // which is not in the handled list.
                                                    int.TryParse(rowFatura["FIS_BASIM_TIPI"].ToString(), out basimTipi);
                                                    if (efaturaFisBasimTipleri.Contains(basimTipi))
                                                    {
                                                        EFatura.EbelgeDonus retBelge = null;
                                                        string GTB_Name = "", GTB_Alias = "";
                                                        {
                                                            // NAME and ALIAS are DBNull when the customer is not
                                                            // found in E_FATURA_MUKELLEFLERI.
                                                            if (rowFatura["NAME"] != DBNull.Value)
                                                                GTB_Name = rowFatura["NAME"].ToString();
                                                        }
                                                        {
                                                            if (rowFatura["ALIAS"] != DBNull.Value)
                                                                GTB_Alias = rowFatura["ALIAS"].ToString();
                                                        }
                                                        // Type 3 is sent as an e-invoice only when both the
                                                        // registered name and the alias are known; type 3
                                                        // without them falls through to the e-archive path
                                                        // below. A false EFatura flag in the result puts the
                                                        // ID on the failed list and logs the returned Uid.
                                                        if (basimTipi == 3 && GTB_Name != "" && GTB_Alias != "")
                                                        {
                                                            retBelge = iefatura.SendEFatura(fisId, GTB_Name, GTB_Alias);
                                                            if (retBelge.EFatura == false)
                                                            {
                                                                list_GonderilemeyenFisler.Add(fisId.ToString());
                                                                Log.Add("Hata", "EFatura Gönderilemedi", retBelge.Uid.ToString());
                                                            }
                                                            continue;
                                                        }
                                                        else
                                                        {
                                                            if (basimTipi == 8) //ihracat
                                                            {
                                                                // Type 8 is sent as an e-invoice with a fixed
                                                                // receiver name and an empty alias, and its failure
                                                                // handling is the same as for type 3.
                                                                retBelge = iefatura.SendEFatura(fisId, "EFATUARA IHRACAT", "");
                                                                if (retBelge.EFatura == false)
                                                                {
                                                                    list_GonderilemeyenFisler.Add(fisId.ToString());
                                                                    Log.Add("Hata", "EFatura Gönderilemedi", retBelge.Uid.ToString());
                                                                }
                                                                continue;
                                                            }

                                                            // The remaining types, 4, 5 and type 3 without name
                                                            // or alias, go to SendEArsiv together with the firm
                                                            // code. Success is judged only by a 16-character
                                                            // BelgeNo coming back, so a null or different-length
                                                            // number marks the document as failed.
                                                            retBelge = iefatura.SendEArsiv(fisId, basimTipi, EFatura.EbelgeConsts.GetInstance.FirmaKodu);
                                                            if (retBelge.BelgeNo == null || retBelge.BelgeNo.Length != 16)
                                                            {
                                                                list_GonderilemeyenFisler.Add(fisId.ToString());
                                                                Log.Add("Hata", "e-ArşivFatura Gönderilemedi. " + strGecici + " , Hata : " + retBelge.Uid);

                                                            }
                                                        }

                                                    }
                                                    else
                                                        list_GonderilemeyenFisler.Add(fisId.ToString());
                                                }
                                            }
                                        }
                                        catch (Exception ex)
                                        {
                                            // Any exception while handling a row puts that ID on
                                            // the failed list when it parses, and logs the
                                            // message; the loop then moves on to the next row.
                                            long fisid_long = 0;
                                            if (long.TryParse(rowFatura["ID"].ToString(), out fisid_long))
                                                list_GonderilemeyenFisler.Add(rowFatura["ID"].ToString());
                                            Log.Add("Hata", Name, ex.Message);
                                        }                                        
                                    }
                                    tbFatura.Dispose();
                                    tbFatura = null;
                                }
                            }
                        }
                    }
                // The sleep runs after every pass, including passes skipped for lack of network;
                // with Periot 1 it is 60000 ms.
                Thread.Sleep(60000 * Periot);
            }
        }

        /// <summary>
        /// Returns true only for a trimmed value of exactly 7 characters whose end matches the
        /// current four-digit year; any other length returns false.
        /// </summary>
        bool CheckBelgeNo(string value)
        {
            value = value.Trim();
            if (value.Length == 7)
                return value.EndsWith(DateTime.Now.Year.ToString());
            return false;
        }

        /// <summary>
        /// Runs the procedure with the exclusion list and checks that all eight expected columns
        /// came back. If any column is missing, the procedure is dropped, recreated from
        /// ProcedureControl's text, and the call is repeated once; if columns are still missing,
        /// null is returned.
        /// </summary>
        private DataTable GetTableEFatura(string gonderilemeyenFisler, bool yenidenKuruldu = false)
        {
            var tb = new System.Data.DataTable("EFATURA");
            Basic.DL.DataTableFill(selectdb, ref tb, " EXEC E_FATURA_MOBIL_GONDERILMEMIS @IDLER='" + gonderilemeyenFisler.Trim() + "'");
            var columsName = new List<string>();
            columsName.AddRange(new string[] { "ID", "FIS_BASIM_TIPI", "E_FATURA_GIDIS_KODU", "NAME", "ALIAS", "E_FATURA_BELGE_NO_GEICICI", "E_FATURA_GIDIS_KODU_GECICI", "BELGENO" });
            foreach (string colName in columsName)
            {
                if (!tb.Columns.Contains(colName))
                {
                    if (yenidenKuruldu) return null;
                    Basic.DL.Exec(selectdb, "DROP PROCEDURE E_FATURA_MOBIL_GONDERILMEMIS");
                    ProcedureControl();
                    return GetTableEFatura(gonderilemeyenFisler, true);
                }
            }
            return tb;
        }
        public void Stop()
        {
           
        }
    }
}
