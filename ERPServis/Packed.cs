/*
 * Turns one row of the per-location summary result set into a flat object of decimal totals, and
 * posts that object as JSON to a report endpoint whose URL comes from application settings. The
 * DataRow constructor fills every property except DatabaseName and DataSource. The caller sets
 * those two before handing the object to SendPacked.Send, which serializes the whole object as the
 * request body.
 */
using System;
using System.Data;
using RestSharp;

namespace ERPServis
{
    /// <summary>
    /// The property names become the JSON keys of the posted body, so renaming one changes what the
    /// endpoint receives.
    /// </summary>
    class Packed
    {
        public string DatabaseName { get; set; }
        public string DataSource { get; set; }
        public decimal Today { get; set; }
        public decimal ThisWeek { get; set; }
        public decimal ThisMonth { get; set; }
        public long Lokasyon { get; set; }
        public string LokasyonAd { get; set; }
        public decimal GenelToplam { get; set; }
        public decimal Nakit { get; set; }
        public decimal KrediKarti { get; set; }
        public decimal Puan { get; set; }
        public decimal YemekCeki { get; set; }
        public decimal Veresiye { get; set; }
        public decimal Ikram { get; set; }
        public decimal AcikHesapNakit { get; set; }
        public decimal AcikHesapOdeme { get; set; }
        public decimal MasrafTutar { get; set; }
        public decimal AcikMasalar { get; set; }
        public decimal Iadeler { get; set; }

        public Packed() { }
        /// <summary>
        /// Each column is read through ToString and converted back, so both steps use the current
        /// culture and the decimal separator matches. A DBNull column becomes an empty string, and
        /// Convert.ToDecimal then throws FormatException; the procedure coalesces its summed totals
        /// to 0 for this reason.
        /// </summary>
        public Packed(DataRow RW)
        {
            this.Lokasyon = Convert.ToInt64(RW["ID"].ToString());
            this.LokasyonAd = RW["AD"].ToString();
            this.Today = Convert.ToDecimal(RW["BUGUN"].ToString());
            this.ThisWeek = Convert.ToDecimal(RW["BUHAFTA"].ToString());
            this.ThisMonth = Convert.ToDecimal(RW["BUAY"].ToString());
            this.GenelToplam = Convert.ToDecimal(RW["GENEL_TOPLAM"].ToString());
            this.Nakit = Convert.ToDecimal(RW["NAKIT"].ToString());
            this.KrediKarti = Convert.ToDecimal(RW["KREDI_KARTI"].ToString());
            this.Puan = Convert.ToDecimal(RW["PUAN"].ToString());
            this.YemekCeki = Convert.ToDecimal(RW["YEMEK_CEKI"].ToString());
            this.Veresiye = Convert.ToDecimal(RW["VERESIYE"].ToString());
            this.Ikram = Convert.ToDecimal(RW["IKRAM"].ToString());
            this.AcikHesapNakit = Convert.ToDecimal(RW["ACIK_HESAP_NAKIT"].ToString());
            this.AcikHesapOdeme = Convert.ToDecimal(RW["ACIK_HESAP_ODEME"].ToString());
            this.MasrafTutar = Convert.ToDecimal(RW["MASRAF_TUTAR"].ToString());
            this.AcikMasalar = Convert.ToDecimal(RW["ACIK_MASALAR"].ToString());
            this.Iadeler = Convert.ToDecimal(RW["IADELER"].ToString());


        }
    }

    class SendPacked
    {
        /// <summary>
        /// A new RestClient is built on every call. Execute returns the response, which is not read
        /// here, so the HTTP status of the post never reaches the caller.
        /// </summary>
        public void Send(Packed Pk)
        {

            var client = new RestClient(System.Configuration.ConfigurationManager.AppSettings["KasaCepteRaporUrl"]);
            // The request has no resource path, so it posts to the configured URL itself.
            RestRequest request = new RestRequest(Method.POST);
            request.RequestFormat = DataFormat.Json;

            request.AddHeader("Content-Type", "application/json");
            request.AddJsonBody(Pk);

            client.Execute(request);
        }
    }
}
