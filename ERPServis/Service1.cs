/*
 * Runs the ERP tasks as a Windows service. The constructor calls Basic.ServiceSettingRead. OnStart
 * logs, loads the database list and only then passes it to taskManager, which needs the list
 * already filled. OnStop aborts every live task thread and the control thread, then logs the stop.
 * All the shared state is held in Basic's static fields.
 */
using ERPServis.Data;
using System.ServiceProcess;
using System.Threading;

namespace ERPServis
{
    public class Service1 : ServiceBase
    {
        private System.ComponentModel.IContainer components;

        public Service1()
        {
            InitializeComponent();
            Basic.ServiceSettingRead();
        }

        protected override void OnStart(string[] args)
        {
            Log.Add("Servis Başladı");
            Basic.erpDataBaseListLoad();
            taskManager tm = new taskManager();
            tm.AllTaskStart(Basic.dbList);

        }


        protected override void OnStop()
        {
            if (Basic.taskList.Count > 0)
            {
                foreach (var item in Basic.taskList)
                {
                    if (item.taskThread != null && item.taskThread.IsAlive)
                    {
                        // Abort raises a ThreadAbortException inside the task thread. The catch
                        // around a task loop logs it as Hata before the thread ends.
                        item.taskThread.Abort();
                    }
                }
            }
            if (Basic.threadTaskControl != null && Basic.threadTaskControl.IsAlive)
            {
                Basic.threadTaskControl.Abort();
            }

            Log.Add("Servis Durdu");
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ServiceName = "Service1";
        }
    }
}
