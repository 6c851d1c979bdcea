/*
 * Turns the fields of a received reply message into typed values, with one class per kind of
 * reply: echo, unique id, unique id status, sale, device state, firm info and last operation.
 * MsgResult sits on MsgBase and adds the response code, the error code and the error description,
 * and it merges the device's error code with a LocalError that the calling code sets. Most
 * properties follow one pattern. On first read they call GetTag for one field id and decode
 * Data[0..DataLen) as ASCII, windows-1254, BCD, raw binary or a marshalled struct. They then cache
 * the result in a private field, where a sentinel value means "not read yet". When the underlying
 * message changes, OnMessageChange clears the base class caches so the next read decodes the new
 * data.
 */
using System;
using System.Collections.Generic;
using System.Text;
using RalriVo.TLVV;
using RalriVo.OKC;

namespace RalriVo.OKC
{
    /// <summary>
    /// Base for every reply class here. It supplies the common status fields, and each subclass
    /// adds the fields of its own reply.
    /// </summary>
    public class MsgResult :MsgBase
    {
        /// <summary>
        /// Cache for RespCode. An empty string means "not decoded yet", so an absent tag or an
        /// empty tag is looked up again on every read.
        /// </summary>
        string _RespCode = string.Empty;
        /// <summary>
        /// Nullable so that a decoded code of 0 is told apart from "not read yet". Null forces the
        /// next ErrCode read to decode the tag again.
        /// </summary>
        protected int? _ErrCode = null;
        /// <summary>
        /// Cache for ErrDescription, which uses the same empty-means-unread rule as _RespCode. The
        /// internal setter can also fill it.
        /// </summary>
        protected string _ErrorDescription = string.Empty;

        public MsgResult()
        {
           // A new result starts as success, so HasError depends only on the device's error code
           // until some code sets LocalError.
           LocalError = LocalErrors.ER_SUCCESS;
        }

