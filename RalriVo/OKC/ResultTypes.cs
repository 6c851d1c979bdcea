/*
 * Turns tagged response messages from the OKC device into typed result objects. Each result class
 * derives from MsgResult and reads its values lazily: a property getter fetches one TLV tag with
 * GetTag, decodes BCD numbers, fixed-width text or packed records from its bytes, and caches the
 * result in a private field so later reads skip the parsing. Parse failures are caught and
 * recorded in LocalError with the cache left empty, so the next read tries again. The data classes
 * at the end (card payment, program definition, department, Z report) take raw marshalled structs
 * and convert each field into .NET types.
 */
using System.Collections.Generic;
using RalriVo.TLVV;
using RalriVo.Utils;
using System.Text;
using System;

namespace RalriVo.OKC
{
    /// <summary>
    /// Z/X raporu sonucu
    /// </summary>
    public class ZXResult : MsgResult
    {
        /// <summary>
        /// Null until IsNotCompleted is first read, then holds the decoded flag for the life of the
        /// object. IsPrinted counts the report as printed when ErrCode is zero or negative, or when
        /// this flag is true, and only if LocalError is ER_SUCCESS or ER_ZRepParseErr. For example,
        /// ErrCode 5 with a not-completed value of 1 and no local error gives true, while ErrCode 0
        /// with any other local error gives false.
        /// </summary>
        private bool? _IsNotCompleted;
        /// <summary>
        /// Caches of the decoded reports. They are filled either lazily from the message tags or
        /// directly by SetDataFromLastRet, and a non-null value stops the getters from parsing
        /// again.
        /// </summary>
        private XReport _XRep;
        private ZReport _ZRep;

        /// <summary>
        /// Rapor yazdırıldı mı?
        /// </summary>
        public bool IsPrinted { get { return ((ErrCode <= 0 || IsNotCompleted) && (LocalError == LocalErrors.ER_SUCCESS || LocalError == LocalErrors.ER_ZRepParseErr)); } }

