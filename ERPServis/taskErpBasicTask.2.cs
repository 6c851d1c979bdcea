/*
 * Runs a recurring job on its own thread for one database. It picks up active MAILGONDER rows from
 * GOREVLER, sends each through ReportDesign, and marks the row finished with its result text. On
 * each cycle it also restarts the shared control thread in Basic.threadTaskControl if that thread
 * has stopped, so the two threads watch each other.
 */
using ERPServis.Data;
using System;
using System.Data;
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

        /// <summary>
        /// setKey '3' is set for the listing, but taskCreate adds this job for every database
        /// regardless of its task string. The period is 2 minutes.
        /// </summary>
        public taskErpBasicTask()
        {
            Name = "ERP12 Genel Görevler";
            Periot = 2;
            Status = "Stop";
            taskStop = false;
            setKey = '3';
            startTime = DateTime.Now;            


        }

        /// <summary>
        /// Creates a thread only when none exists. taskControlRun sets taskThread to null before
        /// calling Start, because a finished thread cannot be started again.
        /// </summary>
        public void Start()
        {
            if(taskThread == null)
            {
                taskThread = new Thread(taskStart);
            }
            taskThread.Name = this.Name + "[" + this.selectdb.Name + "]";
            taskThread.Start();
        }

        private void taskStart()
        {
            try
            {
                // taskStop is read only between cycles, so Stop takes effect after the current
                // sleep ends, which can be up to Periot minutes later.
                while (!taskStop)
                {
                    // The control thread restarts stopped jobs. In turn, this job restarts the
                    // control thread when it finds it in the Stopped state.
                    if(Basic.threadTaskControl!=null)
                    {
                        if(Basic.threadTaskControl.ThreadState == ThreadState.Stopped)
                        {                           
                            Log.Add(this.Name, this.selectdb.GetConnectionStringNoPassword());
                            try
                            {
                                Basic.threadTaskControl.Abort();
                                Basic.threadTaskControl = new Thread(taskManager.taskControlRun);
                                Basic.threadTaskControl.Start();
                            }
                            catch (Exception ex)
                            {
                                Log.Add("Hata", this.Name, ex.Message);
                            }
                        }
                    }
                    // The jobs run only when the connection test passes. The completion line is
                    // logged either way.
                    if (Basic.DL.ConnectionTest(this.selectdb))
                    {
                        ErpGorevCalistir();
                    }
                    Log.Add(this.Name, "Tamamlandı", this.selectdb.Name);
                    // Periot is in minutes. For example, 2 * 60 * 1000 = 120000 ms.
                    Thread.Sleep(Periot * 60 * 1000);
                }

            }
            catch (Exception ex)
            {
                Log.Add("Hata", this.Name, ex.Message);
            }
        }

        private void ErpGorevCalistir()
        {
            DataTable t = new DataTable();
            // Selects only active rows whose start time has already passed.
            Basic.DL.DataTableFill(this.selectdb,ref t, "SELECT * FROM GOREVLER WHERE AKTIF=1 AND BASLAMA_TARIHI<GETDATE()");

            if (t != null && t.Rows.Count>0)
            {
                foreach (DataRow item in t.Rows)
                {
                    // Rows of any other GOREV_TURU are left active, so the same query returns them
                    // again on every cycle.
                    if (item["GOREV_TURU"].ToString() == "MAILGONDER")
                    {
                        string email = item["EMAIL"].ToString();

                        Int64 belgeDizaynId = 0;
                        // A null or non-numeric value parses to 0, which fails the check below and
                        // sends the row to the else branch.
                        if (!Int64.TryParse(item["BELGE_DIZAYN"].ToString(), out belgeDizaynId)) belgeDizaynId = 0;

                        Int64 isId = 0;
                        if (!Int64.TryParse(item["ISLEM_ID"].ToString(), out isId)) isId = 0;

                        if (email != "" && belgeDizaynId > 0 && isId > 0)
                        {
                            ReportDesign rep = new ReportDesign(this.selectdb);
                            ReportDesign.Action ekle = ReportDesign.Action.EMailGonder;
                            ReportResponse status = rep.Start(ekle, item);
                            // Single quotes are doubled so the description can sit inside the SQL
                            // string literal. A null description becomes an empty result.
                            string sonuc = (status.Description ?? "").Replace("'", "''");
                            // Both branches set AKTIF=0, so each MAILGONDER row is processed once,
                            // whether or not it succeeds.
                            Basic.DL.Exec(this.selectdb, "UPDATE GOREVLER SET BITIS_TARIH=GETDATE(),AKTIF=0, SONUC='" + sonuc + "' WHERE ID=" + item["ID"].ToString());
                        }
                        else
                        {
                            Basic.DL.Exec(this.selectdb, "UPDATE GOREVLER SET BITIS_TARIH=GETDATE(),AKTIF=0, SONUC='Email Yok veya Dizayn yok veya İşlem Id Yok' WHERE ID=" + item["ID"].ToString());
                        }
                    }
                    


                }
            }            
            else
            {
                Log.Add("Gorev Yok", this.Name, "tablo "+t.Rows.Count.ToString());
            }
        }

        public void Stop()
        {
            this.taskStop = true;
        }

        
    }
}
