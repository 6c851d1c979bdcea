// Stand-in for UretimDll, the production library that starts production documents on the ERP
// server for the items of a closed sale (FisiKapat._uretimFisiOlustur). Its production logic and
// schema cannot be had, so this plain stand-in only records each production request (document id,
// lines, personnel, location, PC and the PC's defaults) as one line in UretimDll.log beside the
// program. It opens no connection and writes nothing else.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace UretimDll
{
    /// <summary>One sold line to be produced: stock, quantity, location and barcode.</summary>
    public class FisDetayBilgi
    {
        public long StokId { get; set; }
        public decimal Miktar { get; set; }
        public long Lokasyon { get; set; }
        public string Barkod { get; set; }
    }

    public static class UretimIslem
    {
        private static readonly object Kilit = new object();

        /// <summary>The log file the requests are written to, beside the program.</summary>
        public static string LogDosyasi
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UretimDll.log"); }
        }

        /// <summary>
        /// Records a production request for document fisId. The connection string is taken as the
        /// real library takes it but is neither opened nor written to the log.
        /// </summary>
        public static void FisSonrasiUretim(long fisId, List<FisDetayBilgi> detaylar, long personel, long lokasyon,
            long pcId, long varsayilanCari, long varsayilanCariAdres, long varsayilanProje, string connectionString)
        {
            var inv = CultureInfo.InvariantCulture;
            var satir = new StringBuilder();
            satir.Append(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", inv));
            satir.AppendFormat(inv, "\tFIS={0}\tPERSONEL={1}\tLOKASYON={2}\tPC={3}\tCARI={4}\tCARI_ADRES={5}\tPROJE={6}\tSATIRLAR=",
                fisId, personel, lokasyon, pcId, varsayilanCari, varsayilanCariAdres, varsayilanProje);
            satir.Append(string.Join(";", (detaylar ?? new List<FisDetayBilgi>()).Select(d =>
                string.Format(inv, "{0}|{1}|{2}|{3}", d.StokId, d.Miktar, d.Lokasyon, d.Barkod))));
            lock (Kilit)
            {
                File.AppendAllText(LogDosyasi, satir.ToString() + Environment.NewLine, Encoding.UTF8);
            }
        }
    }
}
