/*
 * Drives a fiscal cash register through GMPSmartDLL and Json_GMPSmartDLL calls. It pairs with the
 * device, opens a sale receipt or invoice, and queues sale lines and closing steps as hex-string
 * records. The records are packed into TLV groups and sent in one multiple-command call; the class
 * also takes cash, bank, meal-card and other payments, and voids, closes or tries to finish
 * unfinished receipts. The interface handle chosen in the constructor, ReferansNumarasi (the open
 * ticket's reference), the pending list _bachList and the ticket snapshot _mStTicket are shared
 * across calls, and most methods write their outcome into _result and return it. A sale runs as
 * pairing (Esles, or lazily through EslesmeKontrol), then FisBaslat or FaturaBaslat, UrunYaz and
 * BachYaz, the payment methods, and finally FisBitir or FisBitirNakit; reports, header and
 * department setup are separate entry points.
 */
using System;
using System.Collections;
using System.Data;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using GMPSmartDLLNet;
using static System.Convert;

namespace SYBENO
{
    public class Sybeno
    {
        /// <summary>
        /// Z number copied from the device ticket after OdemeNakitDiger succeeds, after FisBitir
        /// reads the ticket back, and in BitmemisFisVarmi; bank and meal-card payments leave it as
        /// it was.
        /// </summary>
        public int ZNo;
        /// <summary>
        /// Receipt number, set from the same device ticket at the same points as ZNo.
        /// </summary>
        public ushort FNo;
        /// <summary>
        /// Set by Esles: true only when pairing and the status read after it both succeed.
        /// EslesmeKontrol calls Esles again each time it finds this false.
        /// </summary>
        public bool Eslesti;
        /// <summary>
        /// Reference of the open ticket, filled by FP3_Start and used as the default reference by
        /// the ticket calls in this class. FisiKapat, Raporlar and DepartmanGonder set it back to 0
        /// on success. It is passed by ref to FP3_Start in Esles and to FP3_MultipleCommand in
        /// BachYaz, so those calls can overwrite it.
        /// </summary>
        public ulong ReferansNumarasi;
        /// <summary>
        /// Handle of the first interface the constructor finds. It stays 0 when the handle list is
        /// empty, and Ping_Eco then returns without contacting the device.
        /// </summary>
        private readonly uint _currentInterface = 0;
        /// <summary>
        /// The constructor does not set this, so it stays null and FisBaslat sends it with length
        /// 0.
        /// </summary>
        private readonly byte[] _tsmSign;
        /// <summary>
        /// Receives the ticket state the device returns. Yenim_stTicket replaces it with an empty
        /// ST_TICKET before most ticket calls so an older snapshot is not read back.
        /// </summary>
        private ST_TICKET _mStTicket;
        /// <summary>
        /// Pending records, each an uppercase hex string built by BachListEkle. GetBatchCommand
        /// packs them and YenibachList empties the list. It is null until the first FisBaslat,
        /// FaturaBaslat, FisBitir or FisBitirNakit on this instance.
        /// </summary>
        private ArrayList _bachList;
        /// <summary>
        /// Format of one payment record: type, amount and bank id joined by commas and ended by a
        /// semicolon. If the type prints as 1 and the amount as 2500 with no bank id, the record is
        /// "1,2500,;".
        /// </summary>
        private const string OdemeDonus = "{0},{1},{2};";
        /// <summary>
        /// Çihaz Numarası
        /// </summary>
        private readonly string _cihazSeriNo;
        /// <summary>
        /// Çihaz İp Numarası
        /// </summary>
        private readonly string _cihazIp;

        /// <summary>
        /// Son yapılan işlemin sonucu burada duruyor
        /// </summary>
        private Result _result = new Result();

        /// <summary>
        /// Cihaz Eşlemesi
        /// </summary>
        /// <param name="cihazSeriNo">Cihaz Numarası</param>
        /// <param name="cihazIp">Cihaz İp numarası</param>
        public Sybeno(string cihazSeriNo, string cihazIp)
        {
            // The serial number also goes into the pairing request in Esles, and both values
            // appear in every formatted error text from HataGoster.
            _cihazSeriNo = cihazSeriNo;
            _cihazIp = cihazIp;
            // Room for up to 20 handles; only the first one is kept.
            uint[] interfaceHandleList = new uint[20];
            byte[] interfaceName = new byte[0x40];  // daha geniş bir buffer kullanılıyor farklı cihazlar farklı buyukluksel bilgi donme durumunda olusan taşma hatasından korunmak icin
            // The call returns the number of handles found; with none, _currentInterface keeps its
            // initial 0.
            if (GMPSmartDLL.FP3_GetInterfaceHandleList(interfaceHandleList, (uint)interfaceHandleList.Length) > 0)
            {
                GMPSmartDLL.FP3_GetInterfaceID(interfaceHandleList[0], interfaceName, (uint)interfaceName.Length);
                _currentInterface = interfaceHandleList[0];
            }
        }

        /// <summary>
        /// Cihaza ulaşımı sonucu 0x20 (Cihaz Eşlenmiş.)
        /// </summary>
        /// <returns></returns>
        public Result Ping_Eco()
        {
            // The shared result is cleared first, so a missing interface returns the cleared
            // result rather than the outcome of an earlier call.
            _result.Clear();
            if (_currentInterface <= 0) return _result;
            // Up to six attempts: sayac runs 0 to 5 and the loop stops at the first GMP_OK. Each
            // attempt has a timeout argument of 10000, so an unreachable device costs six full
            // timeouts.
            int sayac = 0;
            ST_ECHO echoData;
            uint status;
            do
            {
                echoData = new ST_ECHO();
                status = Json_GMPSmartDLL.FP3_Echo(_currentInterface, ref echoData, 10000);
                if (status == (int) RETURN_CODE.GMP_OK) break;
                sayac++;
            } while (sayac < 6);

            // After the loop, status holds the code from the last attempt, and that code goes into
            // the error text.
            if (status != (int) RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Cihaza ulaşılamıyor <br> Çihaz bağlatısını <color=#ff0000>KONTROL<color> ediniz{FP3_Echo}");
                _result.Onay = false;
                return _result;
            }

            // The success text is also built by HataGoster, so it carries the same code,
            // description and device lines as an error text.
            _result.Mesaj = HataGoster(status, "Cihaz şu anda ulaşılabiliyor{FP3_Echo}");
            _result.Onay = true;
            return _result;
        }