        /// <summary>
        /// OKC Cevap Kodu
        /// </summary>
        public string RespCode
        {
            get
            {
                // The tag is read only while the cache is empty. Once a non-empty code is stored,
                // later reads return it without touching the message.
                if (String.IsNullOrEmpty(_RespCode))
                {
                     TLV tag = GetTag(TLV_MSGFIELDS.MF_TrRespCode);
                     if (tag != null)
                     {
                         // Decodes exactly DataLen bytes as ASCII, so any bytes beyond DataLen in
                         // Data are ignored.
                         _RespCode = Encoding.ASCII.GetString( tag.Data,0 ,tag.DataLen);
                     }
                 }
                 // The cache is initialised to an empty string, but the ?? guard still ensures
                 // callers never get null.
                 return _RespCode ?? "";
            }
        }
        /// <summary>
        /// OKC Hata Kodu
        /// </summary>
        public int ErrCode
        {
            get
            {
                // Lookup runs only while the nullable cache is empty. A missing tag leaves it
                // null, so the lookup repeats on each read until the tag appears.
                if (!_ErrCode.HasValue)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_TrErrCode);

                    if (tag != null)
                    {
                        // Prefixing "0" keeps the text non-empty for a zero-length tag and does
                        // not change the numeric value. Example: tag text "0102" becomes "00102",
                        // which parses to 102. An empty tag becomes "0".
                        string errCodeText = "0" + Encoding.ASCII.GetString(tag.Data, 0, tag.DataLen);
                        // Text made only of zeros (such as "0000", or the "0" from an empty tag)
                        // is stored as 0 without calling Convert.ToInt32. Any other text is
                        // parsed, so non-digit characters make Convert.ToInt32 throw
                        // FormatException.
                        if (errCodeText.TrimStart(new Char[]{'0'} ).Length>0)
                            _ErrCode =  Convert.ToInt32(errCodeText);
                        else
                            _ErrCode =  0;
                    }
                }
                // Precedence: a non-zero device error code wins. Otherwise a LocalError other than
                // ER_SUCCESS is returned as its int value. Otherwise the result is 0. Callers
                // therefore see one number that can come from either source.
                if (_ErrCode.HasValue && _ErrCode.Value != 0)
                {
                    return _ErrCode.Value;
                }
                else if (LocalError != LocalErrors.ER_SUCCESS)
                    return (int)LocalError;
                else
                    return 0;
            }
        }
        /// <summary>
        /// OKC Hata Açıklaması
        /// </summary>
        public string ErrDescription
        {
            get
            {
                if (String.IsNullOrEmpty(_ErrorDescription))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCErrDescription);

                    if (tag != null)
                    {
                        _ErrorDescription = HexUtil.TREncoding.GetString(tag.Data, 0, tag.DataLen);
                    }
                }
                return _ErrorDescription ?? "";
            }
            internal set
            {
                _ErrorDescription = value;
            }
        }
        /// <summary>
        /// Tespit Edilen Sistem Hatası
        /// </summary>
        public LocalErrors LocalError { set; get; }
        /// <summary>
        /// Hata tespiti
        /// </summary>
        public bool HasError
        {
            get
            {
                // True when ErrCode is positive or a local error is set. Because ErrCode already
                // folds in LocalError, a local error with a positive value satisfies both tests.
                return (ErrCode > 0 || LocalError != LocalErrors.ER_SUCCESS);
            }
        }

        public bool MustTakeZRep
        {
            get
            {
                // Inclusive range 102 to 104 of ErrCode. ErrCode can be the int value of
                // LocalError when the device code is 0, so a local error whose value falls in that
                // range also makes this true.
                return (ErrCode >= 102 && ErrCode <= 104);
            }
        }

        /// <summary>
        /// Runs the base handling first, then clears the three caches declared in MsgResult so that
        /// RespCode, ErrCode and ErrDescription decode the new message on their next read. The
        /// caches declared in subclasses are separate fields and are not touched here.
        /// </summary>
        internal override void OnMessageChange()
        {
            base.OnMessageChange();
            _RespCode = string.Empty;
            _ErrCode = null;
            _ErrorDescription = string.Empty;
        }
    }

    /// <summary>
    /// Reply to an echo request. It exposes the operation in progress, two serial numbers and a
    /// device status object, each decoded lazily from its own tag.
    /// </summary>
    public class EchoResult : MsgResult
    {
        /// <summary>
        /// -1 marks "not read yet". A missing tag is stored as 0, so the lookup happens once either
        /// way.
        /// </summary>
        int _WorkingOprType = -1;
        string _SerialNo = string.Empty;
        OKCStatus _OKCStatus = null;
        string _DeviceSerialNo = string.Empty;

        public EchoResult() : base()
        {

        }
        /// <summary>
        /// Halen Yapılmakta Olan Operasyon
        /// </summary>
        public int WorkingOprType
        {
            get
            {
                // Only the -1 sentinel triggers decoding. After that, the cached value is returned
                // even if it is 0.
                if (_WorkingOprType == -1)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCOprType);

                    if (tag != null)
                        _WorkingOprType = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    else
                        _WorkingOprType = 0;
                }
                return _WorkingOprType;
            }
        }
        /// <summary>
        /// Seri Numarası
        /// </summary>
        public string SerialNo
        {
            get
            {
                // Uses the empty-string sentinel, so if the tag is missing the lookup repeats on
                // each read and "" is returned.
                if (string.IsNullOrEmpty(_SerialNo))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_ECRSeriNo);

                    if (tag != null)
                        _SerialNo = HexUtil.GetString(tag.Data, 0, tag.DataLen);
                }
                return _SerialNo;
            }
        }
        /// <summary>
        /// Cihaz Seri Numarası
        /// </summary>
        public string DeviceSerialNo
        {
            get
            {
                if (string.IsNullOrEmpty(_DeviceSerialNo))
                {
                    // Reads the terminal serial number tag, which is separate from the ECR serial
                    // number tag used by SerialNo.
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_TrTermSerNO);

                    if (tag != null)
                        _DeviceSerialNo = HexUtil.GetString(tag.Data, 0, tag.DataLen);
                }
                return _DeviceSerialNo;
            }
        }
        /// <summary>
        /// OKC Durum Bilgisi
        /// </summary>
        public OKCStatus OKCStatus
        {
            get
            {
                // Null marks "not read yet". When the tag is absent the property returns null and
                // looks it up again on the next read.
                if (_OKCStatus == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_DeviceStatus);

                    if (tag != null)
                        _OKCStatus = new OKCStatus(tag.Data);
                }
                return _OKCStatus;
            }
        }
    }

    /// <summary>
    /// Reply to a unique id request: a serial number, the device status and the unique id value.
    /// </summary>
    public class UniqueResult : MsgResult
    {
        string _SerialNo = string.Empty;
        OKCStatus _OKCStatus = null;
        /// <summary>
        /// 0 is the "not read yet" marker, so a unique id that decodes to 0, or a missing tag,
        /// makes every read repeat the lookup and decoding.
        /// </summary>
        int _UniqueId = 0;
        public UniqueResult() : base()
        {

        }

        /// <summary>
        /// Seri Numarası
        /// </summary>
        public string SerialNo
        {
            get
            {
                if (string.IsNullOrEmpty(_SerialNo))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_ECRSeriNo);

                    if (tag != null)
                        _SerialNo = HexUtil.GetString(tag.Data, 0, tag.DataLen);
                }
                return _SerialNo;
            }
        }
        /// <summary>
        /// OKC Durum Bilgisi
        /// </summary>
        public OKCStatus OKCStatus
        {
            get
            {
                if (_OKCStatus == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_DeviceStatus);

                    if (tag != null)
                        _OKCStatus = new OKCStatus(tag.Data);
                }
                return _OKCStatus;
            }
        }
        public int UniqueId
        {
            get
            {
                if (_UniqueId == 0)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_ESUniqueID);

                    if (tag != null)
                        _UniqueId = HexUtil.Byte2Int(tag.Data,0,tag.DataLen);
                }
                return _UniqueId;
            }
        }
    }

    /// <summary>
    /// Reply to a unique id status query. It carries the status plus the receipt, Z report and EKU
    /// numbers, each cached in a nullable field.
    /// </summary>
    public class UniqueStatusResult:MsgResult
    {
        int? _ReceiptNo = null;
        int? _ZNo = null;
        int? _EkuNo = null;
        UniqueIdStatus? _UniqueStatus = null;
        public UniqueStatusResult()
            : base()
        {

        }
        public UniqueIdStatus UniqueStatus
        {
            get
            {
                // Null means "not read yet". Once set, to either a decoded value or None, the tag
                // is never read again.
                if (_UniqueStatus == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_ESUniqueIDStatus);

                    if (tag != null)
                    {
                        // Only the first data byte is used, and it is cast straight to the enum. A
                        // byte with no matching UniqueIdStatus member still converts and yields an
                        // unnamed enum value.
                        _UniqueStatus = (UniqueIdStatus)tag.Data[0];
                    }
                    else
                        _UniqueStatus = UniqueIdStatus.None;
                }
                return (UniqueIdStatus)_UniqueStatus;
            }
        }

        /// <summary>
        /// Fiş Numarası
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                if (_ReceiptNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);

                    if (tag != null)
                    {
                        // The BCD receipt number is cached. A missing tag is cached as 0, so
                        // ReceiptNo, ZNo and EkuNo each read their tag at most once.
                        _ReceiptNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ReceiptNo = 0;
                }
                return (int)_ReceiptNo;
            }
        }
        /// <summary>
        /// Z Rapor Numarası
        /// </summary>
        public int ZNo
        {
            get
            {
                if (_ZNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCZNo);

                    if (tag != null)
                    {
                        _ZNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ZNo = 0;
                }
                return (int)_ZNo;
            }
        }
        /// <summary>
        /// EKÜ Numarası
        /// </summary>
        public int EkuNo
        {
            get
            {
                if (_EkuNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEKUNO);

                    if (tag != null)
                    {
                        _EkuNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _EkuNo = 0;
                }
                return (int)_EkuNo;
            }
        }
    }

    /// <summary>
    /// SalesResult Mesajı Cevap Sınıf
    /// </summary>
    public class SalesResult : MsgResult
    {
        /// <summary>
        /// Each nullable field is null until its property first runs. A missing tag then stores a
        /// default (false or 0), so no tag is looked up twice.
        /// </summary>
        bool? _IsNotCompleted = null;
        int? _ReceiptNo = null;
        int? _ZNo = null;
        int? _EkuNo = null;
        int? _PaymentType = null;
        decimal? _CashAmt = null;
        decimal? _CCardAmt = null;
        decimal? _OtherAmt = null;
        int? _SeperatedProc = null;
        /// <summary>
        /// Filled on the first read of CCardPayments and kept afterwards, even when the list is
        /// empty.
        /// </summary>
        List<CCardPayment> _CCardPayments = null;
        /// <summary>
        /// Fixed 14-byte output buffer, one ASCII character per digit of yyyyMMddHHmmss. SalesDate
        /// overwrites it in place.
        /// </summary>
        byte[] _salesdate = new byte[14];

        public SalesResult() : base()
        {

        }
        /// <summary>
        /// Satış hatasız Başladı mı?
        /// </summary>
        public bool SalesStarted
        {
            get
            {
                // Not started when the device reported an error and the sale is not flagged as
                // incomplete, or when the device code is 0 but a local error is set. Example:
                // ErrCode 5 with IsNotCompleted true still counts as started, because the device
                // left a sale open.
                if ((ErrCode > 0 && !IsNotCompleted) || (ErrCode == 0 && LocalError != LocalErrors.ER_SUCCESS) )
                {
                    return false;
                }
                return true;
            }
        }

        /// <summary>
        /// Satış Tamamlandı Mı?
        /// </summary>
        public bool IsNotCompleted
        {
            get
            {
                if (_IsNotCompleted == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCFiscNotCompleted);

                    if (tag != null)
                    {
                        // Any positive BCD value counts as "not completed". A value of 0 counts as
                        // completed.
                        _IsNotCompleted = (HexUtil.BcdToInt(tag.Data, 0, tag.DataLen) > 0);
                    }
                    else
                        _IsNotCompleted = false;
                }
                return (bool)_IsNotCompleted;
            }
        }
        /// <summary>
        /// satış tarihi yyyyMMddHHmmss
        /// </summary>
        public byte[] SalesDate
        {
            get {
                // Unlike the other properties, this one has no cache and decodes the tag again on
                // every read.
                TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_ESSaleDate);

                if (tag != null)
                {
                    // Writes DataLen*2 characters into _salesdate from index 0, two digits per BCD
                    // byte. A 7-byte tag fills all 14 positions.
                    HexUtil.BcdToAsc(tag.Data, _salesdate, 0, tag.DataLen * 2);
                }
                // Returns the same array instance on every call, so a caller that keeps it sees
                // later overwrites. With no tag, it returns whatever the buffer already holds.
                return _salesdate;
            }
        }
        /// <summary>
        /// Fiş Numarası
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                if (_ReceiptNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);

                    if (tag != null)
                    {
                        _ReceiptNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ReceiptNo = 0;
                }
                return (int)_ReceiptNo;
            }
        }
        /// <summary>
        /// Z Rapor Numarası
        /// </summary>
        public int ZNo
        {
            get
            {
                if (_ZNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCZNo);

                    if (tag != null)
                    {
                        _ZNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ZNo = 0;
                }
                return (int)_ZNo;
            }
        }
        //ecr kaç tane seperate process yapıldığı
        public int SeperatedProc
        {
            get
            {
                if (_SeperatedProc == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_ESSeperateProcess);

                    // Counts how many separate processes the ECR performed. A missing tag is
                    // cached as 0.
                    if (tag != null)
                    {
                        _SeperatedProc = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _SeperatedProc = 0;
                }
                return (int)_SeperatedProc;
            }
        }
        /// <summary>
        /// EKÜ Numarası
        /// </summary>
        public int EkuNo
        {
            get
            {
                if (_EkuNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEKUNO);

                    if (tag != null)
                    {
                        _EkuNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _EkuNo = 0;
                }
                return (int)_EkuNo;
            }
        }
        /// <summary>
        /// Ödeme Tipi
        /// </summary>
        public int PaymentType
        {
            get
            {
                if (_PaymentType == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCPayType);

                    if (tag != null)
                    {
                        _PaymentType = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _PaymentType = 0;
                }
                return (int)_PaymentType;
            }
        }
        /// <summary>
        /// Nakit Ödeme Tutarı
        /// </summary>
        public decimal CashAmt
        {
            get
            {
                if (_CashAmt == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCCashAmt);

                    if (tag != null)
                    {
                        // Amount layout: every byte except the last is BCD whole units, and the
                        // last byte is BCD hundredths. Example: if bytes 00 00 12 34 decode to
                        // 1234 and the final byte 56 decodes to 56, the amount is 1234 + 56/100 =
                        // 1234.56.
                        _CashAmt = HexUtil.BcdToLong(tag.Data, 0, tag.DataLen - 1) + ((decimal)HexUtil.BcdToLong(tag.Data, tag.DataLen - 1, 1) / 100);
                    }
                    else
                        _CashAmt = 0;
                }
                return (decimal)_CashAmt;
            }
        }

        /// <summary>
        /// Kredi Kartı Ödeme Tutarı
        /// </summary>
        public decimal CCardAmt
        {
            get
            {
                if (_CCardAmt == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCCreditAmt);

                    if (tag != null)
                    {
                        // Same whole-units-plus-hundredths layout as CashAmt, read from the credit
                        // amount tag.
                        _CCardAmt = HexUtil.BcdToLong(tag.Data, 0, tag.DataLen - 1) + ((decimal)HexUtil.BcdToLong(tag.Data, tag.DataLen - 1, 1) / 100);
                    }
                    else
                        _CCardAmt = 0;
                }
                return (decimal)_CCardAmt;
            }
        }

        /// <summary>
        /// Çekle Ödeme Tutarı
        /// </summary>
        public decimal OtherAmt
        {
            get
            {
                if (_OtherAmt == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCOtherAmt);

                    if (tag != null)
                    {
                        // Same amount layout again, read from the tag for other payment types.
                        _OtherAmt = HexUtil.BcdToLong(tag.Data, 0, tag.DataLen - 1) + ((decimal)HexUtil.BcdToLong(tag.Data, tag.DataLen - 1, 1) / 100);
                    }
                    else
                        _OtherAmt = 0;
                }
                return (decimal)_OtherAmt;
            }
        }

        /// <summary>
        /// Ödeme Var ise Banka Bilgileri
        /// </summary>
        public List<CCardPayment> CCardPayments
        {
            get
            {
                if (_CCardPayments == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCPayContent);

                    // The list is created before the tag check, so callers get an empty list
                    // instead of null when the tag is missing or empty. The empty list is cached
                    // as well.
                    _CCardPayments = new List<CCardPayment>();
                    if (tag != null && tag.DataLen > 0)
                    {
                        // Byte 0 holds the record count, and the records start right after it at
                        // offset 1.
                        int count = tag.Data[0];
                        int offset = 1;
                        for (int t = 0; t < count; t++)
                        {
                            // MarshalUtil.FromBytes maps the bytes at offset onto the _CCardPay
                            // struct. Each struct is wrapped in a CCardPayment for callers.
                            _CCardPay cpc =  Utils.MarshalUtil.FromBytes<_CCardPay>(tag.Data,offset);
                            _CCardPayments.Add(new CCardPayment(cpc));
                            // Records are read at a fixed 88-byte stride. Example: a count of 2
                            // reads records at offsets 1 and 89.
                            offset += 88;
                        }
                    }
                }
                return _CCardPayments;
            }
        }
    }

    /// <summary>
    /// OKC Genel Statüsünü Bildirir
    /// </summary>
    public class OKCStateResult : MsgResult
    {
        /// <summary>
        /// _IsGPRSConn and _IsIdle use null as "not read yet". _WorkingOprType uses -1, as in
        /// EchoResult.
        /// </summary>
        bool? _IsGPRSConn = null;
        bool? _IsIdle = null;
        int _WorkingOprType = -1;

        public bool? IsGPRSConn
        {
            get
            {
                if (_IsGPRSConn == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCGPRSStatus);
                    if (tag != null)
                    {
                        // Any positive BCD value means connected.
                        _IsGPRSConn = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen) > 0;
                    }
                }
                // Returns null rather than false when the tag is missing. In that case nothing is
                // cached, and the tag is looked up again on the next read.
                return _IsGPRSConn;
            }
        }

        /// <summary>
        /// İşlemde mi yoksa boşta mı?
        /// </summary>
        public bool IsIdle
        {
            get
            {
                if (_IsIdle == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCIsIdle);

                    if (tag != null)
                    {
                        // Any positive BCD value means idle. A missing tag is cached as false, so
                        // IsIdle reports busy when the field is absent.
                        _IsIdle = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen) > 0;
                    }
                    else
                        _IsIdle = false;
                }
                return (bool)_IsIdle;
            }
        }

        /// <summary>
        /// Halen Yapılmakta Olan Operasyon
        /// </summary>
        public int WorkingOprType
        {
            get
            {
                if (_WorkingOprType == -1)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCOprType);

                    if (tag != null)
                        _WorkingOprType = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    else
                        _WorkingOprType = 0;
                }
                return _WorkingOprType;
            }
        }

    }

    /// <summary>
    /// Firma ile ilgili
    /// </summary>
    public class FirmInfoResult : MsgResult
    {

        /// <summary>
        /// Every text cache starts as "" and is refilled only while empty, so an absent tag, or
        /// text that is empty after NUL removal, is looked up again on each read. _FirmType instead
        /// uses -1 as its sentinel.
        /// </summary>
        string _MerchantId = "";
        string _FirmName = "";
        string _RecTitle = "";
        string _TaxOffice = "";
        string _VKN = "";
        string _TCKN = "";
        int _FirmType = -1;
        string _AddressLine_1 = "";
        string _AddressLine_2 = "";
        string _AddressLine_3 = "";
        string _TopSlipNote = "";
        string _DownSlipNote = "";
        string _MersisNo = "";
        string _WebSite = "";
        /// <summary>
        /// Merchant ID
        /// </summary>
        public string MerchantId
        {
            get
            {
                if (String.IsNullOrEmpty(this._MerchantId))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_MerchId);
                    if (tag != null)
                    {
                        // Identifier fields (merchant id, VKN, TCKN) are decoded as ASCII.
                        this._MerchantId = System.Text.Encoding.ASCII.GetString(tag.Data, 0, tag.DataLen);
                        // Removes every NUL character, wherever it appears in the string, so NUL
                        // padding in fixed-width fields never reaches callers.
                        this._MerchantId = this._MerchantId.Replace("\0", "");
                    }
                }
                return this._MerchantId;
            }
        }
        /// <summary>
        /// Firma Adı
        /// </summary>
        public string FirmName
        {
            get
            {
                if (String.IsNullOrEmpty(this._FirmName))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCFirmname);
                    if (tag != null)
                    {
                        // Free-text fields use the Windows Turkish code page (windows-1254), so
                        // Turkish letters decode correctly. ASCII would turn their bytes into
                        // question marks.
                        this._FirmName = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        this._FirmName = this._FirmName.Replace("\0", "");
                    }
                }
                return this._FirmName;
            }
        }
        /// <summary>
        /// Fiş Yanındaki İçerik (Title)
        /// </summary>
        public string ReceiptTitle
        {
            get
            {
                if (String.IsNullOrEmpty(this._RecTitle))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCTitle);
                    if (tag != null)
                    {
                        this._RecTitle = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        this._RecTitle = this._RecTitle.Replace("\0", "");
                    }
                }
                return this._RecTitle;
            }
        }
        /// <summary>
        /// Vergi Dairesi
        /// </summary>
        public string TaxOffice
        {
            get
            {
                if (String.IsNullOrEmpty(this._TaxOffice))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCVDaire);
                    if (tag != null)
                    {
                        this._TaxOffice = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        this._TaxOffice = this._TaxOffice.Replace("\0", "");
                    }
                }
                return this._TaxOffice;
            }
        }
        /// <summary>
        /// Vergi Kimlik Numarası
        /// </summary>
        public string VKNo
        {
            get
            {
                if (String.IsNullOrEmpty(this._VKN))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCVTaxNum);
                    if (tag != null)
                    {
                        // Decoded as ASCII, like the other identifier fields, and then stripped of
                        // NULs.
                        this._VKN = System.Text.Encoding.ASCII.GetString(tag.Data, 0, tag.DataLen);
                        this._VKN = this._VKN.Replace("\0", "");
                    }
                }
                return this._VKN;
            }
        }

        /// <summary>
        /// TC Kimlik Numarası
        /// </summary>
        public string TCKN
        {
            get
            {
                if (String.IsNullOrEmpty(_TCKN))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_TCNo);
                    if (tag != null)
                    {
                        this._TCKN = System.Text.Encoding.ASCII.GetString(tag.Data, 0, tag.DataLen);
                        this._TCKN = this._TCKN.Replace("\0", "");
                    }
                }
                return this._TCKN;
            }
        }

        /// <summary>
        /// Firma Tipi
        /// </summary>
        public int FirmType
        {
            get
            {
                if (_FirmType == -1)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_FirmType);

                    if (tag != null)
                    {
                        // The BCD firm type is cached. A missing tag is cached as 0, so the -1
                        // sentinel is cleared after the first read.
                        _FirmType = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _FirmType = 0;
                }
                return _FirmType;
            }
        }

        /// <summary>
        /// İşyeri Adresi 1.satır
        /// </summary>
        public string AddressLine_1
        {
            get
            {
                if (string.IsNullOrEmpty(_AddressLine_1))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCAddressLine1);

                    if (tag != null)
                    {
                        // Each address line has its own tag and is decoded with the same code page
                        // and NUL removal as the other text fields.
                        _AddressLine_1 = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        _AddressLine_1 = this._AddressLine_1.Replace("\0", "");
                    }
                }
                return _AddressLine_1;
            }
        }

        /// <summary>
        /// İşyeri Adresi 2.satır
        /// </summary>
        public string AddressLine_2
        {
            get
            {
                if (string.IsNullOrEmpty(_AddressLine_2))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCAddressLine2);

                    if (tag != null)
                    {
                        _AddressLine_2 = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        _AddressLine_2 = this._AddressLine_2.Replace("\0", "");
                    }
                }
                return _AddressLine_2;
            }
        }

        /// <summary>
        /// İşyeri Adresi 3.satır
        /// </summary>
        public string AddressLine_3
        {
            get
            {
                if (string.IsNullOrEmpty(_AddressLine_3))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCAddressLine3);

                    if (tag != null)
                    {
                        _AddressLine_3 = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        _AddressLine_3 = this._AddressLine_3.Replace("\0", "");
                    }
                }
                return _AddressLine_3;
            }
        }

        /// <summary>
        /// Slip Üstü
        /// </summary>
        public string TopSlipNote
        {
            get
            {
                if (string.IsNullOrEmpty(_TopSlipNote))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCSlipTopNote);

                    if (tag != null)
                    {
                        _TopSlipNote = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        _TopSlipNote = this._TopSlipNote.Replace("\0", "");
                    }
                }
                return _TopSlipNote;
            }
        }

        /// <summary>
        /// Slip Altı
        /// </summary>
        public string DownSlipNote
        {
            get
            {
                if (string.IsNullOrEmpty(_DownSlipNote))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCSlipDownNote);

                    if (tag != null)
                    {
                        // Same decoding as TopSlipNote, but read from the note tag for the bottom
                        // of the slip.
                        _DownSlipNote = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);

                        _DownSlipNote = this._DownSlipNote.Replace("\0", "");
                    }
                }
                return _DownSlipNote;
            }
        }
        /// <summary>
        /// WebSitesi 
        /// </summary>
        public string WebSite
        {
            get
            {
                if (string.IsNullOrEmpty(_WebSite))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_WEB_SITE);

                    if (tag != null)
                    {
                        _WebSite = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);

                        _WebSite = this._WebSite.Replace("\0", "");
                    }
                }
                return _WebSite;
            }
        }
        /// <summary>
        /// Mersis No
        /// </summary>
        public string MersisNo
        {
            get
            {
                if (String.IsNullOrEmpty(this._MersisNo))
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCMersisNo);
                    if (tag != null)
                    {
                        // Unlike VKNo and TCKN, the Mersis number is decoded with windows-1254
                        // rather than ASCII.
                        _MersisNo = System.Text.Encoding.GetEncoding("windows-1254").GetString(tag.Data, 0, tag.DataLen);
                        _MersisNo = this._MersisNo.Replace("\0", "");
                    }
                }
                return this._MersisNo;
            }
        }
    }

    /// <summary>
    /// LastOperatin Mesaj Cevap Sınıf
    /// </summary>
    public class LastOprResult : MsgResult
    {
        /// <summary>
        /// The nullable caches start as null. _ProcType uses None as its "not read yet" marker, and
        /// _ZOrXRep holds the report object built on first access.
        /// </summary>
        int? _ReceiptNo = null;
        int? _ZNo = null;
        ProcTypes _ProcType = ProcTypes.None;
        decimal? _CashAmt = null;
        decimal? _CCardAmt = null;
        /// <summary>
        /// Typed as object because it holds either a ZReport or an XReport. Callers must check
        /// ProcType and cast.
        /// </summary>
        object _ZOrXRep = null;


        /// <summary>
        /// Son Operasyon Tipi
        /// </summary>
        public ProcTypes ProcType
        {
            get
            {
                // None doubles as the sentinel, so when the tag is missing or decodes to None, the
                // tag is looked up again on each read.
                if (_ProcType == ProcTypes.None)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCEX_OprType);

                    if (tag != null)
                    {
                        // The BCD value is cast to ProcTypes without a range check. A value with
                        // no matching member becomes an unnamed enum value.
                        _ProcType = (ProcTypes)HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ProcType = ProcTypes.None;
                }
                return _ProcType;
            }
        }
        /// <summary>
        /// Fiş Numarası
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                if (_ReceiptNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);

                    if (tag != null)
                    {
                        _ReceiptNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ReceiptNo = 0;
                }
                return (int)_ReceiptNo;
            }
        }
        /// <summary>
        /// Z Rapor Numarası
        /// </summary>
        public int ZNo
        {
            get
            {
                if (_ZNo == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCZNo);

                    if (tag != null)
                    {
                        _ZNo = HexUtil.BcdToInt(tag.Data, 0, tag.DataLen);
                    }
                    else
                        _ZNo = 0;
                }
                return (int)_ZNo;
            }
        }
        /// <summary>
        /// Nakit Ödeme Tutarı
        /// </summary>
        public decimal CashAmt
        {
            get
            {
                if (_CashAmt == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCCashAmt);

                    if (tag != null)
                    {
                        // Same amount layout as in SalesResult: the last byte is hundredths, and
                        // all earlier bytes are whole units.
                        _CashAmt = HexUtil.BcdToLong(tag.Data, 0, tag.DataLen -1) + ((decimal)HexUtil.BcdToLong(tag.Data, tag.DataLen - 1, 1) / 100);
                    }
                    else
                        _CashAmt = 0;
                }
                return (decimal)_CashAmt;
            }
        }

        /// <summary>
        /// Kredi Kartı ile Ödeme Tutarı
        /// </summary>
        public decimal CCardAmt
        {
            get
            {
                if (_CCardAmt == null)
                {
                    TLV tag = GetTag(TLV_MSGFIELDS.MF_OKCCreditAmt);

                    if (tag != null)
                    {
                        _CCardAmt = HexUtil.BcdToLong(tag.Data, 0, tag.DataLen - 1) + ((decimal)HexUtil.BcdToLong(tag.Data, tag.DataLen - 1, 1) / 100);
                    }
                    else
                        _CCardAmt = 0;
                }
                return (decimal)_CCardAmt;
            }
        }
        /// <summary>
        /// Z/X Rapor Nesnesi
        /// </summary>
        public object ZOrXRep
        {
            get
            {
                // A report object is built only when the last operation was an X or Z report. Any
                // other operation type returns null.
                if (ProcType == ProcTypes.XRep || ProcType == ProcTypes.ZRep)
                {
                    if (_ZOrXRep == null)
                    {
                        TLV tag = null;
                        //ZRep,ZRepOLD,XRep,XRepOLD rapor upper field'ları
                        if (ProcType == ProcTypes.ZRep)
                        {
                            tag = GetTag(TLV_MSGFIELDS.MF_SpZRepData);
                            // A payload shorter than 600 bytes is marshalled as the ZRepOLD
                            // layout, and anything of 600 bytes or more as ZRep. Both are wrapped
                            // in ZReport, so callers see one type.
                            if (tag.DataLen < 600)//eski rapor 
                            {
                                // FromBytes maps the start of Data onto the struct. Only the
                                // DataLen check above picks which layout is used.
                                ZRepOLD _ZRep = Utils.MarshalUtil.FromBytes<ZRepOLD>(tag.Data);
                                _ZOrXRep = new ZReport(_ZRep);
                            }
                            else//yeni rapor
                            {
                                ZRep _ZRep = Utils.MarshalUtil.FromBytes<ZRep>(tag.Data);
                                _ZOrXRep = new ZReport(_ZRep);
                            }

                        }
                        else
                        {
                            // X reports come from their own tag and use the same 600-byte split
                            // between the XRepOLD and XRep layouts, both wrapped in XReport.
                            tag = GetTag(TLV_MSGFIELDS.MF_OKCXRepData);
                            if (tag.DataLen < 600)//eski rapor 
                            {
                                XRepOLD _XRep = Utils.MarshalUtil.FromBytes<XRepOLD>(tag.Data);
                                _ZOrXRep = new XReport(_XRep);
                            }
                            else
                            {
                                XRep _XRep = Utils.MarshalUtil.FromBytes<XRep>(tag.Data);
                                _ZOrXRep = new XReport(_XRep);
                            }
                        }

                    }
                    // Cached after the first build, so the marshalling happens at most once while
                    // _ZOrXRep stays set.
                    return _ZOrXRep;
                }
                else
                    return null;
            }
        }

        /// <summary>
        /// Adds no setup of its own. The caches start at their field defaults, and LocalError
        /// starts as ER_SUCCESS through the base constructor.
        /// </summary>
        public LastOprResult() : base()
        {

        }
    }
}
