/*
 * Writes timestamped diagnostic lines about the device link to the console, to Trace and to
 * landedor_diag.txt, but only while a register model is present and has diagnostics switched on.
 * Before anything is written, each text passes through MaskPii, which blanks the string values of
 * identity, contact and certificate fields in JSON.
 */
using System;
using System.Diagnostics;
using System.IO;

namespace CashRegister.Landedor
{
    internal static class LandedorMessageExtensions
    {
        public static int ErrorNumber(this LandedorMessage msg) { return 0; }
    }

    /// <summary>Tanı logu — Landedor iletişimini uygulama klasöründeki landedor_diag.txt dosyasına,
    /// konsola ve Trace'e yazar.</summary>
    internal sealed class LandedorDiag
    {
        private readonly CashRegisterModel _cashRegister;

        public LandedorDiag(CashRegisterModel cashRegister) { _cashRegister = cashRegister; }

        /// <summary>
        /// Checked on every Log call, so switching DiagEnabled on the model takes effect at once
        /// without rebuilding this object.
        /// </summary>
        public bool Enabled { get { return _cashRegister != null && _cashRegister.DiagEnabled; } }

        public void Log(string text)
        {
            if (!Enabled) return;
            string line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "  [LANDEDOR] " + MaskPii(text);
            // Each sink has its own try block, so a failure in one of them, such as a locked log
            // file, neither stops the others nor reaches the caller.
            try { Console.WriteLine(line); } catch { }
            try { Trace.WriteLine(line); } catch { }
            try
            {
                // An empty AppFolder falls back to the current directory.
                string folder = string.IsNullOrEmpty(_cashRegister.AppFolder) ? "." : _cashRegister.AppFolder;
                string path = Path.Combine(folder, "landedor_diag.txt");
                // Each entry is followed by an empty line, which keeps multi-line JSON payloads
                // apart in the file.
                File.AppendAllText(path, line + "\r\n\r\n");
            }
            catch { }
        }

        /// <summary>Kişisel/kimlik verisini diag logunda MASKELE: VKN/TCKN, firma adı,
        /// iletişim bilgileri ve CA pem'i log'a düşmez.</summary>
        private static readonly System.Text.RegularExpressions.Regex _piiRegex =
            new System.Text.RegularExpressions.Regex(
                "\"(taxId|nationalId|company|sms|email|telephone|rootCAPEM)\"\\s*:\\s*\"[^\"]*\"",
                System.Text.RegularExpressions.RegexOptions.IgnoreCase);

        private static string MaskPii(string text)
        {
            if (string.IsNullOrEmpty(text)) return text;
            // Keeps the match up to and including its first colon, that is the quoted key, and
            // replaces only the value. For example, "taxId" : "123" becomes "taxId" :"***". Keys
            // match in any case, and only string values fit the pattern.
            return _piiRegex.Replace(text, m =>
            {
                int c = m.Value.IndexOf(':');
                return m.Value.Substring(0, c + 1) + "\"***\"";
            });
        }
    }
}
