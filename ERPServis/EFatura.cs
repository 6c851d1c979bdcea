// The e-document library that the e-invoice, e-despatch and e-producer-receipt tasks call
// (namespace EFatura). Written for this service from its callers, over the shared libraries:
// the sender comes from the database's EBELGE row (EFaturaUtil.GondericiInfo, read as P_POS's
// GondericiManege reads it), the UBL text from EFaturaUtil.Xml and the sending from
// EFaturaUtil.HttpSuper, the integrator client that lives in a library. The other integrators'
// clients (DigitalPlanet, Edm, TurkKep, KolaySoft, Uyumsoft, Bien) are P_POS's screens' WCF
// singletons and are not part of this program: for them, and for despatch advices, which no
// client here sends, the factories log and return null, which the tasks treat as "send nothing".
// Each task thread works on one database, so the settings that Start loads are kept per thread.
using System;
using System.Configuration;
using System.Data.SqlClient;
using System.Linq;
using System.Net.NetworkInformation;
using EFaturaUtil;
using Utility;

namespace EFatura
{
    public static class Sabitler
    {
        [ThreadStatic] static string _connectionString;
        [ThreadStatic] static string _kullaniciAdi;
        [ThreadStatic] static GondericiInfo _gonderici;

        public static string ConnectionString { get { return _connectionString; } }
        public static string KullaniciAdi { get { return _kullaniciAdi; } }
        /// <summary>The sender of the database Start was given, or null when it has none.</summary>
        public static GondericiInfo Gonderici { get { return _gonderici; } }

        public static EbelgeConsts EConsts { get { return EbelgeConsts.GetInstance; } }

        /// <summary>Utility reads one database at a time (Start.SetConfig); this keeps the threads apart.</summary>
        internal static readonly object Kilit = new object();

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

        /// <summary>
        /// Points this thread at one database and loads its sender: the EBELGE row of location 0
        /// with the company address and the series of each document type. A database that cannot
        /// be read leaves no sender (logged), so every e-document flag is off.
        /// </summary>
        public static void Start(string connectionString, string kullaniciAdi)
        {
            _connectionString = connectionString;
            _kullaniciAdi = kullaniciAdi;
            _gonderici = null;
            try
            {
                lock (Kilit)
                {
                    Utility.Start.SetConfig(connectionString, kullaniciAdi, "E");
                    var dl = DataLayer.GetInstance;
                    var dto = dl.GetList<GondericiDto>("SELECT * FROM EBELGE WHERE LOKASYON=0").FirstOrDefault();
                    var adres = dl.GetList<GondericiAdresInfo>("SELECT * FROM EBELGE_FIRMA_ADRES").FirstOrDefault();
                    if (dto != null && adres != null)
                    {
                        dto.ADRES = adres.ADRES; dto.POSTA_KODU = adres.POSTA_KODU; dto.TELEFON = adres.TELEFON;
                        dto.FAX = adres.FAX; dto.EMAIL = adres.EMAIL; dto.ILCE = adres.ILCE; dto.IL = adres.IL;
                        var gonderici = new GondericiInfo(dto, false);
                        gonderici.FaturaSerileri = dl.GetList<string>("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 1 AND LOKASYON=0");
                        gonderici.ArsivSerileri = dl.GetList<string>("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 2 AND LOKASYON=0");
                        gonderici.IrsaliyeSerileri = dl.GetList<string>("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 3 AND LOKASYON=0");
                        gonderici.MustahsilSerileri = dl.GetList<string>("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 4 AND LOKASYON=0");
                        _gonderici = gonderici;
                    }
                }
            }
            catch (Exception ex)
            {
                ERPServis.Log.Add("EBelge Ayarları Okunamadı", new SqlConnectionStringBuilder(connectionString).InitialCatalog, ex.Message);
            }
            EbelgeConsts.GetInstance.Load(_gonderici);
        }

        /// <summary>The UBL text of the receipt, built from this database under the lock.</summary>
        internal static XmlDonus XmlOlustur(string connectionString, string kullaniciAdi, Func<XmlDonus> olustur)
        {
            lock (Kilit)
            {
                Utility.Start.SetConfig(connectionString, kullaniciAdi, "E");
                return olustur();
            }
        }

        /// <summary>Stamps the send on the receipt and its document number on its finance rows.</summary>
        internal static void FisGuncelle(string connectionString, long fis, EbelgeDonus donus)
        {
            using (var conn = new SqlConnection(connectionString))
            using (var cmd = new SqlCommand("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU=@UID,BELGENO=@BELGENO WHERE ID=@ID; UPDATE FINANS SET BELGENO=@BELGENO WHERE FIS=@ID", conn))
            {
                cmd.Parameters.AddWithValue("@UID", donus.Uid);
                cmd.Parameters.AddWithValue("@BELGENO", donus.BelgeNo);
                cmd.Parameters.AddWithValue("@ID", fis);
                conn.Open();
                cmd.ExecuteNonQuery();
            }
        }
    }

    public class EbelgeConsts
    {
        public bool Fatura;
        public bool Arsiv;
        public bool Irsaliye;
        public string FirmaKodu;

        [ThreadStatic] static EbelgeConsts _instance;
        /// <summary>The settings of the database this thread last started on.</summary>
        public static EbelgeConsts GetInstance { get { return _instance ?? (_instance = new EbelgeConsts()); } }

        private EbelgeConsts() { }

