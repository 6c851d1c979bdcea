/*
 * Drives a fiscal cash register (OKC) on behalf of a point-of-sale application. CreateInstnce
 * builds the shared instance with a vendor serial taken from the motherboard and CPU IDs. Init or
 * Pair then finds the device, records it in Config.CurrentOKC and sets _IsInited. Most other
 * public methods call CheckInitAndThrow, build a GMP_Message with GMPPacker, send it through
 * OKCOpr.Instance().SendReceiveMessage with a timeout in milliseconds, and return the result
 * object that call fills. After a successful pairing, the device is saved as XML to okcserial.okc,
 * and Init reads that file to try the saved device first.
 */
using System;
using System.Collections.Generic;
using RalriVo.Utils;
using RalriVo.OKC;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using RalriVo.TLVV;

namespace RalriVo.OKC
{
    public class OKCAPI
    {
        /// <summary>
        /// Holds the instance made by the last CreateInstnce call; GetInstance returns it, and it
        /// is null until CreateInstnce runs.
        /// </summary>
        private static OKCAPI _API;
        public static string VendorSerial
        {
            get
            {
                // Computed once, then cached for the process in the static _VendorSerial, which
                // starts as String.Empty.
                if (String.IsNullOrEmpty(_VendorSerial))
                {
                    string motherSerial = GMP3Helper.GetMotherBoardId();
                    string cpuSerial = GMP3Helper.GetCpuId();
                    int len = GMP3Const.LEN_VendorSerial / 2;
                    // Takes the first half of each hardware ID, so if LEN_VendorSerial were 16,
                    // this would be 8 motherboard characters followed by 8 CPU characters.
                    // Substring throws if either ID is shorter than that half.
                    _VendorSerial = motherSerial.Substring(0, len) + cpuSerial.Substring(0, len);
                }
                return _VendorSerial;
            }
        }
        private string _DriverVersion;
        private bool _IsInited = false;
        #region Constructors
        /// <summary>
        /// Private, so CreateInstnce is the only way in. Each construction reads the driver version
        /// again and passes the vendor details to the OKCOpr singleton through InitOpr.
        /// </summary>
        private OKCAPI(string vendorSerial,string vendorName,string vendorModel)
        {
            DeviceInfo dev = new DeviceInfo() { VendorModel = vendorModel, VendorName = vendorName, VendorSerial = vendorSerial };
            _DriverVersion = GMP3Helper.GetDriverVersion();
            OKCOpr.Instance().InitOpr(dev);
        }
        #endregion
        #region
        /// <summary>
        /// Every call builds a new instance and replaces _API, which also runs InitOpr again.
        /// </summary>
        public static OKCAPI CreateInstnce(string vendorName,string vendorModel)
        {
            _API = new OKCAPI(VendorSerial,vendorName,vendorModel);
            return _API;
        }
        #endregion
        #region Init,Pair,Find,Ping
        public void Init(string serialNo)
        {
            Init(serialNo, "");
        }
        /// <summary>
        /// Resolves which device to use, echoes it and pairs if required. _IsInited becomes true
        /// only at the end, or inside Pair.
        /// </summary>
        public void Init(string serialNo, string comport)
        {
            OKCOpr op = OKCOpr.Instance();
            OKCPair okc = GetLastOKC();
            LocalErrors err = LocalErrors.ER_GeneralErr;
            // Because && binds tighter than ||, the saved device is tried only when it exists and
            // either both arguments are empty or serialNo matches its serial.
            if (okc != null && ((okc != null && (string.IsNullOrEmpty(serialNo) && string.IsNullOrEmpty(comport)) || serialNo == okc.SerialNo)))
            {
                /*Bağlı Yazarkasayı Bulmayı Dene*/
                string testSerial = okc.SerialNo;
                string testPort = okc.Port;
                // On success, the saved serial and port replace the caller's arguments. err starts
                // as ER_GeneralErr, so when the saved device is skipped or not found, the search
                // below runs with the caller's values.
                err = OKCOpr.Instance().FindOKC(ref testSerial, ref testPort);
                if (err == LocalErrors.ER_SUCCESS)
                {
                    serialNo = testSerial;
                    comport = testPort;
                }
            }
            if (err != LocalErrors.ER_SUCCESS)
            {
                err = OKCOpr.Instance().FindOKC(ref serialNo, ref comport);
                // A success code with an empty serial is still treated as "not found".
                if (err != LocalErrors.ER_SUCCESS || String.IsNullOrEmpty(serialNo))
                    throw new OKCException(err, "Bağlı OKC bulunamadı");
            }
            op.GetPair(serialNo);
            // Config.CurrentOKC is dereferenced without a null check here, so it must already
            // exist. Pair creates it when missing, but this method does not.
            Config.OKCSerial = serialNo;
            Config.CurrentOKC.SerialNo = serialNo;
            Config.CurrentOKC.Port = comport;
            // Echo does not call CheckInitAndThrow, so it can run before _IsInited is set. A
            // missing status in its reply aborts Init with an exception.
            EchoResult eco = Echo();
            if (eco.OKCStatus == null)
                throw new OKCException(LocalErrors.ER_GeneralErr, "OKC Durum Bilgisi Alınamadı");
            if (op.IsNeedPair())
            {
                // Pair either throws or sets _IsInited itself before returning true.
                if (!Pair(serialNo, comport))
                    return;
            }
            _IsInited = true;
        }
        public bool IsInited { get { return _IsInited; } }
        public static OKCAPI GetInstance()
        {
            return _API;
        }
        private static string Serial_File = "okcserial.okc";
        private static void SaveLastOKC()
        {
            // BaseDirectory and the file name are joined by plain concatenation, so the file sits
            // beside the application.
            string file = AppDomain.CurrentDomain.BaseDirectory + Serial_File;
            // Any write or serialization error is swallowed, so a pairing still succeeds when the
            // file cannot be written.
            try
            {
                using (StreamWriter sw = new StreamWriter(file, false))
                {
                    XmlSerializer xs = new XmlSerializer(typeof(OKCPair));
                    xs.Serialize(sw, Config.CurrentOKC);
                }
            }
            catch (Exception ex)
            {
            }
        }
        /// <summary>
        /// Returns null when the file is missing, unreadable or not a valid OKCPair document. The
        /// reader refuses DTDs and resolves no external resources.
        /// </summary>
        private static OKCPair GetLastOKC()
        {
            string file = AppDomain.CurrentDomain.BaseDirectory + Serial_File;
            OKCPair okc = null;
            StreamReader sw = null;
            try
            {
                if (File.Exists(file))
                {
                    sw = new StreamReader(file);
                    XmlSerializer xs = new XmlSerializer(typeof(OKCPair));
                    XmlReaderSettings settings = new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null };
                    using (XmlReader reader = XmlReader.Create(sw, settings))
                    {
                        okc = (OKCPair)xs.Deserialize(reader);
                    }
                }
            }
            catch { }
            finally
            {
                // The StreamReader is created outside any using block, so it is closed here
                // whether deserialization succeeded or failed.
                if (sw != null)
                    sw.Close();
            }
            return okc;
        }
        public OKCPair CurrentOKC
        {
            get { return Config.CurrentOKC; }
        }
        private static string _VendorSerial = String.Empty;

