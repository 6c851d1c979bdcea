/*
 * Starts a named thread that does nothing but sleep Periot minutes at a time, 60 by default, until
 * Stop sets taskStop. Any exception is rethrown out of the thread.
 */
using System;

namespace ERPServis
{
    class taskStatikIpGonder : ITask
    {
        public string Name { get; set; }
        public int Periot { get; set; }
        public string Status { get; set; }
        public dbItem selectdb { get; set; }
        public bool taskStop { get; set; }
        public System.Threading.Thread taskThread { get; set; }
        public DateTime startTime { get; set; }
        public char setKey { get; set; }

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
                    // Stop takes effect only after the current sleep ends, which with the default
                    // Periot can take up to 60 minutes.
                    System.Threading.Thread.Sleep(Periot * 60 * 1000);
                }
            }
            catch (Exception)
            {

                throw;
            }
        }

        public void Stop()
        {
            taskStop = true;
        }

        public taskStatikIpGonder()
        {
            Name = "Kasa Cepte Statik Ip Gönder";
            Periot = 60;
            Status = "Stop";
            startTime = DateTime.Now;
            setKey = '2';
        }
    }
}