        /// <summary>An e-invoice user sends e-invoices, e-archive documents and despatch advices.</summary>
        internal void Load(GondericiInfo gonderici)
        {
            Fatura = Arsiv = Irsaliye = gonderici != null && gonderici.EFatura;
            FirmaKodu = gonderici == null ? string.Empty : gonderici.FaturaFirmaKodu;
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

        internal EbelgeDonus Hata(string mesaj)
        {
            Uid = ErrorMesage = mesaj;
            ErrorCode = -1;
            return this;
        }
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

    /// <summary>
    /// E-invoices and e-archive documents of one database through the Super integrator's web
    /// service (SuperEBelgeUrl setting).
    /// </summary>
    class SuperEFatura : IEfatura
    {
        readonly string _connectionString = Sabitler.ConnectionString, _kullaniciAdi = Sabitler.KullaniciAdi;
        readonly GondericiInfo _gonderici = Sabitler.Gonderici;

        /// <summary>0 while the receipt has no send code yet, so it is to be sent.</summary>
        public int GetStatus(long fis, string uid) { return string.IsNullOrEmpty(uid) ? 0 : 1; }

        public EbelgeDonus SendEFatura(long fis, string name, string alias)
        {
            return Gonder(fis, () => new Xml(fis, _gonderici.FaturaSerileri.FirstOrDefault(), Enumlar.BelgeOlusturmaTipi.FisToStok, _gonderici).GetXmlFatura(),
                xml => HttpSuper.GetInstance.InvoiceSend(_gonderici, xml, alias), true);
        }

        public EbelgeDonus SendEArsiv(long fis, int belgeBasimTipi, string firmaKodu)
        {
            return Gonder(fis, () => new Xml(fis, _gonderici.ArsivSerileri.FirstOrDefault(), Enumlar.BelgeOlusturmaTipi.FisToStok, _gonderici).GetXmlArsiv(),
                xml => HttpSuper.GetInstance.ArchivevSend(_gonderici, xml), false);
        }

        EbelgeDonus Gonder(long fis, Func<XmlDonus> olustur, Func<XmlDonus, ArchiveSendResult> gonder, bool efatura)
        {
            var donus = new EbelgeDonus();
            try
            {
                var xml = Sabitler.XmlOlustur(_connectionString, _kullaniciAdi, olustur);
                if (xml == null || xml.Xml == null) return donus.Hata("Xml oluşturulamadı");
                var sonuc = gonder(xml);
                if (sonuc == null) return donus.Hata("Entegratör cevap vermedi");
                if (!sonuc.IsSucces()) return donus.Hata(sonuc.GetErrorMessage());
                donus.BelgeNo = sonuc.invoiceId ?? string.Empty;
                donus.Uid = sonuc.invoiceUUID ?? string.Empty;
                donus.DocumentUrl = sonuc.documentUrl;
                donus.EFatura = efatura;
                Sabitler.FisGuncelle(_connectionString, fis, donus);
            }
            catch (Exception ex)
            {
                donus.Hata(ex.GetBaseException().Message);
            }
            return donus;
        }
    }

    /// <summary>Producer receipts (e-müstahsil) of one database through the Super integrator's web service.</summary>
    class SuperMustahsil : IMustahsil
    {
        readonly string _connectionString = Sabitler.ConnectionString, _kullaniciAdi = Sabitler.KullaniciAdi;
        readonly GondericiInfo _gonderici = Sabitler.Gonderici;

        /// <summary>Empty while the receipt has no uid yet; else the integrator's status value of it ("0" when unknown).</summary>
        public string GetStatus(long fis, string uid)
        {
            if (string.IsNullOrEmpty(uid)) return string.Empty;
            var sonuc = HttpSuper.GetInstance.MustahsilGet(_gonderici, uid);
            return sonuc == null ? "0" : sonuc.statusEnumValue.ToString();
        }

        public EbelgeDonus Send(long fis)
        {
            var donus = new EbelgeDonus();
            try
            {
                var xml = Sabitler.XmlOlustur(_connectionString, _kullaniciAdi,
                    () => new Xml(fis, _gonderici.MustahsilSerileri.FirstOrDefault(), Enumlar.BelgeOlusturmaTipi.MUSTAHSIL, _gonderici).GetXmlMustahsil());
                var sonuc = HttpSuper.GetInstance.MustahsilSend(_gonderici, xml);
                if (sonuc == null) return donus.Hata("Entegratör cevap vermedi");
                if (!sonuc.IsSucces()) return donus.Hata(sonuc.GetErrorMessage());
                donus.BelgeNo = sonuc.documentId;
                donus.Uid = sonuc.documentUuid ?? string.Empty;
                Sabitler.FisGuncelle(_connectionString, fis, donus);
            }
            catch (Exception ex)
            {
                donus.Hata(ex.GetBaseException().Message);
            }
            return donus;
        }
    }

    /// <summary>The integrator of the database's sender (EBELGE.ENTEGRATOR).</summary>
    public class FactoryEFatura
    {
        public IEfatura Instance()
        {
            if (Sabitler.Gonderici != null && Sabitler.Gonderici.Entegrator == Enumlar.Entegratorler.SUPER) return new SuperEFatura();
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (" + Sabitler.Gonderici?.Entegrator + ")", "e-Fatura");
            return null;
        }
    }

    public class FactoryEIrsaliye
    {
        public IIrsaliye Instance()
        {
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (" + Sabitler.Gonderici?.Entegrator + ")", "e-İrsaliye");
            return null;
        }
    }

    public class FactoryMustahsil
    {
        public IMustahsil instance()
        {
            if (Sabitler.Gonderici != null && Sabitler.Gonderici.Entegrator == Enumlar.Entegratorler.SUPER) return new SuperMustahsil();
            ERPServis.Log.Add("EBelge", "Entegratör istemcisi yok (" + Sabitler.Gonderici?.Entegrator + ")", "e-Müstahsil");
            return null;
        }
    }
}
