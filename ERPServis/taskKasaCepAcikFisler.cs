/*
 * Uploads the open point-of-sale tickets of one database to a web service once a minute.
 * StartAsync makes sure the KC_ACIK_FISLER procedure exists, and taskStart then runs it on each
 * pass. When rows come back, they are wrapped in a PackedAcikFisler with the database name and the
 * address from Basic.GetStaticIp, and SendAcikFisler posts it as JSON. Failed posts are only
 * logged; the next pass sends the full current list again.
 */
using System;
using RestSharp;
using System.Data;
using Newtonsoft.Json;
using System.Threading;

namespace ERPServis
{
    class taskKasaCepteAcikFisler : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }
        public taskKasaCepteAcikFisler()
        {
            Name = "Kasa Cepte Açık Fiş Gönder";
            Periot = 5;
            Status = "Stop";
            setKey='3';
            startTime = DateTime.Now;
        }
        void ITask.Start() { StartAsync(); }
        public void StartAsync()
        {
            ProcedureKontrol();
            if (taskThread == null)
                taskThread = new Thread(taskStart);
            taskThread.Name=Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        void ProcedureKontrol()
        {
            var procedureKontol = Basic.DL.GetBool(selectdb, "select TOP 1 CAST(1 as bit) E from sys.procedures where name='KC_ACIK_FISLER'",false);
            if(!procedureKontol)
            {
                // Returns one row per detail line of every ticket with KAPANDI=0. The table
                // appears as section\table, and each line amount is reduced by its share of the
                // ticket's customer discount. Example: lines of 60 and 40 with a discount of 10
                // give 60-10*60/100=54 and 40-10*40/100=36. A zero line or a zero ticket total
                // takes no share, which also avoids dividing by zero.
                var procCmd = @"CREATE PROCEDURE KC_ACIK_FISLER AS 
BEGIN

SELECT PG.LOKASYON, PG.ID
,TIP.AD POS_SIPARIS_TIPI
,COALESCE(BOLUM.AD+'\'+MASA.AD,'') MASA 
,PER.AD PERSONEL
,PG.KISI
,PG.TUTAR FIS_TUTAR
,STOK.AD STOK
,PGD.MIKTAR
,(PGD.TUTAR)-(PG.CARI_INDIRIM_TOPLAMI*CASE WHEN (SUM(PGD.TUTAR) OVER (PARTITION BY POS_GECICI))=0 OR PGD.TUTAR=0 THEN 0 ELSE (PGD.TUTAR)/(SUM(PGD.TUTAR) OVER (PARTITION BY POS_GECICI))END) TUTAR 
,GETDATE() GONERIM_ZAMANI
FROM POS_GECICI AS PG
INNER JOIN POS_GECICI_DETAY AS PGD ON PGD.POS_GECICI=PG.ID
LEFT JOIN POS_MASA AS MASA ON MASA.ID=PG.MASA
LEFT JOIN POS_BOLUM AS BOLUM ON BOLUM.ID=MASA.USTID
LEFT JOIN POS_SIPARIS_TIPI AS TIP ON TIP.ID=PG.POS_SIPARIS_TIPI
LEFT JOIN CARI AS PER ON PER.ID=PG.PERSONEL
LEFT JOIN STOK ON STOK.ID=PGD.STOK
WHERE PG.KAPANDI=0 

END
";
                Basic.DL.Exec(selectdb, procCmd);
            }
        }
        void taskStart()
        {
            startTime = DateTime.Now;
            // The try surrounds the whole loop, so any exception is logged and ends the thread.
            try
            {
                while (!taskStop)
                {
                    // A stopped Basic.threadTaskControl is aborted and a new thread for the same
                    // work is started, as in the general task; a failed restart is logged and the
                    // loop goes on.
                    if (Basic.threadTaskControl != null)
                        if (Basic.threadTaskControl.ThreadState == ThreadState.Stopped)
                        {
                            try
                            {
                                Basic.threadTaskControl.Abort();
                                Basic.threadTaskControl = new Thread(taskManager.taskControlRun);
                                Basic.threadTaskControl.Start();
                            }
                            catch (Exception ex)
                            {
                                Log.Add("Hata", Name, ex.Message);
                            }
                        }
                    if (Basic.DL.ConnectionTest(selectdb))
                    {
                        DataTable tbFisler = new DataTable();
                        Basic.DL.DataTableFill(selectdb, ref tbFisler, "EXEC KC_ACIK_FISLER");
                        // An empty result sends nothing, so the service receives data from this
                        // database only while tickets are open.
                        if(tbFisler!=null && tbFisler.Rows.Count > 0)
                        {
                            var snd = new SendAcikFisler();
                            var PackTable = new PackedAcikFisler();
                            // DatabaseName is read from the "Initial Catalog" entry of the
                            // connection string.
                            PackTable.DatabaseName = selectdb.GetValue("Initial Catalog");
                            PackTable.DataSource = Basic.GetStaticIp();
                            PackTable.tbFisler = tbFisler;
                            snd.Send(PackTable);
                        }

                    }
                    // A fixed wait of 60000 ms.
                    System.Threading.Thread.Sleep(1000*60);

                }
            }
            catch (Exception ex)
            {
                Log.Add("Hata", Name, ex.Message);
            }
        }

        public void Stop()
        {
            taskStop = true;
        }
    }

    /// <summary>
    /// Json.NET writes tbFisler as an array of row objects keyed by column name, next to the two
    /// identifying strings.
    /// </summary>
    class PackedAcikFisler
    {
        public string DatabaseName { get; set; }
        public string DataSource { get; set; }
        public System.Data.DataTable tbFisler { get; set; }

    }

    class SendAcikFisler
    {
        public void Send(PackedAcikFisler Pk)
        {  
            // ServicePointManager is process-wide, so this protocol setting applies to every later
            // HTTP call in the service, not only to this one.
            System.Net.ServicePointManager.SecurityProtocol 
                = System.Net.SecurityProtocolType.Tls 
                | System.Net.SecurityProtocolType.Tls11 
                | System.Net.SecurityProtocolType.Tls12;
            var client = new RestClient(System.Configuration.ConfigurationManager.AppSettings["KasaCepteAcikFisUrl"]);
            var request = new RestRequest(Method.POST);
            request.RequestFormat = DataFormat.Json;
            request.AddHeader("Content-Type", "application/json");
            // The package is serialized to a JSON string first, and that string is handed over as
            // the request body.
            string jsonTh = JsonConvert.SerializeObject(Pk);
            request.AddJsonBody(jsonTh);
            IRestResponse response = client.Execute(request);
            // Only the OK status counts as success. Any other status is logged with the database
            // name, the status code and the response body.
            if(response.StatusCode.ToString()=="OK")
            {
                return;
            }
            else
                Log.Add("Açık Fiş Servisi Hata : " + Pk.DatabaseName, response.StatusCode.ToString(),response.Content.ToString());

        }
    }

}
