/*
 * Runs queued jobs from the GOREVLER table every Periot minutes and handles only the MAILGONDER
 * kind. taskStart loops until taskStop is set; on each pass it checks the shared control thread,
 * tests the database connection, and then calls ErpGorevCalistir. ErpGorevCalistir sends each due
 * MAILGONDER job through ReportDesign and marks it finished with its result.
 */
using System;
using RestSharp;
using System.Data;
using Newtonsoft.Json;
using System.Threading;

namespace ERPServis
{
    class taskErpBasicTask : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }

        public Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

        public taskErpBasicTask()
        {
            Name = "ERP12 Genel Görevler";
            Periot = 2;
            Status = "Stop";
            taskStop = false;
            setKey = '3';
            startTime = DateTime.Now;
        }

        void ITask.Start() { StartAsync(); }
        public void StartAsync()
        {
            if (taskThread == null)
                taskThread = new Thread(taskStart);
            taskThread.Name = Name + "[" + selectdb.Name + "]";
            taskThread.Start();
        }

        /// <summary>
        /// The try surrounds the whole loop, so an exception anywhere is logged and then ends both
        /// the loop and the thread.
        /// </summary>
        void taskStart()
        {
            try
            {
                while (!taskStop)
                {
                    
                    // When the shared Basic.threadTaskControl has stopped, the task name and the
                    // password-free connection string are logged before it is aborted and a new
                    // thread for the same work is started (a finished thread cannot start again);
                    // a failed restart is logged and the loop goes on.
                    if (Basic.threadTaskControl != null)
                        if (Basic.threadTaskControl.ThreadState == ThreadState.Stopped)
                        {
                            Log.Add(this.Name, selectdb.GetConnectionStringNoPassword());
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
                        ErpGorevCalistir();
                    }
                    Log.Add(Name, "Tamamlandı" , selectdb.Name);
                    // With the default Periot of 2 the wait is 120000 ms. "Tamamlandı" is logged
                    // on every pass, even when the connection test failed.
                    System.Threading.Thread.Sleep(Periot * 60 * 1000);

                }
            }
            catch (Exception ex)
            {

                Log.Add("Hata", Name, ex.Message);
            }
        }

        void ErpGorevCalistir()
        {
            var tbGorevler = new DataTable();
            // Due jobs are active rows whose start time is earlier than the database server's
            // current time.
            Basic.DL.DataTableFill(selectdb, ref tbGorevler, "SELECT * FROM GOREVLER WHERE AKTIF=1 AND BASLAMA_TARIHI<GETDATE()");
            if(tbGorevler != null && tbGorevler.Rows.Count > 0)
            {
                foreach (DataRow row in tbGorevler.Rows)
                {
                    // Jobs of other kinds are left untouched and stay active.
                    if (row["GOREV_TURU"].ToString() == "MAILGONDER")
                        {
                        var email = row["EMAIL"].ToString();
                        long belge_dizayn = 0;
                        // A design ID that cannot be parsed becomes 0 and fails the check below;
                        // for example, an empty BELGE_DIZAYN ends the job with the "Email Yok..."
                        // result.
                        if (!long.TryParse(row["BELGE_DIZAYN"].ToString(), out belge_dizayn))
                            belge_dizayn = 0;
                        long islem_id = 0;
                        if (!long.TryParse(row["ISLEM_ID"].ToString(), out islem_id))
                            islem_id = 0;

                        // Both branches set AKTIF=0, so each job runs only once whatever the
                        // outcome.
                        if(email!="" && belge_dizayn>0 && islem_id>0)
                        {
                            ReportDesign rd = new ReportDesign(this.selectdb);
                            ReportDesign.Action action = ReportDesign.Action.EMailGonder;
                            var sonuc = rd.Start(action, row);
                            // A null description is stored as empty, and single quotes in it are
                            // doubled to keep the SQL literal intact.
                            Basic.DL.Exec(selectdb, "UPDATE GOREVLER SET BITIS_TARIH=GETDATE(),AKTIF=0, SONUC='" + (sonuc.Description ?? "").Replace("'", "''") + "' WHERE ID=" + row["ID"].ToString());
                        }
                        else
                            Basic.DL.Exec(selectdb, "UPDATE GOREVLER SET BITIS_TARIH=GETDATE(),AKTIF=0, SONUC='Email Yok veya Dizayn yok veya İşlem Id Yok' WHERE ID=" + row["ID"].ToString());

                    }
                       
                }
            }
            else
                Log.Add("Gorev Yok", Name, "tablo " + tbGorevler.Rows.Count);
        }

        public void Stop()
        {
            // The loop reads this flag at the start of a pass, so the current pass and its sleep
            // finish first.
            taskStop = true;
        }
    }
}
