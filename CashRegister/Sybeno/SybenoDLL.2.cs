/*
 * Drives a fiscal cash register through the GMPSmartDLLNet interop library. It picks the first
 * interface the library reports, pairs with the device, opens a fiscal receipt or an invoice,
 * queues item lines, takes payments and prints the closing sections; it can also void, close or
 * recover documents and run reports. The methods share mutable state: ReferansNumarasi holds the
 * reference of the open document that item, payment, void and close calls act on; _mStTicket
 * receives ticket data returned by the device; and _bachList queues hex-encoded TLV commands that
 * PrintBatch packs and sends in one multiple-command exchange. Every public method fills and
 * returns the same SybenoResult instance, so a caller must read it before making the next call.
 * Calls follow the data flow: pairing (done lazily by EslesmeKontrol where a method needs it),
 * then FisBaslat or FaturaBaslat, AddPRoduct with PrintBatch, payments, and finally EndReceipt.
 */
using CashRegister.Abstract;
using CashRegister.Sybeno.Models;
using GMPSmartDLLNet;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;

namespace CashRegister.Sybeno
{
    /// <summary>
    /// One instance holds the state of one device: the serial number and IP used in pairing and in
    /// error text, the chosen interface handle, the pairing flag, the open document reference, the
    /// command queue and the last ticket read back.
    /// </summary>
    public class SybenoDLL
    {
        /// <summary>
        /// ZNumber and ReceiptNumber are copied from the returned ticket after Cash, Veresiye,
        /// Other, EndReceipt and BitmemisFisVarmi succeed in reading it. Bank and FoodCard do not
        /// copy them, and the fields otherwise keep their old values.
        /// </summary>
        public int ZNumber = 0;
        public ushort ReceiptNumber = 0;

        /// <summary>
        /// This field is reassigned only from calls that themselves return this field, so it stays
        /// one object for the life of the instance. Every public method hands back this same
        /// object, which means a later call overwrites what an earlier caller received.
        /// </summary>
        private SybenoResult _result = new SybenoResult(); 

        /// <summary>
        /// Set to true when Esles reads the TLV byte after pairing, and to false when pairing or
        /// that read fails. A failed ping leaves it unchanged. EslesmeKontrol skips pairing while
        /// it is true.
        /// </summary>
        public bool Eslesti = false;

        /// <summary>
        /// Reference of the document currently open on the device. FisBaslat and FaturaBaslat set
        /// it after a clean FP3_Start, and AcikFisVarsaKApat overwrites it through its ref
        /// argument. It is reset to 0 by a successful CloseDocument, report, drawer call or
        /// department upload. Passing 0 to FisIptal or CloseDocument means this field is used.
        /// </summary>
        public ulong ReferansNumarasi = 0;

        /// <summary>
        /// First interface handle reported by the library, or 0 when the constructor found none.
        /// Every device call goes through it, and PingEco skips the echo while it is 0.
        /// </summary>
        readonly uint _currentInterface;

        /// <summary>
        /// Assigned only here, so FisBaslat always passes no signature and a signature length of 0.
        /// </summary>
        readonly byte[] _tsmSign = null;

        /// <summary>
        /// Ticket buffer that the library fills by reference. Most methods replace it with a fresh
        /// ST_TICKET before a call, so fields from an earlier call do not linger.
        /// </summary>
        private ST_TICKET _mStTicket;

        /// <summary>
        /// Queue of commands, each stored as uppercase hex text in the layout BachListEkle builds
        /// (4-byte tag, 2-byte length, payload). GetBatchCommand consumes it and YenibachList
        /// empties it.
        /// </summary>
        private ArrayList _bachList;
        private const string OdemeDonus = "{0},{1},{2};";

        // Cihazseri no
        private readonly string _cihazSeriNo;

        // Cihaz ip
        private readonly string _cihazIp;

        /// <summary>
        /// Stores the serial number and IP, then asks the library for up to 20 interface handles
        /// and keeps only the first one. When the count is 0, _currentInterface stays 0.
        /// </summary>
        public SybenoDLL(string cihazSeriNo, string cihazIp)
        {
            _cihazSeriNo = cihazSeriNo;
            _cihazIp = cihazIp;

            uint[] handles = new uint[20];

            byte[] id = new byte[64];

            // The return value is the number of handles written into the array; only handles[0] is
            // used afterwards.
            uint interfaceCount = GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetInterfaceHandleList(handles, (uint)handles.Length);

            if (interfaceCount > 0)
            {
                GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetInterfaceID(handles[0], id, (uint)id.Length);

                _currentInterface = handles[0];
            }
        }


        /// <summary>
        /// Clears the shared result, then sends up to six echo requests with a 10-second timeout
        /// each, stopping at the first one that returns 0. Without an interface handle it returns
        /// the cleared result and sets no message or status.
        /// </summary>
        public SybenoResult PingEco()
        {
            _result.Clear();

            if (_currentInterface > 0)
            {
                int i;
                ST_ECHO stEcho;
                uint retVal = 0;
                // The loop leaves i below 6 only through the break, that is, when an echo returned
                // 0. After six failures i is 6 and retVal holds the code of the last attempt.
                for (i = 0; i < 6; i++)
                {
                    stEcho = new ST_ECHO();
                    retVal = Json_GMPSmartDLL.FP3_Echo(_currentInterface, ref stEcho, 10000);
                    if (retVal == 0)
                        break;
                }

                if (i >= 6)
                {
                    _result.Message = HataGoster(retVal, "Cihaza ulaşılamıyor <br> Çihaz bağlatısını <color=#ff0000>KONTROL<color> ediniz{FP3_Echo}");
                    _result.IsSuccess = false;
                    return _result;
                }

                // HataGoster also formats the code on success, so this message carries code 0
                // shown as "0x0000" together with the device serial number and IP.
                _result.Message = HataGoster(retVal, "Cihaz şu anda ulaşılabiliyor{FP3_Echo}");
                _result.IsSuccess = true;
                return _result;
            }

            return _result;
        }

        /// <summary>
        /// Pings first and returns that result unchanged when the device can't be reached.
        /// Otherwise it sends a pairing request carrying fixed external-device data, this device's
        /// serial number and the current local date and time, and waits up to 60 seconds. It then
        /// reads one byte of TLV data to confirm the pairing. holdUp, when given, receives a
        /// warning text and false if that byte is 1. acikFisVarsaKapat chains to AcikFisVarsaKApat.
        /// </summary>
        public SybenoResult Esles(bool acikFisVarsaKapat = false , Func<string, bool , bool> holdUp = null)
        {
            _result = PingEco();

            if (!_result.IsSuccess)
            {
                return _result;
            }

            ST_GMP_PAIR stGmpPair = new ST_GMP_PAIR
            {
                szExternalDeviceBrand = "SYBENO",
                szExternalDeviceModel = "IWE280",
                szExternalDeviceSerialNumber = "12344567",
                szEcrSerialNumber = _cihazSeriNo,
                szProcOrderNumber = "000001"
            };

            // Both values drop their separators. A time of "14:07:09" becomes "140709", and
            // "dd.MM.yy" likewise becomes six digits ddMMyy. The date and the time come from two
            // separate DateTime.Now reads.
            string hour = DateTime.Now.ToString("HH:mm:ss");
            string datenow = DateTime.Now.ToString("dd.MM.yy");

            stGmpPair.szProcDate = (datenow.Substring(0, 2) + datenow.Substring(3, 2) + datenow.Substring(6, 2));
            stGmpPair.szProcTime = (hour.Substring(0, 2) + hour.Substring(3, 2) + hour.Substring(6, 2));

            ST_GMP_PAIR_RESP stGmpPairResp = new ST_GMP_PAIR_RESP();
            var retVal = Json_GMPSmartDLL.FP3_StartPairingInit(_currentInterface, ref stGmpPair, ref stGmpPairResp, 60000);

            if (retVal != 0)
            {
                _result.Message = HataGoster(retVal, "Eşleşme yapılamadı{FP3_StartPairingInit}");
                _result.IsSuccess = false;
                Eslesti = false;
                return _result;
            }

            Thread.Sleep(100);

            // With a one-byte buffer, only the first byte of the tag's value is read. tlv_len
            // receives the length that the library reports.
            byte[] tlv_data = new byte[1];
            short tlv_len = 0;
            retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetTlvData(_currentInterface, 0x00DFEE69, tlv_data, (short)(tlv_data.Length), ref tlv_len);

            if (retVal == 0)
            {
                // A first byte of 1 triggers the holdUp warning, but pairing still counts as
                // successful. Without a holdUp the value is ignored.
                if (tlv_data[0] == 1 && holdUp != null)
                {
                    holdUp("Uçuş modu açık lütfen kapatınız", false);
                }
                Eslesti = true;
                _result.Message = "Eşleşti";
                _result.IsSuccess = true;
            }
            else
            {
                _result.Message = HataGoster(retVal, "Eşleşme yapılamadı{FP3_GetTlvData}");
                _result.IsSuccess = false;
                Eslesti = false;
            }


            // When requested, the open-document check runs whatever the TLV read gave, and its
            // result replaces the pairing result, with "Eşleşti" as its message prefix.
            if (acikFisVarsaKapat)
            {
                return AcikFisVarsaKApat("Eşleşti");
            }

            return _result;
        }

