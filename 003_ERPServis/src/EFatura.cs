// The e-document library that the e-invoice, e-despatch and e-producer-receipt tasks call
// (namespace EFatura). Written for this service from its callers; it mirrors P_POS's VB classes
// Sabitler/InternetConnection (IsConnededNet, settings loaded per connection string), EbelgeConsts,
// EbelgeDonus, IEfatura and FactoryEFatura. P_POS's integrator clients (DigitalPlanet, Edm, TurkKep,
// KolaySoft, Uyumsoft, Bien, Super) are VB and are not part of this program, so the factories find
// no client for the configured integrator and return null, which the tasks treat as "send nothing".
using System;
using System.Configuration;
using System.Data;
using System.Data.SqlClient;
using System.Net.NetworkInformation;

namespace EFatura
{
    public static class Sabitler
    {
        public static string ConnectionString { get; private set; }
        public static string KullaniciAdi { get; private set; }

        public static EbelgeConsts EConsts { get { return EbelgeConsts.GetInstance; } }

        /// <summary>Pings the address of the InternetKontrolAdresi setting; any failure counts as offline.</summary>
        public static bool IsConnededNet()
        {
            try
            {
                using (var ping = new Ping())
                    return ping.Send(ConfigurationManager.AppSettings["InternetKontrolAdresi"], 3000).Status == IPStatus.Success;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Points the library at one database and loads its e-document settings.</summary>
        public static void Start(string connectionString, string kullaniciAdi)
        {
            ConnectionString = connectionString;
            KullaniciAdi = kullaniciAdi;
            EbelgeConsts.GetInstance.Load(connectionString);
        }

        /// <summary>First row of the query, or null when there is none or the database cannot be read (logged).</summary>
        internal static DataRow FirmaSabitleri(string connectionString, string sql)
        {
            var tb = new DataTable();
            try
            {
                using (var conn = new SqlConnection(connectionString))
                using (var da = new SqlDataAdapter(sql, conn))
                    da.Fill(tb);
            }
            catch (Exception ex)
            {
                ERPServis.Log.Add("EBelge Ayarları Okunamadı", sql, ex.Message);
                return null;
            }
            return tb.Rows.Count > 0 ? tb.Rows[0] : null;
        }

        internal static bool CBool(object value)
        {
            bool b;
            if (value == null || value == DBNull.Value) return false;
            if (bool.TryParse(value.ToString(), out b)) return b;
            return value.ToString() == "1";
        }
    }

    public class EbelgeConsts
    {
        public bool Fatura;
        public bool Arsiv;
        public bool Irsaliye;
        public string FirmaKodu;
        public string KullaniciAdi;
        public string Sifre;
        public int Firma;

        private static readonly EbelgeConsts _instance = new EbelgeConsts();
        public static EbelgeConsts GetInstance { get { return _instance; } }

        private EbelgeConsts() { }

        /// <summary>
        /// Reads the first FIRMASABITLERI row; as in P_POS, a blank company code, user or password
        /// turns e-invoicing off and e-archive with it.
        /// </summary>
        internal void Load(string connectionString)
        {
            var r = Sabitler.FirmaSabitleri(connectionString, "SELECT ISNULL(E_FATURA_FIRMA_KODU,'') AS E_FATURA_FIRMA_KODU, ISNULL(E_FATURA_KULLANICI_ADI,'') AS E_FATURA_KULLANICI_ADI, ISNULL(E_FATURA_SIFRE,'') AS E_FATURA_SIFRE, ISNULL(E_FATURA,0) AS E_FATURA, ISNULL(E_ARSIV,0) AS E_ARSIV, ISNULL(E_IRSALIYE,0) AS E_IRSALIYE, ISNULL(E_FATURA_FIRMA,0) AS E_FATURA_FIRMA FROM FIRMASABITLERI");
            Fatura = Arsiv = Irsaliye = false;
            if (r == null) return;
            FirmaKodu = r["E_FATURA_FIRMA_KODU"].ToString();
            KullaniciAdi = r["E_FATURA_KULLANICI_ADI"].ToString();
            Sifre = r["E_FATURA_SIFRE"].ToString();
            int.TryParse(r["E_FATURA_FIRMA"].ToString(), out Firma);
            bool kimlik = FirmaKodu.Trim() != "" && KullaniciAdi.Trim() != "" && Sifre.Trim() != "";
            Fatura = kimlik && Sabitler.CBool(r["E_FATURA"]);
            Arsiv = Fatura && Sabitler.CBool(r["E_ARSIV"]);
            Irsaliye = kimlik && Sabitler.CBool(r["E_IRSALIYE"]);
        }
    }

    /// <summary>Result of an integrator call; on failure Uid carries the error text.</summary>
    public class EbelgeDonus
    {
        public string Uid { get; set; } = string.Empty;
        public string BelgeNo { get; set; } = string.Empty;
        public int ErrorCode { get; set; }
        public bool EFatura { get; set; }
        public string DocumentUrl { get; set; }
        public string ErrorMesage { get; set; }
    }

    public interface IEfatura
    {
        int GetStatus(long fis, string uid);
        EbelgeDonus SendEFatura(long fis, string name, string alias);
        EbelgeDonus SendEArsiv(long fis, int belgeBasimTipi, string firmaKodu);
    }

    public interface IIrsaliye
    {
        EbelgeDonus Send(long fis, string alias);
    }

    public interface IMustahsil
    {
        string GetStatus(long fis, string uid);
        EbelgeDonus Send(long fis);
    }

    /// <summary>Integrator chosen by FIRMASABITLERI.E_FATURA_FIRMA; no client of it is in this program.</summary>
    public class FactoryEFatura
    {
        public IEfatura Instance()
        {
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (E_FATURA_FIRMA=" + EbelgeConsts.GetInstance.Firma + ")", "e-Fatura");
            return null;
        }
    }

    public class FactoryEIrsaliye
    {
        public IIrsaliye Instance()
        {
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (E_FATURA_FIRMA=" + EbelgeConsts.GetInstance.Firma + ")", "e-İrsaliye");
            return null;
        }
    }

    public class FactoryMustahsil
    {
        public IMustahsil instance()
        {
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (E_FATURA_FIRMA=" + EbelgeConsts.GetInstance.Firma + ")", "e-Müstahsil");
            return null;
        }
    }
}