        private void CheckInitAndThrow()
        {
            if (!_IsInited)
                throw new OKCException(LocalErrors.ER_GeneralErr, "API Init Edilmeli");
        }

        /// <summary>
        /// Returns true only when the search succeeds and yields a non-empty serial; the ref
        /// arguments carry the found serial and port back.
        /// </summary>
        public bool FinOKC(ref string okcSerial, ref string comport)
        {
            LocalErrors resp = OKCOpr.Instance().FindOKC(ref okcSerial, ref comport);
            if (resp==LocalErrors.ER_SUCCESS && okcSerial.Length>0)
                return true;
            return false;
        }
        public LocalErrors Ping(out string serialNo)
        {
            serialNo = "";
            
            // Failure is reported by throwing, so a value that reaches the return is always
            // ER_SUCCESS.
            LocalErrors err = OKCOpr.Instance().Ping(out serialNo);
            if (err != LocalErrors.ER_SUCCESS || serialNo.Length < 1)
            {
                throw new OKCException(err, "Ping Başarısız");
            }
            return err;
        }
        #endregion
        #region Sales
        /// <summary>
        /// Input checks run in order, and the first failure returns a result with LocalError set
        /// without contacting the device.
        /// </summary>
        public SalesResult Sales(OKCSalesInfo sales)
        {
            CheckInitAndThrow();
            SalesResult resp = new SalesResult();
            // Any header format other than Normal needs a logo value of at least two characters.
            if (sales.HeaderPrnFormat != HeaderPrnFmt.Normal
                && (String.IsNullOrEmpty(sales.HeaderPrnLogo) || sales.HeaderPrnLogo.Length < 2))
            {
                resp.LocalError = LocalErrors.ER_PrnLogoLenError;
                return resp;
            }
            
            string testResult = "";
            if (sales.Products.Count == 0)
            {
                resp.LocalError = LocalErrors.ER_ProductError;
                resp.ErrDescription = "Ürün Yok";
                return resp;
            }
            foreach (OKCProductBase item in sales.Products)
            {
                // IsValid yields an empty string for a valid product and an error text otherwise;
                // the first non-empty text is returned as ErrDescription.
                testResult = item.IsValid;
                if (!String.IsNullOrEmpty(testResult))
                {
                    resp.LocalError = LocalErrors.ER_ProductError;
                    resp.ErrDescription = testResult;
                    return resp;
                }
            }
            if (sales.SalesType == SalesTYPE.Fatura
                || sales.SalesType == SalesTYPE.EFatura
                || sales.SalesType == SalesTYPE.EArsivFatura)
            {
                if (sales.InvoiceInfo == null
                    || String.IsNullOrEmpty(sales.InvoiceInfo.InvoiceNo))
                {
                    resp.LocalError = LocalErrors.ER_Invoice_Require_InvoiceNo;
                    return resp;
                }
                string tcNo = sales.InvoiceInfo.TCNo ?? "";
                string vkNo = sales.InvoiceInfo.VKNo ?? "";
                // An invoice needs an 11-character TCNo or a 10-character VKNo. For example, TCNo
                // "123" with an empty VKNo fails, while a 10-character VKNo passes whatever the
                // TCNo length.
                if ((String.IsNullOrEmpty(tcNo) && String.IsNullOrEmpty(vkNo))
                    || (tcNo.Length != 11 && vkNo.Length != 10))
                {
                    resp.LocalError = LocalErrors.ER_Invoice_Require_TCNO_Or_VKNO;
                    return resp;
                }
            }
            if (sales.BankPayments.Count > 0)
            {
                /*Ödeme tipleri tekilleştir*/
                Dictionary<int, OKCBankPayments> BPayments
                    = new Dictionary<int, OKCBankPayments>();
                bool isTriggerErr = false;
                foreach (var item in sales.BankPayments)
                {
                    // Zero AppId and non-positive amounts are rejected before merging, so every
                    // merged entry has a positive total.
                    if (item.AppId == 0)
                    {
                        resp.LocalError = LocalErrors.ER_BankIdOrAmountNotBeZero;
                        return resp;
                    }
                    if (item.Amount <= 0)
                    {
                        resp.LocalError = LocalErrors.ER_BankIdOrAmountNotBeZero;
                        return resp;
                    }
                    if (BPayments.ContainsKey(item.AppId))
                    {
                        isTriggerErr = true;
                        // Duplicate AppIds are summed into the first entry's object, so the
                        // caller's payment item is changed. For example, two AppId 3 payments of
                        // 10 and 5 become one AppId 3 payment of 15.
                        BPayments[item.AppId].Amount += item.Amount;
                    }
                    else
                    {
                        BPayments.Add(item.AppId, item);
                    }
                }
                // The caller's list is rebuilt from the merged entries only when at least one
                // duplicate was found; otherwise it is left untouched.
                if (isTriggerErr)
                {
                    sales.BankPayments.Clear();
                    foreach (var item in BPayments)
                    {
                        sales.BankPayments.Add(item.Value);
                    }
                }
            }
            GMP_Message msg = GMPPacker.GetSales(sales, null);
            // A sale gets a 60-second timeout. Any device error ends up in resp, and the returned
            // code is not inspected here.
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 60000, true);
            return resp;
        }
        #endregion
        #region Reports
        public ZXResult TakeZReport()
        {
            CheckInitAndThrow();
            ZXResult resp = new ZXResult();
            // The boolean argument to GetPrintZXRep selects the report type: false here for Z and
            // true below for X. The Z report gets the longer timeout.
            GMP_Message msg = GMPPacker.GetPrintZXRep(false, null);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        public ZXResult TakeXReport()
        {
            CheckInitAndThrow();
            ZXResult resp = new ZXResult();
            GMP_Message msg = GMPPacker.GetPrintZXRep(true, null);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }
        public InfReceiptResult PrintInfReceipt(InfReceiptType infType, decimal dAmount, string printData,
            HeaderPrnFmt headerFormat = HeaderPrnFmt.Normal, int nLogoNumber = 0)
        {
            CheckInitAndThrow();
            InfReceiptResult resp = new InfReceiptResult();
            // Print data longer than 1900 characters is rejected locally with ER_ContentSizeErr.
            if (printData.Length > 1900)
            {
                resp.LocalError = LocalErrors.ER_ContentSizeErr;
                return resp;
            }
            GMP_Message msg = GMPPacker.GetPrintInfReceipt(infType, dAmount, printData, headerFormat, nLogoNumber);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        public MsgResult PrintCopyReceipt(int nZNo, int nReceiptNo)
        {
            CheckInitAndThrow();
            MsgResult resp = new MsgResult();

            GMP_Message msg = GMPPacker.GetPrintCopyReceipt(nZNo, nReceiptNo);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        public LastCountersResult GetLastCounters()
        {
            CheckInitAndThrow();
            LastCountersResult resp = new LastCountersResult();
            GMP_Message msg = GMPPacker.GetLastCounters();
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        public ZXResult GetZReportWithNo(int nZNo)
        {
            CheckInitAndThrow();
            ZXResult resp = new ZXResult();
            GMP_Message msg = GMPPacker.GetZReportWithZNo(nZNo);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        /// <summary>
        /// Unlike the other report calls, this one skips CheckInitAndThrow, so it can be used
        /// before Init.
        /// </summary>
        public FirmInfoResult GetFirmInfo()
        {
            FirmInfoResult resp = new FirmInfoResult();
            GMP_Message msg = GMPPacker.GetFirmInfoMessage();
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }
        #endregion
        #region APPS , KISIM
        public AppListResult GetAppList()
        {
            CheckInitAndThrow();
            AppListResult resp = new AppListResult();
            GMP_Message msg = GMPPacker.GetAPPList();
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 10 * 1000, true);
            return resp;
        }
        public AppListResult GetPayAppList()
        {
            CheckInitAndThrow();
            AppListResult resp = new AppListResult();
            // Passing true to GetAPPList selects the payment-application list, which reuses the
            // same result type as GetAppList.
            GMP_Message msg = GMPPacker.GetAPPList(true);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }
        public KISIMListResult GetKISIMList()
        {
            CheckInitAndThrow();
            KISIMListResult resp = new KISIMListResult();
            GMP_Message msg = GMPPacker.GetKISIMList();
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }
        public MsgResult UpdateKISIMList(List<OKCKISIM> kisimList)
        {
            CheckInitAndThrow();
            MsgResult resp = new MsgResult();
            GMP_Message msg = GMPPacker.GetUpdateKISIM(kisimList);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }
        #endregion
        #region Referance And Commands
        public EchoResult Echo()
        {
            EchoResult resp = new EchoResult();
            byte[] kcv = null;
            // A KCV derived from the session key and IV is sent only after a successful pairing
            // with device details loaded; otherwise kcv stays null.
            if (Config.IsPaireSucces && Config.CurrentOKCDet != null)
                kcv = GMP3Helper.GetKCVKey(Config.CurrentOKCDet.KENC, Config.CurrentOKCDet.IV);
            GMP_Message msg = GMPPacker.GetEco(kcv, VendorSerial, _DriverVersion);
            LocalErrors err = LocalErrors.ER_SUCCESS;
            err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 4 * 1000, false);
            if (resp.OKCStatus != null)
            {
                // The status is wrapped in a new OKCStatus and stored globally, so later code
                // reads the latest echoed state from Config.
                Config.CurrentOKCStatus = new OKCStatus(resp.OKCStatus);
            }
            return resp;
        }
        public UniqueResult GetUniqueId(int adisyonid=0)
        {
            CheckInitAndThrow();
            UniqueResult resp = new UniqueResult();
            byte[] kcv = null;
            if (Config.IsPaireSucces && Config.CurrentOKCDet != null)
                kcv = GMP3Helper.GetKCVKey(Config.CurrentOKCDet.KENC, Config.CurrentOKCDet.IV);
            // DeviceIndex is read from Config.CurrentOKCDet, so the device details must be set
            // even when no pairing has succeeded.
            GMP_Message msg = GMPPacker.GetUnique(Config.CurrentOKCDet.DeviceIndex, kcv, VendorSerial, _DriverVersion,adisyonid);
            LocalErrors err = LocalErrors.ER_SUCCESS;
            err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 4 * 1000, true);
            if (resp.OKCStatus != null)
            {
                Config.CurrentOKCStatus = new OKCStatus(resp.OKCStatus);
            }
            return resp;
        }
        /// <summary>
        /// Looks up the state of an ID obtained from GetUniqueId, passing the same device index,
        /// vendor serial and driver version.
        /// </summary>
        public UniqueStatusResult GetUniqueIdStatus(int nUniqueId)
        {
            CheckInitAndThrow();
            UniqueStatusResult resp = new UniqueStatusResult();
            GMP_Message msg = GMPPacker.GetUniqueStatus(nUniqueId, Config.CurrentOKCDet.DeviceIndex, VendorSerial, _DriverVersion);
            LocalErrors err = LocalErrors.ER_SUCCESS;
            err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 4 * 1000, true);
            return resp;
        }
        public ProductGroupResult GetProductGroupList()
        {
            CheckInitAndThrow();
            ProductGroupResult resp = new ProductGroupResult();
            GMP_Message msg = GMPPacker.GetProductGroupList();
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }

        public MsgResult UpdateProductGroupList(List<OKCProductGroupDef> groupList, bool resetBeforeUpdate)
        {
            CheckInitAndThrow();
            MsgResult resp = new MsgResult();
            GMP_Message msg = GMPPacker.GetUpdateProductGroup(groupList, resetBeforeUpdate);
            LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
            return resp;
        }

        /// <summary>
        /// Fetches products page by page into one result object. Each request starts after the last
        /// ID of the previous page.
        /// </summary>
        public ProductListResult GetProductList()
        {
            CheckInitAndThrow();
            ProductListResult resp = new ProductListResult();
            int lastPrdId = 0;
            do
            {
                GMP_Message msg = GMPPacker.GetProductList(lastPrdId);
                LocalErrors err = OKCOpr.Instance().SendReceiveMessage(msg, resp, 5 * 1000, true);
                // Parsed is reset so that ParsePrdContent parses the newly received page instead
                // of keeping the previous one.
                resp.Parsed = false;
                resp.ParsePrdContent();
                // Stops on a device error or when the page's last ID equals MaxPrdId. For example,
                // with MaxPrdId 250 and pages ending at 100, 200 and 250, three requests are sent.
                if (resp.ErrCode != 0 || resp.LastPrdId == resp.MaxPrdId)
                    break;
                lastPrdId = resp.LastPrdId;
            } while (true);
            return resp;
        }
        public MsgResult UpdateProductList(List<OKCProductDef> products,bool resetBeforeUpdate)
        {
            CheckInitAndThrow();
            int prdCount = products.Count;
            ArrHelp msg = new ArrHelp(2048);
            MsgResult resp = new MsgResult();
            int LastPrdIndex = 0;
            do
            {
                // GetUpdateProducts packs products starting at LastPrdIndex and writes the next
                // index back through the ref argument.
                GMP_Message upMsg = GMPPacker.GetUpdateProducts(products,LastPrdIndex, ref LastPrdIndex,resetBeforeUpdate);
                LocalErrors err = OKCOpr.Instance().SendReceiveMessage(upMsg, resp, 5 * 1000, true);
                /*Son Packet ise sonlandır*/
                if (resp.ErrCode != 0 || LastPrdIndex == products.Count - 1 || LastPrdIndex==0)
                    break;
                // Waits 10 ms between consecutive packets.
                System.Threading.Thread.Sleep(10);
            } while (true);
           return resp;
        }
        public bool Pair(string serialNo="",string comport="")
        {
            // Cleared first, so a failed pairing leaves the API uninitialised until a later Init
            // or Pair succeeds.
            _IsInited = false;
            // If either argument is missing, both are rediscovered from the attached device, and
            // Config is updated, creating CurrentOKC when it is null.
            if (String.IsNullOrEmpty(serialNo) || String.IsNullOrEmpty(comport))
            {
                /*Bağlı yazarkasa okumaya çalış*/
                if (!FinOKC(ref serialNo, ref comport))
                {
                    throw new OKCException(LocalErrors.ER_GeneralErr, "Bağlı OKC Bulunamadı");
                }
                Config.OKCSerial = serialNo;
                if (Config.CurrentOKC == null)
                    Config.CurrentOKC = new OKCPair();
                Config.CurrentOKC.Port = comport;
                Config.CurrentOKC.SerialNo = serialNo;
            }

            OKCPairOpr op = new OKCPairOpr();
            LocalErrors err = LocalErrors.ER_SUCCESS;
            try
            {
                err = op.PairOKC(serialNo);
            }
            catch (Exception ex)
            {
                throw ex;
            }                
            if (err!=LocalErrors.ER_SUCCESS)
            {
                throw new OKCException(err, "Eşleştirme İşlemi Yapılamadı");
            }
            // Saving here lets the next Init try this device first.
            SaveLastOKC();
            _IsInited = true;
            return true;
        }
        #endregion
    }
}