        /// <summary>
        /// Kasa bağlantısı
        /// </summary>
        /// <param name="acikFisVarsaKapat"></param>
        public Result Esles(bool acikFisVarsaKapat = false)
        {
            // Pairing starts with the reachability check. On failure the ping result is returned
            // and Eslesti keeps its previous value.
            _result = Ping_Eco();
            if (!_result.Onay) return _result;

            // The request carries fixed external-device fields plus the register's serial number
            // from the constructor.
            ST_GMP_PAIR input = new ST_GMP_PAIR
            {
                szExternalDeviceBrand = "SYBENO",
                szExternalDeviceModel = "IWE280",
                szExternalDeviceSerialNumber = "12344567",
                szEcrSerialNumber = _cihazSeriNo,
                szProcOrderNumber = "000001",
            };

            // Date and time go out as six digits without separators, taken from positions 0, 3 and
            // 6 of the formatted strings. At 14:07:09 on 05.03.24 the date becomes "050324" and
            // the time "140709".
            string procTime = DateTime.Now.ToString("HH:mm:ss");
            string procDate = DateTime.Now.ToString("dd.MM.yy");
            input.szProcDate = procDate.Substring(0, 2) + procDate.Substring(3, 2) + procDate.Substring(6, 2);
            input.szProcTime = procTime.Substring(0, 2) + procTime.Substring(3, 2) + procTime.Substring(6, 2);
            ST_GMP_PAIR_RESP output = new ST_GMP_PAIR_RESP();
            // If the pairing start fails, Eslesti is set false and the method returns at once.
            uint status = Json_GMPSmartDLL.FP3_StartPairingInit(_currentInterface, ref input, ref output, 60000);
            if (status != (int)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Eşleşme yapılamadı{FP3_StartPairingInit}");
                _result.Onay = false;
                Eslesti = false;
                return _result;
            }

            Thread.Sleep(100);
            byte[] wifi_status = new byte[1];
            short length = 0;
            // Reads one byte of TLV tag 0xDFEE69 after pairing. A failed read marks pairing as
            // failed; a successful one marks it done.
            status = GMPSmartDLL.FP3_GetTlvData(_currentInterface, 0xDFEE69, wifi_status, (short)wifi_status.Length, ref length);
            if (status == (int)RETURN_CODE.GMP_OK)
            {
                // A value of 1 only raises a flight-mode warning box; pairing is still marked
                // successful.
                if (wifi_status[0] == 1)
                {
                    MessageBox.Show("Uçuş modu açık lütfen kapatınız");
                }
                Eslesti = true;
                _result.Mesaj = "Eşleşti";
                _result.Onay = true;
            }
            else
            {
                _result.Mesaj = HataGoster(status, "Eşleşme yapılamadı{FP3_GetTlvData}");
                _result.Onay = false;
                Eslesti = false;
            }

            // Without acikFisVarsaKapat the method ends here. With it, the probe below runs even
            // when the status read failed, and its outcome replaces the result.
            if (!acikFisVarsaKapat) return _result;

            // A 24-byte unique id with every byte set to 0xFF.
            byte[] uniqueId = new byte[24];
            for (int i = 0; i < uniqueId.Length; i++)
                uniqueId[i] = 0xFF;

            // The reference the device returns is written straight into ReferansNumarasi.
            status = GMPSmartDLL.FP3_Start(_currentInterface, ref ReferansNumarasi, 0, uniqueId, uniqueId.Length, null, 0, null, 0, 60000);
            switch (status)
            {
                // An existing open ticket is closed through FisiKapat with the default 0, which
                // means the reference just written. The result is then set to success whatever the
                // close returned.
                case (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST:
                    _result = FisiKapat();
                    _result.Mesaj = "Eşleşti";
                    _result.Onay = true;
                    break;
                case (uint) RETURN_CODE.GMP_OK:
                    _result.Mesaj = "Eşleşti";
                    _result.Onay = true;
                    break;
                // Any other code keeps Onay true but puts the HataGoster text for that code in
                // Mesaj.
                default:
                    _result.Mesaj = HataGoster(status, "");
                    _result.Onay = true;
                    break;
            }
            return _result;
        }

        /// <summary>
        /// Eşleşme kontrolü
        /// </summary>
        /// <returns></returns>
        private bool EslesmeKontrol()
        {
            // Pairs lazily, with acikFisVarsaKapat false. Esles leaves its message in _result,
            // which callers either overwrite or return as it is.
            if (!Eslesti)
                Esles();
            return Eslesti;
        }

        /// <summary>
        /// Fiş içeriğini listeye yenileme
        /// </summary>
        private void YenibachList()
        {
            // Empties the pending list. This runs when a receipt or invoice starts, after a batch
            // is accepted, and at the start of FisBitir and FisBitirNakit, so lines still pending
            // at that point are dropped unless BachYaz ran first.
            _bachList = null;
            _bachList = new ArrayList();
        }

        /// <summary>
        /// Yeni Tiket nesnesi oluşturma
        /// </summary>
        private void Yenim_stTicket()
        {
            // Fresh ticket object for the next device call, so fields from an earlier call are not
            // read back.
            _mStTicket = null;
            _mStTicket = new ST_TICKET();
        }

        /// <summary>
        /// Yazar kasa içerisine satır ekleyecek fiş başlatılıyor.
        /// </summary>
        /// <param name="tip"></param>
        public Result FisBaslat(TTicketType tip = TTicketType.TProcessSale)
        {
            // When pairing fails, Mesaj and Onay replace what Esles wrote into the result.
            if (!EslesmeKontrol())
            {
                _result.Mesaj = "Eşleşme yok";
                _result.Onay = false;
                return _result;
            }

            // A new receipt starts with an empty result, an empty pending list and a new ticket
            // object.
            _result.Clear();
            YenibachList();
            Yenim_stTicket();
            uint status;
            ulong yeniReferans;
            // Keeps calling FP3_Start while the device reports an open ticket. That ticket, whose
            // reference comes back in yeniReferans, is voided and closed, and the start is tried
            // again. Only a failed close ends the loop early, because the void's outcome is
            // overwritten by the close's.
            while (true)
            {
                yeniReferans = 0;
                byte[] altUye = new[] { (byte)'T', (byte)'T', (byte)'T', (byte)'T', (byte)'T', (byte)'T', (byte)'T' };
                // Sends a new 24-byte unique id, _tsmSign and altUye with their lengths, and a
                // timeout argument of 10000.
                status = GMPSmartDLL.FP3_Start(_currentInterface, ref yeniReferans, 0, new byte[24], 24, _tsmSign, _tsmSign?.Length ?? 0, altUye, altUye.Length, 10000);
                if (status == (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST)
                {
                    _result = FisIptal(yeniReferans);
                    _result = FisiKapat(yeniReferans);
                    if (!_result.Onay) return _result;
                    continue;
                }

                if (status != (int)RETURN_CODE.GMP_OK)
                {
                    _result.Mesaj = HataGoster(status, "Fiş başlatılamadı{FP3_Start}");
                    _result.Onay = false;
                    return _result;
                }
                break;
            }

            // The reference is stored only after a start returns GMP_OK.
            ReferansNumarasi = yeniReferans;
            // Here the header comes before the option flags; FaturaBaslat sends its header last.
            status = GMPSmartDLL.FP3_TicketHeader(_currentInterface, ReferansNumarasi, tip, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fiş başlığı basılamadı{FP3_TicketHeader}");
                _result.Onay = false;
                return _result;
            }

            ulong flags = 0;
            // Same option-flag arguments, 7 and 0, as in FaturaBaslat and BitmemisFisVarmi.
            status = GMPSmartDLL.FP3_OptionFlags(_currentInterface, ReferansNumarasi, ref flags, 7, 0, 60000);
            if (status != (uint) RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fiş başlatılamadı{FP3_OptionFlags}");
                _result.Onay = false;
                return _result;
            }

            _result.Mesaj = "Fiş başlatıltı";
            _result.Onay = true;
            return _result;
        }

        /// <summary>
        /// Fatura Tipi
        /// </summary>
        public enum FaturaTipi
        {
            /// <summary>
            /// Fatura
            /// </summary>
            FATURA = 0,
            /// <summary>
            /// E-Fatura
            /// </summary>
            E_FATURA = 1,
            /// <summary>
            /// E-Arşiv
            /// </summary>
            E_ARSIV = 2,
        }

        /// <summary>
        /// Opens an invoice by building the invoice data, then starting the ticket, setting option
        /// flags, attaching the invoice data and printing the invoice header, in that order. tip is
        /// sent as the invoice source byte, so FATURA, E_FATURA and E_ARSIV go out as 0, 1 and 2.
        /// </summary>
        public Result FaturaBaslat(FaturaTipi tip, string faturaNo, string tc, string vergiNo, bool irsaliyelimi = false)
        {
            if (!EslesmeKontrol())
            {
                _result.Mesaj = "Eşleşme yok";
                _result.Onay = false;
                return _result;
            }

            ulong flags = 0;
            // Amount 0, TL currency, and a 25-byte number field that stays zero except where
            // faturaNo is copied in.
            ST_INVIOCE_INFO inCtx = new ST_INVIOCE_INFO
            {
                source = (byte)tip,
                amount = 0,
                currency = (ushort)ECurrency.CURRENCY_TL,
                no = new byte[0x19]
            };
            // Each text is copied as its Encoding.Default bytes into the start of its field and
            // the rest stays zero. A text longer than its field makes Array.Copy throw.
            ConvertAscToBcdArray(faturaNo, ref inCtx.no);
            inCtx.tck_no = new byte[0x0c];
            ConvertAscToBcdArray(tc, ref inCtx.tck_no);
            inCtx.vk_no = new byte[12];
            ConvertAscToBcdArray(vergiNo, ref inCtx.vk_no);
            // The date becomes three bytes: day, month and two-digit year are joined as digits and
            // each pair is read as hex. For 5 March 2024 that gives "050324", then bytes 0x05 0x03
            // 0x24, and after the reverse 0x24 0x03 0x05.
            DateTime dt = DateTime.Now;
            inCtx.date = new byte[3];
            ConvertstringToHexArray(
                dt.Day.ToString().PadLeft(2, '0') +
                dt.Month.ToString().PadLeft(2, '0') +
                dt.Year.ToString().Substring(2, 2).PadLeft(2, '0'),
                ref inCtx.date);
            Array.Reverse(inCtx.date);
            // When irsaliyelimi is true, bit 0 of flag is set.
            if (irsaliyelimi)
            {
                inCtx.flag |= 0x01;
            }

            _result.Clear();
            YenibachList();
            Yenim_stTicket();
            uint status;
            ulong yeniReferans;
            // Same open-ticket retry as FisBaslat, but with a unique id from
            // GetUniqueIdByInterface, no signature or extra data, and a timeout argument of 60000.
            while (true)
            {
                yeniReferans = 0;
                status = GMPSmartDLL.FP3_Start(_currentInterface, ref yeniReferans, 0, GetUniqueIdByInterface(), 24, null, 0, null, 0, 60000);
                if (status == (uint) RETURN_CODE.GMP_OPEN_TICKET_EXIST)
                {
                    _result = FisIptal(yeniReferans);
                    _result = FisiKapat(yeniReferans);
                    if (!_result.Onay) return _result;
                    continue;
                }
                if (status != (uint)RETURN_CODE.GMP_OK)
                {
                    _result.Mesaj = HataGoster(status, "Fatura başlatılamadı{FP3_Start}");
                    _result.Onay = false;
                    return _result;
                }
                break;
            }

            ReferansNumarasi = yeniReferans;
            status = GMPSmartDLL.FP3_OptionFlags(_currentInterface, ReferansNumarasi, ref flags, 7, 0, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fatura başlatılamadı{FP3_OptionFlags}");
                _result.Onay = false;
                return _result;
            }
            // The invoice data goes in after the option flags and before the header. The device's
            // ticket state comes back in _mStTicket.
            status = Json_GMPSmartDLL.FP3_SetInvoice(_currentInterface, ReferansNumarasi, ref inCtx, ref _mStTicket, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fatura başlatılamadı{FP3_SetInvoice}");
                _result.Onay = false;
                return _result;
            }

            status = GMPSmartDLL.FP3_TicketHeader(_currentInterface, ReferansNumarasi, TTicketType.TInvoice, 60000);
            // GMP_TICKET_ALREADY_OPEN from the header call also counts as success.
            switch (status)
            {
                case (uint)RETURN_CODE.GMP_OK:
                case (uint)RETURN_CODE.GMP_TICKET_ALREADY_OPEN:
                    _result.Mesaj = "Fatura başlatıldı";
                    _result.Onay = true;
                    break;
                default:
                    _result.Mesaj = HataGoster(status, "Fatura başlatılamadı{FP3_TicketHeader}");
                    _result.Onay = false;
                    break;
            }
            return _result;
        }

        /// <summary>
        /// Builds one pending record: 4 bytes of command type, 2 bytes of payload length, then the
        /// payload, all stored as an uppercase hex string. Both numbers are written low byte first,
        /// and GetBatchCommand reads them back with the opposite reversal.
        /// </summary>
        private void BachListEkle(string commandName, int commandType, byte[] buffer, int bufferLen)
        {
            byte[] buf = new byte[bufferLen + 6];
            byte[] cmdType = new byte[4];
            int cmdTypeLen = 0;
            // The type's hex is reversed into cmdType, so a type of 5 becomes bytes 05 00 00 00.
            stringToByteArray(commandType.ToString("X2"), cmdType,ref cmdTypeLen);
            Buffer.BlockCopy(cmdType, 0, buf, 0, 4);
            byte[] bufLen = new byte[2];
            int bufLenLen = 0;
            string hex = bufferLen.ToString("X2");
            // An odd digit count gets a leading zero so the hex splits into whole bytes. A
            // 300-byte payload gives "12C", which becomes "012C" and is stored as bytes 0x2C 0x01.
            if (hex.Length % 2 == 1)
                hex = "0" + hex;
            stringToByteArray(hex, bufLen, ref bufLenLen);
            Buffer.BlockCopy(bufLen, 0, buf, 4, 2);
            // The payload starts at offset 6, after the 4-byte type and the 2-byte length.
            Buffer.BlockCopy(buffer, 0, buf, 6, bufferLen);
            _bachList.Add(ByteArrayToString(buf, bufferLen + 6));
        }

        /// <summary>
        /// Tedarik körü liste halinde eklenmek ürzere satır ekler
        /// </summary>
        /// <param name="sira"></param>
        /// <param name="departman"></param>
        /// <param name="fiyat"></param>
        /// <param name="miktar"></param>
        /// <param name="ad"></param>
        /// <param name="barkod"></param>
        /// <param name="tartili"></param>
        /// <param name="indirim"></param>
        /// <param name="kacaBolunur"></param>
        public Result UrunYaz(ushort sira, int departman, uint fiyat, uint miktar, string ad, string barkod = "", byte tartili = 0, int indirim = 0, byte kacaBolunur = 0)
        {
            _result.Clear();
            // The item is a normal sale in TL. departman is 1-based for the caller, so departman 3
            // goes out as deptIndex 2; fiyat, miktar, tartili and kacaBolunur are passed on
            // unchanged.
            ST_ITEM item = new ST_ITEM
            {
                type = (byte) ItemTypes.ITEM_TYPE_NORMAL,
                subType = (byte) ItemSubtypes.ITEM_SUB_TYPE_NORMAL,
                deptIndex = (byte) (departman - 1),
                amount = fiyat,
                currency = (ushort) ECurrency.CURRENCY_TL,
                count = miktar,
                unitType = tartili,
                pluPriceIndex = 0,
                countPrecition = kacaBolunur,
                name = ad,
                barcode = barkod
            };
            // If no receipt was started on this instance, _bachList is null and the add throws.
            // The catch turns any exception into Onay false with the exception's message.
            try
            {
                byte[] buffer = new byte[1024];
                // prepare_ItemSale encodes the line into buffer and returns its length, and that
                // length becomes the record's payload size.
                int iRet = Json_GMPSmartDLL.prepare_ItemSale(buffer, buffer.Length, ref item);
                BachListEkle(nameof(GMPSmartDLL.prepare_SetTaxFree), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, iRet);
                // A line discount is queued as a separate record right after its item, with sira
                // passed as its index.
                if (indirim > 0)
                {
                    iRet = GMPSmartDLL.prepare_Minus(buffer, buffer.Length, indirim, sira);
                    BachListEkle(nameof(GMPSmartDLL.prepare_Minus), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, iRet);
                }
                // At 25 or more pending records the batch is sent at once. Each item adds one or
                // two records, so without discounts the 25th item triggers the send. On failure
                // the records stay queued and the failing result is returned.
                if (_bachList.Count >= 25)
                {
                    _result = BachYaz("");
                    if (_result.Onay)
                        YenibachList();
                    return _result;
                }
                _result.Mesaj = "Ürün eklendi";
                _result.Onay = true;
                return _result;
            }
            catch (Exception ex)
            {
                _result.Mesaj = ex.Message;
                _result.Onay = false;
                return _result;
            }
        }

        /// <summary>
        /// Bekleyen ürünleri yazdırma
        /// </summary>
        /// <param name="sicilNo"></param>
        /// <param name="m"></param>
        public Result BachYaz(string sicilNo, string m = "Ürün")
        {
            // Sends everything queued in one pass. GetBatchCommand packs the records into TLV
            // groups, and each group is then read back and sent. An empty list is not an error and
            // returns Onay true.
            _result.Clear();
            uint status = 0;
            byte[] buffer = new byte[0x4000];
            // Room for 1024 per-subcommand return codes. reti starts at 512 and is passed by ref
            // to the device call.
            ST_MULTIPLE_RETURN_CODE[] multipleReturnCodes = new ST_MULTIPLE_RETURN_CODE[0x400];
            ST_TICKET inCtx = new ST_TICKET();
            uint tag = 0;
            byte[] temp = new byte[0x4000];
            ushort len = 0;
            ushort reti = 512;
            // The packed length is cast to ushort because the offsets below are 16-bit.
            ushort sendBufferLen = (ushort)GetBatchCommand(buffer);
            if (sendBufferLen == 0)
            {
                _result.Mesaj = "Yazılacak " + m + " bulunamadı{sendBufferLen == 0)}";
                _result.Onay = true;
                return _result;
            }
            ushort offset = 0;
            // Walks the packed buffer group by group: the tag, then the high-low length, then the
            // value copied into temp. The walk stops at the end of the buffer or as soon as status
            // is no longer 0.
            while ((offset < sendBufferLen) && (status == 0))
            {
                offset = (ushort)(offset + GMPSmartDLL.gmpReadTLVtag(ref tag, buffer, offset));
                offset = (ushort)(offset + GMPSmartDLL.gmpReadTLVlen_HL(ref len, buffer, offset));
                Buffer.BlockCopy(buffer, offset, temp, 0, len);
                offset = (ushort)(offset + len);
                ushort retCount = 0;
                // Only the two multiple-item-sale tags are sent. The two multiple-command tags set
                // status to 65535, which stops the walk and ends in an error, and any other tag is
                // skipped.
                switch (tag)
                {
                    case (uint) TSetType.CMD_MULTIPLE_ITEM_SALE_TO_OPEN_TICKET_TLV:
                    case (uint) TSetType.CMD_MULTIPLE_ITEM_SALE_TO_OPEN_TICKET_HL_BASED_TLV:
                        status = Json_GMPSmartDLL.FP3_MultipleCommand(_currentInterface, ref ReferansNumarasi, ref multipleReturnCodes, ref reti, temp, len, ref inCtx, 600000);
                        reti = (ushort)(reti + retCount);
                        break;

                    case (uint) TTicketRequestCommandTypes.CMD_MULTIPLE_TLV:
                    case (uint) TTicketRequestCommandTypes.CMD_TICKET_MULTIPLE_HL_BASED_TLV:
                        status = 65535;
                        reti = (ushort)(reti + retCount);
                        break;
                }
            }
            if (status == 0)
            {
                // After a successful send, the first return code with a nonzero subcommand index,
                // a nonzero subcommand and a nonzero retcode fails the whole batch with that
                // code's text. Entries that are null, or that have a zero index or subcommand, are
                // ignored.
                for (ushort i = 0; i < reti; i = (ushort)(i + 1))
                {
                    byte[] mesajBuffer = new byte[0x100];
                    if ((multipleReturnCodes[i] != null) && ((multipleReturnCodes[i].indexOfSubCommand != 0) && (multipleReturnCodes[i].subCommand != 0)))
                    {
                        GMPSmartDLL.GetErrorMessage(multipleReturnCodes[i].retcode, mesajBuffer);
                        if (multipleReturnCodes[i].retcode != 0)
                        {
                            _result.Mesaj = HataGoster(multipleReturnCodes[i].retcode, "");
                            _result.Onay = false;
                            return _result;
                        }
                    }
                }
                // The pending list is emptied only after the whole batch was accepted, so failed
                // lines are kept for another try.
                YenibachList();
                _result.Mesaj = "Toplu " + m + " yazdırıldı";
                _result.Onay = true;
                return _result;
            }
            // A send or tag failure leaves the pending list as it is.
            _result.Mesaj = HataGoster(status, "");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Liste içeriğini alıyoyur
        /// </summary>
        /// <param name="sendBuffer"></param>
        /// <returns></returns>
        private int GetBatchCommand(byte[] sendBuffer)
        {
            // Packs the pending records into TLV groups in sendBuffer. Consecutive records with
            // the same command type have their payloads joined. The joined bytes are written with
            // gmpSetTLV_HL whenever the type changes and once more after the loop. Returns the
            // total number of bytes written.
            uint opCode = 0;
            int sendBufferLen = 0;
            byte[] tempCommand = new byte[16384];
            ushort tempCommandIndex = 0;
            foreach (string batchCommand in _bachList)
            {
                byte[] tempBuffer = new byte[1024];
                int tempBufferLen = 0;
                ushort tempLen = 0;

                // This parse reverses the whole record, so the type and length, which were written
                // low byte first, now sit at the end of tempBuffer high byte first.
                stringToByteArray(batchCommand, tempBuffer, ref tempBufferLen);
                if (tempBufferLen != 0)
                {
                    string opCodeStr = string.Empty;

                    // The last 4 bytes give the command type. For a record starting 05 00 00 00
                    // they read "00000005", which is 5.
                    for (int i = tempBufferLen - 4; i < tempBufferLen; i++)
                        opCodeStr += tempBuffer[i].ToString("X2");

                    uint opCodeOfTempCommand = uint.Parse(opCodeStr, System.Globalization.NumberStyles.HexNumber);

                    string tempLenStr = string.Empty;

                    // The two bytes before them give the payload length. A record with 2C 01 at
                    // offsets 4 and 5 reads "012C", which is 300.
                    for (int i = tempBufferLen - 6; i < tempBufferLen - 4; i++)
                        tempLenStr += tempBuffer[i].ToString("X2");

                    tempLen = ushort.Parse(tempLenStr, System.Globalization.NumberStyles.HexNumber);

                    // The first record sets the type of the first group.
                    if (opCode == 0)
                    {
                        opCode = opCodeOfTempCommand;
                    }

                    // A new type closes the current group: its joined payloads are written into
                    // sendBuffer under the old type before the new group starts.
                    if (opCode != opCodeOfTempCommand)
                    {
                        sendBufferLen = sendBufferLen + GMPSmartDLL.gmpSetTLV_HL(sendBuffer, sendBufferLen, opCode, tempCommand, tempCommandIndex);
                        tempCommandIndex = 0;
                        opCode = opCodeOfTempCommand;
                    }

                    // The record is parsed again in stored order so the payload can be copied from
                    // offset 6.
                    stringToByteArray_Rev(batchCommand, tempBuffer, ref tempBufferLen);
                    Buffer.BlockCopy(tempBuffer, 6, tempCommand, tempCommandIndex, tempLen);
                    tempCommandIndex = (ushort)(tempCommandIndex + tempLen);
                }
            }

            // The last group is written only if it holds any bytes, so an empty list returns 0.
            if (tempCommandIndex != 0)
            {
                sendBufferLen = sendBufferLen + GMPSmartDLL.gmpSetTLV_HL(sendBuffer, sendBufferLen, opCode, tempCommand, tempCommandIndex);
            }
            return sendBufferLen;
        }

        /// <summary>
        /// Fiş ara toplam  indirim
        /// </summary>
        /// <param name="indirim"></param>
        public Result AltIndirim(int indirim)
        {
            // Sends a subtotal discount straight to the device, not through the pending list, with
            // the label "İndirim" and the fixed argument 65535.
            _result.Clear();
            Yenim_stTicket();
            uint status = Json_GMPSmartDLL.FP3_Minus(_currentInterface, ReferansNumarasi, indirim, "İndirim", ref _mStTicket, 65535, 60000);
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = "İndirim yapıldı";
                _result.Onay = true;
                return _result;
            }
            _result.Mesaj = HataGoster(status, "");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Pays with one request of type tip, subtype 0 and amount tutar in TL. Only
        /// PAYMENT_ACIK_HESAP gets a payment name.
        /// </summary>
        public Result OdemeNakitDiger(uint tutar, EPaymentTypes tip)
        {
            _result.Clear();
            Yenim_stTicket();
            ST_PAYMENT_REQUEST[] paymentRequest = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < paymentRequest.Length; i++)
            {
                paymentRequest[i] = new ST_PAYMENT_REQUEST();
            }
            paymentRequest[0].typeOfPayment = (uint)tip;
            paymentRequest[0].subtypeOfPayment = 0;
            paymentRequest[0].payAmount = tutar;
            paymentRequest[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;
            if (tip == EPaymentTypes.PAYMENT_ACIK_HESAP)
                paymentRequest[0].paymentName = "SYBENO";

            // Ödeme yapılıyor
            uint status = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentRequest[0], ref _mStTicket, int.MaxValue);
            // On success, the Z and receipt numbers come from the ticket state the payment
            // returned.
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                ZNo = _mStTicket.ZNo;
                FNo = _mStTicket.FNo;
                _result.Mesaj = "Ödeme alındı";
                _result.Onay = true;
                return _result;
            }
            // The payment type is appended after the closing brace, so it appears on its own line
            // after the call name, inside the red text.
            _result.Mesaj = HataGoster(status, "Ödeme alınamadı{FP3_Payment}" + tip);
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Card payment through the device's bank application. The application list is read first,
        /// and the payment fails when no application is installed.
        /// </summary>
        public Result OdemeBanka(uint tutar, ushort bankaId = 0, int taksitSayisi = 0)
        {
            _result.Clear();
            uint status;

            byte maxCount = 0;
            byte applicationCount = 0;
            ST_PAYMENT_APPLICATION_INFO[] payApplInfo = new ST_PAYMENT_APPLICATION_INFO[24];
            // Reads up to 24 payment applications; only the count is checked.
            status = Json_GMPSmartDLL.FP3_GetPaymentApplicationInfo(_currentInterface, ref maxCount, ref applicationCount, ref payApplInfo, 24);

            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "");
                _result.Onay = false;
                return _result;
            }
            if (applicationCount == 0)
            {
                _result.Mesaj = "Banka Ödeme uygulaması bulunamadı";
                _result.Onay = false;
                return _result;
            }

            int bankSale;
            // taksitSayisi 0 gives subtype 1. Any other value gives subtype 2 with that
            // installment count, so taksitSayisi 3 sends subtype 2 and 3 installments.
            switch (taksitSayisi)
            {
                case 0:
                    bankSale = 1;
                    break;
                default:
                    bankSale = 2;
                    break;
            }
            int numberOfInstallment = taksitSayisi;
            int payAmountBonus = 0;

            ST_PAYMENT_REQUEST[] paymentRequest = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < paymentRequest.Length; i++)
            {
                paymentRequest[i] = new ST_PAYMENT_REQUEST();
            }
            paymentRequest[0].subtypeOfPayment = (uint)(bankSale); // Normal Satış = 0x01, Vade Farklı = 0x02
            paymentRequest[0].typeOfPayment = (uint)EPaymentTypes.PAYMENT_BANKA_KREDI_VE_DIGER_KARTLAR;
            paymentRequest[0].payAmount = tutar;
            paymentRequest[0].payAmountBonus = (uint)payAmountBonus;
            paymentRequest[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;
            paymentRequest[0].bankBkmId = bankaId;
            paymentRequest[0].numberOfinstallments = (ushort)numberOfInstallment;
            paymentRequest[0].transactionFlag = 0;
            // The raw data is a fixed text, sent with its Encoding.Default byte count.
            paymentRequest[0].rawData = Encoding.Default.GetBytes("RawData from external application for the payment application");
            paymentRequest[0].rawDataLen = (ushort)paymentRequest[0].rawData.Length;
            // Any exception from the payment call returns Onay false with the fixed text "1803" in
            // Mesaj.
            try
            {
                status = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentRequest[0], ref _mStTicket, int.MaxValue);
            }
            catch (Exception)
            {
                _result.Mesaj = "1803";
                _result.Onay = false;
                return _result;
            }
            // Unlike OdemeNakitDiger, a bank payment does not copy ZNo and FNo.
            switch (status)
            {
                case (uint)RETURN_CODE.GMP_OK:
                    _result.Mesaj = "Banka ödemesi alındı";
                    _result.Onay = true;
                    return _result;
                // A cancelled card read asks the user what to do. Yes retries once with the same
                // request; No falls through to the failure text below.
                case (uint)RETURN_CODE.GMP_CARD_READING_CANCELLED:
                    if (MessageBox.Show("Ödeme başarısız tekrar denemek ister misiniz ?", "Erp12", MessageBoxButtons.YesNo) == DialogResult.Yes)
                    {
                        status = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentRequest[0], ref _mStTicket, int.MaxValue);
                        if (status == (uint)RETURN_CODE.GMP_OK)
                        {
                            _result.Mesaj = "Banka ödemesi alındı";
                            _result.Onay = true;
                            return _result;
                        }
                        _result.Mesaj = HataGoster(status, "Banka ödemesi alınamadı{FP3_Payment}");
                        _result.Onay = false;
                        return _result;
                    }
                    break;
            }
            _result.Mesaj = HataGoster(status, "Banka ödemesi alınamadı{FP3_Payment}");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Meal-card payment through a value-added application. The application list must hold at
        /// least one entry, and yemekCekiId is sent in the bankBkmId field.
        /// </summary>
        public Result OdemeYemekCeki(uint tutar, ushort yemekCekiId = 0)
        {
            _result.Clear();

            byte maxCount = 24;
            byte applicationCount = 0;
            ST_PAYMENT_APPLICATION_INFO[] vasApplInfo = new ST_PAYMENT_APPLICATION_INFO[24];
            // Every slot is created before the application list is read into the array.
            for (int i = 0; i < vasApplInfo.Length; i++)
            {
                vasApplInfo[i] = new ST_PAYMENT_APPLICATION_INFO();
            }

            uint status = Json_GMPSmartDLL.FP3_GetVasApplicationInfo(_currentInterface, ref maxCount, ref applicationCount, ref vasApplInfo, 8);

            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "");
                _result.Onay = false;
                return _result;
            }
            if (applicationCount == 0)
            {
                _result.Mesaj = "ÖKC Üzerinde Ödeme Uygulanaması Bulunamadı";
                _result.Onay = false;
                return _result;
            }

            ST_PAYMENT_REQUEST[] paymentRequest = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < paymentRequest.Length; i++)
            {
                paymentRequest[i] = new ST_PAYMENT_REQUEST();
            }

            paymentRequest[0].typeOfPayment = (uint)EPaymentTypes.PAYMENT_YEMEK_KARTI;
            paymentRequest[0].subtypeOfPayment = 0;
            paymentRequest[0].payAmount = tutar;
            paymentRequest[0].payAmountCurrencyCode = (ushort)ECurrency.CURRENCY_TL;
            paymentRequest[0].bankBkmId = yemekCekiId;
            paymentRequest[0].numberOfinstallments = 0;

            // One request of meal-card type with subtype 0 and no installments; ZNo and FNo are
            // not updated.
            status = Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, ref paymentRequest[0], ref _mStTicket, int.MaxValue);

            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = "Yemek çeki ödemesi alındı";
                _result.Onay = true;
                return _result;
            }
            _result.Mesaj = HataGoster(status, "Yemek çeki ödemesi alınamadı\n");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Finishes the receipt through one batch, then reads the ticket back to report the Z
        /// number, receipt number and payments. The pending list is emptied first, so item lines
        /// not yet sent must go out through BachYaz before this call.
        /// </summary>
        public Result FisBitir(string ekMesaj = "", string cagriNo = "")
        {
            _result.Clear();
            Yenim_stTicket();
            YenibachList();
            byte[] buffer = new byte[1024];
            // Totals and payments are queued first; FisBitir_ adds the remaining steps and sends
            // the batch.
            int buffer_size = GMPSmartDLL.prepare_PrintTotalsAndPayments(buffer, buffer.Length);
            BachListEkle(nameof(GMPSmartDLL.prepare_PrintTotalsAndPayments), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, buffer_size);
            _result = FisBitir_(ekMesaj, cagriNo);
            if (!_result.Onay) return _result;

            // If the ticket cannot be read, the result keeps Onay true from the batch and returns
            // with an empty Odemeler.
            uint status = Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, ReferansNumarasi, ref _mStTicket, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Odemeler = "";
                return _result;
            }

            ZNo = _mStTicket.ZNo;
            FNo = _mStTicket.FNo;
            string odemeler = "";
            // Payments are read in order until the first null slot. Each adds one OdemeDonus
            // record, with an empty bank id for payments that have no bank data.
            if (_mStTicket != null && _mStTicket.stPayment != null)
            {
                foreach (ST_PAYMENT item in _mStTicket.stPayment)
                {
                    if (item == null)
                        break;
                    string bankaId = "";
                    if (item.stBankPayment != null)
                    {
                        bankaId = item.stBankPayment.bankBkmId.ToString();
                    }
                    odemeler += string.Format(OdemeDonus, item.typeOfPayment.ToString(), item.payAmount.ToString(),
                        bankaId);
                }
            }
            _result.Odemeler = odemeler;
            return _result;
        }
        /// <summary>
        /// Same closing batch as FisBitir, but without reading the ticket back. Odemeler is built
        /// from the caller's tutar as type 1, so tutar "2500" gives "1,2500," with no closing
        /// semicolon.
        /// </summary>
        public Result FisBitirNakit(string ekMesaj = "", string cagriNo = "", string tutar = "")
        {
            _result.Clear();
            Yenim_stTicket();
            YenibachList();

            byte[] buffer = new byte[1024];
            int buffer_size = GMPSmartDLL.prepare_PrintTotalsAndPayments(buffer, buffer.Length);
            BachListEkle(nameof(GMPSmartDLL.prepare_PrintTotalsAndPayments), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, buffer_size);
            _result = FisBitir_(ekMesaj, cagriNo);
            if (_result.Onay)
                _result.Odemeler = "1," + tutar + ",";
            return _result;
        }

        /// <summary>
        /// Queues the print-before-MF step, a thank-you message with ekMesaj and cagriNo and no
        /// graphic, and the MF step, after whatever the caller already queued. It then sends all of
        /// it in one batch labelled "Fiş sonu".
        /// </summary>
        private Result FisBitir_(string ekMesaj, string cagriNo)
        {
            byte[] buffer = new byte[1024];
            int buffer_size = GMPSmartDLL.prepare_PrintBeforeMF(buffer, buffer.Length);
            BachListEkle(nameof(GMPSmartDLL.prepare_PrintBeforeMF), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, buffer_size);
            // bach keeps its default of true here, so the message lines are queued into the batch
            // and not printed at once.
            Mesaj("Teşekkür Ederiz", ekMesaj, cagriNo, false);
            buffer = new byte[1024];
            buffer_size = GMPSmartDLL.prepare_PrintMF(buffer, buffer.Length);
            BachListEkle(nameof(GMPSmartDLL.prepare_PrintMF), (int) TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, buffer_size);
            return BachYaz("", "Fiş sonu");
        }

        /// <summary>
        /// Uygulamadan mesaj gösterme
        /// </summary>
        /// <param name="mesaj"></param>
        /// <param name="mesaj2"></param>
        /// <param name="cagriNo"></param>
        /// <param name="grafik"></param>
        /// <param name="bach"></param>
        /// <param name="kapatilmamisFisNumarasi"></param>
        /// <returns></returns>
        public bool Mesaj(string mesaj, string mesaj2 = "", string cagriNo = "", bool grafik = true, bool bach = true, ulong kapatilmamisFisNumarasi = 0)
        {
            // Builds up to three message lines and either queues them or prints them at once on a
            // ticket. The try covers both paths.
            try
            {
                // Slots are counted first: one for mesaj, one for cagriNo, and one when mesaj2 is
                // set or grafik is true. From FisBitir_ with an empty ekMesaj and cagriNo and
                // grafik false, only the thank-you line is counted.
                ushort sayac = 0;
                if (mesaj != "")
                    sayac++;
                if (cagriNo != "")
                    sayac++;

                if (mesaj2 != "" | grafik)
                    sayac++;

                // With nothing to print, it returns false without touching the device or the
                // pending list.
                if (sayac <= 0) return false;

                ST_USER_MESSAGE[] userMessage = new ST_USER_MESSAGE[sayac];

                for (int i = 0; i < userMessage.Length; i++)
                {
                    userMessage[i] = new ST_USER_MESSAGE();
                }
                int index = 0;
                // Lines are filled in order: mesaj, mesaj2, then either the call number or, when
                // there is none and grafik is true, the bitmap path. With mesaj "A", mesaj2 "B"
                // and cagriNo "C", three slots are filled as A, B, C and no bitmap is used.
                if (mesaj != "")
                {
                    // The two text lines share one flag value; the call-number line and the bitmap
                    // line each use their own.
                    userMessage[index].flag = 0x2010;
                    userMessage[index].message = mesaj;
                    // len is the character count cast to byte.
                    userMessage[index].len = (byte)mesaj.Length;
                    index++;
                }

                if (mesaj2 != "")
                {
                    userMessage[index].flag = 0x2010;
                    userMessage[index].message = mesaj2;
                    userMessage[index].len = (byte)mesaj2.Length;
                    index++;
                }

                if (cagriNo != "")
                {
                    userMessage[index].flag = 0x18;
                    userMessage[index].message = cagriNo;
                    userMessage[index].len = (byte)cagriNo.Length;
                }
                else
                {
                    if (grafik)
                    {
                        userMessage[index].flag = 0x410;
                        userMessage[index].message = @"/Bitmap/INGEW.bmp";
                        userMessage[index].len = (byte)@"/Bitmap/INGEW.bmp".Length;
                    }
                }

                // Queued lines are printed when the batch goes out. Otherwise they are printed at
                // once on kapatilmamisFisNumarasi when it is above 0, or else on ReferansNumarasi,
                // and only GMP_OK returns true.
                if (bach)
                {
                    byte[] buffer = new byte[1024];
                    int buffer_size = Json_GMPSmartDLL.prepare_PrintUserMessage(buffer, buffer.Length, ref userMessage, sayac);
                    BachListEkle(nameof(GMPSmartDLL.prepare_PrintUserMessage), (int)TTicketResponseCommandTypes.CMD_ATTRIBUTES_TLV, buffer, buffer_size);
                }
                else
                {
                    _mStTicket = new ST_TICKET();
                    return Json_GMPSmartDLL.FP3_PrintUserMessage(_currentInterface, kapatilmamisFisNumarasi > 0 ? kapatilmamisFisNumarasi : ReferansNumarasi, ref userMessage, sayac, ref _mStTicket, 60000) == (uint)RETURN_CODE.GMP_OK;
                }
                return true;
            }
            catch (Exception)
            {
                // Any exception, including one from the device call, returns false.
                return false;
            }
        }

        /// <summary>
        /// Açık Fişin İptalı
        /// 0 ya da boş girilirse son açtığı fiş iptal edilir.
        /// </summary>
        /// <param name="kapaTilacakFis"></param>
        public Result FisIptal(ulong kapaTilacakFis = 0)
        {
            // Voids every line of a ticket. ReferansNumarasi stays as it is; only FisiKapat resets
            // it.
            _result.Clear();
            Yenim_stTicket();
            if (kapaTilacakFis == 0)
            {
                kapaTilacakFis = ReferansNumarasi;
            }
            uint status = Json_GMPSmartDLL.FP3_VoidAll(_currentInterface, kapaTilacakFis, ref _mStTicket, 60000);
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = "Fiş iptal edildi";
                _result.Onay = true;
                return _result;
            }
            // A ticket that already has a payment gets its own error text.
            _result.Mesaj = HataGoster(status,
                status == (uint)RETURN_CODE.GMP_OPEN_TICKET_PAYMENT_FOUND
                    ? "Ödeme yapılmış fiş iptal edilemez{FP3_VoidAll}"
                    : "Fiş iptal edilemedi{FP3_VoidAll}");
            _result.Onay = false;
            return _result;
        }
        /// <summary>
        /// Ödemeyi iptal eder indexi 0 verirseniz en sonki ödemeyi iptal eder.
        /// </summary>
        /// <param name="index"></param>
        public Result OdemeIptal(ushort index=0)
        {
            _result.Clear();
            Yenim_stTicket();
            // Voids a payment on the current ticket, passing index as given, with a timeout
            // argument of 600000.
            uint status = Json_GMPSmartDLL.FP3_VoidPayment(_currentInterface, ReferansNumarasi, index, ref _mStTicket, 600000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Ödeme iptal edilemedi{FP3_VoidPayment}");
                _result.Onay = false;
                return _result;
            }
            _result.Mesaj = "Ödeme iptal edildi";
            _result.Onay = true;
            return _result;
        }

        /// <summary>
        /// Açık fiş kapatma
        /// 0 ya da boş girilirse son açtığı fiş kapatılır.
        /// </summary>
        /// <param name="kapaTilacakFis"></param>
        public Result FisiKapat(ulong kapaTilacakFis = 0)
        {
            // Closes a ticket by reference, with 0 meaning the current one. _result is not cleared
            // here, so fields this method does not set keep their earlier values.
            if (kapaTilacakFis == 0)
            {
                kapaTilacakFis = ReferansNumarasi;
            }
            uint status = GMPSmartDLL.FP3_Close(_currentInterface, kapaTilacakFis, 60000);
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                // Any successful close resets ReferansNumarasi, including when a different
                // reference was closed.
                ReferansNumarasi = 0;
                _result.Mesaj = "Açık fiş kapatıldı";
                _result.Onay = true;
                return _result;
            }
            _result.Mesaj = HataGoster(status, "Açık fiş kapatılamadı{FP3_Close}");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Copies the Encoding.Default bytes of str into the start of arr, using str.Length as the
        /// count; a count larger than arr makes Array.Copy throw.
        /// </summary>
        private void ConvertAscToBcdArray(string str, ref byte[] arr)
        {
            Array.Copy(Encoding.Default.GetBytes(str), 0, arr, 0, str.Length);
        }

        /// <summary>
        /// Reads s as hex pairs into bytes in order, so "000000088000" gives 00 00 00 08 80 00. An
        /// odd last character is dropped, and outByteArr must hold at least s.Length / 2 bytes.
        /// </summary>
        private static void ConvertstringToHexArray(string s, ref byte[] outByteArr)
        {
            byte[] arr = new byte[s.Length / 2];
            for (int i = 0; i < arr.Length; i++)
            {
                string substr = s.Substring(i * 2, 2);
                arr[i] = Convert.ToByte(substr, 16);
            }
            Array.Copy(arr, 0, outByteArr, 0, arr.Length);
        }

        /// <summary>
        /// Returns a new 24-byte array on each call without consulting the interface.
        /// </summary>
        private byte[] GetUniqueIdByInterface()
        {
            return new byte[24];
        }

        /// <summary>
        /// Formats a device status code as rich text. The caller's text appears in large red bold
        /// and the part between braces as a small white line. Then come the code in hex, the
        /// device's own description, and the device serial and IP.
        /// </summary>
        private string HataGoster(uint hataKodu, string mesaj)
        {
            switch (hataKodu)
            {
                // Codes 32 and 61447 return just the number as text, without the formatted block.
                case 32:
                    return "32";
                case 61447:
                    return "61447";
            }
            byte[] buffer = new byte[0x100];
            // The device's description for the code is read into 256 bytes, then decoded by
            // GMP_Tools.SetEncoding, trimmed and lowercased.
            GMPSmartDLL.GetErrorMessage(hataKodu, buffer);

            var cihazSeri = "<size=8>Cihaz seri no :" + _cihazSeriNo + " <br> Cihaz ip: " + _cihazIp + "</size>";
            // The code is shown in hex, padded to four digits, so 26 gives "001A".
            string hataOzeti = "<size=8>Hata kodu     : 0x" + hataKodu.ToString("X2").PadLeft(4, '0') + "<br>Hata açıklama : " + GMP_Tools.SetEncoding(buffer).Trim().ToLower() + "</size>";
            // "Fiş başlatılamadı{FP3_Start}" becomes the red heading, a line break, "FP3_Start" in
            // small white text, and a closing line break.
            var msj = ("<size=12><b><color=#ff0000>" + mesaj.Replace("{", "<br><size=8><color=#ffffff>").Replace("}",
                           "</color></size><br>") +
                       "</color></b></size>");

            return msj + "<br><br><br>" + hataOzeti + cihazSeri;
        }

        /// <summary>
        /// Parses hex pairs and stores the bytes in reverse order, so "012C" gives 2C 01.
        /// outByteArrLen receives the byte count, and outByteArr must be at least that long.
        /// </summary>
        private void stringToByteArray(string s, byte[] outByteArr, ref int outByteArrLen)
        {
            byte[] arr = new byte[s.Length / 2];
            for (int i = 0; i < arr.Length; i++)
            {
                string substr = s.Substring(i * 2, 2);
                arr[arr.Length - 1 - i] = Convert.ToByte(substr, 16);
            }
            outByteArrLen = arr.Length;
            Array.Copy(arr, 0, outByteArr, 0, arr.Length);
        }

        /// <summary>
        /// Uppercase two-digit hex of the first bufferLen bytes, so bytes 2C 01 give "2C01".
        /// </summary>
        private string ByteArrayToString(byte[] buffer, int bufferLen)
        {
            string displayString = string.Empty;
            for (int i = 0; i < bufferLen; i++)
                displayString += buffer[i].ToString("X2");
            return displayString;
        }

        /// <summary>
        /// Same parse as stringToByteArray but keeps the bytes in string order, so it recovers a
        /// record exactly as BachListEkle built it.
        /// </summary>
        private void stringToByteArray_Rev(string s, byte[] outByteArr, ref int outByteArrLen)
        {
            byte[] arr = new byte[s.Length / 2];
            for (int i = 0; i < arr.Length; i++)
            {
                string substr = s.Substring(i * 2, 2);
                arr[i] = Convert.ToByte(substr, 16);
            }
            outByteArrLen = arr.Length;
            Array.Copy(arr, 0, outByteArr, 0, arr.Length);
        }

        /// <summary>
        /// Checks an unfinished ticket against the expected total pFisTutari, then either finishes
        /// it, voids and closes it, or leaves it open. The option flags are set first; then the
        /// ticket is read and its payments are listed.
        /// </summary>
        public Result BitmemisFisVarmi(ulong kapatilmamisFisNumarasi, uint pFisTutari)
        {
            Yenim_stTicket();
            ulong flags = 0;
            uint status = GMPSmartDLL.FP3_OptionFlags(_currentInterface, kapatilmamisFisNumarasi, ref flags, 7, 0, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fiş kontrol edilemedi{FP3_OptionFlags}");
                _result.Onay = false;
                _result.Odemeler = "";
                return _result;
            }
            status = Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, kapatilmamisFisNumarasi, ref _mStTicket, 60000);
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                ZNo = _mStTicket.ZNo;
                FNo = _mStTicket.FNo;
                string odemeler = "";
                uint totalReceiptPayment = _mStTicket.TotalReceiptPayment;
                uint totalReceiptAmount = _mStTicket.TotalReceiptAmount;
                bool bankaPosVarMi = false;
                if (_mStTicket != null && _mStTicket.stPayment != null)
                {
                    foreach (ST_PAYMENT item in _mStTicket.stPayment)
                    {
                        if (item == null)
                            break;
                        // Unlike FisBitir, a payment without bank data is listed with bank id 0. A
                        // payment with a bank id above 0 marks the ticket as having a bank
                        // payment.
                        ushort bankaKartId = 0;
                        if (item.stBankPayment != null)
                        {
                            bankaKartId = item.stBankPayment.bankBkmId;
                            if (bankaKartId > 0)
                            {
                                bankaPosVarMi = true;
                            }
                        }
                        odemeler += string.Format(OdemeDonus, item.typeOfPayment.ToString(), item.payAmount.ToString(), bankaKartId);
                    }
                }

                // Checked first: the device total must equal the caller's expected amount and be
                // fully paid. Only then is printing finished, and Mesaj "0" is returned with the
                // payment list when it completes. A total that is fully paid but differs from the expected amount
                // falls through to the checks below.
                if (totalReceiptAmount == pFisTutari && pFisTutari == totalReceiptPayment) //ödeme var ve ödediği paymin tamamına denk ise 
                {
                    // Finishing counts only when stage 3 is reached. Expected, amount and payment
                    // all 0 also enter this branch, but the helper returns 0 for a zero total, so
                    // the result is the "-1|" failure.
                    int asama = BitmemisFisVarsaTamamlamaya_calis(kapatilmamisFisNumarasi, _mStTicket);
                    if (asama != 3)
                    {
                        _result.Onay = false;
                        _result.Mesaj = "-1|Fiş tamamlanamadı";
                        _result.Odemeler = odemeler;
                        return _result;
                    }

                    _result.Onay = true;
                    _result.Mesaj = "0";
                    _result.Odemeler = odemeler;

                    return _result;
                }

                // Nothing paid, for example an amount of 1000 with payment 0. The ticket is voided
                // and closed whatever those calls return, and Onay is false with a fixed code
                // text.
                if (totalReceiptPayment == 0)  //fiş boş ise 
                {
                    _result = FisIptal(kapatilmamisFisNumarasi);
                    FisiKapat(kapatilmamisFisNumarasi);
                    _result.Onay = false;
                    _result.Mesaj = "FişVarTahsilatYok";
                    _result.Odemeler = "";
                    return _result;
                }

                // Paid, but not matching the expected amount and with no bank payment, for example
                // an amount of 1000 with 600 paid in cash. Such a ticket is voided and then
                // closed.
                if (!bankaPosVarMi)  //fiş boş değil ama banka tahsilatı yok.
                {
                    // A void or close that fails is returned with its own message.
                    _result = FisIptal(kapatilmamisFisNumarasi);
                    if (_result.Onay)
                    {
                        _result = FisiKapat(kapatilmamisFisNumarasi);
                    }
                    if (_result.Onay)
                    {
                        _result.Onay = false;
                        _result.Mesaj = "FişFarklıBankaTahsilatiYok";
                    }
                    _result.Odemeler = "";
                    return _result;
                }

                // A bank payment blocks voiding: the ticket is left open and the payment list is
                // returned with Onay false.
                _result.Onay = false;
                _result.Mesaj = "-1|BankaTahsilatı vardı işlem yapılamadı";
                _result.Odemeler = odemeler;

                return _result;
            }
            _result.Mesaj = HataGoster(status, "Fiş kontrol edilemedi{FP3_GetTicket}");
            _result.Onay = false;
            _result.Odemeler = "";
            return _result;
        }

        /// <summary>
        /// Bitmemiş Fiş Varsa yapılan ödemiş fişleri tamamlamaya çalışır
        /// </summary>
        /// <param name="kapatilmamisFisNumarasi"></param>
        /// <param name="mStTicket"></param>
        /// <returns></returns>
        public int BitmemisFisVarsaTamamlamaya_calis(ulong kapatilmamisFisNumarasi, ST_TICKET mStTicket)
        {
            // Tries to finish a fully paid ticket by sending totals and payments, before-MF, then
            // MF, in order. Each step the device accepts (GMP_OK or GMP_OPEN_TICKET_EXIST) raises
            // the stage to 1, 2 or 3. All three steps run even if an earlier one fails, so 3 means
            // the MF step was accepted. The stage stays 0 when the ticket is null, has a zero
            // amount or payment, or the two totals differ.
            int sonuc = 0;
            try
            {
                if (mStTicket != null && mStTicket.TotalReceiptAmount > 0 && mStTicket.TotalReceiptPayment > 0 && mStTicket.TotalReceiptAmount == mStTicket.TotalReceiptPayment)
                {
                    uint status = GMPSmartDLL.FP3_PrintTotalsAndPayments(_currentInterface, kapatilmamisFisNumarasi, 60000);
                    if (status == (uint)RETURN_CODE.GMP_OK || status == (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST)
                    {
                        sonuc = 1;
                    }

                    status = GMPSmartDLL.FP3_PrintBeforeMF(_currentInterface, kapatilmamisFisNumarasi, 60000);
                    if (status == (uint)RETURN_CODE.GMP_OK || status == (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST)
                    {
                        sonuc = 2;
                    }

                    // The thank-you message, with the reference as its second line, is printed at
                    // once on that ticket only when the before-MF step returned exactly GMP_OK.
                    if (status == (uint)RETURN_CODE.GMP_OK)
                    {
                        Mesaj("Teşekkür Ederiz", kapatilmamisFisNumarasi.ToString(), "", false, false, kapatilmamisFisNumarasi);
                    }
                    status = GMPSmartDLL.FP3_PrintMF(_currentInterface, kapatilmamisFisNumarasi, 600000);
                    if (status == (uint)RETURN_CODE.GMP_OK || status == (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST)
                    {
                        sonuc = 3;
                    }
                }
            }
            catch (Exception hata)
            {
                // An exception is shown in a message box, and the stage reached so far is
                // returned.
                MessageBox.Show(hata.Message);
            }
            return sonuc;
        }

        /// <summary>
        /// Runs a device function report, with funcFlag cast to FunctionFlags and back to int for
        /// the call. Without pairing, the result left by Esles is returned as it is.
        /// </summary>
        public Result Raporlar(int funcFlag, string sifre = "0000", int ilkZno = 0, int sonZno = 0, bool tarihKontrolu = false, DateTime? baslangicTarihi = null, DateTime? bitisTarihi = null)
        {
            if (!EslesmeKontrol()) return _result;

            ST_FUNCTION_PARAMETERS funcParameter;
            funcParameter = new ST_FUNCTION_PARAMETERS();
            FunctionFlags flags = (FunctionFlags)funcFlag;
            // A Z-number range is set only when both ends are above 0.
            if (ilkZno > 0 && sonZno > 0)
            {
                funcParameter.ZNo_Start = Convert.ToUInt32(ilkZno);
                funcParameter.ZNo_Finish = Convert.ToUInt32(sonZno);
            }
            funcParameter.supervisor = new byte[13];
            // The password's Encoding.Default bytes go into a 13-byte field; a longer password
            // makes Array.Copy throw.
            Array.Copy(Encoding.Default.GetBytes(sifre), funcParameter.supervisor, sifre.Length);

            // A date range needs tarihKontrolu and both dates. It runs from 00:00:00 on the start
            // day to 23:59:59 on the end day, with the year sent as two digits, so 2024 goes out
            // as 24.
            if (tarihKontrolu && baslangicTarihi != null && bitisTarihi != null)
            {
                funcParameter.date_Start.day = (byte)baslangicTarihi.Value.Day;
                funcParameter.date_Start.month = (byte)baslangicTarihi.Value.Month;
                funcParameter.date_Start.year = Convert.ToByte(baslangicTarihi.Value.Year.ToString().Substring(2, 2));
                funcParameter.time_Start.hour = 0;
                funcParameter.time_Start.minute = 0;
                funcParameter.time_Start.second = 0;

                funcParameter.date_Finish.day = (byte)bitisTarihi.Value.Day;
                funcParameter.date_Finish.month = (byte)bitisTarihi.Value.Month;
                funcParameter.date_Finish.year = Convert.ToByte(bitisTarihi.Value.Year.ToString().Substring(2, 2));
                funcParameter.time_Finish.hour = 23;
                funcParameter.time_Finish.minute = 59;
                funcParameter.time_Finish.second = 59;
            }
            uint status = Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface, (int)flags, ref funcParameter, 120000);
            if (status == (uint)RETURN_CODE.GMP_OK)
            {
                // A successful report resets ReferansNumarasi to 0.
                ReferansNumarasi = 0;
                _result.Mesaj = "Rapor alındı";
                _result.Onay = true;
                return _result;
            }
            _result.Mesaj = HataGoster(status, "Rapor alınamadı{FP3_FunctionReports}");
            _result.Onay = false;
            return _result;
        }

        /// <summary>
        /// Writes the ticket limit, the receipt header and up to 12 departments, in that order,
        /// stopping at the first failure. baslik must hold at least 10 entries, and dt needs the
        /// columns KASA_DEPARTMAN_NO, AD and KDV_PAREKENDE. Without pairing it returns Onay false
        /// with the message left by Esles.
        /// </summary>
        public Result DepartmanGonder(DataTable dt, string[] baslik, string ticketLimit = "88000", string sifre = "0000")
        {
            if (!EslesmeKontrol())
            {
                _result.Onay = false;
                return _result;
            }
            ST_TAX_RATE[] stTaxRate = new ST_TAX_RATE[8];
            ST_DEPARTMENT[] stDepartment = new ST_DEPARTMENT[12];

            byte[] tlvData = new byte[6];
            // The limit is left-padded to 12 digits and read as six hex-pair bytes, so "88000"
            // becomes "000000088000", which gives bytes 00 00 00 08 80 00. These are written to
            // TLV tag 0xDFED54.
            ConvertstringToHexArray(ticketLimit.PadLeft(12, '0'), ref tlvData);

            uint status = GMPSmartDLL.FP3_SetTlvData(_currentInterface, 0xDFED54, tlvData, 6);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Fiyat limiti ayarlanamdı{FP3_SetTlvData}");
                _result.Onay = false;
                return _result;
            }
            ST_TICKET_HEADER ticketHeader = new ST_TICKET_HEADER();
            ushort i = 0;
            ushort i2 = 0;
            // The current header is read first, so fields not taken from baslik keep their device
            // values; WebAddress is replaced only when baslik[9] is not empty.
            status = Json_GMPSmartDLL.FP3_GetTicketHeader(_currentInterface, 255, ref ticketHeader, ref i, 60000);
            if (status != (uint)RETURN_CODE.GMP_OK)
            {
                _result.Mesaj = HataGoster(status, "Başlık bilgileri okunamadı{FP3_GetTicketHeader}");
                _result.Onay = false;
                return _result;
            }
            ticketHeader.szMerchName1 = baslik[0];
            ticketHeader.szMerchName2 = baslik[1];
            ticketHeader.szMerchAddr1 = baslik[2];
            ticketHeader.szMerchAddr2 = baslik[3];
            ticketHeader.szMerchAddr3 = baslik[4];
            ticketHeader.VATOffice = baslik[5];
            ticketHeader.VATNumber = baslik[6];
            ticketHeader.MersisNo = baslik[7];
            ticketHeader.TicariSicilNo = baslik[8];
            if (baslik[9] != "")
            {
                ticketHeader.WebAddress = baslik[9];
            }

            status = Json_GMPSmartDLL.FP3_FunctionChangeTicketHeader(_currentInterface, sifre, ref i, ref i2, ref ticketHeader, 600000);
            // GMP_MF_NO_ROOM asks the user to take a Z report. Status 0 or GMP_OPEN_TICKET_EXIST
            // goes on to the departments, and any other code fails.
            if (status == (uint)RETURN_CODE.GMP_MF_NO_ROOM)
            {
                _result.Mesaj = HataGoster(status, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
                _result.Onay = false;
                return _result;
            }
            switch (status)
            {
                case 0:
                case (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST:
                    int availableTaxRateCount = 0;
                    int availableDepartmentCount = 0;
                    int actualTaxRateCount = 0;
                    int actualDepartmentCount = 0;

                    // Tax rates are read so that each row's VAT can be turned into a rate index.
                    status = Json_GMPSmartDLL.FP3_GetTaxRates(_currentInterface, ref availableTaxRateCount, ref actualTaxRateCount, ref stTaxRate, 8);
                    if (status != (uint)RETURN_CODE.GMP_OK)
                    {
                        _result.Mesaj = HataGoster(status, "Kdvler alınamadı{FP3_GetTaxRates}");
                        _result.Onay = false;
                        return _result;
                    }

                    status = Json_GMPSmartDLL.FP3_GetDepartments(_currentInterface, ref actualDepartmentCount, ref availableDepartmentCount, ref stDepartment, 12);
                    if (status != (uint)RETURN_CODE.GMP_OK)
                    {
                        _result.Mesaj = HataGoster(status, "Departmanlar alınamadı{FP3_GetDepartments}");
                        _result.Onay = false;
                        return _result;
                    }

                    // All 12 slots are replaced with new objects after the read, so department
                    // data from the device is not kept, and slots with no row go out as new empty
                    // objects.
                    for (int j = 0; j < stDepartment.Length; j++)
                    {
                        stDepartment[j] = new ST_DEPARTMENT();
                    }
                    foreach (DataRow dr in dt.Rows)
                    {
                        // KASA_DEPARTMAN_NO is 1-based and must be between 1 and 12.
                        int kasaDepNo = ToInt32(dr["KASA_DEPARTMAN_NO"]) - 1;
                        string departmanAdi = Convert.ToString(dr["AD"]);
                        // VAT is scaled by 100 and matched against taxRate, so 18 becomes 1800 and
                        // picks the first rate equal to 1800. With no match, index 0 is used.
                        ushort kdv = (ushort)(ToDecimal(dr["KDV_PAREKENDE"]) * 100);

                        int kdvDizinIndex = 0;
                        for (int j = 0; j < actualTaxRateCount; j++)
                        {
                            if (stTaxRate[j].taxRate == kdv)
                            {
                                kdvDizinIndex = j;
                                break;
                            }
                        }

                        stDepartment[kasaDepNo].u8TaxIndex = ToByte(kdvDizinIndex);
                        stDepartment[kasaDepNo].szDeptName = departmanAdi;
                        stDepartment[kasaDepNo].iUnitType = EItemUnitTypes.ITEM_NUMBER;
                        // Each department gets price 100, unit type ITEM_NUMBER, TL currency and
                        // the largest limit.
                        stDepartment[kasaDepNo].u64Price = ToUInt64(100);
                        stDepartment[kasaDepNo].iCurrencyType = ECurrency.CURRENCY_TL;
                        stDepartment[kasaDepNo].u64Limit = ulong.MaxValue;
                    }
                    // With an empty sifre, the departments are not sent, and GMP_SAMEVALUE leads
                    // to the failure text below.
                    status = (uint) RETURN_CODE.GMP_SAMEVALUE;
                    if (sifre != "")
                    {
                        status = Json_GMPSmartDLL.FP3_SetDepartments(_currentInterface, ref stDepartment, 12, sifre);
                    }
                    switch (status)
                    {

                        case (uint)RETURN_CODE.GMP_OK:
                            // A successful send resets ReferansNumarasi to 0.
                            ReferansNumarasi = 0;
                            _result.Mesaj = "Departmanlar gönderildi";
                            _result.Onay = true;
                            return _result;

                        case (uint)RETURN_CODE.GMP_MF_NO_ROOM:
                            _result.Mesaj = HataGoster(status, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
                            _result.Onay = false;
                            return _result;
                        default:
                            _result.Mesaj = HataGoster(status, "Departmanlar gönderilemedi{FP3_SetDepartments}");
                            _result.Onay = false;
                            return _result;
                    }

                default:
                    _result.Mesaj = HataGoster(status, "Başlıklar gönderilemedi{FP3_FunctionChangeTicketHeader}");
                    _result.Onay = false;
                    return _result;
            }
        }
    }
}
