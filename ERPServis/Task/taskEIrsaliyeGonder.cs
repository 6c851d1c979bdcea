/*
 * Background task that sends pending delivery-note records on a fixed period until stopped.
 * StartAsync first makes sure the E_IRSALIYE_MOBIL_GONDERILMEMIS procedure exists, then starts a
 * named thread running EIrsaliyeGonder. Each pass of that loop checks the network and the
 * Sabitler.EConsts.Irsaliye flag, then loads candidate rows through GetTableEIrsaliye. Each row
 * may get a document number through AS_E_BELGE_NO_VER before it goes to factory.Send. IDs that
 * fail collect in errList and are passed back to the procedure so it skips them; the list is
 * emptied once failures have lasted over 60 minutes. Stop only sets taskStop, which the loop reads
 * at the top of each pass.
 */
using EFatura;
using Extensions;
using System;
using System.Data;
using System.Threading;

namespace ERPServis
{
    internal class taskEIrsaliyeGonder : ITask
    {
        public string Name { get;set; }
        public int Periot { get;set; }
        public string Status { get;set; }
        public dbItem selectdb { get;set; }
        public bool taskStop { get;set; }
        public Thread taskThread { get;set; }
        public DateTime startTime { get;set; }
        public char setKey { get;set; }

        public taskEIrsaliyeGonder()
        {
            Name = "EIrsaliye Gönder";
            // Periot is in minutes: the worker sleeps 60 * 1000 * Periot ms, so 1 means one minute
            // between passes.
            Periot = 1;
            Status = "Stop";
            startTime = DateTime.Now;
            setKey = '6';
        }