        /// <summary>
        /// Probes for a leftover open document by starting one with a 24-byte unique id filled with
        /// 0xFF. The start call writes its reference into ReferansNumarasi. On 0x820 (an open
        /// document exists), CloseDocument closes that reference and mesaj gets " KAPATILDI"
        /// appended. Other non-zero codes are formatted by HataGoster with no heading text.
        /// </summary>
        public SybenoResult AcikFisVarsaKApat(string mesaj = "")
        {
            byte[] uuid = new byte[24] ;

            for (int i = 0; i < uuid.Length; i++)
            {
                uuid[i] = 0xFF;
            }

            var retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface,
                                                  ref ReferansNumarasi,
                                                  0x00,
                                                  uuid,
                                                  uuid.Length,
                                                  null,
                                                  0,
                                                  null,
                                                  0,
                                                  60000);

            if (retVal == 0x820) // ESC_OPEN_DOCUMENT_EXIST
            {
                // CloseDocument with no argument uses ReferansNumarasi, which FP3_Start has just
                // written, and on success resets it to 0.
                _result = CloseDocument();

                _result.Message = mesaj + " KAPATILDI";
                _result.IsSuccess = true;
            }
            else if (retVal != 0)
            {
                _result.Message = HataGoster(retVal, "");
                _result.IsSuccess = true;
            }
            else
            {
                _result.Message = mesaj;
                _result.IsSuccess = true;
            }

            return _result;
        }

        /// <summary>
        /// Pairs only when Eslesti is false. It passes no request to close open documents and no
        /// holdUp, then returns the flag that Esles left. The result from Esles stays in _result,
        /// and Raporlar and CashDrawerOpen return it as is when pairing fails.
        /// </summary>
        private bool EslesmeKontrol()
        {
            if (!this.Eslesti)
            {
                Esles();
            }

            return this.Eslesti;
        }

        /// <summary>
        /// Swaps in a new empty list, so any command still queued and not yet sent is dropped.
        /// </summary>
        private void YenibachList()
        {
            _bachList = null;
            _bachList = new ArrayList(); 
        }



        /// <summary>
        /// Gives the next library call a fresh ticket buffer to fill.
        /// </summary>
        private void Yenim_stTicket()
        {
            _mStTicket = null;
            _mStTicket = new ST_TICKET();
        }


        /// <summary>
        /// Requires pairing, then clears the result, the queue and the ticket and opens a new
        /// document. If the device reports 0x820 (a document is already open), that document is
        /// voided and closed and the start is tried again. On a clean start the reference is
        /// stored, a header of type tip is printed and option flags are applied. Any failing step
        /// returns its formatted error.
        /// </summary>
        public SybenoResult FisBaslat(TTicketType tip = TTicketType.TICKET_TYPE_FISCAL)
        {
            if (EslesmeKontrol() == false)
            {
                _result.Message = "Eşleşme yok";
                _result.IsSuccess = false;
                return _result;
            }


            _result.Clear();

            YenibachList();
            Yenim_stTicket();

            uint retVal = 0;

            do
            {
                ulong yeniReferans = 0;

                // The seven merchant bytes go out with the start call, and the length argument 7
                // below must stay equal to the array's length.
                byte[] merchaninfo = new byte[] { 0x54, 0x54, 0x54, 0x54, 0x54, 0x54, 0x54 };

                // The start passes 24 zero bytes as the unique id and uses a 10-second timeout.
                // yeniReferans receives the new or already-open document's reference.
                retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface,
                                                  ref yeniReferans,
                                                  0x00,
                                                  new byte[24],
                                                  24,
                                                  _tsmSign,
                                                  _tsmSign == null ? 0 : _tsmSign.Length,
                                                  merchaninfo,
                                                  7,
                                                  10000);

                // The void result is overwritten by the close result at once. Only the close
                // decides whether the loop goes on, because the do-while condition reads
                // _result.IsSuccess. A successful close also resets ReferansNumarasi to 0.
                if (retVal == 0x820)
                {
                    _result = FisIptal(yeniReferans);
                    _result = this.CloseDocument(yeniReferans);
                    // In a do-while, continue jumps to the condition check. The start is therefore
                    // retried only while the close succeeded, and a failing close ends the loop
                    // with retVal still 0x820.
                    continue;
                }
                else if (retVal == 0)
                {
                    // Only a clean start updates ReferansNumarasi; a failed start leaves the
                    // previous value in place.
                    ReferansNumarasi = yeniReferans;

                    retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_TicketHeader(_currentInterface,
                                                             ReferansNumarasi,
                                                             tip,
                                                             60000);
                    if (retVal != 0)
                    {
                        _result.Message = HataGoster(retVal, "Fiş başlığı basılamadı{FP3_TicketHeader}");
                        _result.IsSuccess = false;
                        return _result;
                    }

                    break;
                }
                else
                {
                    _result.Message = HataGoster(retVal, "Fiş başlatılamadı{FP3_Start}");
                    _result.IsSuccess = false;
                    return _result;
                }

            } while (_result.IsSuccess);

            // retVal is 0 here when the loop ended through break. It is still 0x820 when the loop
            // ended because a close failed.
            if (retVal == 0)
            {
                ulong ulFlag = 0;
                // Option flags 0x07 with a value of 0 are applied to the new document;
                // FaturaBaslat and BitmemisFisVarmi make the same call.
                retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface,
                                                        ReferansNumarasi,
                                                        ref ulFlag,
                                                        0x07,
                                                        0,
                                                        60000);

