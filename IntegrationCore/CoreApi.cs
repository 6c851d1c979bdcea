/*
 * Wraps each operation a client program runs against the OKC device behind one CoreApi object. Its
 * public methods build a request with FCRRequest, send it through the shared DllOperations
 * singleton and turn the reply into a result with FCRResponse. Most exchanges follow one path: a
 * new FCRRequest takes the current sequenceNr and local time, the bytes are optionally shown
 * through OnDebugTlv, a positive send return is parsed as the reply length, and any other return
 * is negated into an FcrError, after which sequenceNr advances and the outcome goes to
 * OnDebugText. CreateInstance must run before GetInstance. State carried between calls is the
 * sequence counter, the provision code SendBankOpts keeps for the next TrySale, the
 * separated-request token and the static OldCrSaleMode flag.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading;
using System.Xml.Serialization;


namespace IntegrationCore
{
    /// <summary>
    /// OKC İletişim Kütüphanesini çağırmanızı sağlayan 
    /// singleton pattern ile yazılmış sınıf
    /// </summary>
    public class CoreApi
    {
        /// <summary>
        /// Holds the object CreateInstance last built. GetInstance returns it unchanged, so it
        /// stays null until CreateInstance has run once, and each later CreateInstance replaces it
        /// with a new object whose sequence counter starts again at 1.
        /// </summary>
        private static CoreApi thisInstance = null;
        /// <summary>
        /// Name of the file, resolved against the application base directory, where PairWithCr
        /// stores the paired fiscal ID and from which findOkcSerial reads it back for the
        /// parameterless GetInstance.
        /// </summary>
        private static String LAST_SERIAL_FILE = "last_serial.dat";
        /// <summary>
        /// Thirty thousand, passed as the timeout argument of TrySendReceive by SendBankOpts,
        /// GetCardInfo and separated requests flagged as long operations; every other exchange uses
        /// SendRecv without this value.
        /// </summary>
        private const int LONG_OPERATION_TIMEOUT = 1000 * 30;

        /// <summary>
        /// Library version text that the Version property puts in front of the DLL version reported
        /// by DllOperations.
        /// </summary>
        private static String coreVersion = "2018.04.19 V32";

        public static String Version
        {
            get
            {
                // Built on every read, so the DLL is asked for its version each time; the result
                // is the core version, a space, then the DLL version in parentheses followed by a
                // trailing space.
                return coreVersion + " ("+ DllOperations.Instance().GetGmp3DllVersion() + ") ";
            }
        }

        /// <summary>
        /// Bu event servisten debug mesajı döndürülebilmesi için tanımlanmıştır
        /// </summary>
        public event DebugEventHandler OnDebugText;
        /// <summary>
        /// Receives the formatted lines of each request packet, and in TrySettingUpload, SendBulk
        /// and SendSeparatedRequest also of the reply, as produced by UtilGMP.DebugMessage; the
        /// formatting work is skipped entirely when nobody subscribes.
        /// </summary>
        public event TlvEventHandler OnDebugTlv;
        /// <summary>
        /// Raised from SendSeparatedRequest when a reply carries a prompt; the ResponsePrompt the
        /// handler returns is encoded and sent back. With several handlers attached, only the value
        /// from the last one invoked is used, as with any multicast delegate that returns a value.
        /// </summary>
        public event PromtEventHandler OnPromt; 

        /// <summary>
        /// When true, GetFiscalReference and TrySale write XML snapshots through XmlSer, named with
        /// the sequence number padded to four digits, so a value of 7 yields a name such as
        /// sale_data_0007.xml.
        /// </summary>
        private bool serilizationDebug;

        /// <summary>
        /// İletişim dll si tarafından sipariş edilen bilgi girdi fonksiyonunun gerçeklenebilmesi
        /// için tanımlanmıştır
        /// </summary>

        private CoreApi(String vendorSerial, String vendorName, String vendorModel)
        {
            // Terminal identity goes straight into the DllOperations singleton; CoreApi keeps no
            // connection of its own, so every instance talks through the same DLL wrapper and
            // shares its state.
            DllOperations.Instance().InitTerminalInfo(vendorSerial, vendorName, vendorModel);
        }

        /// <summary>
        /// paketleri ID ve Fiş üzerindeki sıra numarası
        /// </summary>

        private int sequenceNr = 1;

        /// <summary>
        /// Empty unless a successful SendBankOpts stored the bank reference number here; TrySale
        /// copies a non-empty value into SaleData.ProvisionCode and clears it when it returns, so
        /// one bank operation feeds at most the next sale.
        /// </summary>
        private string provisionCode = "";

        /// <summary>
        /// Bu fonksiyon kütüphane pattern ile kullanılmıştır 
        /// bu fonksiyon bir singleton nesne oluşturur
        /// bu fonksiyon OKC sipariş metni ile cihazı tanıtan fonksiyondur
        /// </summary>
        /// <param name="vendorSerial">Bir String değişkendir Okc ye tanıtılacak okc seri numarasını tutar</param>
        /// <param name="vendorName">Bir String değişkendir Okc ye tanıtılacak kütüphane kullanan programın adını tutar</param>
        /// <param name="vendorModel">Bir String değişkendir Okc ye tanıtılacak kütüphanenin kullanıldığı terminalin modelini tutar</param>
        /// <returns>Bu fonksiyon singleton nesneyi döndürür</returns>
        public static CoreApi CreateInstance(String vendorSerial, String vendorName, String vendorModel)
        {
            // Each call constructs a fresh object and overwrites the stored one; earlier
            // references keep their own sequence counter, provision code and event subscriptions,
            // while GetInstance from then on hands out the new object.
            thisInstance = new CoreApi(vendorSerial, vendorName, vendorModel);
            return thisInstance;
        }


        /// <summary>
        /// Bu fonksiyon kütüphane pattern ile kullanılmıştır 
        /// bu fonksiyon bir singleton nesne oluşturur
        /// bu fonksiyon OKC ye bağlantı açar
        /// </summary>
        /// <returns>Bu fonksiyon okc bula bilir ise singleton nesne eğer Okc bulamaz ise null döndürür</returns>
        public static CoreApi GetInstance()
        {
            // Uses the serial saved by the last PairWithCr; if that file is missing or unreadable
            // findOkcSerial yields an empty string, which is still passed on to InitOkcSerial.
            return GetInstance(findOkcSerial());
        }

        /// <summary>
        /// Bu fonksiyon kütüphane pattern ile kullanılmıştır 
        /// bu fonksiyon bir singleton nesne oluşturur
        /// bu fonksiyon OKC ye bağlantı açar
        /// </summary>
        /// <param name="okcSerial">Bir String değftişkendir Okc seri numarasını tutar</param>
        /// <returns>Bu fonksiyon okc bula bilir ise singleton nesne eğer Okc bulamaz ise null döndürür</returns>
        /// 
        public static CoreApi GetInstance(String okcSerial)
        {
            // Only selects the serial inside DllOperations; nothing here checks that a device
            // answers, and the return value is whatever CreateInstance stored, null if it has
            // never been called.
            DllOperations.Instance().InitOkcSerial(okcSerial);
            return thisInstance;
        }

        public static String findOkcSerial()
        {
            string fileName = AppDomain.CurrentDomain.BaseDirectory + LAST_SERIAL_FILE;
            string okcSerial = "";
            // Any exception, such as a missing file because no pairing has been saved yet, is
            // swallowed and leaves okcSerial empty, so callers see an empty serial rather than an
            // error.
            try
            {
                string fileContent = System.IO.File.ReadAllText(fileName);
                char[] trim = { '\0' };
                // Only trailing NUL characters are removed; spaces and line breaks remain part of
                // the serial, so content of ABC followed by two NULs becomes ABC.
                okcSerial = fileContent.TrimEnd(trim);
            }
            catch
            {
                //diyecek birşey yok
            }
            return okcSerial;
        }


        public PairResult PairWithCr(String ip, int port, String fiscalId) {
            // The DLL performs the pairing with the given ip, port and fiscal ID and returns a
            // PairResult that may be null.
            PairResult pairResult = DllOperations.Instance().PairWithCr(ip, port, fiscalId);
            // Only a result carrying a fiscal ID updates the saved serial; a null result or a null
            // FiscalId leaves the previously saved value in place for findOkcSerial.
            if (pairResult != null && pairResult.FiscalId != null)
            {
                // Spaces are stripped before saving, so a fiscal ID of AB 12 345 is stored as
                // AB12345, which is the form findOkcSerial later returns to GetInstance.
                string filteredFiscalId = pairResult.FiscalId.Replace(" ", "");
                // WriteAllText replaces the whole file each time; an exception from the write
                // propagates to the caller even though the pairing itself succeeded.
                System.IO.File.WriteAllText(AppDomain.CurrentDomain.BaseDirectory + LAST_SERIAL_FILE, filteredFiscalId);
            }
            return pairResult;
        }


        /// <summary>
        /// Bu fonksiyon FİŞ Referansın istendiği Mali Port İleti paketini hazırlar
        /// hazırlanan paketi iletecek okc ye gönderir okcden gelen paketi FCRResponse 
        /// nesnesine çevirir ve FCR referansını alanlarına doldurur bu bilgiyi okuyan
        /// starter Data durumu ile Okcnin son fiş nesine ve zrapor nesnesine erişebilir
        /// Fiş referans bilgesi bulunamadı ise okc galiba takılıyor
        /// </summary>
        /// <returns>FİŞ Referans cevabını nesnesi ni döndürür</returns>
        public FiscalReference GetFiscalReference()
        {
            FiscalReference fiscalReference = null;
            // Reply buffer for SendRecv; the positive return value is the count of bytes written
            // into it, and only that many are handed to the parser.
            Byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            var requestBytes = clientreq.PrepareFiscalReference();

            // The debug lines are built only when someone listens; the length argument is twice
            // the byte count, so a 20-byte packet is passed with 40.
            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            // A positive return is the reply length; zero or a negative value is treated as an
            // error code by the else branch.
            var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fiscalReference = fcrResponse.ParseFiscalReference(retVal, returnCode);
            }
            else
            {
                fiscalReference = new FiscalReference();
                // The negative send code is negated into an FcrError, so a return of -4 becomes
                // (FcrError)4; the fresh FiscalReference then carries only that error and no
                // reference data.
                fiscalReference.ResponseError = (FcrError)(returnCode*-1);
            }
            // The counter advances whether or not the exchange succeeded, so the next request
            // never reuses the number this one carried.
            sequenceNr++;
            if (serilizationDebug)
            {
                XmlSer.SerializeToXml("fiscal_reference_" + sequenceNr.ToString("D4") + ".xml", typeof(FiscalReference), fiscalReference);
            }
            DebugError(fiscalReference.ResponseError);
            return fiscalReference;
        }

        public FcrError KeyLock(bool isLocking)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // isLocking true sends FAST_OP_LOCK_KEYPAD and false sends FAST_OP_UNLOCK_KEYPAD;
            // neither carries parameter bytes, and only the FcrError from ParseFastOps reports the
            // outcome.
            FastOperation operationType = isLocking ? FastOperation.FAST_OP_LOCK_KEYPAD : FastOperation.FAST_OP_UNLOCK_KEYPAD;
            var requestBytes = clientreq.PrepareFastOps(operationType, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        /// <summary>
        /// Bu Fonksiyon sipariş edilen satış dökümü ile bir satış işlemini okca
        /// yaptırmak için yazılmıştır. Önce SaleData parametresi serialize edilerek
        /// TLV paketi hazırlanır. Oluşan TLV paketi okc ye gönderilir. Paket gönderiminden sonra
        /// okcin satışı ödeme alma aşamasına geçmesi zaman alır Bu zaman sonunda okc satışı tamamlamış
        /// oluyor. Okcden gelen cevap çözümlendikten sonra döndürülür Okc nin durumu
        /// (4) satış özetine getirilir. Okc geriye ödemenin durumu ile ilgili bilgi taşır. Eğer
        /// okc ödemeyi internet üzerinden banka ile yapıyor ise okc çalışıyor ama satış özetini
        /// getiremiyor olabilir bu satış işlemi okc de ödeme sistemi nin bulunduğu koşullara göre
        /// Okca bağlı POS ya değişik ödeme işlemleri sipariş edebilir sipariş edilen ödeme işleminin
        /// başarılı veya başarısız olma durumu ile İlgili Okc geriye ödeme ile ilgili bilgi taşır.
        /// (teminat doğrulama ödeme sipariş edilmiş ise &lt;&gt; 0 dır). Ödeme sipariş tipi ödeme alma olsun veya olmasın
        /// Okc fiş alındı cevapı ile okcdeki fiş bekleyen bilgisi Okc nin fiş sürecindeki adımı toplanan
        /// tutar toplam ödeme vb bilgileri geriye döner ödeme sipariş tipi ödeme alma olmadığı durumda Okc geriye
        /// ödemenin durumu ile ilgili bilgi taşımıyor ama Okcnin fiş durumu olan fiş giriliyor bilgisini taşır
        /// sale issue  si biten Okc ye print result sipariş edilir eğer Okc sipariş edilen print result bittiyse
        /// okc geri kalan ödemeyi alır ve fişi keser bir print result satışı metotta kontrol edilen Okc nin yarım satışı
        /// ifadesi ile tekrar kontrol edilir. bu çıkış koşuludur.
        /// </summary>
        /// <param name="saleData">Okc ye sipariş edilen satış dökümü nedir satış fişindeki
        /// stok listesi vb detaylı bilgileri taşır okc geriye mali fiste basacağı bilgileri taşırr</param>
        /// <param name="waitUntilSaleResult"> </param>
        /// <returns>bu fonksiyon OKCden son satış fişi bulunamadı gelirse red olur yada til dosyasında ki cevap
        /// dönülür okc ile aradaki haberleşme kontrolleri esnasında zaman aşımı olursa red geri dönülür son olarak sipariş edilen satış
        /// okc ekranında fiş basımı başladı diye bekliyor ise tüm verilen sipariş iptal edilir fişin basımının bitmesi beklenir.
        /// Okca fişi bas veya basma denmez sadece sale_detail başarılı gönderilmir ise okc bu işlemi yapar</returns>
        public ResultDetails TrySale(SaleData saleData, bool waitUntilSaleResult)
        {
            // Starts with an empty ResultDetails so that a failed send still returns an object
            // whose ResponseError carries the negated send code.
            ResultDetails resultDetails = new ResultDetails();
            Byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // A provision code left by SendBankOpts overrides whatever ProvisionCode the caller
            // had put into saleData.
            if (provisionCode.Length != 0)
            {
                saleData.ProvisionCode = provisionCode;
            }
            // The snapshot is written before the old register mode change below, so it records the
            // RegisterNumber the caller supplied.
            if (serilizationDebug)
            {
                XmlSer.SerializeToXml("sale_data_" + sequenceNr.ToString("D4") + ".xml", typeof(SaleData), saleData);
            }
            // In old register sale mode, RegisterNumber is set to 1111 before the request bytes
            // are built from saleData, so this also changes the object the caller holds.
            if (FCRRequest.OldCrSaleMode)
            {
                saleData.HeadItems.RegisterNumber = 1111;
            }
            // Request bytes are built only after the provision code and register number
            // adjustments, so both changes reach the device.
            List<byte> requestBytes = clientreq.PrepareSaleRequest(saleData);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                resultDetails = fcrResponse.ParseSaleRequest(retVal, returnCode);
            }
            else
            {
                resultDetails.SetResponseError((FcrError)(returnCode * -1));
            }
            sequenceNr++;
            DebugError(resultDetails.ResponseError);

            // Polling for the sale result starts only after the sale request itself succeeded; a
            // failed request returns its error at once with no result query.
            if (resultDetails.ResponseError == FcrError.None) {

                if (waitUntilSaleResult)
                {
                    var headBlock = saleData.HeadItems;
                    // RegisterNumber is set to 1 on the head block used for result queries,
                    // replacing the 1111 used for the sale request in old register mode.
                    headBlock.RegisterNumber = 1;
                    // From here the returned object is the last TrySaleResult reply; the parsed
                    // reply of the sale request is discarded once polling begins.
                    resultDetails = null;
                    // Polling budget is 60000 ms, used up in 500 ms steps, so there are at most
                    // about 120 retries before an error ends the loop.
                    int saleTimeout = 1000 * 60;
                    while (true)
                    {
                        // Each poll is a complete exchange that advances sequenceNr; TrySaleResult
                        // maps a return of 2 to CrBusy and other failed sends to CommError, and
                        // both keep the loop going while budget remains.
                        resultDetails = TrySaleResult(headBlock, saleData.RefNumber);
                        if (resultDetails != null && resultDetails.ResponseError == FcrError.None)
                        {
                            break;
                        }
                        else
                        {
                            // The loop ends on success, or on any error once the budget has
                            // run out. Until then, errors such as CrBusy keep it polling.
                            if (saleTimeout < 500)
                            {
                                // Traced from 60000: each failure removes 500, so the counter
                                // reaches 0 after the 120th failure and the 121st failed poll
                                // leaves here, returning that poll's error after roughly 60
                                // seconds of sleeping.
                                break;
                            }
                            else
                            {
                                saleTimeout -= 500;
                                Thread.Sleep(500);
                            }
                        }
                    }
                    
                }
            }
            // Cleared on every normal return, including failures, so a provision code from one
            // bank operation is not applied to a later sale.
            provisionCode = "";
            return resultDetails;
        }

        /// <summary>
        /// Bu fonksiyon bir önceki fişin durumunu Okcden öğrenmek ve yarına kalan mali
        /// işlemleri tamamlamak için yazılmıştır. Hazırlanan paketin içinde fiş sıra numarası bulunur
        /// Aynı fiş sıra numarasına ait yarım kalan işlemler okc tarafından tamamlanır.
        /// </summary>
        /// <param name="headItems">Satışı yapılan mali fişin hangi kasiyer hangi pos hangi işlem tipi olduğu
        /// neye basıldığı gibi alanları taşır buradan gelen alanlar ile satış çalıştırılır</param>
        /// <param name="refNumber">Okc belirsiz bir nedenden dolayı internet üzerinden ödemeyi yapamamış ise Okc
        /// geriye satış fiş numarası başarısız döndürür satış fiş numarası ile sonuç sorgulandığı durumda Okc
        /// internetten banka ile bağlantı kurarak ödemeyi alır satışı tamamlar</param>
        /// <returns>Bu fonksiyon OKCden son satış fişi bulunamadı gelirse red olur yada til dosyasında ki cevap
        /// dönülür okc ile aradaki haberleşme kontrolleri esnasında zaman aşımı olursa red geri dönülür beklenmedik bir
        /// hata olduğunda red geri dönülür</returns>
        public ResultDetails TrySaleResult(HeadBlock headItems, int refNumber)
        {
            ResultDetails resultDetailsRes = new ResultDetails();
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // PrepareSaleResult builds the query from the head data and refNumber passed in;
            // TrySale supplies saleData.RefNumber while polling.
            List<byte> requestBytes = clientreq.PrepareSaleResult(headItems, refNumber);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            // A return of 2 is checked before the general positive case, so a two-byte reply is
            // never parsed and is reported as CrBusy, which TrySale's polling treats as a reason
            // to keep waiting.
            if (returnCode == 2)
            {
                resultDetailsRes.SetResponseError(FcrError.CrBusy);
            }
            else if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                resultDetailsRes = fcrResponse.ParseSaleResult(retVal, returnCode);
            }
            else
            {
                // Unlike most methods here, the send code is not negated into an FcrError; every
                // zero or negative return becomes CommError.
                resultDetailsRes.SetResponseError(FcrError.CommError);
            }
            sequenceNr++;

            DebugError(resultDetailsRes.ResponseError);
            return resultDetailsRes;
        }

        /// <summary>
        /// Bu fonksiyon sipariş edilen X-Z raporu ile bir x-z raporu çıkartmak için
        /// yazılmıştır
        /// </summary>
        /// <param name="headItems">Hangi tipte sipariş olduğu Küçük Q lü fiş
        /// büyük Q lu fiş gibi alanları taşır</param>
        /// <param name="reportType">X-Z sipariş tipi 1 ise x raporu 2 ise z raporu anlamındadır</param>
        /// <param name="zNumber">zNo geçilirse belirtilen numarada Z detay basılır.
        /// (zNo için reportType 0 olmalıdır)</param>
        /// <returns>Z-X raporun gitmesi işleminin sonucu nedir red veya kabul bilgisi geri döner</returns>
        private ZResponse TryXZ(HeadBlock headItems, Int32 reportType, int zNumber)
        {
            // reportType selects the report: PrintXReport sends 1, PrintZReport 2, and GetZDetail
            // 0 together with a Z number; only GetZDetail hands the full ZResponse to its caller.
            ZResponse zResponse = new ZResponse();
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> requestBytes = clientreq.PrepareXZReport(headItems, reportType, zNumber);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                zResponse = fcrResponse.ParseXZReport(retVal, returnCode);
            }
            else
            {
                zResponse.SetResponseError((FcrError)(returnCode * -1));
            }
            DebugError(zResponse.ResponseError);
            sequenceNr++;
            return zResponse;
        }

        /// <summary>
        /// Bu fonksiyon Okca bir X raporu bastırmak için yazılmıştır
        /// not : X raporu da yarım kalan işlemleri tamamlar
        /// </summary>
        /// <param name="headItems">Postere hangi bilgilerin basılacağı hangi kasiyer adına
        /// alındığı hangi POS dan alındığı gibi alanları taşır</param>
        /// <returns>X Raporundan beklenen Z no gerçi bir X raporu için 1 Z artırmak lazım zaten geri dönen
        /// Okcde eski Z numarası olsa gerek</returns>
        public FcrError PrintXReport(HeadBlock headItems)
        {
            // Only the error of the X report is surfaced; any Z data parsed into the ZResponse is
            // dropped here.
            ZResponse zResponse = TryXZ(headItems, 1, 0);
            return zResponse.ResponseError;
        }

        /// <summary>
        /// Bu fonksiyon Okca bir z raporu bastırmak için yazılmıştır
        /// </summary>
        /// <param name="headItems">Postere hangi bilgilerin basılacağı hangi kasiyer adına
        /// alındığı hangi POS dan alındığı gibi alanları taşır</param>
        /// <returns>Z Raporundan beklenen Z no gerçi bir Z raporu için +1 Z numarası alınır ama geri  
        /// dönen değer olduğu gibi bütün bunlar raporu basınca okca bağlı</returns>
        public FcrError PrintZReport(HeadBlock headItems)
        {
            // Same exchange as PrintXReport with report type 2; everything in the parsed response
            // except its error is discarded.
            ZResponse zResponse = TryXZ(headItems, 2, 0);
            return zResponse.ResponseError;
        }

        /// <summary>
        /// Bu fonksiyon Okca bir z detay bastırmak için veya belirtilen z numarasının detayının
        /// çıkartılmasını istemek için yazılmıştır
        /// </summary>
        /// <param name="headItems">Postere hangi bilgilerin basılacağı hangi kasiyer adına
        /// alındığı hangi POS dan alındığı gibi alanları taşır</param>
        /// <param name="zNumber">0 dan farklı verilirse o numaraya ait z basılır veya basması istenir
        /// zNumber Z_DETAIL raporu basılırken aktif şu anki okc de kayıtlı olan Z numarasından 1 eksiği
        /// gönderilir bu metot için</param>
        /// <returns>Z raporunda fiş sayısı mali veriler vb bilgilerler detaylı alanlar</returns>
        public ZResponse GetZDetail(HeadBlock headItems, int zNumber)
        {
            // Report type 0 makes PrepareXZReport use zNumber; the caller receives the whole
            // parsed ZResponse, with ResponseError set when the send failed.
            return TryXZ(headItems, 0, zNumber);
        }


        public FcrError TrySettingDownload(SettingData settingData)
        {
            FcrError fcrError = FcrError.None;
            // BlockNumber and BlockCount are written on the caller's settingData, which
            // PrepareSettingsDownloadRequest receives whole for every packet.
            settingData.BlockNumber = 1;
            // BlockCount is the product count divided by 25, rounded up: 60 products give 2 full
            // blocks plus 1 for the remainder of 10, so 3; 50 products give exactly 2.
            settingData.BlockCount = (settingData.Products.Count / 25) + ((settingData.Products.Count % 25 > 0) ? 1 : 0);
            // An empty product list gives 0 blocks; forcing 1 makes the loop below still send one
            // packet.
            if (settingData.BlockCount == 0)
            {
                settingData.BlockCount += 1;
            }
            do
            {
                fcrError = FcrError.None;
                byte[] retVal = new byte[7192];
                var clientreq = new FCRRequest
                {
                    Sequence = sequenceNr,
                    SystemDate = DateTime.Now
                };
                // In old register mode both flags are forced on before each block is built,
                // overriding whatever the caller set.
                if (FCRRequest.OldCrSaleMode)
                {
                    settingData.PluNameConstant = true;
                    settingData.SectionName11 = true;
                }
                List<byte> requestBytes = clientreq.PrepareSettingsDownloadRequest(settingData);

                if (OnDebugTlv != null)
                {
                    List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                    OnDebugTlv(debugTextList);
                }
                // Unlike most exchanges here, SendRecv is called with false as its third argument.
                int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, false);
                if (returnCode > 0)
                {
                    var fcrResponse = new FCRResponse();
                    fcrError = fcrResponse.ParseSettingDownload(retVal, returnCode);
                }
                else
                {
                    fcrError = (FcrError)(returnCode * -1);
                }
                sequenceNr++;
                // The first rejected block ends the transfer at once; blocks already accepted stay
                // sent, and settingData.BlockNumber is left pointing at the failed block.
                if (fcrError == FcrError.None)
                {
                    DebugText(settingData.BlockNumber + " Nolu Paket Başarılı Yüklendi");
                }
                else
                {
                    DebugError(fcrError);
                    return fcrError;
                }
                // After the last successful block BlockNumber ends at BlockCount plus 1, for
                // example 4 when three blocks were sent.
                settingData.BlockNumber++;
            } while (settingData.BlockNumber <= settingData.BlockCount);
            return fcrError;
        }

        public SettingData TrySettingUpload(out FcrError fcrError, HeadBlock headItems)
        {
            // Starts from an empty SettingData that ParseSettingUpload fills block by block. The
            // loop condition reads BlockCount, which this method never assigns, so whether another
            // block is requested depends on what the parser stores there from each reply.
            SettingData settingData = new SettingData();
            fcrError = FcrError.None;
            settingData.BlockNumber = 1;
            do
            {
                fcrError = FcrError.None;
                byte[] retVal = new byte[7192];
                var clientreq = new FCRRequest
                {
                    Sequence = sequenceNr,
                    SystemDate = DateTime.Now
                };
                // Each request names only the block number to fetch and the head data; the
                // settings themselves come back in the reply.
                List<byte> requestBytes = clientreq.PrepareSettingUploadRequest(settingData.BlockNumber, headItems);

                if (OnDebugTlv != null)
                {
                    DebugText("\nGönderilen paket:");
                    List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                    OnDebugTlv(debugTextList);
                }

                var returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
                if (returnCode > 0)
                {
                    if (OnDebugTlv != null)
                    {
                        // Only the first returnCode bytes of the buffer are copied for display, so
                        // the debug output shows the actual reply rather than the unused tail of
                        // the 7192 bytes.
                        List<byte> rcvedPacket = new List<byte>();
                        for (int index = 0; index < returnCode; index++)
                        {
                            rcvedPacket.Add(retVal[index]);
                        }

                        DebugText("\nAlınan paket:");
                        List<String> debugTextList = UtilGMP.DebugMessage(rcvedPacket, rcvedPacket.Count * 2);
                        OnDebugTlv(debugTextList);
                    }
                    var fcrResponse = new FCRResponse();
                    fcrError = fcrResponse.ParseSettingUpload(retVal, returnCode, settingData);
                }
                else
                {
                    fcrError = (FcrError)(returnCode * -1);
                }
                sequenceNr++;
                if (fcrError == FcrError.None)
                {
                    DebugText(settingData.BlockNumber + " Nolu Paket Başarıyla Alındı");
                }
                else
                {
                    DebugError(fcrError);
                    // On failure the partly filled settingData is still returned; callers must
                    // check the out fcrError to know it is incomplete.
                    return settingData;
                }
                settingData.BlockNumber++;
            } while (settingData.BlockCount != 0);
            return settingData;
        }

        /// <summary>
        /// Bu Metot PLU gönderen cihazların kullanması için yazılmıştır
        /// SETTINGS_DOWNLOAD gönderilirse Okcdeki bütün plular silinebiliyor
        /// </summary>
        /// <param name="products"></param>
        /// <param name="version"></param>
        /// <returns></returns>
        public FcrError SendBulk(List<CrProduct> products, int version)
        {
            // Sends the whole product list as one bulk message through SendBulkData instead of the
            // block loop of TrySettingDownload, and neither uses nor advances sequenceNr.
            FcrError fcrError = FcrError.None;
            try
            {
                int errorCode = 0;

                bool oldCrSale = false;
                if (FCRRequest.OldCrSaleMode)
                {
                    oldCrSale = true;
                }

                // The request object is created without Sequence or SystemDate because the bulk
                // message is assembled by hand around the product block.
                var clientreq = new FCRRequest();
                
                // All products go into one block, numbered 1 with products.Count entries;
                // oldCrSale passes the global old register flag on to the block builder.
                List<byte> requestBytes = clientreq.GetProductBlock(products, 1, products.Count, oldCrSale);
                // Both inserts go to index 0, so the one done last ends up first: the final
                // message is the three-byte header, then the BCD version, then the product block;
                // swapping these two lines would reverse header and version.
                requestBytes.InsertRange(0, UtilGMP.ConvertIntToBCD(version, 3));
                requestBytes.InsertRange(0, UtilGMP.HexToByteArray(0xFF8A0A));

                // Only a short notice reaches OnDebugText for the outgoing message; unlike other
                // methods its bytes are not formatted through OnDebugTlv.
                if (OnDebugTlv != null)
                {                    
                    int length = requestBytes.Count;
                    if (length > 100)
                    {
                        length = 100;
                    }
                    DebugText("Mesaj Gönderildi");
                }
                // SendBulkData returns the reply bytes and reports through errorCode; 0 means the
                // exchange completed and the bytes are parsed below.
                Byte[] returnBytes = DllOperations.Instance().SendBulkData(requestBytes.ToArray(), out errorCode, false);
                if (returnBytes != null && OnDebugTlv != null)
                {
                    DebugText("Cevap Mesajı");
                    List<byte> rcvedPacket = new List<byte>(returnBytes);
                    List<String> debugTextList = UtilGMP.DebugMessage(rcvedPacket, rcvedPacket.Count * 2);
                    OnDebugTlv(debugTextList);
                }

                // If SendBulkData returned null while errorCode is 0, reading returnBytes.Length
                // throws and the catch turns it into CommError, as it does for any exception
                // thrown while building or sending.
                if (errorCode == 0)
                {
                    var fcrResponse = new FCRResponse();
                    fcrError = fcrResponse.ParseBulkPluResponse(returnBytes, returnBytes.Length);
                }
                else
                {
                    fcrError = FcrError.CommError;
                }          

            }
            catch
            {
                fcrError = FcrError.CommError;
                DebugText("Hata oluştu");
            }

            if (fcrError == FcrError.None)
            {
                DebugText("İşlem Başarılı");
            }
            else
            {
                DebugError(fcrError);
            }
            return fcrError;
        }

        /// <summary>
        /// Funnels plain messages to OnDebugText; with no subscriber the message is dropped.
        /// </summary>
        void DebugText(string strMsg)
        {
            if (OnDebugText != null)
            {
                OnDebugText(strMsg);
            }
        }

        /// <summary>
        /// Delegates directly to DllOperations.GetLastPair; nothing here touches sequenceNr or the
        /// saved serial file.
        /// </summary>
        public PairData GetLastPairInfo()
        {
            return DllOperations.Instance().GetLastPair();
        }

        internal static void OnException(Exception exception)
        {
        }

        //Debug text pencereli şık çıkması için konuldu
        private void DebugError(FcrError fcrError)
        {
            // FcrError.None is shown as success and any other value by its enum name, for example
            // İşlem Başarısız: CommError.
            if (OnDebugText != null)
            {
                if (fcrError == FcrError.None)
                {
                    OnDebugText("İşlem Başarılı");
                }
                else
                {
                    OnDebugText("İşlem Başarısız: " + fcrError.ToString());
                }
            }
        }

        public FcrError LogIn(int userId,string strPassword)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // The login payload is the user ID from ConvertIntToBCD with width 2, followed by the
            // password after UtilGMP.AdjustText with length 10, encoded with the library's default
            // encoding.
            List<byte> clearPass = new List<byte>();
            clearPass.AddRange(UtilGMP.ConvertIntToBCD(userId, 2));
            strPassword = UtilGMP.AdjustText(strPassword, 10);
            clearPass.AddRange(UtilGMP.DefaultEncoding.GetBytes(strPassword));
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_LOGIN, clearPass);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError LogOut()
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            // Same fast operation path as LogIn but with no parameter bytes.
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_LOGOUT, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError SendSlip(SlipInfo slipInfo)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            // PrepareSlipMessage encodes slipInfo; the reply is checked by ParseSlipMsg and only
            // its FcrError is returned.
            var requestBytes = clientreq.PrepareSlipMessage(slipInfo);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseSlipMsg(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }
        /// <summary>
        /// setValue 1 = fiyat artıştaki set
        /// 2 = fiyat azalıştaki set
        /// 3 = plu liste girilen set
        /// </summary>
        /// <param name="setValue"></param>
        /// <returns></returns>
        public FcrError RemoveSettings(int setValue)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            // setValue is passed unchanged to PrepareRemoveSettings; no range check happens here,
            // so values other than those listed above reach the request builder as given.
            var requestBytes = clientreq.PrepareRemoveSettings(setValue);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseRemoveSettings(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError SendGraphicsLogo(String path)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            // The whole file is read into memory first; a missing or unreadable path throws from
            // File.ReadAllBytes before anything is sent.
            byte[] bitmapBytes = System.IO.File.ReadAllBytes(path);
            int blockNr = 1;                       //blok sayısı 1 den başlar
            // Blocks are 1024 bytes rounded up: a 2500-byte file gives 2 full blocks plus 1 for
            // the 452-byte remainder, so 3; an empty file gives 0, yet the do-while below still
            // sends block 1 once.
            int totalBlock = bitmapBytes.Length / 1024 + ((bitmapBytes.Length % 1024 > 0) ? 1 : 0);
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            do
            {
                // Each call gets the full bitmap with the current block number and total count;
                // PrepareSendBitmap has everything it needs to take out the current block.
                List<Byte> requestBytes = clientreq.PrepareSendBitmap(blockNr, totalBlock, bitmapBytes);

                if (OnDebugTlv != null)
                {
                    List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                    OnDebugTlv(debugTextList);
                }

                int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
                if (returnCode > 0)
                {
                    var fcrResponse = new FCRResponse();
                    fcrError = fcrResponse.ParseBitmapResponse(retVal, returnCode);
                }
                else
                {
                    fcrError = (FcrError)(returnCode * -1);
                }
                sequenceNr++;
                if (fcrError == FcrError.None)
                {
                    DebugText(blockNr + " Nolu Paket Başarılı Yüklendi");
                    // A half-second pause follows every accepted block, the last one included,
                    // before the next is sent or the method returns.
                    Thread.Sleep(500);
                }
                else
                {
                    DebugError(fcrError);
                    // A rejected block stops the upload at once and returns that error; later
                    // blocks are not sent.
                    return fcrError;
                }
                blockNr++;
            } while (blockNr <= totalBlock);
            return fcrError;
        }

        public String GetTranFile(int zNumber)
        {
            // Stays empty on every failure, so an empty result means either an error or an empty
            // transaction file; the error itself only reaches OnDebugText.
            String fileContent = "";

            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            List<Byte> requestBytes = clientreq.PrepareTranFileRequest(zNumber);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int errorCode = 0;
            // The transaction file comes back through SendBulkData as a byte array of its own
            // length rather than through the fixed reply buffer used by most requests.
            byte[] rcvdMsg = DllOperations.Instance().SendBulkData(requestBytes.ToArray(), out errorCode, false);
            // A null reply is reported as CommError without looking at errorCode.
            if (rcvdMsg == null)
            {
                DebugError(FcrError.CommError);
            }
            else if (errorCode == 0)
            {
                fileContent = UtilGMP.DefaultEncoding.GetString(rcvdMsg);
            }
            else
            {
                // With a nonzero errorCode the returned bytes are parsed as an error reply to
                // obtain the FcrError shown through DebugError.
                var fcrResponse = new FCRResponse();
                FcrError fcrError = fcrResponse.ParseTranFileResponse(rcvdMsg, rcvdMsg.Length);
                DebugError(fcrError);
            }
            sequenceNr++;
            return fileContent;
        }

        public void SetOldCrSale(bool oldCrSale)
        {
            // The flag is static on FCRRequest, so it applies to every CoreApi object and is read
            // by TrySale, TrySettingDownload and SendBulk until changed again.
            FCRRequest.OldCrSaleMode = oldCrSale;
        }

        public BankResponse SendBankOpts(BankRequest bankOptions)
        {
            BankResponse bankResponse = new BankResponse();
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            byte[] retVal = new byte[7192];
            List<Byte> requestBytes = clientreq.PrepareSendBankOperations(bankOptions);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = -1;
            // Uses TrySendReceive with LONG_OPERATION_TIMEOUT instead of SendRecv; a positive
            // return is still the reply length.
            returnCode = DllOperations.Instance().TrySendReceive(requestBytes.ToArray(), retVal, true, LONG_OPERATION_TIMEOUT);

            
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                bankResponse = fcrResponse.ParseBankOptions(retVal, returnCode);
                if (bankResponse.ResponseError == FcrError.None)
                {
                    // A successful bank operation leaves its ReferenceNr in provisionCode for the
                    // next TrySale; a failed one leaves any earlier code untouched.
                    provisionCode = bankResponse.ReferenceNr;
                }
            }
            else
            {
                bankResponse.SetResponseError(((FcrError)(returnCode * -1)));
            }
            DebugError(bankResponse.ResponseError);
            sequenceNr++;
            return bankResponse;
        }

        /// <summary>
        /// Bankadan geri ödeme yapabilmek için bankanın verdiği referans fişnodan geri ödeme yapılabilmesi
        /// için kullanılıyordu iade bankadan banka altyapısı olmadığı için kullanılmıyor
        /// </summary>
        /// <param name="returnReceiptReq"></param>
        /// <returns></returns>
        private FcrError SendReturnReceipt(ReturnReceipt returnReceiptReq)
        {
            FcrError fcrError = FcrError.None;
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            byte[] retVal = new byte[7192];
            // Builds the return receipt request; on a failed send the error is always CommError
            // rather than the negated send code.
            List<Byte> requestBytes = clientreq.PrepareSendReturnReceipt(returnReceiptReq);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseReturnReceipt(retVal, returnCode);
            }
            else
            {
                fcrError = FcrError.CommError;
            }
            DebugError(fcrError);
            sequenceNr++;
            return fcrError;
        }

        public FcrError OpenDrawer()
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // A fast operation with no parameter bytes; success depends only on the FcrError
            // ParseFastOps reads from the reply.
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_OPEN_DRAWER, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError SelectPrinter(bool external)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> prmPrinter = new List<byte>();
            // A single parameter byte travels with the fast operation: 1 when external is true, 0
            // otherwise.
            prmPrinter.Add((byte)(external? 1 : 0));
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_CHANGE_PRINTER, prmPrinter);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public CardInfoResponse GetCardInfo(int infoType)
        {
            CardInfoResponse cardInfoResponse = new CardInfoResponse();
            // IsSuccess is preset to false so that a failed send returns a response marked
            // unsuccessful as well as carrying the negated error.
            cardInfoResponse.IsSuccess = false;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            var requestBytes = clientreq.PrepareCardRequest(infoType);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            // Card reads use TrySendReceive with LONG_OPERATION_TIMEOUT, like SendBankOpts.
            int returnCode = DllOperations.Instance().TrySendReceive(requestBytes.ToArray(), retVal, true, LONG_OPERATION_TIMEOUT);
            
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                cardInfoResponse = fcrResponse.ParseCardInfo(retVal, returnCode);
            }
            else
            {
                cardInfoResponse.SetResponseError((FcrError)(returnCode * -1));
            }
            sequenceNr++;
            DebugError(cardInfoResponse.ResponseError);
            return cardInfoResponse;
        }

        
        /// <summary>
        /// Exposes currentToken, which SendSeparatedRequest puts into every separated request; no
        /// exchange here changes it, so it keeps whatever the caller last set.
        /// </summary>
        public int CurrentToken
        {
            get { return currentToken; }
            set { currentToken = value; }
        }

        /// <summary>
        /// Wraps raw requestBytes with the current token and sends them. If the reply carries a
        /// prompt, the prompt is answered through OnPromt and the answer is sent as a new separated
        /// request, repeating until a reply carries no prompt; that last reply is what is returned.
        /// </summary>
        internal SeparatedResponse SendSeparatedRequest(byte[] requestBytes, bool longOperation)
        {
            SeparatedResponse separatedResponse = new SeparatedResponse();
            // The reply buffer here is 512 bytes, smaller than the 7192 bytes used by the other
            // exchanges.
            byte[] retVal = new byte[512];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> separatedBytes = clientreq.PrepareSeparated(requestBytes, currentToken);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(separatedBytes, separatedBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = -1;
            // longOperation picks TrySendReceive with LONG_OPERATION_TIMEOUT; prompt answers sent
            // through SeparatedRequest always take the plain SendRecv path.
            if (longOperation)
            {
                returnCode = DllOperations.Instance().TrySendReceive(separatedBytes.ToArray(), retVal, true, LONG_OPERATION_TIMEOUT);
            }
            else
            {
                returnCode = DllOperations.Instance().SendRecv(separatedBytes.ToArray(), retVal, true);
            }

            if (returnCode > 0 && OnDebugTlv != null)
            {
                // The list copies the whole 512-byte buffer, but the length given to DebugMessage
                // is returnCode times 2, for example 60 for a 30-byte reply.
                List<byte> rcvedPacket = new List<byte>(retVal);
                List<String> debugTextList = UtilGMP.DebugMessage(rcvedPacket, returnCode * 2);
                OnDebugTlv(debugTextList);
            }

            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                separatedResponse = fcrResponse.ParseSeparated(retVal, returnCode);
                // A non-null RequestedPromt makes this call answer the prompt and return the
                // outcome of that answer instead of this reply.
                if (separatedResponse.RequestedPromt != null)
                {
                    byte[] promptAnswer = null;
                    if (OnPromt != null)
                    {
                        // The handler runs synchronously on this thread, so the exchange waits
                        // until it returns its answer.
                        ResponsePrompt responsePrompt = OnPromt(separatedResponse.RequestedPromt);
                        switch (separatedResponse.RequestedPromt.RequestType)
                        {
                            case RequestPromtType.REQ_MENU:
                                promptAnswer = new byte[1];
                                // A menu choice is sent as one byte cast from NumericResponse.
                                promptAnswer[0] = (byte)responsePrompt.NumericResponse;
                                break;
                            case RequestPromtType.REQ_BOOLEAN:
                                promptAnswer = new byte[1];
                                // A yes or no answer is one byte: 1 when IsSuccess is true, else
                                // 0.
                                promptAnswer[0] = (byte)(responsePrompt.IsSuccess ? 1 : 0);
                                break;
                            case RequestPromtType.REQ_AMOUNT:
                                // Amounts use ConvertDecimalToBCD with arguments 2 and 6, the same
                                // encoding CashInOut uses for its amount.
                                promptAnswer = UtilGMP.ConvertDecimalToBCD(responsePrompt.NumericResponse, 2, 6);
                                break;
                            case RequestPromtType.REQ_INPUT:
                            case RequestPromtType.REQ_ALPHA:
                                {
                                    List<byte> textAnswer = new List<byte>();
                                    // Text answers are a one-byte BCD length taken from
                                    // TextResponse.Length followed by the encoded text, so ABC is
                                    // sent as length 3 then its encoded characters.
                                    textAnswer.AddRange(UtilGMP.ConvertIntToBCD(responsePrompt.TextResponse.Length, 1));
                                    textAnswer.AddRange(UtilGMP.DefaultEncoding.GetBytes(responsePrompt.TextResponse));
                                    promptAnswer = textAnswer.ToArray();
                                }
                                break;
                            default:
                                promptAnswer = new byte[1];
                                // Any other prompt type is answered with a single byte 1.
                                promptAnswer[0] = 1;
                                break;
                        }
                    }
                    else
                    {
                        promptAnswer = new byte[1];
                        // With no OnPromt subscriber the prompt is answered with a single 0xFF
                        // byte instead of user input.
                        promptAnswer[0] = 0xFF;
                    }
                    // SeparatedRequest calls this method again with longOperation false, so
                    // chained prompts recurse; each nested call advances sequenceNr and reports
                    // through DebugError before the outer one does, and the innermost response is
                    // passed back out through every level.
                    separatedResponse = SeparatedRequest(promptAnswer);
                }
            }
            else
            {
                separatedResponse.SetResponseError((FcrError)(returnCode * -1));
            }
            sequenceNr++;
            DebugError(separatedResponse.ResponseError);
            return separatedResponse;
        }

        internal SeparatedResponse SeparatedRequest(byte[] requestBytes)
        {
            // Sends a prompt answer or other follow-up over the short SendRecv path by calling
            // SendSeparatedRequest with longOperation false.
            return SendSeparatedRequest(requestBytes, false);
        }


        /// <summary>
        /// Defaults to 0 until a caller sets CurrentToken.
        /// </summary>
        private int currentToken;     //current token of current operation
        public FcrError CashInOut(bool cashIn, decimal amount)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> prmCash = new List<byte>();
            // The amount is encoded by ConvertDecimalToBCD with arguments 2 and 6, the same form
            // REQ_AMOUNT prompt answers use.
            prmCash.AddRange(UtilGMP.ConvertDecimalToBCD(amount, 2, 6));
            // cashIn true sends FAST_OP_CASHIN and false FAST_OP_CASHOUT; the direction comes from
            // the operation, not from the sign of amount.
            var operationType = cashIn ? FastOperation.FAST_OP_CASHIN : FastOperation.FAST_OP_CASHOUT;
            var requestBytes = clientreq.PrepareFastOps(operationType, prmCash);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError LastReceiptCopy()
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_LAST_RECEIPT_COPY, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                // Here a failed send always yields CommError instead of the negated return code
                // most fast operations report.
                fcrError = FcrError.CommError;
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        private FcrError TryEruCopy(EruCopyType reportType, Object[] arguments)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // arguments are boxed values whose order PrepareEruCopy reads by position for the
            // chosen report type; PrintEruSummary passes null for the summary type.
            List<byte> requestBytes = clientreq.PrepareEruCopy(reportType, arguments);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseEruCopy(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError PrintEruSummary()
        {
            return TryEruCopy(EruCopyType.ERU_TYPE_SUMMARY, null);
        }

        public FcrError PrintEruZR(Int32 firstZ, Int32 firstReceipt, Int32 lastZ, Int32 lastReceipt)
        {
            // Order matters: first Z, first receipt, last Z, last receipt, in the positions
            // TryEruCopy forwards to PrepareEruCopy.
            Object[] arguments = { firstZ, firstReceipt, lastZ, lastReceipt };
            return TryEruCopy(EruCopyType.ERU_TYPE_ZR, arguments);
        }

        public FcrError PrintEruDate(DateTime firstDate, DateTime lastDate)
        {
            // The date-range copies share one layout of two DateTime values, first then last; only
            // the EruCopyType differs among PrintEruDate, PrintEruZDetail and PrintEruRcptDetail.
            Object[] arguments = { firstDate, lastDate };
            return TryEruCopy(EruCopyType.ERU_TYPE_DATE, arguments);
        }

        public FcrError PrintEruZDetail(DateTime firstDate, DateTime lastDate)
        {
            Object[] arguments = { firstDate, lastDate };
            return TryEruCopy(EruCopyType.ERU_TYPE_Z_DETAIL, arguments);
        }

        public FcrError PrintEruRcptDetail(DateTime firstDate, DateTime lastDate)
        {
            Object[] arguments = { firstDate, lastDate };
            return TryEruCopy(EruCopyType.ERU_TYPE_RECEIPT_DETAIL, arguments);
        }

        private FcrError TryFMCopy(FMCopyType reportType, Object[] arguments)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // Same exchange as TryEruCopy but for FMCopyType requests, with ParseFMReport checking
            // the reply.
            List<byte> requestBytes = clientreq.PrepareFMCopy(reportType, arguments);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFMReport(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError PrintFMSummaryZZ(Int32 firstZ, Int32 lastZ)
        {
            // Z-number ranges pass two Int32 values, first then last, for both the summary and the
            // detail report.
            Object[] arguments = { firstZ, lastZ };
            return TryFMCopy(FMCopyType.FM_TYPE_SUMMARY_ZZ, arguments);
        }

        public FcrError PrintFMDetailZZ(Int32 firstZ, Int32 lastZ)
        {
            Object[] arguments = { firstZ, lastZ };
            return TryFMCopy(FMCopyType.FM_TYPE_DETAIL_ZZ, arguments);
        }

        public FcrError PrintFMSummaryDate(DateTime firstDate, DateTime lastDate)
        {
            // Date ranges pass two DateTime values, first then last, for both the summary and the
            // detail report.
            Object[] arguments = { firstDate, lastDate };
            return TryFMCopy(FMCopyType.FM_TYPE_SUMMARY_DATE, arguments);
        }

        public FcrError PrintFMDetailDate(DateTime firstDate, DateTime lastDate)
        {
            Object[] arguments = { firstDate, lastDate };
            return TryFMCopy(FMCopyType.FM_TYPE_DETAIL_DATE, arguments);
        }

        public FcrError TryExternalSettings(String ip, Int32 port, bool autoCutter)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // The printer address, port and auto-cutter flag are encoded by
            // PrepareExternalPrnSettings; ip is not checked here.
            var requestBytes = clientreq.PrepareExternalPrnSettings(ip, port, autoCutter);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseExternalPrnSettings(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError TrySetZTime(String zTime, bool zConfirmationFlag, bool hardCopyFlag)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // zTime goes to PreparZTime as given, together with the two flags; no format check
            // happens in this method.
            var requestBytes = clientreq.PreparZTime(zTime, zConfirmationFlag, hardCopyFlag);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseSetZTime(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError VatrateDistributionInSale(bool vatrateDist)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> prmDistVatInSale = new List<byte>();
            // One parameter byte: 1 when vatrateDist is true, 0 otherwise.
            prmDistVatInSale.Add((byte)(vatrateDist ? 1 : 0));
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_VATDISTRIBUTION_INSALE, prmDistVatInSale);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError CheckTsmConnection()
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // A fast operation with no parameter bytes; only the FcrError from ParseFastOps
            // reports the result.
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_CHECK_TSM_CONNECTION, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError ManageDeviceLog(LogManageType opType)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> operationParameter = new List<byte>();
            // The LogManageType value is cast to a single byte, so only values from 0 to 255
            // arrive unchanged.
            operationParameter.Add((byte)opType);

            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_MANAGE_DEVICE_LOG, operationParameter);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError GetDeviceLog(out String deviceLog)
        {
            FcrError fcrError = FcrError.None;
            deviceLog = "";
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };

            // PrepareUploadDeviceLog is always called with 1; the log arrives through SendBulkData
            // rather than through a fixed reply buffer.
            List<Byte> requestBytes = clientreq.PrepareUploadDeviceLog(1);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int errorCode = 0;
            byte[] rcvdMsg = DllOperations.Instance().SendBulkData(requestBytes.ToArray(), out errorCode, false);
            // When errorCode is 0, the reply bytes are the log itself, decoded with the library's
            // default encoding into deviceLog.
            if (errorCode == 0)
            {
                deviceLog = UtilGMP.DefaultEncoding.GetString(rcvdMsg);
            }
            else
            {
                var fcrResponse = new FCRResponse();
                // On a nonzero errorCode deviceLog stays empty and the error parsed from the reply
                // is returned and shown.
                fcrError = fcrResponse.ParseDeviceLog(rcvdMsg, rcvdMsg.Length);
                DebugError(fcrError);
            }
            sequenceNr++;
            return fcrError;
        }

        public FcrError SendEcho()
        {
            FcrError fcrError = FcrError.None;
            // Builds a fixed three-byte request by hand, without FCRRequest, sequence number or
            // timestamp, and does not advance sequenceNr.
            List<Byte> requestBytes = new List<byte>();
            Byte[] retVal = new byte[100];
            requestBytes.Add(0xFF);
            requestBytes.Add(0x8A);
            requestBytes.Add(0x64);
            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            // Only a return of exactly 0 leaves the result at FcrError.None.
            if (returnCode != 0)
            {
                fcrError = FcrError.KeyGenerationFail;
            }
            return fcrError;
        }

        public void CloseConnection()
        {
            // Closes the connection held in the shared DllOperations singleton, which every
            // CoreApi object uses.
            DllOperations.Instance().CloseConnection();
        }

        public FcrError PrintCinemaReport(Int32 firstZ, Int32 lastZ)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            // A Z range, first then last, encoded by PrepareCinemaReport and checked by
            // ParseCinemaReport.
            List<byte> requestBytes = clientreq.PrepareCinemaReport(firstZ, lastZ);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseCinemaReport(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError ManageTouchScreen(TocuhScreenCmd tocuhScreenCmd)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> operationParameter = new List<byte>();
            // The TocuhScreenCmd value is cast to a single parameter byte for the fast operation.
            operationParameter.Add((byte) tocuhScreenCmd);

            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_CMD_TOUCH_SCREEN, operationParameter);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError RebootDevice()
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> operationParameter = new List<byte>();

            // Sent with no parameter bytes; like other fast operations, FcrError.None comes back
            // only when a reply arrives and ParseFastOps accepts it.
            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_CMD_REBOOT_DEVICE, null);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }
            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }

        public FcrError PaperChange(PaperChangeCmd paperChangeCmd)
        {
            FcrError fcrError = FcrError.None;
            byte[] retVal = new byte[7192];
            var clientreq = new FCRRequest
            {
                Sequence = sequenceNr,
                SystemDate = DateTime.Now
            };
            List<byte> operationParameter = new List<byte>();
            // The PaperChangeCmd value is cast to a single parameter byte for the fast operation.
            operationParameter.Add((byte)paperChangeCmd);

            var requestBytes = clientreq.PrepareFastOps(FastOperation.FAST_OP_CMD_PAPER_CHANGE, operationParameter);

            if (OnDebugTlv != null)
            {
                List<String> debugTextList = UtilGMP.DebugMessage(requestBytes, requestBytes.Count * 2);
                OnDebugTlv(debugTextList);
            }

            int returnCode = DllOperations.Instance().SendRecv(requestBytes.ToArray(), retVal, true);
            if (returnCode > 0)
            {
                var fcrResponse = new FCRResponse();
                fcrError = fcrResponse.ParseFastOps(retVal, returnCode);
            }
            else
            {
                fcrError = (FcrError)(returnCode * -1);
            }
            sequenceNr++;
            DebugError(fcrError);
            return fcrError;
        }
    }
}
