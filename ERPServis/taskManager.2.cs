/*
 * Builds one job object per enabled job type for each configured database and stores them in
 * Basic.taskList. It then starts them and runs a control thread that restarts any job thread that
 * has died. A separate background thread polls the service folder for a Cmd.Txt command file and
 * writes replies to Result.Txt or TaskList.Txt. Basic.taskList, Basic.threadTaskControl and
 * Basic.ServicePath are the shared state. AllTaskStart sets the call order: watcher, create,
 * start, then control.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading;

namespace ERPServis
{
    /// <summary>
    /// The instances in tasks are only templates for their setKey and Name; taskCreate builds
    /// fresh ones per database.
    /// </summary>
    class taskManager
    {
        List<ITask> tasks = new List<ITask>();
        /// <summary>
        /// Holds one instance of each optional job type. taskErpBasicTask is not in the list
        /// because taskCreate adds it separately.
        /// </summary>
        public taskManager()
        {
            tasks.Add(new taskMaliyetlendir());
            tasks.Add(new taskKasaCepteCiroGonder());
            tasks.Add(new taskStatikIpGonder());
            tasks.Add(new taskKasaCepteAcikFisler());
            tasks.Add(new taskZenlenixMiktar());
            tasks.Add(new taskEFaturaGonder());
            tasks.Add(new taskEIrsaliyeGonder());
            tasks.Add(new taskEMustahsilGonder());
            tasks.Add(new taskBurdanbiStok());
        }


        public void AllTaskStart(List<dbItem> dblist)
        {
            // The command-file watcher starts before any job, so it answers even when task
            // creation fails.
            MessageCommand();

            Log.Add("TaskManager All Start", "Task Count : " + tasks.Count.ToString(), "");

            // taskCreate must fill Basic.taskList before taskStart walks it. Otherwise there is
            // nothing to start.
            taskCreate(dblist);
            taskStart();

            taskControl();

        }

        /// <summary>
        /// Only one control thread is expected; calling this a second time would start an already
        /// started thread.
        /// </summary>
        private void taskControl()
        {
            if (Basic.threadTaskControl == null)
            {
                // A thread object that already exists is reused as it is, with only its name set.
                Basic.threadTaskControl = new System.Threading.Thread(taskControlRun);
            }
            Basic.threadTaskControl.Name = "TaskControl";
            Basic.threadTaskControl.Start();
        }

        /// <summary>
        /// Every 120 seconds it checks each job and restarts those that stopped or were aborted.
        /// </summary>
        internal static void taskControlRun()
        {
            while (true)
            {
                // The try wraps the whole loop, so one job that throws skips the rest of the list
                // until the next 120-second cycle.
                try
                {
                    foreach (ITask item in Basic.taskList)
                    {
                        Log.Add("Görevler Başlıyor DB: " + item.selectdb.Name + " , AD: " + item.Name, " Liste", "");
                        // A finished .NET thread cannot be started again, so the task makes a new one.
                        if (item.taskThread.ThreadState == System.Threading.ThreadState.Stopped || item.taskThread.ThreadState == System.Threading.ThreadState.Aborted)
                        {
                            // Clearing the reference makes Start build a new Thread, because Start
                            // only creates one when taskThread is null.
                            item.taskThread = null;
                            item.Start();
                            Log.Add("Stop Task Restart", item.Name + " > " + item.selectdb.Name, "");
                        }
                    }

                }
                catch (Exception eG)
                {
                    Log.Add("Hata", "task Control Run", eG.Message);
                }


                System.Threading.Thread.Sleep(120 * 1000);
            }
        }

        /// <summary>
        /// One Start that throws stops this call from starting the jobs after it in the list.
        /// </summary>
        static void taskStart()
        {
            if (Basic.taskList.Count > 0)
            {
                try
                {
                    foreach (ITask item in Basic.taskList)
                    {
                        item.Start();
                    }
                }
                catch (Exception eG)
                {
                    Log.Add("Hata", "All Task Send", eG.Message);
                }
            }
        }

        /// <summary>
        /// Polls every 2 seconds for Cmd.Txt in the service folder, runs it, then deletes it so
        /// each command runs once.
        /// </summary>
        void MessageCommand()
        {
            Thread thread = new Thread(this.messageCommandControl);
            thread.Name = "Mesaj Kontrol";
            // As a background thread, the watcher does not keep the process alive on its own.
            thread.IsBackground = true;
            thread.Start();
        }

        private void messageCommandControl()
        {
            // The try sits outside the loop, so any exception, such as a failed read or delete,
            // ends the watcher thread for good.
            try
            {
                string filePath = Basic.ServicePath + "Cmd.Txt";
                while (true)
                {
                    if (File.Exists(filePath))
                    {
                        Log.Add("messageCommandControl", "Dosya Var", "");

                        string messageText = File.ReadAllText(filePath, Encoding.UTF8);
                        MessageRun(messageText);

                        // The file is deleted only after MessageRun returns. An exception there
                        // skips the delete and ends the watcher.
                        System.IO.File.Delete(filePath);
                    }

                    System.Threading.Thread.Sleep(2 * 1000);

                }
            }
            catch (Exception er)
            {
                Log.Add("Hata", "MessageCommandControl", er.Message);
            }
        }

        /// <summary>
        /// Only text starting with "Task" is a command; anything else writes the error and the
        /// command list to Result.Txt.
        /// </summary>
        void MessageRun(string messageText)
        {
            string filePath = Basic.ServicePath + "Result.Txt";
            // StartsWith is case-sensitive, so "task" is rejected while "TaskList" is accepted.
            // Any text that passes produces the thread list.
            if (messageText.StartsWith("Task"))
            {
                ThreadControlList();
            }
            else
            {
                // AddFile appends, so Result.Txt builds up replies across commands.
                Log.AddFile(filePath, "Komut Hatalı", messageText, "");
                Log.AddFile(filePath, "Komut Listesi", "Task", "");

            }

        }

        /// <summary>
        /// Every database always gets a taskErpBasicTask; other jobs are added when taskString
        /// contains their setKey character. The check is a character match, so "01" enables both
        /// stock costing and the sales push.
        /// </summary>
        void taskCreate(List<dbItem> dblist)
        {
            // Cleared before rebuilding so a second call does not duplicate jobs.
            Basic.taskList.Clear();
            try
            {
                Log.Add("- - - TASK LIST (Create) ", "DB Count : " + dblist.Count.ToString() + " , Task Count : " + tasks.Count.ToString(), "");

                foreach (dbItem db in dblist)
                {
                    Log.Add("     * * * " + db.GetConnectionStringNoPassword(), db.taskString, "");

                    taskErpBasicTask basicTask = new taskErpBasicTask();
                    basicTask.selectdb = db;
                    Basic.taskList.Add(basicTask);

                    // Each template is checked against the database's task string. For example,
                    // taskString "24" adds the static-IP job and taskZenlenixMiktar, and logs " --
                    // " for every other template.
                    foreach (ITask task in tasks)
                    {
                        if (db.taskString.Contains(task.setKey.ToString()))
                        {
                            // Keys 0, 1 and 2 are built by name. Every other key is built by
                            // reflection below.
                            if (task.setKey.ToString() == "0")
                            {
                                taskMaliyetlendir maliyetlendirTask = new taskMaliyetlendir();
                                maliyetlendirTask.selectdb = db;
                                Basic.taskList.Add(maliyetlendirTask);
                                Log.Add("            --> " + task.Name, " OK ", "");
                            }
                            else if (task.setKey.ToString() == "1")
                            {
                                taskKasaCepteCiroGonder ciroGonderTask = new taskKasaCepteCiroGonder();
                                ciroGonderTask.selectdb = db;
                                Basic.taskList.Add(ciroGonderTask);
                                Log.Add("            --> " + task.Name, " OK ", "");
                            }
                            else if (task.setKey.ToString() == "2")
                            {
                                taskStatikIpGonder statikIpTask = new taskStatikIpGonder();
                                statikIpTask.selectdb = db;
                                Basic.taskList.Add(statikIpTask);
                                Log.Add("            --> " + task.Name, " OK ", "");
                            }
                            else
                            {
                                // Needs a public parameterless constructor on the job type. That
                                // constructor runs again here, so per-job settings such as those
                                // read in taskZenlenixMiktar are loaded once per database.
                                ITask yeniTask = (ITask)Activator.CreateInstance(task.GetType());
                                yeniTask.selectdb = db;
                                Basic.taskList.Add(yeniTask);
                                Log.Add("            --> " + task.Name, " OK ", "");
                            }

                        }
                        else
                        {
                            Log.Add("            --> " + task.Name, " -- ", "");
                        }
                    }
                }
                Log.Add("- - - TASK LIST (Completed)", "Basic Task Count : " + Basic.taskList.Count.ToString(), "");
            }
            catch (Exception eG)
            {
                // An exception here leaves Basic.taskList partly built, and taskStart still starts
                // whatever made it in.
                Log.Add("Hata", "All Task Create", eG.Message);
            }
        }

        /// <summary>
        /// Writes nothing when the list is empty.
        /// </summary>
        void ThreadControlList()
        {
            if (Basic.taskList.Count > 0)
            {
                string filePath = Basic.ServicePath + "TaskList.Txt";
                StringBuilder sb = new StringBuilder();
                sb.Append(Environment.NewLine);
                // For a null thread, the ?. yields null and only the label is written. The label
                // and state have no separator between them.
                sb.AppendLine("Basic Task Control" + Basic.threadTaskControl?.ThreadState.ToString());
                foreach (ITask item in Basic.taskList)
                {
                    sb.AppendLine(item.Name + " > " + item.selectdb.Name + " > " + item.taskThread?.ThreadState.ToString());
                }
                // TaskList.Txt is appended to, with one block per command.
                Log.AddFile(filePath, "Task List", sb.ToString(), "");
            }
        }

        /// <summary>
        /// Returns true when the task string contains '1', or when the KC value from FIRMASABITLERI
        /// reads "TRUE" in any letter case. A null or empty result gives false.
        /// </summary>
        private bool KasaCepteKontrol(dbItem dbi)
        {
            if (dbi.taskString.Contains("1"))
                return true;

            Dictionary<string, object> temp = Basic.DL.GetDict(dbi, "SELECT ID,AD,KC FROM FIRMASABITLERI");
            if (temp != null)
            {
                if (temp.Count > 0)
                {
                    if (temp["KC"].ToString().ToUpper() == "TRUE")
                    {
                        return true;
                    }
                }
            }

            return false;
        }
    }
}
