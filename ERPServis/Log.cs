/*
 * Writes timestamped log lines as text appends, under one lock so concurrent worker threads do not
 * interleave their writes. Add goes to a daily file in the application base folder, and AddFile
 * goes to any path the caller gives.
 */
using System;
using System.IO;


namespace ERPServis
{
     static class Log
    {
        /// <summary>
        /// Shared by Add and AddFile, so a write through either method waits for any write in
        /// progress.
        /// </summary>
        static Object logFileObje = new Object();
        public static string logFileName = System.AppDomain.CurrentDomain.BaseDirectory + @"\Erp12Servis" + System.DateTime.Now.Date.ToString("yyyy-MM-dd") + ".txt";

        public static void Add(string Baslik, string messageString="", string errorMessage="")
        {
            lock(logFileObje)
            {
                // Recomputed on every call, so entries roll into a new file when the day changes,
                // named BaseDirectory + "\Erp12Servis" + yyyy-MM-dd + ".txt".
                logFileName = System.AppDomain.CurrentDomain.BaseDirectory + @"\Erp12Servis" + System.DateTime.Now.Date.ToString("yyyy-MM-dd") + ".txt";

                // Each entry begins with a newline rather than ending with one, and fields are
                // joined by " | ". Empty arguments add no field.
                string s = System.Environment.NewLine + System.DateTime.Now.ToString() + " | " + Baslik + " | ";
                if (messageString != "")
                {
                    s = s + messageString + " | ";
                }
                if (errorMessage != "")
                {
                    s = s + errorMessage + " | ";
                }

                File.AppendAllText(logFileName, s);
            }
        }

        public static void AddFile(string FileName,string Baslik, string messageString, string errorMessage = "")
        {
            lock (logFileObje)
            {
                var s = System.Environment.NewLine + System.DateTime.Now.ToString() + " | " + Baslik + " | ";
                if (messageString != "")
                {
                    s = s + messageString + " | ";
                }
                if (errorMessage != "")
                {
                    // Unlike Add, the error text gets no trailing separator.
                    s = s + errorMessage;
                }

                File.AppendAllText(FileName, s);
            }
        }
    }
}