                if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Fiş başlatılamadı{FP3_OptionFlags}");
                    _result.IsSuccess = false;
                    return _result;
                }
            }

            // Reached with a non-zero code only after a failed close, so the close's message is
            // what the caller gets.
            if (retVal != 0)
            {
                return _result;
            }

            _result.Message = "Fiş başlatıltı";
            _result.IsSuccess = true;
            return _result;
        }



        /// <summary>
        /// Requires pairing, then fills the invoice info and opens a document with the same 0x820
        /// void-and-close retry as FisBaslat. After that it applies option flags, attaches the
        /// invoice and prints an e-invoice header. tip becomes the source byte (FATURA 0, E_FATURA
        /// 1, E_ARSIV 2). faturaNo, TCKN and VKN are copied as encoded bytes into fields of 25, 12
        /// and 12 bytes, so a longer string makes Array.Copy throw, and this method does not catch
        /// it.
        /// </summary>
        public SybenoResult FaturaBaslat(FaturaTipi tip, string faturaNo, string TCKN = "", string VKN = "", bool irsaliyelimi = false)
        {
            if (EslesmeKontrol() == false)
            {
                _result.Message = "Eşleşme yok";
                _result.IsSuccess = false;
                return _result;
            }

            ulong ulFlag = 0;

            ST_INVIOCE_INFO stInvInfo = new ST_INVIOCE_INFO();
            stInvInfo.source = Convert.ToByte(tip);
            stInvInfo.amount = 0;
            stInvInfo.currency = 949; // Para birimi Turk lirası
            stInvInfo.no = new byte[25];
            ConvertAscToBcdArray(faturaNo, ref stInvInfo.no);
            stInvInfo.tck_no = new byte[12];
            ConvertAscToBcdArray(TCKN, ref stInvInfo.tck_no);
            stInvInfo.vk_no = new byte[12];
            ConvertAscToBcdArray(VKN, ref stInvInfo.vk_no);

            DateTime local = System.DateTime.Now;

            stInvInfo.date = new byte[3];
            // Day, month and two-digit year are written as digit pairs, for example day 7 and
            // month 11 give "07" and "11". ConvertstringToHexArray reads each pair as hex, so the
            // bytes are 0x07 and 0x11, with the digits readable in the hex form. The three bytes
            // are then reversed, putting the year byte first and the day byte last.
            ConvertstringToHexArray(local.Day.ToString().PadLeft(2, '0') + local.Month.ToString().PadLeft(2, '0') + local.Year.ToString().Substring(2, 2).PadLeft(2, '0'), 
                ref stInvInfo.date);
            Array.Reverse(stInvInfo.date);

            // Only bit 0 of flag is set, and only when irsaliyelimi is true; the other bits keep
            // their default.
            if (irsaliyelimi)
            {
                stInvInfo.flag |= 1u;
            }

            _result.Clear();

            YenibachList();
            Yenim_stTicket();
            // Every path except the 0x820 branch returns inside the body. The loop therefore
            // repeats only after a start that hit an open document whose void-and-close succeeded.
            do
            {
                ulong yeniReferans = 0;

                var retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface,
                                                        ref yeniReferans, 
                                                        0x00, 
                                                        GetUniqueIdByInterface(),
                                                        24, 
                                                        null,
                                                        0,
                                                        null,
                                                        0,
                                                        60000);
                if (retVal == 0x820)
                {
                    _result = FisIptal(yeniReferans);
                    _result = this.CloseDocument(yeniReferans);
                    continue;
                }
                else if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_Start}");
                    _result.IsSuccess = false;
                    return _result;
                }

                ReferansNumarasi = yeniReferans;

                ulFlag = 0;

                retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface,
                                                        ReferansNumarasi,
                                                        ref ulFlag,
                                                        0x07,
                                                        0,
                                                        60000);

                if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_OptionFlags}");
                    _result.IsSuccess = false;
                    return _result;
                }

                // The invoice info is attached before the header is printed. _mStTicket was
                // renewed earlier by Yenim_stTicket and receives the ticket data.
                retVal = Json_GMPSmartDLL.FP3_SetInvoice(_currentInterface,
                                                         ReferansNumarasi,
                                                         ref stInvInfo,
                                                         ref _mStTicket,
                                                         60000);


                if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_SetInvoice}");
                    _result.IsSuccess = false;
                    return _result;
                }

                retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_TicketHeader(_currentInterface,
                                                            ReferansNumarasi,
                                                            TTicketType.TICKET_TYPE_INVOICE_E,
                                                            60000);

                // Both 0 and 0x81E count as a started invoice; any other header code is reported
                // as an error.
                switch (retVal)
                {
                    case 0:
                    case (uint)(0x081E):
                        _result.Message = "Fatura başlatıldı";
                        _result.IsSuccess = true;
                        return _result;
                }

                _result.Message = HataGoster(retVal, "Fatura başlatılamadı{FP3_TicketHeader}");
                _result.IsSuccess = false;
                return _result;
            } while (_result.IsSuccess);

            // Reached only when the close after an 0x820 start failed, returning that close's
            // result.
            return _result;
        }


        /// <summary>
        /// Frames one command as tag, length and payload, and queues the frame as hex text. The
        /// tag's hex digits are written in reverse byte order into 4 bytes: 0xFF8A89 gives
        /// "FF8A89", which becomes 89 8A FF 00. The length is padded to an even digit count and
        /// reversed into 2 bytes: 300 gives "12C", then "012C", which becomes 2C 01.
        /// </summary>
        private void BachListEkle(string commandName, Int32 commandType, byte[] buffer, int bufferLen)
        {
            byte[] buffer2 = new byte[bufferLen + 6];

            byte[] TLV_TAG = new byte[4];
            Int32 TLV_TAGLen = 0;

            stringToByteArray(((int)commandType).ToString("X2"), TLV_TAG, ref TLV_TAGLen);
            Buffer.BlockCopy(TLV_TAG, 0, buffer2, 0, 4);

            byte[] TLV_LENGTH = new byte[2];
            Int32 TLV_LENGTHLen = 0;
            var str = bufferLen.ToString("X2");
            // stringToByteArray reads two characters per byte, so "12C" without padding would
            // yield only 0x12 and lose the C. Lengths must stay below 0x10000 to fit the two
            // bytes; the buffers passed in here are 1024 bytes.
            if ((str.Length % 2) == 1)
            {
                str = "0" + str;
            }

            stringToByteArray(str, TLV_LENGTH, ref TLV_LENGTHLen);
            Buffer.BlockCopy(TLV_LENGTH, 0, buffer2, 4, 2);

            // The payload follows the 6 header bytes, so the queued string has 2 × (bufferLen + 6)
            // hex characters.
            Buffer.BlockCopy(buffer, 0, buffer2, 6, bufferLen);

            _bachList.Add(ByteArrayToString(buffer2, (bufferLen + 6)));
        }


        /// <summary>
        /// Builds an item-sale command and queues it rather than sending it. A discount above 0
        /// queues a minus command for position order right after it. departmanId is 1-based and
        /// becomes deptIndex departmanId − 1. When the queue reaches 25 entries, PrintBatch sends
        /// it, and on failure the queue is kept. Exceptions come back as a failed result carrying
        /// the exception message.
        /// </summary>
        public SybenoResult AddPRoduct(ushort order, int departmanId, uint price, uint quantity, string name, string barcode = "",byte tartilir = 0, int discount = 0 , byte kacaBolunur = 0)
        {
            _result.Clear();
            
            try
            {
                ST_ITEM gmpst_item = new ST_ITEM
                {
                    type = 0x01,
                    subType = 0x00,
                    deptIndex = (byte)(departmanId - 1),
                    amount = price,
                    currency = 949,
                    count = quantity,
                    unitType = tartilir,
                    pluPriceIndex = 0x00,
                    countPrecition = kacaBolunur,
                    name = name,
                    barcode = barcode
                };
                byte[] buffer = new byte[1024];

                // The return value of the prepare call is used as the number of bytes written to
                // buffer and becomes the TLV length of the queued entry.
                int eReturnCode = Json_GMPSmartDLL.prepare_ItemSale(buffer, buffer.Length, ref gmpst_item);
                BachListEkle("prepare_SetTaxFree", 0xFF8A89, buffer, eReturnCode);

                if (discount > 0)
                {
                    eReturnCode = GMPSmartDLLNet.GMPSmartDLLNet.prepare_Minus(buffer, buffer.Length, discount, order);
                    // The minus command reuses the item's buffer after its bytes have already been
                    // copied into the queue, and it is queued under the same tag 0xFF8A89.
                    BachListEkle("prepare_Minus", 0xFF8A89, buffer, eReturnCode);
                }

                // The count is of queue entries, not items: a discounted item adds two, so 13
                // discounted items (26 entries) trigger the send.
                if (_bachList.Count >= 25)
                {
                    _result = PrintBatch();

                    if (_result.IsSuccess)
                    {
                        YenibachList();
                    }
                    return _result;
                }

                _result.Message = "Ürün eklendi";
                _result.IsSuccess = true;
                return _result;
            }
            catch (Exception ex)
            {
                _result.Message = ex.Message;
                _result.IsSuccess = false;
                return _result;
            }
        }

        /// <summary>
        /// Packs the queue with GetBatchCommand, then walks the packed TLV blocks. For each block
        /// it reads the tag and length, copies the value to recvBuffer and, for tags 0xFF8A89 and
        /// 0xFF8B89, sends it in one FP3_MultipleCommand call with a 600-second timeout. Tags
        /// 0xFF8A80 and 0xFF8B80 set code 0xffff instead, which stops the walk and fails the call.
        /// An empty queue returns success with a "nothing to print" message. title only changes the
        /// message text.
        /// </summary>
        public SybenoResult PrintBatch(string title = "Ürün")
        {
            _result.Clear();

            uint FP3_Retval = 0;

            //Buffer to send multiple commands
            byte[] sendBuffer = new byte[16384];

            //Buffer to hold the return values from the ECR for multiple commands
            ST_MULTIPLE_RETURN_CODE[] stMultipleReturnCode = new ST_MULTIPLE_RETURN_CODE[1024];

            // Ticket buffer that is local to the batch call; the shared _mStTicket is not touched
            // here.
            ST_TICKET gmpTicket = new ST_TICKET();

            uint retTag = 0;

            byte[] recvBuffer = new byte[0x4000];
            ushort recvBufferLen = 0;


            // Passed by reference to FP3_MultipleCommand and afterwards used as the number of
            // return-code entries to check. It starts at 0x200, which is within the 1024-element
            // array.
            ushort stMultipleReturnCodeLen_ptr = 0x200;


            //Get the command and store in the sendBufferLen
            ushort sendBufferLen = (ushort)GetBatchCommand(sendBuffer);

            if (sendBufferLen == 0)
            {
                _result.Message = "Yazılacak " + title + " bulunamadı{sendBufferLen == 0)}";
                _result.IsSuccess = true;
                return _result;
            }

            //Start sending
            ushort pos = 0;
            // The walk goes on while unread bytes remain and no call has failed. A tag that none
            // of the cases list is skipped without sending anything.
            while (pos < sendBufferLen && FP3_Retval == 0)
            {
                // Each read helper returns the number of bytes it consumed, so pos moves past the
                // tag and then the length to reach the value.
                pos += GMPSmartDLLNet.GMPSmartDLLNet.gmpReadTLVtag(ref retTag, sendBuffer, pos);
                pos += GMPSmartDLLNet.GMPSmartDLLNet.gmpReadTLVlen_HL(ref recvBufferLen, sendBuffer, pos);
                Buffer.BlockCopy(sendBuffer, pos, recvBuffer, 0, (Int32)recvBufferLen);
                pos += recvBufferLen;

                ushort pntLenCnt = 0;

                switch (retTag)
                {
                    case 0xFF8A89:
                    case 0xFF8B89:
                        FP3_Retval = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_MultipleCommand(
                                                        _currentInterface,
                                                        ref ReferansNumarasi,
                                                        ref stMultipleReturnCode,
                                                        ref stMultipleReturnCodeLen_ptr,
                                                        recvBuffer,
                                                        recvBufferLen,
                                                        ref gmpTicket,
                                                        600000
                                                        );
                        stMultipleReturnCodeLen_ptr += pntLenCnt;
                        break;
                    case 0xFF8A80:
                    case 0xFF8B80:
                        FP3_Retval = 0xffff;
                        stMultipleReturnCodeLen_ptr += pntLenCnt;
                        break;
                }
            }

            //Check the return codes
            if (FP3_Retval == 0x0000)
            {
                // Entries that are null, or that have a zero sub-command index or sub-command, are
                // skipped. The first remaining entry with a non-zero retcode fails the whole batch
                // and keeps the queue.
                for (int cnt = 0; cnt < stMultipleReturnCodeLen_ptr; cnt++)
                {
                    byte[] error = new byte[256];

                    if (stMultipleReturnCode[cnt] != null && 
                        stMultipleReturnCode[cnt].indexOfSubCommand != 0 && 
                        stMultipleReturnCode[cnt].subCommand != 0)
                    {
                        GMPSmartDLLNet.GMPSmartDLLNet.GetErrorMessage(stMultipleReturnCode[cnt].retcode, error);
                        if (stMultipleReturnCode[cnt].retcode != 0x00000000)
                        {
                            _result.Message = HataGoster((uint)stMultipleReturnCode[cnt].retcode, "");
                            _result.IsSuccess = false;
                            return _result;
                        }
                    }
                }

                // The queue is emptied only after the whole batch was accepted, so failed entries
                // are kept for another try.
                YenibachList();
                // The message uses title, for example "Toplu Fiş sonu yazdırıldı" when EndReceipt
                // calls this method.
                _result.Message = "Toplu " + title + " yazdırıldı";
                _result.IsSuccess = true;
                return _result;
            }

            // Any non-zero code from the walk, including 0xffff from an abort tag, is formatted
            // with no heading text.
            _result.Message = HataGoster(FP3_Retval, "");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Bu fonksiyon bachList içerisindeki tüm komutları sıraya dizerek sendByteArray içerisine kopyalar. 
        ///  Eğer bachList içerisindeki değerler ard arda aynı komut değil ise her farklı komut içim yeni bir TLV_tag' i ekler 
        /// </summary>
        /// <param name="sendBuffer"></param>
        /// <returns></returns>
        private int GetBatchCommand(byte[] sendBuffer)
        {
            // 0 means no tag has been seen yet; the first entry's tag is adopted below.
            uint TLV_TAG_PREV = 0;
            Int32 sendBufferLen = 0;

            byte[] recvBuffer = new byte[0x4000];
            ushort recvBufferLen = 0;


            // Entries are read in queue order, so the packed buffer keeps the order in which they
            // were added.
            foreach (string bach in _bachList)
            {

                byte[] bachArray = new byte[1024];

                Int32 bachArrayLen = 0;
                UInt16 TLV_LEN = 0;

                // stringToByteArray reverses the bytes. An entry stored as 89 8A FF 00 | 2C 01 |
                // payload therefore ends with 01 2C 00 FF 8A 89. That lets the last four bytes
                // read as tag 0x00FF8A89 and the two before them as length 0x012C (300).
                stringToByteArray(bach, bachArray, ref bachArrayLen);

                // An empty string yields a length of 0 and is skipped.
                if (bachArrayLen != 0)
                {
                    uint TLV_TAG = 0;
                    string TLV_TAGHexStr = String.Empty;
                    for (int i = bachArrayLen - 4; i < bachArrayLen; i++)
                    {
                        TLV_TAGHexStr += bachArray[i].ToString("X2");
                    }
                    TLV_TAG = uint.Parse(TLV_TAGHexStr, System.Globalization.NumberStyles.HexNumber);

                     string TLV_LENHexStr = String.Empty;
                    for (int i = bachArrayLen - 6; i < bachArrayLen - 4; i++)
                    {
                        TLV_LENHexStr += bachArray[i].ToString("X2");
                    }
                    TLV_LEN = UInt16.Parse(TLV_LENHexStr, System.Globalization.NumberStyles.HexNumber);


                    if (TLV_TAG_PREV == 0)
                    {
                        TLV_TAG_PREV = TLV_TAG;
                    }

                    // When the tag changes, everything gathered under the previous tag is written
                    // to sendBuffer as one TLV block, and gathering starts again. Consecutive
                    // entries with the same tag share a block. Since all queuing in this class
                    // uses 0xFF8A89, the whole queue ends up in one block.
                    if (TLV_TAG_PREV != TLV_TAG)
                    {
                        sendBufferLen += GMPSmartDLLNet.GMPSmartDLLNet.gmpSetTLV_HL(sendBuffer, sendBufferLen, TLV_TAG_PREV, recvBuffer, recvBufferLen);
                        recvBufferLen = 0;
                        TLV_TAG_PREV = TLV_TAG;
                    }
                    // The entry is parsed again in its stored order, so the payload once more sits
                    // at offset 6, after the tag and length.
                    stringToByteArray_Rev(bach, bachArray, ref bachArrayLen);
                    // The payloads of a block are appended to recvBuffer, so their total must fit
                    // its 0x4000 bytes, and all blocks together must fit the 16384-byte
                    // sendBuffer.
                    Buffer.BlockCopy(bachArray, 6, recvBuffer, (Int32)recvBufferLen, (Int32)TLV_LEN);
                    recvBufferLen += TLV_LEN;
                    
                }
            }

            // Flushes the block still being gathered. With an empty queue nothing is written and 0
            // is returned, which PrintBatch treats as nothing to print.
            if (recvBufferLen != 0)
            {
                sendBufferLen += GMPSmartDLLNet.GMPSmartDLLNet.gmpSetTLV_HL(sendBuffer, sendBufferLen, TLV_TAG_PREV, recvBuffer, recvBufferLen);
            }

            return sendBufferLen;
        }

        /// <summary>
        /// Sends a minus of indirim straight to the open document instead of queuing it. The call
        /// carries a fixed label and 0xffff as its index argument, and the ticket comes back in a
        /// fresh buffer.
        /// </summary>
        public SybenoResult AltIndirim(int indirim)
        {
            _result.Clear();
            

            Yenim_stTicket();

            var retVal = Json_GMPSmartDLL.FP3_Minus(_currentInterface,
                                                     ReferansNumarasi,
                                                     indirim,
                                                     "İndirim",
                                                     ref _mStTicket,
                                                     0xffff,
                                                     60000);

            if (retVal == 0)
            {
                _result.Message = "İndirim yapıldı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Sends one cash payment of tutar in currency 949 against the open document. It waits with
        /// an int.MaxValue-millisecond timeout, about 24.8 days. On success it copies the Z and
        /// receipt numbers from the returned ticket.
        /// </summary>
        public SybenoResult Cash(uint tutar)
        {
            _result.Clear();

            Yenim_stTicket();

            // The one-element array only holds the single request, which is passed by reference as
            // stPaymentReq[0].
            ST_PAYMENT_REQUEST[] stPaymentReq = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < stPaymentReq.Length; i++)
            {
                stPaymentReq[i] = new ST_PAYMENT_REQUEST();
            }

            stPaymentReq[0].typeOfPayment = (uint)EPaymentTypes.PAYMENT_NAPS_CASH;
            stPaymentReq[0].subtypeOfPayment = (uint)0;
            stPaymentReq[0].payAmount = tutar;
            stPaymentReq[0].payAmountCurrencyCode = 949;



            var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                  ReferansNumarasi,
                                  ref stPaymentReq[0],
                                  ref _mStTicket,
                                  int.MaxValue);

            if (retVal == 0)
            {
                this.ZNumber = _mStTicket.ZNo;
                this.ReceiptNumber = _mStTicket.FNo;

                _result.Message = "Ödeme alındı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + EPaymentTypes.PAYMENT_NAPS_CASH.ToString());
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Same flow as Cash, but typeOfPayment is set to the raw value 0x00000080 rather than to
        /// an enum member.
        /// </summary>
        public SybenoResult Veresiye(uint tutar)
        {
            _result.Clear();

            Yenim_stTicket();

            ST_PAYMENT_REQUEST[] stPaymentReq = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < stPaymentReq.Length; i++)
            {
                stPaymentReq[i] = new ST_PAYMENT_REQUEST();
            }

            stPaymentReq[0].typeOfPayment = 0x00000080u;
            stPaymentReq[0].subtypeOfPayment = (uint)0;
            stPaymentReq[0].payAmount = tutar;
            stPaymentReq[0].payAmountCurrencyCode = 949;


            var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                  ReferansNumarasi,
                                  ref stPaymentReq[0],
                                  ref _mStTicket,
                                  int.MaxValue);

            if (retVal == 0)
            {
                this.ZNumber = _mStTicket.ZNo;
                this.ReceiptNumber = _mStTicket.FNo;

                _result.Message = "Ödeme alındı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + EPaymentTypes.PAYMENT_NAPS_CASH.ToString());
            _result.IsSuccess = false;
            return _result;
        }


        /// <summary>
        /// Same flow as Cash for any payment type tip. Only PAYMENT_NAPS_POS1 also gets a payment
        /// name set.
        /// </summary>
        public SybenoResult Other(uint tutar, EPaymentTypes tip)
        {
            _result.Clear();
            Yenim_stTicket();
            ST_PAYMENT_REQUEST[] stPaymentReq = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < stPaymentReq.Length; i++)
            {
                stPaymentReq[i] = new ST_PAYMENT_REQUEST();
            }

            stPaymentReq[0].typeOfPayment = (uint)tip;
            stPaymentReq[0].subtypeOfPayment = (uint)0;
            stPaymentReq[0].payAmount = tutar;
            stPaymentReq[0].payAmountCurrencyCode = 949;

            if (tip == EPaymentTypes.PAYMENT_NAPS_POS1)
            {
                stPaymentReq[0].paymentName = "SYBENO";
            }

            var retVal = Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                  ReferansNumarasi,
                                  ref stPaymentReq[0],
                                  ref _mStTicket,
                                  int.MaxValue);

            if (retVal == 0)
            {
                this.ZNumber = _mStTicket.ZNo;
                this.ReceiptNumber = _mStTicket.FNo;

                _result.Message = "Ödeme alındı";
                _result.IsSuccess = true;
                return _result;
            }
            
            _result.Message = HataGoster(retVal, "Ödeme alınamadı{FP3_Payment}" + tip.ToString());
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// First lists up to 24 payment applications; a library error or zero returned applications
        /// fails the call. It then sends one bank payment: subtype 0x01 when taksitSayisi is 0 and
        /// 0x02 otherwise, with the installment count, bankaId and a bonus of 0. Unlike Cash, it
        /// neither renews the ticket buffer nor copies the Z and receipt numbers.
        /// </summary>
        public SybenoResult Bank(uint tutar, ushort bankaId = 0, int taksitSayisi = 0,Func<string, bool,bool> holdUp = null)
        {
            _result.Clear();

            byte numberOfApplications = 0;
            byte numberOfReturnedApplications = 0;
            ST_PAYMENT_APPLICATION_INFO[] stAppPaymentInfo = new ST_PAYMENT_APPLICATION_INFO[24];

            uint retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetPaymentApplicationInfo(_currentInterface,
                                                        ref numberOfApplications,
                                                        ref numberOfReturnedApplications,
                                                        ref stAppPaymentInfo,
                                                        24);

            if (retVal != 0)
            {
                _result.Message = HataGoster(retVal, "");
                _result.IsSuccess = false;

                return _result;
            }
            else
            {
                if (numberOfReturnedApplications == 0)
                {
                    _result.Message = "Banka Ödeme uygulaması bulunamadı";
                    _result.IsSuccess = false;
                    return _result;
                }
            }

            int inst = taksitSayisi;
            int bonus = 0;

            ST_PAYMENT_REQUEST[] stPaymentReq = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < stPaymentReq.Length; i++)
            {
                stPaymentReq[i] = new ST_PAYMENT_REQUEST();
            }

            stPaymentReq[0].subtypeOfPayment = (uint)(taksitSayisi == 0 ? 0x01 : 0x02u);
            stPaymentReq[0].typeOfPayment = (uint)EPaymentTypes.PAYMENT_BANK_ACC;
            stPaymentReq[0].payAmount = tutar;
            stPaymentReq[0].payAmountBonus = (uint)bonus;
            stPaymentReq[0].payAmountCurrencyCode = 949;
            stPaymentReq[0].bankBkmId = bankaId;
            stPaymentReq[0].numberOfinstallments = (ushort)inst;
            stPaymentReq[0].transactionFlag = 0;
            // rawData is a fixed text encoded with Encoding.Default, and rawDataLen follows its
            // byte count.
            stPaymentReq[0].rawData = Encoding.Default.GetBytes("RawData from external application for the payment application");
            stPaymentReq[0].rawDataLen = (ushort)(stPaymentReq[0].rawData.Length);

            try
            {
                retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                                                ReferansNumarasi,
                                                                ref stPaymentReq[0],
                                                                ref _mStTicket,
                                                                int.MaxValue);
            }
            catch (Exception)
            {
                // An exception thrown by the library call returns the bare text "1803" as the
                // message, without HataGoster formatting.
                _result.Message = "1803";
                _result.IsSuccess = false;
                return _result;
            }

            

            switch (retVal)
            {
                case 0x000000:
                    _result.Message = "Banka ödemesi alındı";
                    _result.IsSuccess = true;
                    return _result;
                // Code 0x825 offers one retry through holdUp, which gets a question text and true.
                // The retry happens only when holdUp returns true. A null holdUp yields false
                // through ?? and no retry, and a second failure is not retried again.
                case 0x825:
                    if (holdUp?.Invoke("Ödeme başarısız tekrar denemek ister misiniz ?" , true) ?? false)
                    {
                        retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                                            ReferansNumarasi,
                                                            ref stPaymentReq[0],
                                                            ref _mStTicket,
                                                            int.MaxValue);
                        if (retVal == 0)
                        {
                            _result.Message = "Banka ödemesi alındı";
                            _result.IsSuccess = true;
                            return _result;
                        }

                        _result.Message = HataGoster(retVal, "Banka ödemesi alınamadı{FP3_Payment}");
                        _result.IsSuccess = false;
                        return _result;

                    }else
                    {
                        _result.Message = HataGoster(retVal, "Banka ödemesi alınamadı{FP3_Payment}");
                        _result.IsSuccess = false;
                        return _result;
                    }
                default:
                    _result.Message = HataGoster(retVal, "Banka ödemesi alınamadı{FP3_Payment}");
                    _result.IsSuccess = false;
                    return _result;
            }
        }

        /// <summary>
        /// Lists value-added-service applications, passing 8 as the maximum although the array
        /// holds 24 pre-created entries. An error or zero applications fails the call. It then
        /// sends one food-card payment of tutar, with yemekCekiId placed in bankBkmId. The Z and
        /// receipt numbers are not copied.
        /// </summary>
        public SybenoResult FoodCard(uint tutar, ushort yemekCekiId = 0)
        {
            _result.Clear();

            byte numberOfApplications = 24;
            byte numberOfReturnedApplications = 0;
            ST_PAYMENT_APPLICATION_INFO[] stAppPaymentInfo = new ST_PAYMENT_APPLICATION_INFO[24];

            for (int i = 0; i < stAppPaymentInfo.Length; i++)
            {
                stAppPaymentInfo[i] = new ST_PAYMENT_APPLICATION_INFO();
            }

            uint retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetVasApplicationInfo(_currentInterface,
                                                                     ref numberOfApplications,
                                                                     ref numberOfReturnedApplications,
                                                                     ref stAppPaymentInfo,
                                                                     8);
            if (retVal != 0)
            {
                _result.Message = HataGoster(retVal, "");
                _result.IsSuccess = false;

                return _result;
            }

            if (numberOfReturnedApplications == 0)
            {
                _result.Message = "ÖKC Üzerinde Ödeme Uygulanaması Bulunamadı";
                _result.IsSuccess = false;

                return _result;
            }

            ST_PAYMENT_REQUEST[] paymentRequest = new ST_PAYMENT_REQUEST[1];
            for (int i = 0; i < paymentRequest.Length; i++)
            {
                paymentRequest[i] = new ST_PAYMENT_REQUEST();
            }
            paymentRequest[0].typeOfPayment = (uint)EPaymentTypes.PAYMENT_FOODCARD;
            paymentRequest[0].subtypeOfPayment = (uint)0;
            paymentRequest[0].payAmount = tutar;
            paymentRequest[0].payAmountCurrencyCode = 949;
            paymentRequest[0].bankBkmId = yemekCekiId;
            paymentRequest[0].numberOfinstallments = (ushort)0;

            retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface,
                                                       ReferansNumarasi,
                                                       ref paymentRequest[0],
                                                       ref _mStTicket,
                                                       int.MaxValue);

            if (retVal == 0)
            {
                _result.Message = "Yemek çeki ödemesi alındı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Yemek çeki ödemesi alınaMAdı\n");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Empties the queue, queues the totals-and-payments and before-MF commands, sends the user
        /// messages through Mesaj, queues the MF command and runs PrintBatch. Any AddPRoduct
        /// entries still queued are dropped here, so they must be sent with PrintBatch before this
        /// call. After a successful batch it reads the ticket back, copies the Z and receipt
        /// numbers and builds PayList. If the ticket read fails, the result stays successful with a
        /// null PayList.
        /// </summary>
        public SybenoResult EndReceipt(List<string> messages)
        {
            _result.Clear();

            Yenim_stTicket();

            YenibachList();

            byte[] tmpBuffer = new byte[1024];
            int tmpBufferLen;
            tmpBufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintTotalsAndPayments(tmpBuffer, tmpBuffer.Length);
            BachListEkle("prepare_PrintTotalsAndPayments", 0xFF8A89, tmpBuffer, tmpBufferLen);

            tmpBuffer = new byte[1024];
            tmpBufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintBeforeMF(tmpBuffer, tmpBuffer.Length);
            BachListEkle("prepare_PrintBeforeMF", 0xFF8A89, tmpBuffer, tmpBufferLen);

            // Mesaj sends its messages directly rather than queuing them, so they reach the device
            // before the batch sent below. Its bool result is ignored, and a failed message does
            // not stop the closing steps.
            Mesaj(messages);

            tmpBuffer = new byte[1024];
            tmpBufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintMF(tmpBuffer, tmpBuffer.Length);
            BachListEkle("prepare_PrintMF", 0xFF8A89, tmpBuffer, tmpBufferLen);


            _result = PrintBatch("Fiş sonu");

            if (_result.IsSuccess)
            {
                // Runs only after the batch succeeded, and refills _mStTicket, which Mesaj
                // replaced, with the finished document.
                uint lRetVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicket(_currentInterface,
                                                     ReferansNumarasi,
                                                     ref _mStTicket,
                                                     60000);

                if (_result.IsSuccess && lRetVal == 0)
                {
                    this.ZNumber = _mStTicket.ZNo;
                    this.ReceiptNumber = _mStTicket.FNo;
                    List<Pay> pays = new List<Pay>();

                    if(_mStTicket?.stPayment != null)
                    {
                        // Payment entries are read until the first null one; entries after a null
                        // are not looked at. Each type goes from uint through int into the model
                        // enum.
                        foreach (var item in _mStTicket.stPayment)
                        {
                            if (item == null)
                            {
                                break;
                            }
                            pays.Add(new Pay()
                            {
                                Amount = item.payAmount,
                                TypeOfPayment = (Models.TypeOfPayment)(int)item.typeOfPayment,
                                BankaId = item.stBankPayment?.bankBkmId ?? 0
                            });
                        }
                    }
                    
                    _result.PayList = pays;
                    return _result;
                }

                _result.PayList = null;
                return _result;
            }

            return _result;
        }

        /// <summary>
        /// Builds one user message per string and prints them all in one call on the open document.
        /// It returns true only when the device returns 0. An empty list, a device error or any
        /// exception, such as a null list, gives false.
        /// </summary>
        public bool Mesaj(List<string> messages)
        {
            try
            {
                ushort retMsgCntr = (ushort)messages.Count;

                if (retMsgCntr > 0)
                {
                    ST_USER_MESSAGE[] stUserMsgs = new ST_USER_MESSAGE[retMsgCntr];
                    for (int i = 0; i < stUserMsgs.Length; i++)
                    {
                        ST_USER_MESSAGE objUserMsg = new ST_USER_MESSAGE()
                        {
                            message = messages[i],
                            len = (byte)messages[i].Length
                        };

                        // Messages containing "Çağrıno" get flag 0x18 and all others get 0x2010;
                        // the flags are passed on as they are.
                        if (objUserMsg.message.Contains("Çağrıno"))
                        {
                            objUserMsg.flag = 0x18;
                        }
                        else
                        {
                            objUserMsg.flag = 0x2010;
                        }
                        stUserMsgs[i] = objUserMsg;
                    }

                    _mStTicket = new ST_TICKET();
                    if (GMPSmartDLLNet.Json_GMPSmartDLL.FP3_PrintUserMessage(_currentInterface,
                                                                         ReferansNumarasi,
                                                                         ref stUserMsgs,
                                                                         retMsgCntr,
                                                                         ref _mStTicket,
                                                                         60000) == 0)
                    {
                        return true;
                    }
                }
                return false;
            }catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Voids all lines of a document, where 0 selects the current ReferansNumarasi. It does not
        /// close the document; FisBaslat, FaturaBaslat and BitmemisFisVarmi follow it with
        /// CloseDocument.
        /// </summary>
        public SybenoResult FisIptal(ulong kapaTilacakFis = 0)
        {

            _result.Clear();

            Yenim_stTicket();

            if (kapaTilacakFis == 0)
            {
                kapaTilacakFis = ReferansNumarasi;
            }
            var retVal = Json_GMPSmartDLL.FP3_VoidAll(_currentInterface,
                   kapaTilacakFis,
                   ref _mStTicket,
                   60000);
            
            if (retVal == 0)
            {
                _result.Message = "Fiş iptal edildi";
                _result.IsSuccess = true;
                return _result;
            }

            // Code 0x815 gets a heading saying that a receipt with payments can't be voided; other
            // codes get a general one.
            _result.Message = HataGoster(retVal, (retVal == 0x815
                                                    ? "Ödeme yapılmış fiş iptal edilemez{FP3_VoidAll}"
                                                    : "Fiş iptal edilemedi{FP3_VoidAll}"));
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Voids the payment at index on the current document and waits up to 600 seconds. The
        /// default index is 0.
        /// </summary>
        public SybenoResult OdemeIptal(ushort index = 0)
        {
            _result.Clear();

            Yenim_stTicket();

            var retVal = Json_GMPSmartDLL.FP3_VoidPayment(_currentInterface,
                                                   ReferansNumarasi,
                                                   index,
                                                   ref _mStTicket,
                                                   600000);

            if (retVal != 0)
            {
                _result.Message = HataGoster(retVal, "Ödeme iptal edilemedi{FP3_VoidPayment}");
                _result.IsSuccess = false;
                return _result;
            }

            _result.Message = "Ödeme iptal edildi";
            _result.IsSuccess = true;
            return _result;
        }

        /// <summary>
        /// Closes the document with the given reference, where 0 selects the current
        /// ReferansNumarasi. On success ReferansNumarasi is set to 0, even when an explicit,
        /// different reference was closed. The shared result is not cleared first, but every path
        /// sets both Message and IsSuccess.
        /// </summary>
        public SybenoResult CloseDocument(ulong kapaTilacakFis = 0)
        {
            if (kapaTilacakFis == 0)
            {
                kapaTilacakFis = ReferansNumarasi;
            }

            var retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Close(_currentInterface,
                                                  kapaTilacakFis,
                                                  60000);
            if (retVal == 0)
            {
                ReferansNumarasi = 0;

                _result.Message = "Açık fiş kapatıldı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Açık fiş kapatılamadı{FP3_Close}");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Requires pairing. It writes ticketLimit to a device tag, reads the current ticket
        /// header, overwrites its lines from setting.HeaderLines and sends it with password sifre.
        /// On 0 or 0x820 it reads the tax rates and departments, rebuilds all 12 department slots
        /// from setting.Departman and sends them. Code 0x971 from either sending step gets a
        /// message telling the user to close the program and take a Z report from the register.
        /// </summary>
        public SybenoResult LoadSetting(SettingModel setting , uint ticketLimit = 88000, string sifre = "0000")
        {

            if (EslesmeKontrol())
            {

                ST_TAX_RATE[] taxRate = new ST_TAX_RATE[8];

                ST_DEPARTMENT[] departments = new ST_DEPARTMENT[12];

                var ticketLimitbyte = new byte[6];

                // The limit is padded to 12 decimal digits and packed two digits per byte: 88000
                // gives "000000088000", which becomes 00 00 00 08 80 00.
                ConvertstringToHexArray(ticketLimit.ToString().PadLeft(12, '0'), ref ticketLimitbyte);

                var retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_SetTlvData(_currentInterface, 0x00DFED54, ticketLimitbyte, 6);

                if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Fiyat limiti ayarlanamdı{FP3_SetTlvData}");
                    _result.IsSuccess = false;
                    return _result;
                }

                ST_TICKET_HEADER stTcktHeader = new ST_TICKET_HEADER();
                ushort TicketHeaderInfoCntr_Ptr = 0;
                ushort TicketItemInfoCntr_Ptr = 0;
                // The header counters are filled here and passed on unchanged to
                // FP3_FunctionChangeTicketHeader.
                retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicketHeader(_currentInterface, 255, ref stTcktHeader, ref TicketHeaderInfoCntr_Ptr, 60000);
                if (retVal != 0)
                {
                    _result.Message = HataGoster(retVal, "Başlık bilgileri okunamadı{FP3_GetTicketHeader}");
                    _result.IsSuccess = false;
                    return _result;
                }

                // setting.HeaderLines must have at least 10 entries, since indexes 0 to 9 are
                // read.
                stTcktHeader.szMerchName1 = setting.HeaderLines[0];
                stTcktHeader.szMerchName2 = setting.HeaderLines[1];
                stTcktHeader.szMerchAddr1 = setting.HeaderLines[2];
                stTcktHeader.szMerchAddr2 = setting.HeaderLines[3];
                stTcktHeader.szMerchAddr3 = setting.HeaderLines[4];
                stTcktHeader.VATOffice = setting.HeaderLines[5];
                stTcktHeader.VATNumber = setting.HeaderLines[6];
                stTcktHeader.MersisNo = setting.HeaderLines[7];
                stTcktHeader.TicariSicilNo = setting.HeaderLines[8];
                // An empty tenth line leaves the web address as read from the device.
                if (setting.HeaderLines[9] != "")
                {
                    stTcktHeader.WebAddress = setting.HeaderLines[9];
                }

                
                retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_FunctionChangeTicketHeader(_currentInterface,
                                                                                    sifre,
                                                                                    ref TicketHeaderInfoCntr_Ptr,
                                                                                    ref TicketItemInfoCntr_Ptr,
                                                                                    ref stTcktHeader,
                                                                                    600000);
                switch (retVal)
                {
                    case 0x971:
                        _result.Message = HataGoster(retVal, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
                        _result.IsSuccess = false;
                        break;
                    case 0:
                    case 0x820:

                        Int32 taxRateCntr = 0, deptCntr = 0, retTaxRateCntr = 0, deptCntr2 = 0;
                        retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTaxRates(_currentInterface, ref retTaxRateCntr, ref taxRateCntr, ref taxRate, 8);
                        if (retVal != 0)
                        {
                            _result.Message = HataGoster(retVal, "Kdvler alınamadı{FP3_GetTaxRates}");
                            _result.IsSuccess = false;
                            return _result;
                        }

                        retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetDepartments(_currentInterface, ref deptCntr2, ref deptCntr, ref departments, 12);
                        if (retVal != 0)
                        {
                            _result.Message = HataGoster(retVal, "Departmanlar alınamadı{FP3_GetDepartments}");
                            _result.IsSuccess = false;
                            return _result;
                        }

                        // All 12 slots are replaced with empty departments after the read, so
                        // slots not listed in setting.Departman are sent as empty departments.
                        for (Int32 i = 0; i < departments.Length; i++)
                        {
                            departments[i] = new ST_DEPARTMENT();
                        }

                        foreach (var dmn in setting.Departman)
                        {
                            // dmn.Id is 1-based, and an Id outside 1..12 throws
                            // IndexOutOfRangeException, which is not caught here. The VAT rate is
                            // scaled by 100 to match the device's values: 18 becomes 1800.
                            var index = System.Convert.ToInt32(dmn.Id) - 1;
                            string description = System.Convert.ToString(dmn.Name);
                            ushort vatrate = (ushort)(System.Convert.ToDecimal(dmn.Vat.VatRate) * 100);

                            int ti = 0;
                            // Only the taxRateCntr entries returned are searched. When no rate
                            // matches, ti stays 0 and the department gets the first tax rate.
                            for (int j = 0; j < taxRateCntr; j++)
                            {
                                if (taxRate[j].taxRate == vatrate)
                                {
                                    ti = j;
                                    break;
                                }
                            }

                            departments[index].u8TaxIndex = System.Convert.ToByte(ti);
                            departments[index].szDeptName = description;
                            // The unit type and currency are parsed from their names, ignoring
                            // case. Every department gets a price of 100 and the largest possible
                            // limit.
                            departments[index].iUnitType = (EItemUnitTypes)System.Enum.Parse(typeof(EItemUnitTypes), "ITEM_NUMBER", true);
                            departments[index].u64Price = System.Convert.ToUInt64(100);
                            departments[index].iCurrencyType = (ECurrency)System.Enum.Parse(typeof(ECurrency),"CURRENCY_TL", true);
                            departments[index].u64Limit = ulong.MaxValue;

                        }

                        // With an empty password the departments are not sent, and 0xF00B falls
                        // into the default failure branch below.
                        retVal = 0xF00B;
                        if (sifre != "")
                        {
                            retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_SetDepartments(_currentInterface, ref departments, (byte)12, sifre);
                        }

                        switch (retVal)
                        {
                            case 0:
                                ReferansNumarasi = 0;
                                _result.Message = "Departmanlar gönderildi";
                                _result.IsSuccess = true;
                                break;
                            case 0x971:
                                _result.Message = HataGoster(retVal, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız");
                                _result.IsSuccess = false;
                                break;
                            default:
                                _result.Message = HataGoster(retVal, "Departmanlar gönderilemedi{FP3_SetDepartments}");
                                _result.IsSuccess = false;
                                break;
                        }

                        break;
                    default:
                        _result.Message = HataGoster(retVal, "Başlıklar gönderilemedi{FP3_FunctionChangeTicketHeader}");
                        _result.IsSuccess = false;
                        break;

                }
            }
            else
            {
                // When pairing fails, _result still holds the message Esles set, with IsSuccess
                // forced to false.
                _result.IsSuccess = false;
                return _result;
            }
            return _result;
        }

        /// <summary>
        /// Copies the first str.Length bytes of str encoded with Encoding.Default into arr,
        /// starting at 0; the rest of arr keeps its bytes. A null str throws, and so does a string
        /// longer than arr.
        /// </summary>
        private void ConvertAscToBcdArray(string str, ref byte[] arr)
        {
            Array.Copy(Encoding.Default.GetBytes(str), 0, arr, 0, str.Length);
        }

        /// <summary>
        /// Reads hex digit pairs left to right into bytes in the same order: "0711" gives 07 11. A
        /// trailing odd character is ignored, and outByteArr must hold at least half the string's
        /// length.
        /// </summary>
        private static void ConvertstringToHexArray(string s, ref byte[] outByteArr)
        {
            byte[] byteArray = new byte[s.Length / 2];

            for (int i = 0; i < byteArray.Length; i++)
            {
                string tmpStr = s.Substring(i * 2, 2);
                byteArray[i] = Convert.ToByte(tmpStr, 16);
            }

            Array.Copy(byteArray, 0, outByteArr, 0, byteArray.Length);
        }
        /// <summary>
        /// Returns 24 zero bytes on each call, which FaturaBaslat passes as the document's unique
        /// id.
        /// </summary>
        private byte[] GetUniqueIdByInterface()
        {
            return new byte[24];
        }

        /// <summary>
        /// Codes 0x20 and 0xF007 return only their decimal values, "32" and "61447", with no lookup
        /// or markup. For other codes it reads the library's text for the code into 256 bytes,
        /// decodes it, trims it and lowercases it.
        /// </summary>
        private string HataGoster(uint eReturnCode, string mesaj)
        {
            if (eReturnCode == 0x00000020)
            {
                return "32";
            }
            else if (eReturnCode == 0x0000F007)
            {
                return "61447";
            }

            byte[] error = new byte[256];
            GMPSmartDLLNet.GMPSmartDLLNet.GetErrorMessage(eReturnCode, error);

            string cihaz = "<size=8>Cihaz seri no :" + _cihazSeriNo + " <br> Cihaz ip: " + _cihazIp + "</size>";
            // The code is shown in hex, padded to at least four digits: 0x820 gives "0x0820", and
            // 0 gives "0x0000".
            string hata = "<size=8>Hata kodu     : 0x" + eReturnCode.ToString("X2").PadLeft(4, '0') + "<br>Hata açıklama : " + GMPSmartDLLNet.GMP_Tools.SetEncoding(error).Trim().ToLower().ToString() + "</size>";

            // mesaj is shown bold and red, and the text between "{" and "}" moves to a smaller
            // white line. "Fiş başlatılamadı{FP3_Start}" thus shows the heading with "FP3_Start"
            // on its own line, followed by the code block and the device block.
            return "<size=12><b><color=#ff0000>" + mesaj.Replace("{", "<br><size=8><color=#ffffff>").Replace("}", "</color></size><br>") + "</color></b></size>" + "<br><br><br>" + hata + cihaz;
        }

        /// <summary>
        /// Reads two hex digits per byte but stores the bytes in reverse order: "A1B2C3" gives C3
        /// B2 A1. outByteArrLen is s.Length / 2, so a trailing odd character is dropped.
        /// BachListEkle uses it for the tag and length, and GetBatchCommand uses it to read them
        /// back.
        /// </summary>
        private void stringToByteArray(string s, byte[] outByteArr, ref int outByteArrLen)
        {
            byte[] byteArray = new byte[s.Length / 2];
            for (int i = 0; i < byteArray.Length; i++)
            {
                string tmpStr = s.Substring(i * 2, 2);
                byteArray[byteArray.Length - 1 - i] = Convert.ToByte(tmpStr, 16);
            }
            outByteArrLen = byteArray.Length;
            Array.Copy(byteArray, 0, outByteArr, 0, byteArray.Length);
        }

        /// <summary>
        /// Writes the first bufferLen bytes as uppercase hex, two characters per byte, keeping
        /// their order.
        /// </summary>
        private string ByteArrayToString(byte[] buffer, int bufferLen)
        {
            string convertedBufferToHexString = string.Empty;

            for (int i = 0; i < bufferLen; i++)
            {
                convertedBufferToHexString += buffer[i].ToString("X2");
            }
            return convertedBufferToHexString;
        }

        /// <summary>
        /// Same parsing as stringToByteArray but keeping the order: "A1B2C3" gives A1 B2 C3.
        /// </summary>
        private void stringToByteArray_Rev(string s, byte[] outByteArr, ref int outByteArrLen)
        {
            byte[] byteArray = new byte[s.Length / 2];

            for (int i = 0; i < byteArray.Length; i++)
            {
                string tmpStr = s.Substring(i * 2, 2);
                byteArray[i] = Convert.ToByte(tmpStr, 16);
            }

            outByteArrLen = byteArray.Length;
            Array.Copy(byteArray, 0, outByteArr, 0, byteArray.Length);
        }

        /// <summary>
        /// Inspects an unfinished document by its reference: it applies the option flags, reads the
        /// ticket, copies the Z and receipt numbers and collects the payments. It then compares
        /// pFisTutari with the ticket's total and paid amount. When all three are equal it tries to
        /// finish the document; when nothing is paid it voids and closes it; when there is payment
        /// but no bank payment it voids and closes it; when a bank payment exists it leaves the
        /// document alone. Every case except a finished document returns IsSuccess false with a
        /// fixed marker message.
        /// </summary>
        public SybenoResult BitmemisFisVarmi(ulong kapatilmamisFisNumarasi , uint pFisTutari)
        {
            Yenim_stTicket();

            ulong ulFlag = 0;
            var retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface,
                                                kapatilmamisFisNumarasi,
                                                ref ulFlag,
                                                0x07,
                                                0,
                                                60000);

            if (retVal == 0)
            {
                retVal = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicket(_currentInterface,
                                                     kapatilmamisFisNumarasi,
                                                     ref  _mStTicket,
                                                     60000);

                if (retVal == 0)
                {
                    this.ZNumber = _mStTicket.ZNo;
                    this.ReceiptNumber = _mStTicket.FNo;
                    List<Pay> pays = new List<Pay>();
                    var odenenTutar = _mStTicket.TotalReceiptPayment;
                    var fisTutari = _mStTicket.TotalReceiptAmount;
                    // Becomes true when any payment entry read has a bank part with bankBkmId
                    // above 0.
                    var bankaTahsilat = false;

                    if (_mStTicket?.stPayment != null)
                    {
                        foreach (var item in _mStTicket.stPayment)
                        {
                            if (item == null)
                            {
                                break;
                            }

                            ushort bankId = 0;

                            if (item.stBankPayment != null)
                            {
                                bankId = item.stBankPayment.bankBkmId;

                                if (bankId > 0)
                                {
                                    bankaTahsilat = true;
                                }
                            }

                            pays.Add(new Pay()
                            {
                                Amount = item.payAmount,
                                TypeOfPayment = (Models.TypeOfPayment)(int)item.typeOfPayment,
                                BankaId = bankId
                            });
                        }
                    }

                    // Example: with total 1500, pFisTutari 1500 and paid 1500, the document is
                    // finished. With total 1500 and 1000 paid in cash only, it is voided and
                    // closed. With 1000 paid including a card payment under bank id 5, the "-1|"
                    // marker is returned and the document stays open.
                    if (fisTutari == pFisTutari &&
                        pFisTutari == odenenTutar)
                    {
                        // Success is reported only when the finishing step got through MF.
                        if (BitmemisFisVarsaTamamlamaya_calis(kapatilmamisFisNumarasi, _mStTicket) != 3)
                        {
                            _result.IsSuccess = false;
                            _result.Message = "Fiş tamamlanamadı";
                            _result.PayList = pays;
                            return _result;
                        }

                        _result.IsSuccess = true;
                        _result.Message = "0";
                        _result.PayList = pays;
                        return _result;
                    }
                    else if (odenenTutar == 0)
                    {
                        //İptal et 
                        _result = FisIptal(kapatilmamisFisNumarasi);
                        // The fixed marker set below replaces whatever the void and close
                        // returned.
                        CloseDocument(kapatilmamisFisNumarasi);

                        _result.IsSuccess = false;
                        _result.Message = "FişVarTahsilatYok";
                        _result.PayList = null;
                        return _result;
                    }
                    else if (!bankaTahsilat)
                    {
                        //İptal et 
                        // A void or close that fails is returned with its own message.
                        _result = FisIptal(kapatilmamisFisNumarasi);
                        // The close is tried only after the void succeeded.
                        if (_result.IsSuccess)
                        {
                            _result = CloseDocument(kapatilmamisFisNumarasi);
                        }

                        if (_result.IsSuccess)
                        {
                            _result.IsSuccess = false;
                            _result.Message = "FişFarklıBankaTahsilatiYok";
                        }
                        _result.PayList = null;
                        return _result;
                    }
                    else
                    {
                        // With a bank payment present the document is left open, and the collected
                        // payments go back to the caller.
                        _result.IsSuccess = false;
                        _result.Message = "-1|BankaTahsilatı vardı işlem yapılamadı";
                        _result.PayList = pays;
                        return _result;
                    }
                }

                _result.Message = HataGoster(retVal, "Fiş kontrol edilemedi{FP3_GetTicket}");
                _result.IsSuccess = false;
                _result.PayList = null;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Fiş kontrol edilemedi{FP3_OptionFlags}");
            _result.IsSuccess = false;
            _result.PayList = null;
            return _result;
        }

        /// <summary>
        /// Acts only when the ticket is not null and its total and paid amount are both above 0 and
        /// equal. It then calls totals-and-payments, before-MF and MF printing in that order, and
        /// each step runs whatever the previous one returned. The result is the number (1, 2 or 3)
        /// of the last step that returned 0 or 0x820, or 0 when none did or the condition failed.
        /// For example, a failing totals step, a good before-MF and a failing MF give 2. An
        /// exception goes to holdUp if given, and the progress so far is returned.
        /// </summary>
        public int BitmemisFisVarsaTamamlamaya_calis(ulong kapatilmamisFisNumarasi, ST_TICKET mStTicket, Func<string,bool,bool> holdUp = null)
        {
            var sonuc = 0;

            try
            {
                if(mStTicket != null &&  mStTicket.TotalReceiptAmount > 0 && mStTicket.TotalReceiptPayment > 0 && mStTicket.TotalReceiptAmount == mStTicket.TotalReceiptPayment)
                {
                    uint retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintTotalsAndPayments(_currentInterface,
                                                                    kapatilmamisFisNumarasi,
                                                                    60000);
                    if (retVal == 0 || retVal == 0x820)
                    {
                        sonuc = 1;
                    }

                    retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintBeforeMF(_currentInterface,
                                                                kapatilmamisFisNumarasi,
                                                                60000);

                    if (retVal == 0 || retVal == 0x820)
                    {
                        sonuc = 2;
                    }

                    retVal = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintMF(_currentInterface,
                                                                kapatilmamisFisNumarasi,
                                                                600000);
                    if (retVal == 0 || retVal == 0x820)
                    {
                        sonuc = 3;
                    }
                }               
            }
            catch (Exception ex)
            {
                if(holdUp!= null)
                {
                    holdUp(ex.Message, false);
                }
            }

            return sonuc;
        }

        /// <summary>
        /// Requires pairing, then runs report function eFunc with the supervisor password and
        /// optional Z-number and date ranges. The Z range is set only when both numbers are above
        /// 0. The date range is set only when checkDate is true and both dates are given, and it
        /// runs from 00:00:00 on the start day to 23:59:59 on the end day. On success
        /// ReferansNumarasi is reset to 0.
        /// </summary>
        public SybenoResult Raporlar(FunctionFlags eFunc , string password = "0000" , int startZNumber = 0, int endZNumber = 0, bool checkDate = false, 
            DateTime? startDate = null, DateTime? endDate = null)
        {

            if (!EslesmeKontrol())
            {
                return _result;
            }


            ST_FUNCTION_PARAMETERS date_parameter = new ST_FUNCTION_PARAMETERS();


            if (startZNumber > 0 && endZNumber > 0)
            {
                date_parameter.ZNo_Start = Convert.ToUInt32(startZNumber);
                date_parameter.ZNo_Finish = Convert.ToUInt32(endZNumber);
            }

            date_parameter.supervisor = new byte[13];
            // The password's bytes go into a 13-byte field, so a password longer than 13
            // characters makes Array.Copy throw.
            Array.Copy(Encoding.Default.GetBytes(password), date_parameter.supervisor, password.Length);


            if (checkDate && startDate != null && endDate != null)
            {
                date_parameter.date_Start.day = Convert.ToByte(startDate.Value.Day);
                date_parameter.date_Start.month = Convert.ToByte(startDate.Value.Month);
                // The last two digits of the year are parsed as a decimal number, so a year ending
                // in "09" becomes 9.
                date_parameter.date_Start.year = Convert.ToByte(startDate.Value.Year.ToString().Substring(2, 2));

                date_parameter.time_Start.hour = 0;
                date_parameter.time_Start.minute = 0;
                date_parameter.time_Start.second = 0;

                date_parameter.date_Finish.day = Convert.ToByte(endDate.Value.Day);
                date_parameter.date_Finish.month = Convert.ToByte(endDate.Value.Month);
                date_parameter.date_Finish.year = Convert.ToByte(endDate.Value.Year.ToString().Substring(2, 2));

                date_parameter.time_Finish.hour = 23;
                date_parameter.time_Finish.minute = 59;
                date_parameter.time_Finish.second = 59;
            }

            var retVal = Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface,
                                                            (int)eFunc,
                                                            ref date_parameter,
                                                            120000);

            if (retVal == 0)
            {
                ReferansNumarasi = 0;
                _result.Message = "Rapor alındı";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Rapor alınamadı{FP3_FunctionReports}");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// Same report call as Raporlar, with the fixed function code 12 and only the password set.
        /// Success resets ReferansNumarasi to 0 and returns "Ok".
        /// </summary>
        public SybenoResult CashDrawerOpen(string password = "0000")
        {

            if (!EslesmeKontrol())
            {
                return _result;
            }


            ST_FUNCTION_PARAMETERS date_parameter = new ST_FUNCTION_PARAMETERS();
            date_parameter.supervisor = new byte[13];
            Array.Copy(Encoding.Default.GetBytes(password), date_parameter.supervisor, password.Length);
            var retVal = Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface,
                                                            12,
                                                            ref date_parameter,
                                                            120000);

            if (retVal == 0)
            {
                ReferansNumarasi = 0;
                _result.Message = "Ok";
                _result.IsSuccess = true;
                return _result;
            }

            _result.Message = HataGoster(retVal, "Fail{FP3_FunctionReports}");
            _result.IsSuccess = false;
            return _result;
        }

        /// <summary>
        /// FaturaBaslat converts these values with Convert.ToByte into the invoice's source byte,
        /// so they must stay within 0..255.
        /// </summary>
        public enum FaturaTipi
        {
            FATURA = 0,
            E_FATURA = 1,
            E_ARSIV = 2,
        }
    }
}