        private void ProcedureControl()
        {
            if (!Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='E_IRSALIYE_MOBIL_GONDERILMEMIS'", false))
            {
                string komut = @"CREATE PROCEDURE E_IRSALIYE_MOBIL_GONDERILMEMIS (@IDLER NVARCHAR(MAX)='') AS
BEGIN
	SELECT TOP 20 FIS.ID,FIS_BASIM_TIPI,E_FATURA_GIDIS_KODU ,M.NAME,M.ALIAS,FIS.E_FATURA_BELGE_NO_GEICICI,FIS.E_FATURA_GIDIS_KODU_GECICI,FIS.BELGENO
	FROM FIS
	LEFT JOIN CARI ON CARI.ID=FIS.CARI
	LEFT JOIN E_IRSALIYE_MUKELLEFLERI M ON (CARI.VERGI_NUMARASI = M.TAXID_PERSONELID OR CARI.KIMLIK_NO =M.TAXID_PERSONELID) 
	WHERE FIS_TURU IN (6,7,39) AND ISNULL(E_FATURA_GIDIS_KODU,N'')=N'' 
	AND ISNULL(E_FATURA_GIDIS_KODU_GECICI,N'')<>N''
	AND ISNULL(E_FATURA_BELGE_NO_GEICICI,N'')<>N''
    AND ISNULL(FIS.MOBIL_MI,0)=1
    AND (@IDLER='' OR FIS.ID NOT IN (SELECT deger FROM dbo.fn_Split_bigint(@IDLER,',')))
	ORDER BY FIS_TARIHI,FIS.ID
END";
                // If this CREATE fails, it is only logged; GetTableEIrsaliye later sees the
                // missing columns and tries to rebuild the procedure once.
                Basic.DL.Exec(selectdb, komut);
            }
        }


        void ITask.Start() { StartAsync(); }
        public void StartAsync()
        {

            // Runs on the caller's thread, so the procedure exists before the first pass. selectdb
            // must already be set, since both this call and the thread name read it.
            ProcedureControl();

            // The thread is created only once. Thread.Start throws ThreadStateException on a
            // thread that has already been started, so the stored thread can be started only a
            // single time.
            if (taskThread == null)
            {
                taskThread = new Thread(new ThreadStart(EIrsaliyeGonder));
            }
            // The worker uses a Turkish culture with '.' as the decimal separator, so numbers it
            // formats use a dot.
            taskThread.CurrentCulture = SetCulture();
            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        private void EIrsaliyeGonder()
        {

            startTime = DateTime.Now;
            var dtTime = DateTime.Now;
            var errList = new System.Collections.Generic.List<string>();

            while (!taskStop)
            {
                if (Sabitler.IsConnededNet())
                {
                    Sabitler.Start(selectdb.ConnectionString, "ADMIN");
                    if (Sabitler.EConsts.Irsaliye)
                    {
                        if (errList == null) errList = new System.Collections.Generic.List<string>();

                        IIrsaliye factory = new FactoryEIrsaliye().Instance();
                        if (factory != null)
                        {
                            if (errList.Count > 0)
                            {
                                // While errors remain, the time is measured from dtTime, which is
                                // the start of the last pass that had no errors. Once more than 60
                                // minutes have passed, the list is cleared so those records are
                                // retried. The log line comes after any clear, so it then reports
                                // 0.
                                var d = DateTime.Now - dtTime;
                                if (d.TotalMinutes > 60)
                                {
                                    errList.Clear();
                                    dtTime = DateTime.Now;
                                }
                                Log.Add("HATA", "Gönderilemeyen " + errList.Count.ToString() + " Fiş, " + d.TotalMinutes.ToString() + " dk.", "");
                            }
                            else
                            {
                                // With no errors, the timer keeps moving forward, so the hour
                                // counts from the pass on which failures began.
                                dtTime = DateTime.Now;
                            }

                            // Failed IDs are sent as a comma list, for example "12,15", which the
                            // procedure excludes.
                            DataTable dt = GetTableEIrsaliye(String.Join(",", errList.ToArray()));
                            if (dt != null && dt.Rows.Count > 0)
                            {
                                foreach (DataRow dr in dt.Rows)
                                {
                                    try
                                    {
                                        long ID = 0;
                                        // A non-numeric ID parses to 0 and the row is skipped
                                        // without logging.
                                        long.TryParse(dr["ID"].ToString(), out ID);

                                        if (ID != 0)
                                        {
                                            var belgeno = "";
                                            if (dr["E_FATURA_GIDIS_KODU"].ToString().ExNotEmpty())
                                            {
                                                var VKN = dr["E_FATURA_GIDIS_KODU"].ToString();
                                            }
                                            if (dr["E_FATURA_BELGE_NO_GEICICI"].ToString().ExNotEmpty())
                                            {
                                                belgeno = dr["E_FATURA_BELGE_NO_GEICICI"].ToString();
                                            }
                                            var UID = "";
                                            if (dr["E_FATURA_GIDIS_KODU_GECICI"].ToString().ExNotEmpty())
                                            {
                                                UID = dr["E_FATURA_GIDIS_KODU_GECICI"].ToString();
                                            }

                                            // Only rows with a GUID UID and a 7-character trimmed
                                            // temporary number go through the numbering checks;
                                            // all other rows go straight to the send step.
                                            if (
                                                UID.ExNotEmpty() && UID.ExIsGuid()
                                                && belgeno.ExNotEmpty() && belgeno.Trim().Length == 7
                                                )
                                            {
                                                // kontrol stays true only if a FIS row carries this
                                                // UID and none of those rows has a 16-character
                                                // temporary number. It also needs AS_EBELGE_GUID to
                                                // have no BELGENO for the UID. The "0" default makes
                                                // a missing row read as "not found".
                                                bool kontrol = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + UID + "'", "0") != "0";
                                                if (kontrol)
                                                {
                                                    kontrol = Basic.DL.GetString(selectdb, "SELECT TOP 1 ID FROM FIS WHERE E_FATURA_GIDIS_KODU_GECICI='" + UID + "' AND LEN(E_FATURA_BELGE_NO_GEICICI)=16", "0") == "0";
                                                }
                                                var gelenbelgeno = Basic.DL.GetString(selectdb, "SELECT TOP 1 BELGENO FROM AS_EBELGE_GUID WHERE BELGE_UID='" + UID + "'", "0");
                                                if (kontrol)
                                                {
                                                    kontrol = gelenbelgeno == "0";
                                                }
                                                // Because of short-circuit evaluation,
                                                // AS_E_BELGE_NO_VER runs only when kontrol is true.
                                                // An empty result puts the ID in errList and skips
                                                // sending this row. On success the row is still sent
                                                // with the values read before the call.
                                                if (kontrol && Basic.DL.GetString(selectdb, "EXEC AS_E_BELGE_NO_VER @GUID='" + UID + "',@NERDEN='SERVIS'", "").ExEmpty())
                                                {
                                                    errList.Add(ID.ToString());
                                                    Log.Add("Hata", "Belge no alınamadı, Komut : EXEC AS_E_BELGE_NO_VER '" + UID + "'", "");
                                                    continue;
                                                }

                                            }

                                            int FisBasimTipi = 0;
                                            int.TryParse(dr["FIS_BASIM_TIPI"].ToString(), out FisBasimTipi);

                                            // FIS_BASIM_TIPI 7, 10 and 11 are sent. Any other
                                            // value, including an unparsable one that becomes 0,
                                            // puts the ID in errList, which excludes it until the
                                            // hourly clear.
                                            switch (FisBasimTipi)
                                            {
                                                case 7:
                                                case 11:
                                                case 10:
                                                    EbelgeDonus dto = null;

                                                    string name = "";
                                                    if (dr["NAME"] != DBNull.Value) name = dr["NAME"].ToString();
                                                    string alias = "";

                                                    if (dr["ALIAS"] != DBNull.Value) alias = dr["ALIAS"].ToString();
                                                    // If Send returns null, dto.EFatura throws, and the
                                                    // catch below records the ID like any other failure.
                                                    dto = factory.Send(ID, alias);

                                                    if (!dto.EFatura)
                                                    {
                                                        errList.Add(ID.ToString());
                                                        Log.Add("Hata", "e-İrsaliye Gönderilemedi", dto.Uid.ToString());
                                                    }

                                                    break;
                                                default:
                                                    errList.Add(ID.ToString());
                                                    break;
                                            }

                                        }


                                    }
                                    catch (Exception e)
                                    {
                                        // The ID is re-parsed so that only numeric IDs reach
                                        // errList; the procedure splits that list as bigint
                                        // values.
                                        long ID = 0;
                                        if (long.TryParse(dr["ID"].ToString(), out ID))
                                        {
                                            errList.Add(dr["ID"].ToString());
                                        }
                                        Log.Add("Hata", Name, e.Message);
                                    }
                                }
                            }
                            // The table is disposed at the end of each pass, and the next pass
                            // loads a fresh one.
                            dt?.Dispose();
                            dt = null;
                        }
                    }
                }
                // The sleep runs even when the network is down or the flag is off. A Stop
                // therefore takes effect only after the current pass and up to Periot minutes of
                // sleep.
                System.Threading.Thread.Sleep(60 * 1000 * Periot);
            }
        }



        /// <summary>
        /// The command starts with a space, so DataTableFill runs it as text. If any of the eight
        /// expected columns is missing, the procedure is dropped and recreated, then the method
        /// calls itself once with yenidenKuruldu true. A second miss returns null, which the caller
        /// treats as nothing to send. A failed fill leaves the table with no columns, so a
        /// connection error also leads to a drop and rebuild.
        /// </summary>
        private System.Data.DataTable GetTableEIrsaliye(string gonderilmeyecekFisler, bool yenidenKuruldu = false)
        {
            System.Data.DataTable dt = new System.Data.DataTable("EFATURA");

            Basic.DL.DataTableFill(selectdb, ref dt, " EXEC E_IRSALIYE_MOBIL_GONDERILMEMIS @IDLER='" + gonderilmeyecekFisler + "'");
            foreach (var col in new string[] { "ID", "FIS_BASIM_TIPI", "E_FATURA_GIDIS_KODU", "NAME", "ALIAS", "E_FATURA_BELGE_NO_GEICICI", "E_FATURA_GIDIS_KODU_GECICI", "BELGENO" })
            {
                if (!dt.Columns.Contains(col))
                {
                    if (yenidenKuruldu) return null;
                    Basic.DL.Exec(selectdb, "DROP PROCEDURE E_IRSALIYE_MOBIL_GONDERILMEMIS");
                    ProcedureControl();
                    return GetTableEIrsaliye(gonderilmeyecekFisler, true);
                }
            }

            return dt;
        }

        /// <summary>
        /// Builds a Turkish culture with '.' for decimals and ',' for grouping in both numbers and
        /// currency, and dd.MM.yyyy as the short date.
        /// </summary>
        private System.Globalization.CultureInfo SetCulture()
        {
            System.Globalization.CultureInfo customCulture =
              new System.Globalization.CultureInfo("TR");
            customCulture.NumberFormat.NumberDecimalSeparator = ".";
            customCulture.NumberFormat.NumberGroupSeparator = ",";
            customCulture.NumberFormat.CurrencyDecimalSeparator = ".";
            customCulture.NumberFormat.CurrencyGroupSeparator = ",";
            customCulture.DateTimeFormat.DateSeparator = ".";
            customCulture.DateTimeFormat.ShortDatePattern = "dd.MM.yyyy";
            customCulture.DateTimeFormat.LongDatePattern = "d MMMM yyyy dddd";
            return customCulture;
        }

        /// <summary>
        /// Only sets the flag. The worker thread is not interrupted, so it finishes its current
        /// pass and sleep before it exits.
        /// </summary>
        public void Stop()
        {
            taskStop = true;
        }
    }
}
