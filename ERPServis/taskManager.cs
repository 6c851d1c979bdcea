/*
 * Starts the background tasks for the configured databases. AllTaskStart makes three passes over
 * the list, sorted by name in descending order. The first pass finds the first reachable ERP12 or
 * ERPMAIL database and starts the shared control thread for it. The second builds tasks from each
 * reachable database's task string and registers those whose Status is Start in Basic.taskList.
 * The third pass starts every registered task. The connection test runs for each database in both
 * of the first two passes.
 */
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using ERPServis.Data;

namespace ERPServis
{
    class taskManager
    {
        public void AllTaskStart(List<dbItem> dbList)
        {
            // The sorted copy replaces only the local variable, so Basic.dbList keeps its order.
            // Names C, A and B are visited as C, B, A.
            dbList = dbList.OrderByDescending(kvp => kvp.Name).ToList();
            foreach (dbItem item in dbList)
            {
                // The match is case-sensitive on the exact text Initial Catalog=ERP12, tested
                // against both the masked connection string and the name. ERPMAIL is tested
                // against the name only.
                if(item.GetConnectionStringNoPassword().Contains("Initial Catalog=ERP12") || item.Name.Contains("Initial Catalog=ERP12") || item.Name.Contains("Initial Catalog=ERPMAIL"))
                {
                    if (Basic.DL.ConnectionTest(item))
                    {

                        taskErpBasicTask erpBasicTask = new taskErpBasicTask();

                        if (erpBasicTask.Status == "Start")
                        {
                            Basic.taskList.Add(erpBasicTask);
                        }


                        if (Basic.threadTaskControl == null)
                        {
                            Basic.threadTaskControl = new Thread(taskControl);
                        }
                        if (Basic.threadTaskControl != null)
                        {
                            Basic.threadTaskControl.Name = "TaskControl";
                            Basic.threadTaskControl.Start();
                        }
                        // Only the first reachable match in that order gets the control thread.
                        break;
                    }
                }                
            }

            foreach (dbItem item in dbList)
            { 
                    if (Basic.DL.ConnectionTest(item))
                    {                
                        if(item.taskString!=null && item.taskString!="0" && item.taskString!="")
                        {
                            // Each position holding 1 yields one taskErpBasicTask, so 101 gives
                            // two tasks. Any other character yields none.
                            for (int i = 0; i < item.taskString.Length; i++)
                            {
                                ITask task = null;

                            if (item.taskString.Substring(i, 1) == "1")
                            {
                                task = new taskErpBasicTask();
                            }
                          

                                if (task != null)
                                {
                                    if (task.Status == "Start")
                                    {
                                        // selectdb has to be set before the task starts, because
                                        // StartAsync reads selectdb.Name for the thread name.
                                        task.selectdb = item;
                                        task.taskThread = new Thread(task.Start);
                                        Basic.taskList.Add(task);
                                    }
                                }
                            }
                        }               
                }
            }



            foreach (var item in Basic.taskList)
            {
                // For taskErpBasicTask, Start goes through StartAsync, which reuses the thread
                // already stored in taskThread.
                item.Start();
            }
        }

        private void taskControl()
        {
        }
    }
}
