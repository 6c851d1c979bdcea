/*
 * Runs stock costing on a dedicated thread in a repeating cycle. Each pass restarts the shared
 * task-control thread if it has stopped. When the database passes a connection test, the pass
 * calls Data.StokMaliyetlendir.MaliyetOlustur with the connection string and polls AllTaskStop
 * every 15 seconds until it returns true. It then logs completion and sleeps Periot minutes; Stop
 * only sets the flag the loop checks.
 */
using System;

namespace ERPServis
{
    class taskMaliyetlendir : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public System.Threading.Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

        public taskMaliyetlendir()
        {
            Name = "Stok Maliyetlendir";
            // The 4-minute sleep gives 240000 ms between passes, and it starts only after polling
            // has finished, so a long costing run pushes the next pass later.
            Periot = 4; //Dakika
            Status = "Stop";
            taskStop = false;
            setKey = '0';
            startTime = DateTime.Now;
        }


        public void Start()
        {
            if (this.taskThread == null)
            {
                this.taskThread = new System.Threading.Thread(this.taskStart);
            }
            this.taskThread.Name = Name + "[" + selectdb.Name + "]";

            this.taskThread.Start();
        }

        private void taskStart()
        {
            try
            {
                while (!taskStop)
                {

                    if (Basic.threadTaskControl != null)
                    {
                        if (Basic.threadTaskControl.ThreadState == System.Threading.ThreadState.Stopped)
                        {
                            try
                            {
                                Basic.threadTaskControl.Abort();
                                Basic.threadTaskControl = new System.Threading.Thread(taskManager.taskControlRun);
                                Basic.threadTaskControl.Start();
                            }
                            catch (Exception ex)
                            {
                                Log.Add("Hata", Name, ex.Message);
                            }
                        }
                    }

                    if (Basic.DL.ConnectionTest(selectdb))
                    {
                        Data.StokMaliyetlendir SM = new Data.StokMaliyetlendir();
                        SM.MaliyetOlustur(selectdb.ConnectionString);
                        // This wait has no time limit and does not read taskStop, so Stop cannot
                        // end the loop while costing is still running.
                        while(!SM.AllTaskStop())
                        {
                            System.Threading.Thread.Sleep(15 * 1000);
                        }
                    }
                    // The completion line is logged even when the connection test failed and no
                    // costing ran.
                    Log.Add(Name, "Tamamlandı", selectdb.Name);
                    System.Threading.Thread.Sleep(Periot * 60 * 1000);
                }
            }
            catch (Exception er)
            {
                Log.Add("Hata", Name, er.Message);
            }
        }
        

        public void Stop()
        {
            taskStop = true;
        }
    }
}
