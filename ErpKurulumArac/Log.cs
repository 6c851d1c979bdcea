/*
 * Writes time-stamped entries to a per-day text file in the program's base folder. One shared lock
 * makes concurrent callers take turns.
 */
using System;
using System.IO;

namespace ErpKurulumArac
{
    /// <summary>
    /// Appends one line per call to ErpKurulumArac yyyy-MM-dd.txt beside the program:
    /// time | title | message | error.
    /// </summary>
    static class Log
    {
        /// <summary>
        /// Every caller shares this one object, so two Add calls can never append to the file at
        /// the same moment.
        /// </summary>
        static Object logFileObje = new Object();

        public static void Add(string Baslik, string messageString = "", string errorMessage = "")
        {
            lock (logFileObje)
            {
                // The date is part of the file name, so each day starts a new file.
                string logFileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ErpKurulumArac" + DateTime.Now.Date.ToString("yyyy-MM-dd") + ".txt");
                // Each entry begins with a newline, so the first line of each file is blank.
                string s = Environment.NewLine + DateTime.Now.ToString() + " | " + Baslik + " | ";
                if (messageString != "")
                    s = s + messageString + " | ";
                if (errorMessage != "")
                    s = s + errorMessage + " | ";
                File.AppendAllText(logFileName, s);
            }
        }
    }
}