        /// <summary>
        /// OKC işlemin tamamlanmadığını bildirdiyse true olur.
        /// </summary>
        public bool IsNotCompleted
        {
            get
            {
                // The tag is read only once; a missing tag caches false, so a later read does not
                // retry.
                if (!_IsNotCompleted.HasValue)
                {
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCFiscNotCompleted);
                    if (tlv != null)
                    {
                        // The tag holds a BCD number and any value above zero means not completed,
                        // so BCD 01 gives true and 00 gives false.
                        _IsNotCompleted = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen) > 0;
                    }
                    else
                        _IsNotCompleted = false; //bilgi gelmediği sürece true set etmemek gerek.
                }
                return _IsNotCompleted.Value;
            }
        }

        /// <summary>
        /// X Raporu
        /// </summary>
        public XReport XReport
        {
            get
            {
                // A null cache covers three cases: never parsed, tag absent, or a previous parse
                // failure. Each of them reads the tag again on the next access.
                if (_XRep == null)
                {
                    try
                    {
                        TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCXRepData);
                        if (tlv != null)
                        {
                            // The data length picks the struct layout. A payload shorter than 600
                            // bytes is marshalled as XRepOLD, one of 600 bytes or more as XRep,
                            // and both end up in the same XReport class.
                            if (tlv.DataLen < 600)
                            {
                                XRepOLD xrep = MarshalUtil.FromBytes<XRepOLD>(tlv.Data);
                                _XRep = new XReport(xrep);
                            }
                            else
                            {
                                XRep xrep = MarshalUtil.FromBytes<XRep>(tlv.Data);
                                _XRep = new XReport(xrep);
                            }
                        }
                    }
                    catch (Exception)
                    {
                        // Any marshalling or conversion error is recorded under the Z report parse
                        // code, which IsPrinted still accepts as printed. The cache is cleared so
                        // the getter returns null.
                        LocalError = LocalErrors.ER_ZRepParseErr;
                        _XRep = null;
                    }
                }
                return _XRep;
            }
        }

        /// <summary>
        /// Z Raporu
        /// </summary>
        public ZReport ZReport
        {
            get
            {
                if (_ZRep == null)
                {
                    try
                    {
                        TLV tlv = GetTag(TLV_MSGFIELDS.MF_SpZRepData);
                        if (tlv != null)
                        {
                            // Same length rule as the X report: under 600 bytes goes through
                            // ZRepOLD and SetZRepOld, otherwise through ZRep and SetZRep.
                            if (tlv.DataLen < 600)
                            {
                                ZRepOLD zrep = MarshalUtil.FromBytes<ZRepOLD>(tlv.Data);
                                _ZRep = new ZReport(zrep);
                            }
                            else
                            {
                                ZRep zrep = MarshalUtil.FromBytes<ZRep>(tlv.Data);
                                _ZRep = new ZReport(zrep);
                            }
                        }
                    }
                    catch (Exception)
                    {
                        // Leaves ZReport null and marks the parse failure. ErrCode is not changed,
                        // so IsPrinted can still be true.
                        LocalError = LocalErrors.ER_ZRepParseErr;
                        _ZRep = null;
                    }
                }
                return _ZRep;
            }
        }

        /// <summary>
        /// Takes an already decoded report from a last-operation result, so the report tags of this
        /// message are not needed.
        /// </summary>
        public void SetDataFromLastRet(LastOprResult lret)
        {
            // Only a successful last operation is used; a null argument or a non-zero error code
            // leaves this result untouched.
            if (lret != null && lret.ErrCode == 0)
            {
                if (lret.ProcType == ProcTypes.XRep && lret.ZOrXRep != null)
                {
                    // The cast requires ZOrXRep to hold an XReport when ProcType is XRep; any
                    // other object type throws InvalidCastException here.
                    _XRep = (XReport)lret.ZOrXRep;
                    // Setting the message error to zero makes IsPrinted depend only on LocalError
                    // once the report has been taken over.
                    _ErrCode = 0;
                }
                else if (lret.ProcType == ProcTypes.ZRep && lret.ZOrXRep != null)
                {
                    _ZRep = (ZReport)lret.ZOrXRep;
                    _ErrCode = 0;
                }
            }
        }
    }

    /// <summary>
    /// GPRS sonucu
    /// </summary>
    public class GPRSResult : MsgResult
    {
        /// <summary>
        /// Cached status, null until GPRSStatus is first read.
        /// </summary>
        private bool? _GPRSStatus;

        /// <summary>
        /// true ise GPRS hattı KAPALI, false ise GPRS hattı AÇIK.
        /// </summary>
        public bool GPRSStatus
        {
            get
            {
                if (!_GPRSStatus.HasValue)
                {
                    // A BCD value of zero maps to true (line closed, per the summary) and any
                    // other value to false. An absent tag also gives false, the same as an open
                    // line, and that default is cached too.
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCGPRSStatus);
                    if (tlv != null)
                        _GPRSStatus = (HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen) == 0 ? true : false);
                    else
                        _GPRSStatus = false;
                }
                return _GPRSStatus.Value;
            }
        }
    }

    /// <summary>
    /// Son OKC fiş numarası, Z no ve EKU no sonucu
    /// </summary>
    public class LastCountersResult : MsgResult
    {
        /// <summary>
        /// Counters read lazily from their own tags. A missing tag is cached as 0, so 0 cannot be
        /// told apart from an absent value.
        /// </summary>
        private int? _ReceiptNo;
        private int? _ZNo;
        private int? _EkuNo;


        /// <summary>
        /// OKC Fiş No
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                if (!_ReceiptNo.HasValue)
                {
                    // The whole tag is decoded as one BCD number; for example, bytes 00 12 34 give
                    // 1234.
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);
                    if (tlv != null)
                        _ReceiptNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _ReceiptNo = 0;
                }
                return _ReceiptNo.Value;
            }
        }

        /// <summary>
        /// OKC Z no
        /// </summary>
        public int ZNo
        {
            get
            {
                if (!_ZNo.HasValue)
                {
                    // Same BCD decoding as ReceiptNo, read from the Z number tag.
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCZNo);
                    if (tlv != null)
                        _ZNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _ZNo = 0;
                }
                return _ZNo.Value;
            }
        }

        /// <summary>
        /// OKC EKU no
        /// </summary>
        public int EkuNo
        {
            get
            {
                if (!_EkuNo.HasValue)
                {
                    // Same pattern for the EKU number tag.
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCEKUNO);
                    if (tlv != null)
                        _EkuNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _EkuNo = 0;
                }
                return _EkuNo.Value;
            }
        }
    }

    /// <summary>
    /// OKC son fiş No, Z No ve EKU no sonucu
    /// </summary>
    public class InfReceiptResult : MsgResult
    {
        /// <summary>
        /// Same three counters and the same tags as LastCountersResult, so the decoding rules are
        /// identical.
        /// </summary>
        private int? _ReceiptNo;
        private int? _ZNo;
        private int? _EkuNo;

        /// <summary>
        /// OKC Fiş No
        /// </summary>
        public int ReceiptNo
        {
            get
            {
                if (!_ReceiptNo.HasValue)
                {
                    // A missing tag yields a cached 0 instead of an error.
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCReceiptNo);
                    if (tlv != null)
                        _ReceiptNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _ReceiptNo = 0;
                }
                return _ReceiptNo.Value;
            }
        }

        /// <summary>
        /// OKC Z no
        /// </summary>
        public int ZNo
        {
            get
            {
                if (!_ZNo.HasValue)
                {
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCZNo);
                    if (tlv != null)
                        _ZNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _ZNo = 0;
                }
                return _ZNo.Value;
            }
        }

        /// <summary>
        /// OKC EKU no
        /// </summary>
        public int EkuNo
        {
            get
            {
                if (!_EkuNo.HasValue)
                {
                    TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCEKUNO);
                    if (tlv != null)
                        _EkuNo = HexUtil.BcdToInt(tlv.Data, 0, tlv.DataLen);
                    else
                        _EkuNo = 0;
                }
                return _EkuNo.Value;
            }
        }
    }

    /// <summary>
    /// OKC Programlarının listesi
    /// </summary>
    public class AppListResult : MsgResult
    {
        /// <summary>
        /// Null means not parsed yet or the last parse failed; an absent or empty tag produces an
        /// empty list instead.
        /// </summary>
        private List<OKCAppDef> _AppList = null;

        /// <summary>
        /// Dönem sonu programı, dağıtım programı vb..
        /// </summary>
        public List<OKCAppDef> AppList
        {
            get
            {
                if (_AppList == null)
                {
                    try
                    {
                        TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCAppList);
                        // The list is created before the tag is checked, so a message without the
                        // tag still returns an empty list rather than null.
                        _AppList = new List<OKCAppDef>();
                        if (tlv != null && tlv.DataLen > 0)
                        {
                            // The first byte is the record count, and the records follow back to
                            // back from offset 1.
                            int count = tlv.Data[0];
                            int offset = 1;
                            for (int i = 0; i < count; i++)
                            {
                                _OKCApp okcApp = MarshalUtil.FromBytes<_OKCApp>(tlv.Data, offset);
                                _AppList.Add(new OKCAppDef(okcApp));
                                // Each record takes 43 bytes, so with a count of 3 the records
                                // start at offsets 1, 44 and 87, and the payload must hold 1 + 43
                                // × count bytes.
                                offset += 43; //Sizeof(_OKCApp)
                            }
                        }
                    }
                    catch (Exception)
                    {
                        // Clears the partly filled list, so callers see null and LocalError tells
                        // them why.
                        LocalError = LocalErrors.ER_AppListParseErr;
                        _AppList = null;
                    }
                }
                return _AppList;
            }
        }
    }

    /// <summary>
    /// OKC'nin mevcut KİSİM listesi ve KDV leri
    /// </summary>
    public class KISIMListResult : MsgResult
    {
        /// <summary>
        /// Both lists are filled together by ParseVatAndDep; either getter finding its list null
        /// triggers a full parse of both.
        /// </summary>
        private List<int> _VATRates = null;
        private List<OKCKISIM> _KISIMList = null;

        /// <summary>
        /// Decodes the VAT groups tag. The first 8 bytes are eight one-byte BCD VAT rates, and
        /// fixed 28-byte department records follow.
        /// </summary>
        void ParseVatAndDep()
        {
            try
            {
                TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCVatGroups);
                _KISIMList = new List<OKCKISIM>();
                _VATRates = new List<int>();
                
                int offset = 0;
                int sizeof_vatgroupitem = 28;
                // Counts the whole records after the 8 rate bytes and drops any trailing partial
                // record. For example, a 70-byte payload gives (70 - 8) / 28 = 2 records with 6
                // bytes ignored, and a payload under 8 bytes gives 0 through integer division
                // toward zero.
                int count = (tlv.DataLen - 8) / sizeof_vatgroupitem;

                if (tlv != null && tlv.DataLen >= 8)
                {
                    // offset advances through the 8 rate bytes here, so the first department
                    // record starts at offset 8.
                    for (int i = 0; i < 8; i++)
                    {
                        _VATRates.Add(HexUtil.BcdToInt(tlv.Data, offset++, 1));
                    }
                }

                if(count > 0)
                {
                    for (int i = 0; i < count; i++)
                    {
                        // Record layout: byte 0 is the BCD VAT rate, bytes 1 to 20 the name in the
                        // Turkish encoding with trailing NULs trimmed, byte 21 the raw unit type
                        // id and bytes 22 to 27 the BCD limit amount. Department ids are 1-based
                        // positions in the tag, not values read from it.
                        OKCKISIM kisim = new OKCKISIM
                        {
                            VatRate     = HexUtil.BcdToInt(tlv.Data, offset, 1),
                            KISIMName = HexUtil.TREncoding.GetString(tlv.Data, offset + 1, 20).TrimEnd('\0'),
                            UnitTypeId  = tlv.Data[offset + 21],
                            KISIMId   = i + 1,
                            LimitValue  = HexUtil.BcdToAmt(tlv.Data, offset + 22, 6)
                        };
                        _KISIMList.Add(kisim);
                        offset += sizeof_vatgroupitem;
                    }
                }
            }
            catch (Exception)
            {
                // Both lists are cleared together, so the pair stays consistent and the next
                // access retries.
                LocalError = LocalErrors.ER_DEPListParseErr;
                _KISIMList = null;
                _VATRates = null;
            }
        }

        public List<OKCKISIM> KISIMList
        {
            get
            {
                if (_KISIMList == null)
                {
                    // After a successful parse both caches are set, so reading VATRates afterwards
                    // does not parse again.
                    ParseVatAndDep();
                }
                return _KISIMList;
            }
        }

        public List<int> VATRates
        {
            get
            {
                if (_VATRates == null)
                {
                    ParseVatAndDep();
                }
                return _VATRates;
            }
        }
    }

    /// <summary>
    /// Ürün Grupları
    /// </summary>
    public class ProductGroupResult : MsgResult
    {
        /// <summary>
        /// Null until first read or after a failed parse; an absent or empty tag gives an empty
        /// list.
        /// </summary>
        private List<OKCProductGroupDef> _ProductGroupList = null;

        public List<OKCProductGroupDef> ProductGroupList
        {
            get
            {
                if (_ProductGroupList == null)
                {
                    try
                    {
                        TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCProductGroups);
                        _ProductGroupList = new List<OKCProductGroupDef>();
                        if(tlv != null && tlv.DataLen > 0)
                        {
                            ArrHelp TLVBuffer = new ArrHelp(tlv.Data);
                            // Layout: one count byte, then for each group a name length byte, the
                            // name, a one-byte BCD sort index, a 4-byte group code and a one-byte
                            // BCD department number. A group with a 5-byte name therefore takes 1
                            // + 5 + 1 + 4 + 1 = 12 bytes.
                            int count = TLVBuffer.Get();
                            int nameLength = 0; //grup adı uzunluğu

                            for (int i = 0; i < count; i++)
                            {
                                OKCProductGroupDef ProductGroup = new OKCProductGroupDef();
                                // The name length comes from the data itself, so a wrong length
                                // shifts every later field of this group and of the groups after
                                // it.
                                nameLength = TLVBuffer.Get();
                                ProductGroup.GroupDesc = HexUtil.GetString(TLVBuffer.Get(nameLength), 0, nameLength);
                                ProductGroup.SortIx = HexUtil.BcdToInt(TLVBuffer.Get(1), 0, 1);
                                ProductGroup.GrCode = HexUtil.GetString(TLVBuffer.Get(4), 0, 4);
                                ProductGroup.KISIMNo = HexUtil.BcdToInt(TLVBuffer.Get(1), 0, 1);
                                _ProductGroupList.Add(ProductGroup);
                            }
                        }
                    }
                    catch (Exception)
                    {
                        // Any exception while reading the groups ends here with a generic field
                        // parse code and a null list.
                        LocalError = LocalErrors.ER_FieldParseErr;
                        _ProductGroupList = null;
                    }
                }
                return _ProductGroupList;
            }
        }
    }

    /// <summary>
    /// Decodes the 3-byte header in front of each product record. The first two bytes pack four
    /// field lengths, and the third carries three flag bits.
    /// </summary>
    internal class ProductPackHeader
    {
        /// <summary>
        /// Bits 15-13 give the group code length (0-7), bits 12-9 the PLU length (0-15), bits 8-5
        /// the barcode length (0-15) and bits 4-0 the name length (0-31).
        /// </summary>
        private const int mskGRCODELEN = 0xE000;
        private const int shGRCODELEN = 13;
        private const int mskPLULEN = 0x1E00;
        private const int shPLULEN = 9;
        private const int mskBRCODELEN = 0x01E0;
        private const int shBRCODELEN = 5;
        private const int mskPRDNLEN = 0x001F;
        /// <summary>
        /// Flags in the third header byte: bit 2 means a second price follows, bit 1 a stock-in
        /// quantity and bit 0 a stock-out quantity.
        /// </summary>
        private const int mskISPRICE2 = 0x04;
        private const int mskISPRDSTOCKIN = 0x02;
        private const int mskISPRDSTOCKOUT = 0x01;

        internal void SetHdr(byte[] hdr)
        {
            // x is a short and is sign-extended when masked as an int, but every mask stays within
            // the low 16 bits, so a set top bit does not change the result. Example: 0x6A85 gives
            // group code 3, PLU 5, barcode 4 and name 5.
            short x = HexUtil.Byte2short(hdr);
            GrCodeLen = ((x & mskGRCODELEN) >> shGRCODELEN);
            PluLen = ((x & mskPLULEN) >> shPLULEN);
            BarcodeLen = ((x & mskBRCODELEN) >> shBRCODELEN);
            PrdNameLen = (x & mskPRDNLEN);
            IsPrice2 = (hdr[2] & mskISPRICE2) == mskISPRICE2;
            IsStockIn = (hdr[2] & mskISPRDSTOCKIN) == mskISPRDSTOCKIN;
            IsStockOut = (hdr[2] & mskISPRDSTOCKOUT) == mskISPRDSTOCKOUT;
        }

        /// <summary>
        /// These lengths are byte counts that ParsePrdContent uses to cut the variable fields of
        /// one record. The header object is reused and overwritten for each record.
        /// </summary>
        internal int GrCodeLen { get; private set; }
        internal int PluLen { get; private set; }
        internal int BarcodeLen { get; private set; }
        internal int PrdNameLen { get; private set; }
        internal bool IsPrice2 { get; private set; }
        internal bool IsStockIn { get; private set; }
        internal bool IsStockOut { get; private set; }
    }

    /// <summary>
    /// Ürünlerin listesi
    /// </summary>
    public class ProductListResult : MsgResult
    {
        /// <summary>
        /// Product list plus range information from the parsed content. FirstPrdId, LastPrdId,
        /// MaxPrdId and TotalCount are overwritten by each call to ParsePrdContent.
        /// </summary>
        private List<OKCProductDef> _ProductList = null;
        internal int FirstPrdId;
        internal int LastPrdId;
        internal int MaxPrdId;
        internal int TotalCount;
        internal bool Parsed;

        /// <summary>
        /// Parses the product content tag. Returns 0 on success, the message ErrCode when the
        /// device reported an error, or -6 when the tag is absent or empty.
        /// </summary>
        internal int ParsePrdContent()
        {
            if (ErrCode != 0) return ErrCode;

            // The list is created only once, so calling this again on the same object appends the
            // newly parsed products to those already held.
            if (_ProductList == null) _ProductList = new List<OKCProductDef>();
            TLV tlv = GetTag(TLV_MSGFIELDS.MF_OKCPrdContent);
            if (tlv == null || tlv.DataLen == 0)
            {
                return -6;
            }

            ArrHelp TLVBuffer = new ArrHelp(tlv.Data);
            int len = tlv.Data.Length;
            // Fixed 14-byte prefix: three 4-byte BCD product ids followed by a 2-byte BCD total
            // count.
            FirstPrdId = HexUtil.BcdToInt(TLVBuffer.Get(4), 0, 4);
            LastPrdId = HexUtil.BcdToInt(TLVBuffer.Get(4), 0, 4);
            MaxPrdId = HexUtil.BcdToInt(TLVBuffer.Get(4), 0, 4);
            TotalCount = HexUtil.BcdToInt(TLVBuffer.Get(2), 0, 2);
            
            ProductPackHeader header = new ProductPackHeader();

            // The loop body runs before the end check and parses records until the read position
            // reaches the data length.
            do
            {
                // Record fields come in this order: name, barcode, PLU, group code, unit type
                // byte, department byte and a 6-byte BCD price, then the optional 6-byte second
                // price, stock-in and stock-out. With header 0x6A85 and no flags, a record is 3 +
                // 5 + 4 + 5 + 3 + 1 + 1 + 6 = 28 bytes, and each set flag adds 6.
                header.SetHdr(TLVBuffer.Get(3));
                OKCProductDef product = new OKCProductDef();
                product.ProductName = HexUtil.GetString(TLVBuffer.Get(header.PrdNameLen), 0, header.PrdNameLen);
                product.Barcode = HexUtil.GetString(TLVBuffer.Get(header.BarcodeLen), 0, header.BarcodeLen);
                product.PLU = HexUtil.GetString(TLVBuffer.Get(header.PluLen), 0, header.PluLen);
                product.GroupCode = HexUtil.GetString(TLVBuffer.Get(header.GrCodeLen), 0, header.GrCodeLen);
                product.UnitTypeId = TLVBuffer.Get();
                product.KISIMNo = TLVBuffer.Get();
                product.Price = HexUtil.BcdToAmt(TLVBuffer.Get(6), 0, 6); if (header.IsPrice2) product.Price2 = HexUtil.BcdToAmt(TLVBuffer.Get(6), 0, 6);
                // Stock quantities are decoded as double, unlike prices, which are decimal
                // amounts.
                if (header.IsStockIn) product.StockIn = HexUtil.BcdToDouble(TLVBuffer.Get(6), 0, 6);
                if (header.IsStockOut) product.StockOut = HexUtil.BcdToDouble(TLVBuffer.Get(6), 0, 6);
                _ProductList.Add(product);
            }
            while (TLVBuffer.Offset < len);

            return 0;
        }

        /// <summary>
        /// Null until ParsePrdContent gets past its ErrCode check; empty if the content tag was
        /// then missing.
        /// </summary>
        public List<OKCProductDef> ProductList { get { return _ProductList; } }
    }

    /// <summary>
    /// Kredi kartı ödemesi sonrası OKC' den gelen kart bilgileri ve Temassız kart ödeme bilgileri
    /// </summary>
    public class CCardPayment
    {
        /// <summary>
        /// Converts a marshalled card payment struct into typed properties.
        /// </summary>
        internal CCardPayment(_CCardPay ccPay)
        {
            SetCCardPayment(ccPay);
        }

        /// <summary>
        /// Leaves every property at its default for callers that fill it themselves.
        /// </summary>
        public CCardPayment()
        {
        }

        /// <summary>
        /// Each field is converted with a fixed byte width. Amounts are 6-byte BCD, ids are 1 to 3
        /// BCD bytes, and text fields are read over their full width: 15 for merchant, 8 for
        /// terminal, 19 for card number and 6 for authorization code.
        /// </summary>
        internal void SetCCardPayment(_CCardPay ccPay)
        {
            Amount = HexUtil.BcdToAmt(ccPay.Amount, 0, 6);
            BankAppId = HexUtil.BcdToInt(ccPay.BankAppId, 0, 2);
            IssuerId = HexUtil.BcdToInt(ccPay.IssuerId, 0, 2);
            MerchantId = HexUtil.GetString(ccPay.MerchantId, 0, 15);
            TerminalId = HexUtil.GetString(ccPay.TerminalId, 0, 8);
            BatchNo = HexUtil.BcdToInt(ccPay.BatchNo, 0, 3);
            Stan = HexUtil.BcdToInt(ccPay.Stan, 0, 3);
            CurrCode = HexUtil.BcdToInt(ccPay.CurrCode, 0, 2);
            CurrDecPlace = HexUtil.BcdToInt(ccPay.CurrDecPlace, 0, 1);
            CardType = HexUtil.BcdToInt(ccPay.CardType, 0, 1);
            CardNo = HexUtil.GetString(ccPay.CardNo, 0, 19);
            AuthorizationCode = HexUtil.GetString(ccPay.AuthorizationCode, 0, 6);
            AcquirerId = HexUtil.BcdToInt(ccPay.AcquirerId, 0, 2);
            InstallmentCnt = HexUtil.BcdToInt(ccPay.InstallmentCnt, 0, 1);
            // Point values are BCD amounts of different widths: 4 bytes for usable and used
            // points, 3 for earned points.
            UsablePoint = HexUtil.BcdToAmt(ccPay.UsablePoint, 0, 4);
            EarnPoint = HexUtil.BcdToAmt(ccPay.EarnPoint, 0, 3);
            UsedPoint = HexUtil.BcdToAmt(ccPay.UsedPoint, 0, 4);
            // Payment type is the raw first byte, not BCD decoded.
            PaymentType = ccPay.PaymentType[0];
            try
            {
                // A first byte of 0xFF or 0 marks an unset date and leaves TrnDateTime at
                // DateTime.MinValue. A date that fails to decode is ignored the same way.
                if (ccPay.TrnDateTime[0] != 0xFF && ccPay.TrnDateTime[0] != 0)
                    TrnDateTime = HexUtil.Bcd2DateTime(ccPay.TrnDateTime, 0, true);
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Tutar
        /// </summary>
        public decimal Amount { get; set; }

        /// <summary>
        /// Banka id
        /// </summary>
        public int BankAppId { get; set; }

        /// <summary>
        /// Issuer  Id
        /// </summary>
        public int IssuerId { get; set; }

        /// <summary>
        /// İŞYERİ ID. (MERCHANT ID)
        /// </summary>
        public string MerchantId { get; set; }

        /// <summary>
        /// TERMINAL NO
        /// </summary>
        public string TerminalId { get; set; }

        /// <summary>
        /// BATCH NO
        /// </summary>
        public int BatchNo { get; set; }

        /// <summary>
        /// SYSTEMS TRACE AUDIT NUMBER
        /// </summary>
        public int Stan { get; set; }

        /// <summary>
        /// Currency code
        /// </summary>
        public int CurrCode { get; set; }

        /// <summary>
        /// Currency Decimal Place
        /// </summary>
        public int CurrDecPlace { get; set; }

        /// <summary>
        /// Tipi
        /// </summary>
        public int CardType { get; set; }

        /// <summary>
        /// KART NUMARASI
        /// </summary>
        public string CardNo { get; set; }

        /// <summary>
        /// AUTHORIZATION KODU
        /// </summary>
        public string AuthorizationCode { get; set; }

        /// <summary>
        /// İŞLEM TARIHI/SAATI
        /// </summary>
        public DateTime TrnDateTime { get; set; }

        /// <summary>
        /// Acquirer Id
        /// </summary>
        public int AcquirerId { get; set; }

        /// <summary>
        /// TAKSIT ADEDI
        /// </summary>
        public int InstallmentCnt { get; set; }

        /// <summary>
        /// USABLE POINT 
        /// </summary>
        public decimal UsablePoint { get; set; }

        /// <summary>
        /// EARN POINT
        /// </summary>
        public decimal EarnPoint { get; set; }

        /// <summary>
        /// USED POINT 
        /// </summary>
        public decimal UsedPoint { get; set; }

        /// <summary>
        /// PAYMENT TYPE 
        /// </summary>
        public int PaymentType { get; set; }
    }

    /// <summary>
    /// OKC'de her bir programın (dönemsonu, hmi, dağıtıcı vb.) tanımı
    /// </summary>
    public class OKCAppDef
    {
        /// <summary>
        /// Converts one 43-byte marshalled program record from AppListResult.
        /// </summary>
        internal OKCAppDef(_OKCApp app)
        {
            SetOKCApp(app);
        }

        internal void SetOKCApp(_OKCApp app)
        {
            // The name is read over its full 20-byte width.
            AppName = HexUtil.GetString(app.ProcName, 0, 20);
            int ver = 0, ver2 = 0;
            // Each version is built from two 32-bit values. The high and low words of the first
            // give major and minor, and those of the second give build and revision, so 0x00010002
            // and 0x00030004 give 1.2.3.4.
            ver = HexUtil.Byte2Int(app.VersMS);
            ver2 = HexUtil.Byte2Int(app.VersLS);
            Version = new Version(HexUtil.HIWORD(ver), HexUtil.LOWORD(ver), HexUtil.HIWORD(ver2), HexUtil.LOWORD(ver2));
            // Same conversion for the version of the local environment.
            ver = HexUtil.Byte2Int(app.VersMSLocal);
            ver2 = HexUtil.Byte2Int(app.VersLSLocal);
            VersionLocal = new Version(HexUtil.HIWORD(ver), HexUtil.LOWORD(ver), HexUtil.HIWORD(ver2), HexUtil.LOWORD(ver2));
            // Status and type are copied as raw numbers; only AppId is BCD decoded, so bytes 00 07
            // give 7.
            AppStatus = app.AppStatus;
            AppType = app.AppType;
            AppId = HexUtil.BcdToInt(app.AppId, 0, 2);
        }

        /// <summary>
        /// Program Id
        /// </summary>
        public int AppId { get; set; }

        /// <summary>
        /// Program tipi Tek kullanıcı, çok kullanıcı, banka kartı, hmi, dağıtım programları
        /// </summary>
        public int AppType { get; set; }

        /// <summary>
        /// Program adı
        /// </summary>
        public string AppName { get; set; }

        /// <summary>
        /// FİSKAL ortam versiyon
        /// </summary>
        public Version Version { get; set; }

        /// <summary>
        /// LOKAL ortam versiyon
        /// </summary>
        public Version VersionLocal { get; set; }

        /// <summary>
        /// Program durumu, çalışıyor mu?
        /// </summary>
        public int AppStatus { get; set; }
    }

    /// <summary>
    /// OKC'de tanımlı KİSİM listesi içindeki KİSİM'in tanımı
    /// </summary>
    public class OKCKISIM
    {
        /// <summary>
        /// Kisim tanımının kdv oranı
        /// </summary>
        public int VatRate { get; set; }

        /// <summary>
        /// Kisim tanım adı
        /// </summary>
        public string KISIMName { get; set; }

        /// <summary>
        /// Birim id
        /// </summary>
        public int UnitTypeId { get; set; }

        /// <summary>
        /// Kisim için tanımlı limit tutarı
        /// </summary>
        public decimal LimitValue { get; set; }

        /// <summary>
        /// KİSİM No / ID
        /// </summary>
        public int KISIMId { get; set; }
    }

    /// <summary>
    /// Z raporu sonucu raporu bilgilerinin alanları
    /// </summary>
    public class ZReport
    {
        /// <summary>
        /// Empty report for callers that set properties directly; its arrays stay null.
        /// </summary>
        public ZReport()
        {
        }

        /// <summary>
        /// Builds from the newer layout, which fills every property group, including departments,
        /// foreign currency and cashiers.
        /// </summary>
        internal ZReport(ZRep zrep)
        {
            SetZRep(zrep);
        }

        /// <summary>
        /// Builds from the older layout, which fills only part of the properties.
        /// </summary>
        internal ZReport(ZRepOLD zrep)
        {
            SetZRepOld(zrep);
        }

        internal void SetZRep(ZRep zrep)
        {
            // Dates are BCD encoded and decoded from offset 0 of their fields.
            ZDate = HexUtil.Bcd2DateTime(zrep.zdate, 0);
            BeforeZdate = HexUtil.Bcd2DateTime(zrep.beforeZdate, 0);
            ZNo = HexUtil.BcdToInt(zrep.zno, 0, 2);
            EKUNo = HexUtil.BcdToInt(zrep.ekuno, 0, 2);
            ReceiptNo = HexUtil.BcdToInt(zrep.receiptno, 0, 3);
            TotalAmount = HexUtil.BcdToAmt(zrep.totalamt, 0, 6);
            IncreaseAmt = HexUtil.BcdToAmt(zrep.increaseAmt, 0, 6);
            DiscountAmt = HexUtil.BcdToAmt(zrep.discountAmt, 0, 6);
            VoidAmt = HexUtil.BcdToAmt(zrep.voidAmt, 0, 6);
            RemoveAmt = HexUtil.BcdToAmt(zrep.removeAmt, 0, 6);
            IncreaseCnt = HexUtil.BcdToInt(zrep.increaseCnt, 0, 3);
            DiscountCnt = HexUtil.BcdToInt(zrep.discountCnt, 0, 3);
            VoidCnt = HexUtil.BcdToInt(zrep.voidCnt, 0, 3);
            RemoveCnt = HexUtil.BcdToInt(zrep.removeCnt, 0, 3);

            // The array sizes fix the counts: 8 VAT groups, 12 departments, 16 payment types, 6
            // currencies, 24 information receipt types and 4 cashiers.
            VatRates = new int[8];
            VatTotal = new decimal[8];
            VatCalcTotal = new decimal[8];

            DepTotal = new decimal[12];
            DepQuantity = new double[12];
            DepRate = new short[12];
            DepNames = new string[12];
            DepUnitType = new short[12];
            
            VatCumTotal = new decimal[8];
            VatCalcCumTotal = new decimal[8];

            // Text fields are decoded with code page 1254 (Windows Turkish) over their full width,
            // so any trailing bytes, NULs included, stay in the strings.
            System.Text.Encoding turkish = System.Text.Encoding.GetEncoding(1254);
            for (int i = 0; i < 8; i++)
            {
                // Entry i sits at i times the field width, which is 2 bytes per VAT rate and 6 per
                // amount. VAT group 3 therefore reads rate bytes 6-7 and amount bytes 18-23.
                VatRates[i] = HexUtil.BcdToInt(zrep.vatRate, i * 2, 2);
                VatTotal[i] = HexUtil.BcdToAmt(zrep.vatTotal, i * 6, 6);
                VatCalcTotal[i] = HexUtil.BcdToAmt(zrep.vatCalcTotal, i * 6, 6);
                
                VatCumTotal[i] = HexUtil.BcdToAmt(zrep.vatCumTotal, i * 6, 6);
                VatCalcCumTotal[i] = HexUtil.BcdToAmt(zrep.vatCalcCumTotal, i * 6, 6);
            }

            for (int i = 0; i < 12; i++)
            {
                DepTotal[i] = HexUtil.BcdToAmt(zrep.depTotal, i * 6, 6);
                // Quantities are BCD integers with two implied decimals, so 000000012345 becomes
                // 123.45.
                DepQuantity[i] = ((double)HexUtil.BcdToInt(zrep.depQuantity, i * 6, 6)) / 100.0;
                // Department rates are one BCD byte each, at offset i.
                DepRate[i] = (short)HexUtil.BcdToInt(zrep.depRate, i, 1);
                // A zero first byte means an unused slot, which keeps DepNames[i] null rather than
                // an empty string.
                if (zrep.depNames[i * 12] != 0) DepNames[i] = turkish.GetString(zrep.depNames, i * 12, 12);
                // Unit type is copied as a raw byte.
                DepUnitType[i] = zrep.depUnitType[i];
            }

            VoucherCount = HexUtil.BcdToInt(zrep.vouchercnt, 0, 3);
            InvoiceCount = HexUtil.BcdToInt(zrep.invoicecnt, 0, 3);
            VoucherAmt = HexUtil.BcdToAmt(zrep.voucheramt, 0, 6);
            InvoiceAmt = HexUtil.BcdToAmt(zrep.invoiceamt, 0, 6);
            PayTypes = new int[16];
            PayAmounts = new decimal[16];
            for (int i = 0; i < 16; i++)
            {
                // Payment type codes are one BCD byte each, paired by index with a 6-byte amount
                // in PayAmounts.
                PayTypes[i] = HexUtil.BcdToInt(zrep.paytypes, i, 1);
                PayAmounts[i] = HexUtil.BcdToAmt(zrep.payamounts, i * 6, 6);
            }
            ReceiptCntFisc = HexUtil.BcdToInt(zrep.receiptCntFisc, 0, 2);
            ReceiptCntNotFisc = HexUtil.BcdToInt(zrep.receiptCntNotFisc, 0, 2);       
            ForeignAmt = new decimal[6];
            ForeignName = new string[6];
            ForeignAmtTL = new decimal[6];

            for (int i = 0; i < 6; i++)
            {
                ForeignAmt[i] = HexUtil.BcdToAmt(zrep.foreignAmt, i * 6, 6);
                // Currency names follow the same rule as department names: 12 bytes wide and null
                // when unused.
                if (zrep.foreignName[i * 12] != 0) ForeignName[i] = turkish.GetString(zrep.foreignName, i * 12, 12);
                ForeignAmtTL[i] = HexUtil.BcdToAmt(zrep.foreignAmtTL, i * 6, 6);
            }

            InfRcpCounts = new int[24];
            InfRcpAmt = new decimal[24];
            for (int i = 0; i < 24; i++)
            {
                // Information receipts use a 2-byte BCD count and a 6-byte amount per slot.
                InfRcpCounts[i] = HexUtil.BcdToInt(zrep.InfRcpCounts, i * 2, 2);
                InfRcpAmt[i] = HexUtil.BcdToAmt(zrep.InfRcpAmt, i * 6, 6);
            }

            CasierNames = new string[4];
            CasierAmounts = new decimal[4];
            for (int i = 0; i < 4; i++)
            {
                // Cashier names are 10 bytes wide, so cashier 2 reads bytes 20-29.
                if (zrep.CasierNames[i * 10] != 0) CasierNames[i] = turkish.GetString(zrep.CasierNames, i * 10, 10);
                CasierAmounts[i] = HexUtil.BcdToAmt(zrep.CasierAmounts, i * 6, 6);
            }
        }



        /// <summary>
        /// The old layout has no department block. The first 8 department slots are filled from VAT
        /// group data, and slots 8 to 11 stay zero or null.
        /// </summary>
        internal void SetZRepOld(ZRepOLD zrep)
        {
            ZDate = HexUtil.Bcd2DateTime(zrep.zdate, 0);
            BeforeZdate = HexUtil.Bcd2DateTime(zrep.beforeZdate, 0);
            ZNo = HexUtil.BcdToInt(zrep.zno, 0, 2);
            EKUNo = HexUtil.BcdToInt(zrep.ekuno, 0, 2);
            ReceiptNo = HexUtil.BcdToInt(zrep.receiptno, 0, 3);
            TotalAmount = HexUtil.BcdToAmt(zrep.totalamt, 0, 6);
            IncreaseAmt = HexUtil.BcdToAmt(zrep.increaseAmt, 0, 6);
            // The old layout's decrease amount fills DiscountAmt; VoidAmt, RemoveAmt and the four
            // counters keep their default of 0.
            DiscountAmt = HexUtil.BcdToAmt(zrep.decreaseAmt, 0, 6);
            // DepUnitType, CasierNames and CasierAmounts are not allocated on this path, so they
            // stay null.
            VatRates = new int[8];
            VatTotal = new decimal[8];
            VatCalcTotal = new decimal[8];
            DepTotal = new decimal[12];
            DepQuantity = new double[12];
            DepRate = new short[12];
            DepNames = new string[12];
            VatCumTotal = new decimal[8];
            VatCalcCumTotal = new decimal[8];

            System.Text.Encoding turkish = System.Text.Encoding.GetEncoding(1254);
            for (int i = 0; i < 8; i++)
            {
                VatRates[i] = HexUtil.BcdToInt(zrep.vatrate, i * 2, 2);
                VatTotal[i] = HexUtil.BcdToAmt(zrep.vattotal, i * 6, 6);
                VatCalcTotal[i] = HexUtil.BcdToAmt(zrep.calcvattotal, i * 6, 6);
                DepQuantity[i] = ((double)HexUtil.BcdToInt(zrep.vatquantity, i * 6, 6)) / 100.0;
                // DepRate holds the VAT group index 0-7 here, not a rate value read from the data.
                DepRate[i] = (short)i; //eski yapıda yalnızca 8 KDV grubu bulunuyor
                DepTotal[i] = HexUtil.BcdToAmt(zrep.vattotal, i * 6, 6); //eski Z rapor yapısında depTotal yok, KDV toplamı kullanılıyor
                VatCumTotal[i] = HexUtil.BcdToAmt(zrep.vatcumtotal, i * 6, 6);
                VatCalcCumTotal[i] = HexUtil.BcdToAmt(zrep.calcvatcumtotal, i * 6, 6);
                if (zrep.VatNames[i * 12] != 0) DepNames[i] = turkish.GetString(zrep.VatNames, i * 12, 12);
            }
            VoucherCount = HexUtil.BcdToInt(zrep.vouchercnt, 0, 3);
            InvoiceCount = HexUtil.BcdToInt(zrep.invoicecnt, 0, 3);
            VoucherAmt = HexUtil.BcdToAmt(zrep.voucheramt, 0, 6);
            InvoiceAmt = HexUtil.BcdToAmt(zrep.invoiceamt, 0, 6);
            PayTypes = new int[16];
            PayAmounts = new decimal[16];


            for (int i = 0; i < 16; i++)
            {
                PayTypes[i] = HexUtil.BcdToInt(zrep.paytypes, i, 1);
                PayAmounts[i] = HexUtil.BcdToAmt(zrep.payamounts, i * 6, 6);
            }
            ReceiptCntFisc = HexUtil.BcdToInt(zrep.receiptCntFisc, 0, 2);
            ReceiptCntNotFisc = HexUtil.BcdToInt(zrep.receiptCntNotFisc, 0, 2);
            InfRcpCounts = new int[24];
            InfRcpAmt = new decimal[24];
            for (int i = 0; i < 24; i++)
            {
                // Only the counts are decoded; InfRcpAmt is allocated but stays all zero.
                InfRcpCounts[i] = HexUtil.BcdToInt(zrep.InfRcpCounts, i * 2, 2);
            }

            // The currency arrays are allocated empty, so callers get zeros and nulls instead of
            // null arrays.
            ForeignAmt = new decimal[6];
            ForeignName = new string[6];
            ForeignAmtTL = new decimal[6];

        }

        /// <summary>
        /// Raporlamanın yapıldığı zaman
        /// </summary>
        public DateTime ZDate { get; set; }
        /// <summary>
        /// Date decoded from the beforeZdate field of either layout.
        /// </summary>
        public DateTime BeforeZdate { get; set; }

        #region Sayaçlar ve tutarlar

        /// <summary>
        /// Z raporu numarası
        /// </summary>
        public int ZNo { get; set; }

        /// <summary>
        /// EKU numarası
        /// </summary>
        public int EKUNo { get; set; }

        /// <summary>
        /// Son fiş numarası
        /// </summary>
        public int ReceiptNo { get; set; }

        /// <summary>
        /// Toplam tutar
        /// </summary>
        public decimal TotalAmount { get; set; }

        /// <summary>
        /// Kasadaki toplam artırım tutarı
        /// </summary>
        public decimal IncreaseAmt { get; set; }

        /// <summary>
        /// Kasadaki toplam iskonto tutarı
        /// </summary>
        public decimal DiscountAmt { get; set; }

        /// <summary>
        /// Kasadaki toplam iade tutarı
        /// </summary>
        public decimal VoidAmt { get; set; }

        /// <summary>
        /// Kasadaki toplam iptal tutarı
        /// </summary>
        public decimal RemoveAmt { get; set; }

        /// <summary>
        /// Kasadaki toplam artırım miktarı
        /// </summary>
        public int IncreaseCnt { get; set; }

        /// <summary>
        /// Kasadaki toplam iskonto miktarı
        /// </summary>
        public int DiscountCnt { get; set; }

        /// <summary>
        /// Kasadaki toplam iade miktarı
        /// </summary>
        public int VoidCnt { get; set; }

        /// <summary>
        /// Kasadaki toplam iptal(remove) miktarı
        /// </summary>
        public int RemoveCnt { get; set; }
        #endregion

        #region KDV ve kisim bilgileri

        /// <summary>
        /// 8 KDV oranı
        /// </summary>
        public int[] VatRates { get; set; }

        /// <summary>
        /// KDV Oranlarının Toplam tutarı
        /// </summary>
        public decimal[] VatTotal { get; set; }
        /// <summary>
        /// Calculated VAT per group, 8 entries, decoded from the calculated VAT total field.
        /// </summary>
        public decimal[] VatCalcTotal { get; set; }

        /// <summary>
        /// Department names in 12 slots; a slot is null when the device left the name empty.
        /// </summary>
        public string[] DepNames { get; set; }

        /// <summary>
        /// Kisim toplam tutarları
        /// </summary>
        public decimal[] DepTotal { get; set; }

        /// <summary>
        /// Kisim miktarları
        /// </summary>
        public double[] DepQuantity { get; set; }

        /// <summary>
        /// 12 kisim oranı
        /// </summary>
        public short[] DepRate { get; set; }

        /// <summary>
        /// Dep UnitTypes
        /// </summary>
        public short[] DepUnitType { get; set; }
        #endregion

        #region Kasadaki Kdv Toplamları
        /// <summary>
        /// Cumulative VAT totals and calculated cumulative VAT, 8 entries each, filled by both
        /// layouts.
        /// </summary>
        public decimal[] VatCumTotal { get; set; }
        public decimal[] VatCalcCumTotal { get; set; }
        #endregion

        #region Fiş, fatura ve ödeme bilgileri

        /// <summary>
        /// Voucher sayısı
        /// </summary>
        public int VoucherCount { get; set; }

        /// <summary>
        /// Fatura sayısı
        /// </summary>
        public int InvoiceCount { get; set; }

        /// <summary>
        /// Voucher toplam tutarı
        /// </summary>
        public decimal VoucherAmt { get; set; }

        /// <summary>
        /// Fatura toplam tutarı
        /// </summary>
        public decimal InvoiceAmt { get; set; }

        /// <summary>
        /// En fazla 16 ödeme tipi
        /// </summary>
        public int[] PayTypes { get; set; }

        /// <summary>
        /// 16 taneye kadar ödeme tipiyle ilişkili ödeme tutar sayacı (Toplamları)
        /// </summary>
        public decimal[] PayAmounts { get; set; }

        /// <summary>
        /// Mali fiş sayısı
        /// </summary>
        public int ReceiptCntFisc { get; set; }

        /// <summary>
        /// Mali olmayan fiş sayısı
        /// </summary>
        public int ReceiptCntNotFisc { get; set; }
        #endregion

        #region Döviz ödemeleri
        /// <summary>
        /// En fazla 6 döviz için ödeme tutarları
        /// </summary>
        public decimal[] ForeignAmt { get; set; }

        /// <summary>
        /// En fazla 6 döviz için döviz adları
        /// </summary>
        public string[] ForeignName { get; set; }

        /// <summary>
        /// En fazla 6 döviz için TL karşılıkları
        /// </summary>
        public decimal[] ForeignAmtTL { get; set; }
        #endregion

        /// <summary>
        /// Bilgi fişi sayıları
        /// </summary>
        public int[] InfRcpCounts { get; set; }

        /// <summary>
        /// Bilgi fişi tutarları
        /// </summary>
        public decimal[] InfRcpAmt { get; set; }

        #region Kasiyer bilgileri
        /// <summary>
        /// En fazla 4 kasiyerin adı
        /// </summary>
        public string[] CasierNames { get; set; }

        /// <summary>
        /// En fazla 4 kasiyerin tutarı
        /// </summary>
        public decimal[] CasierAmounts { get; set; }
        #endregion
    }
}
