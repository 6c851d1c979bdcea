/*
 * Launches executables at fixed paths through the Windows shell, some elevated. The assistant
 * launchers pass the quoted root path plus App.exe as arguments, built through QuoteArgument.
 */
using System.Diagnostics;
using System.Text.RegularExpressions;

namespace VelveVia
{
    public class Starter
    {
        public static void StartAppAssistant(string rootPath)
        {
            ProcessStartInfo startInfo = new ProcessStartInfo();
            // Verb is honored only with shell execution, so runas here raises the elevation
            // prompt.
            startInfo.UseShellExecute = true;
            startInfo.FileName = "D:\\App1\\App.exe";//Set the app path
            startInfo.Arguments = QuoteArgument(rootPath) + " App.exe";//Send parameters
            startInfo.Verb = "runas";//Run as admin
            try
            {
                // If elevation is declined, Process.Start throws, and the catch passes that
                // exception on to the caller.
                Process.Start(startInfo);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        public static void StartAppAssistantNoAdmin(string rootPath)
        {
            ProcessStartInfo startInfo = new ProcessStartInfo();
            startInfo.UseShellExecute = true;
            startInfo.FileName = "D:\\APP1\\App.exe";//Set the app path
            startInfo.Arguments = QuoteArgument(rootPath) + " App.exe";//Send parameters
            try
            {
                Process.Start(startInfo);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        public static void StartServiceApp()
        {
            ProcessStartInfo startInfo = new ProcessStartInfo();
            startInfo.UseShellExecute = true;
            startInfo.FileName = "D:\\APP2\\ServiceProject.Exe";//Set the app path
            startInfo.Verb = "runas";//Run as admin
            try
            {
                Process.Start(startInfo);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        private static string QuoteArgument(string value)
        {
            // A null path yields an empty string, leaving only App.exe as an argument.
            if (value == null)
            {
                return string.Empty;
            }
            // Backslashes before a quote are doubled and the quote escaped, so a\"b becomes
            // a\\\"b.
            string escaped = Regex.Replace(value, "(\\\\*)\"", "$1$1\\\"");
            // Trailing backslashes are doubled, so C:\dir\ ends as "C:\dir\\" and cannot escape
            // the closing quote.
            escaped = Regex.Replace(escaped, "(\\\\+)$", "$1$1");
            return "\"" + escaped + "\"";
        }
    }
}
