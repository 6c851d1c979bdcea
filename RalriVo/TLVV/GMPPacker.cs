/*
 * Builds the request messages sent to the device. Each static method creates a new GMP_Message,
 * marks it as having no TPDU and gives it a new transaction number from the shared TransNo
 * counter. It then sets the message type and adds the standard fields before any method-specific
 * tags. Values are turned into BCD digits, binary integers or encoded text by HexUtil and attached
 * with TAGAdd, whose third argument is the length to add; because AddStandartFields and TAGAdd
 * return the message, tags are chained in the order they appear. Methods that take a list of TLV
 * fields append them last through AddFields, and GetInitMessage resets the counter before taking
 * its number.
 */
namespace RalriVo.TLVV
{
    using RalriVo.Extention;
    using RalriVo.OKC;
    using RalriVo.Utils;
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Text;

    /// <summary>
    /// Keeps no state of its own; the only shared state it touches is the TransNo counter, read
    /// once per built message, so every call consumes one transaction number even if the message is
    /// never sent.
    /// </summary>
    internal class GMPPacker
    {
        /// <summary>
        /// Internal echo carrying only the standard fields plus whatever TLVs the caller passes;
        /// the caller's fields come after the standard ones.
        /// </summary>
        internal static GMP_Message GetEco(List<TLV> fields)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTEcho;
            GMP.AddStandartFields();
            GMP.AddFields(fields);
            return GMP;
        }

        /// <summary>
        /// External echo; unlike the internal overload it can carry the KCV, driver version and
        /// serial number of the external device.
        /// </summary>
        internal static GMP_Message GetEco(byte[] kcv, string extSerialNo, string extDriverVersion)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_EXTEcho;
            GMP.AddStandartFields();
            // The three identity tags go in together only when a KCV of exactly LEN_KCV_Close
            // bytes is given; a null KCV or one of any other length yields an echo with just the
            // standard fields.
            if ((kcv != null) && (kcv.Length == GMP3Const.LEN_KCV_Close))
            {
                // The driver version length is the string length capped at MAXLEN_DriverVers, so a
                // longer version string is cut, while the serial number is always given
                // LEN_VendorSerial as its length whatever the string holds.
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCEX_KCV, kcv, GMP3Const.LEN_KCV_Close).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DriverVersion, HexUtil.GetBytes(extDriverVersion), Math.Min(extDriverVersion.Length, GMP3Const.MAXLEN_DriverVers)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(extSerialNo), GMP3Const.LEN_VendorSerial);
            }
            return GMP;
        }

        /// <summary>
        /// Unique-number request. Unlike GetEco, it adds the KCV with no null or length check
        /// before the identity tags, device index and sale id.
        /// </summary>
        internal static GMP_Message GetUnique(int nDeviceIndex, byte[] kcv, string extSerialNo, string extDriverVersion, int adisyonid)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTGetUniqueNo;
            // The device index goes as one BCD byte (two decimal digits) and adisyonid as four BCD
            // bytes, which hold up to eight decimal digits, so an id of 1234 fits while one above
            // 99999999 does not.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCEX_KCV, kcv, GMP3Const.LEN_KCV_Close).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DriverVersion, HexUtil.GetBytes(extDriverVersion), Math.Min(extDriverVersion.Length, GMP3Const.MAXLEN_DriverVers)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(extSerialNo), GMP3Const.LEN_VendorSerial).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex, HexUtil.IntToBcd(nDeviceIndex, 1), 1).TAGAdd(TLV_MSGFIELDS.MF_ESSaleID, HexUtil.IntToBcd(adisyonid, 4), 4);
            return GMP;
        }

        /// <summary>
        /// Asks for the status of a unique number obtained earlier; no KCV is sent here.
        /// </summary>
        internal static GMP_Message GetUniqueStatus(int nUniqueId, int nDeviceIndex, string extSerialNo, string extDriverVersion)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTGetUniqueNoStatus;
            // The unique id is packed by Int2byte as a 4-byte binary integer, not BCD, in contrast
            // to the one-byte BCD device index at the end of the chain.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_ESUniqueID, HexUtil.Int2byte(nUniqueId), 4).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DriverVersion, HexUtil.GetBytes(extDriverVersion), Math.Min(extDriverVersion.Length, GMP3Const.MAXLEN_DriverVers)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(extSerialNo), GMP3Const.LEN_VendorSerial).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex, HexUtil.IntToBcd(nDeviceIndex, 1), 1);
            return GMP;
        }

        /// <summary>
        /// nEndDayType travels in the MF_OKCAppIsSilent tag as one BCD byte, so only values 0 to 99
        /// fit; caller fields are appended after it.
        /// </summary>
        internal static GMP_Message GetEndDay(int nEndDayType, List<TLV> fields)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTEndDay;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCAppIsSilent, HexUtil.IntToBcd(nEndDayType, 1), 1);
            GMP.AddFields(fields);
            return GMP;
        }

        internal static GMP_Message GetOpenMenu()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTOpenMenuUser;
            GMP.AddStandartFields();
            return GMP;
        }

        /// <summary>
        /// Cancel request that can identify a receipt, a bank transaction, both or neither; each
        /// part is added only when its own pair of numbers is positive.
        /// </summary>
        internal static GMP_Message GetCancelBankTran(int nZNo, int nReceiptNo, int nBatchNo, int nStan, int nAppAcqId, string sAuthCode)
        {
            // Scratch buffer of 16 (0x10) bytes for the bank block; the block written below fills
            // 3 + 3 + 2 + 7 = 15 of them.
            ArrHelp help = new ArrHelp(0x10);
            GMP_Message GMP = new GMP_Message();
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTCancel;
            GMP.AddStandartFields();
            // Z number (2 BCD bytes, 4 digits) and receipt number (3 BCD bytes, 6 digits) are sent
            // only together; a zero or negative value in either drops both tags.
            if ((nZNo > 0) && (nReceiptNo > 0))
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCZNo, HexUtil.IntToBcd(nZNo, 2), 2).TAGAdd(TLV_MSGFIELDS.MF_OKCReceiptNo, HexUtil.IntToBcd(nReceiptNo, 3), 3);
            }
            // The bank block likewise needs both a positive batch number and STAN; otherwise no
            // payment content tag is added at all.
            if ((nBatchNo > 0) && (nStan > 0))
            {
                help.Copy(HexUtil.IntToBcd(nBatchNo, 3), 3);
                help.Copy(HexUtil.IntToBcd(nStan, 3), 3);
                // The acquirer id is cast to short, so only its low 16 bits survive, packed as two
                // bytes by Short2byte.
                help.Copy(HexUtil.Short2byte((short) nAppAcqId), 2);
                // The authorization code is taken through GetBytes with range 0..7 and copied as
                // exactly 7 bytes.
                help.Copy(HexUtil.GetBytes(sAuthCode, 0, 7), 7);
                // help.Offset is the count of bytes written, 15 here, so the unused sixteenth byte
                // of the buffer is not sent.
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCPayContent, help.Data, help.Offset);
            }
            return GMP;
        }

        /// <summary>
        /// Sale request: fixed sale tags first, then optional tags chosen from salesInfo (unique
        /// id, payments, cashier, slip notes, invoice data, header format, product descriptions),
        /// and caller fields last.
        /// </summary>
        internal static GMP_Message GetSales(OKCSalesInfo salesInfo, List<TLV> fields)
        {
            // Products are serialized up front because productBytes.Length is needed as the length
            // of the product content tag.
            byte[] productBytes = salesInfo.Products.GetByte();
            GMP_Message GMP = new GMP_Message();
            byte[] salesTypeBytes = new byte[] { (byte) salesInfo.SalesType };
            GMP.HasTPDU = false;
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.MesageType = MessageTypes.MT_INTOKCSales;
            // Amounts are multiplied by 100 and the int cast truncates to whole cents before
            // packing as 6 BCD bytes (12 digits); TotalAmount 12.345 gives 1234.5, truncated to
            // 1234. Pay type is 1 for card and 0 otherwise, the product count is a single byte
            // keeping only the low 8 bits, and the receipt type keeps only its low byte.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCSalesType, salesTypeBytes, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCPayType, HexUtil.IntToBcd(salesInfo.PayWithCCard ? 1 : 0, 1), 1).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_TotAmt, HexUtil.IntToBcd((int) (salesInfo.TotalAmount * 100), 6), 6).TAGAdd(TLV_MSGFIELDS.MF_OKCPrdCount, new byte[] { (byte) salesInfo.Products.Count }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCPrdContent, productBytes, productBytes.Length).TAGAdd(TLV_MSGFIELDS.MF_OKCInfRecpType, new byte[] { (byte) ((int) salesInfo.SaleReceiptType & 0xff) }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCVersionLS, new byte[] { (byte) salesInfo.Version }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCPayChange, HexUtil.IntToBcd((int) (salesInfo.PayChange * 100), 6), 6);
            // The unique id tag is added only for a positive id, as a 4-byte binary integer.
            if (salesInfo.UniqueId > 0)
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_ESUniqueID, HexUtil.Int2byte(salesInfo.UniqueId), 4);
            }
            // The separate-slip value is always sent, cast to one byte.
            GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ESSeperateProcess, new byte[] { (byte) salesInfo.SeperateSlip }, 1);
            // Math.Min(3, n) > 0 holds exactly when n > 0, so the payment block is requested
            // whenever either list has an entry, and skipped if GetPaymentBytes returns null.
            if ((Math.Min(3, salesInfo.ForeignPayments.Count) > 0) || (Math.Min(3, salesInfo.BankPayments.Count) > 0))
            {
                byte[] paymentBytes = salesInfo.GetPaymentBytes();
                if (paymentBytes != null)
                {
                    GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCPayContent, paymentBytes, paymentBytes.Length);
                }
            }
            // The cashier name length is capped at 11 characters.
            if (!string.IsNullOrEmpty(salesInfo.CasierName))
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCCasierName, HexUtil.GetBytes(salesInfo.CasierName), Math.Min(11, salesInfo.CasierName.Length));
            }
            // Each slip note is optional: the top note is capped at 320 characters and the two
            // bottom notes at 160 and 200. The bottom notes are encoded with TREncoding, while the
            // top note goes through HexUtil.GetBytes.
            if (salesInfo.SlipMessages != null)
            {
                if (!string.IsNullOrEmpty(salesInfo.SlipMessages.TopMsg1))
                {
                    GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCSlipTopNote, HexUtil.GetBytes(salesInfo.SlipMessages.TopMsg1), Math.Min(320, salesInfo.SlipMessages.TopMsg1.Length));
                }
                if (!string.IsNullOrEmpty(salesInfo.SlipMessages.DownMsg1))
                {
                    GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCSlipDownNote, HexUtil.TREncoding.GetBytes(salesInfo.SlipMessages.DownMsg1), Math.Min(160, salesInfo.SlipMessages.DownMsg1.Length));
                }
                if (!string.IsNullOrEmpty(salesInfo.SlipMessages.DownMsg2))
                {
                    GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCSlipDownNote2, HexUtil.TREncoding.GetBytes(salesInfo.SlipMessages.DownMsg2), Math.Min(200, salesInfo.SlipMessages.DownMsg2.Length));
                }
            }
            // Only the three invoice sale types add invoice number (capped at 17, 0x11,
            // characters), date and buyer identity; InvoiceInfo is dereferenced without a null
            // check, so it has to be set for these types.
            if (((salesInfo.SalesType == SalesTYPE.Fatura) || (salesInfo.SalesType == SalesTYPE.EFatura)) || (salesInfo.SalesType == SalesTYPE.EArsivFatura))
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCInvoiceSeriNo, HexUtil.TREncoding.GetBytes(salesInfo.InvoiceInfo.InvoiceNo), Math.Min(0x11, salesInfo.InvoiceInfo.InvoiceNo.Length));
                // The date is formatted year, month, day (yyMMdd); a date of
                // 5 March 2021 gives "210305". The six digits are then packed into 3 BCD bytes.
                string str = $"{salesInfo.InvoiceInfo.InvoiceDate:yyMMdd}";
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCInvoiceDate, HexUtil.AscToBcd(str, 6), 3);
                // Flag value 2 marks IsIrsaliye; value 1 is ORed in below when the buyer is
                // identified by VKNo instead of TCNo.
                byte invoiceFlags = (byte) (salesInfo.InvoiceInfo.IsIrsaliye ? 2 : 0);
                // Seven bytes fit the larger case: one flag byte plus the 6-byte TCNo.
                ArrHelp help2 = new ArrHelp(7);
                // A TCNo of exactly 11 characters (null counts as empty) is sent as 11 digits in 6
                // BCD bytes; anything else falls back to a 10-digit VKNo in 5 BCD bytes with flag
                // bit 1 set. For example IsIrsaliye true with no TCNo gives flag 3 and a 6-byte
                // tag.
                if ((salesInfo.InvoiceInfo.TCNo ?? "").Length == 11)
                {
                    help2.Copy(invoiceFlags);
                    help2.Copy(HexUtil.AscToBcd(salesInfo.InvoiceInfo.TCNo, 11), 6);
                }
                else
                {
                    help2.Copy((byte) (invoiceFlags | 1));
                    help2.Copy(HexUtil.AscToBcd(salesInfo.InvoiceInfo.VKNo, 10), 5);
                }
                // help2.Offset is 7 in the TCNo case and 6 in the VKNo case, so only written bytes
                // are sent.
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCInvInoiceInfOther, help2.Data, help2.Offset);
            }
            // Header print settings are sent only for a non-Normal format: one BCD byte for the
            // format, then one byte from the BCD form of the two-character HeaderPrnLogo, so the
            // 3-byte buffer carries 2 bytes.
            if (salesInfo.HeaderPrnFormat != HeaderPrnFmt.Normal)
            {
                ArrHelp help3 = new ArrHelp(3);
                help3.Copy(HexUtil.IntToBcd((int) salesInfo.HeaderPrnFormat, 1), 1);
                help3.Copy(HexUtil.AscToBcd(salesInfo.HeaderPrnLogo, 2), 0, 1);
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCHeaderPrnSet, help3.Data, help3.Offset);
            }
            // Extended product descriptions are added only when GetExtByte returns a non-null
            // array.
            byte[] extByte = salesInfo.Products.GetExtByte();
            if (extByte != null)
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCProductDesc, extByte, extByte.Length);
            }
            // Caller fields go last, after every standard and sale tag.
            GMP.AddFields(fields);
            return GMP;
        }

        /// <summary>
        /// Device state query; procType travels as one BCD byte, so 0 to 99.
        /// </summary>
        internal static GMP_Message GetOKCStatus(int procType)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTOKCMHState;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCEX_OprType, HexUtil.IntToBcd(procType, 1), 1);
            return GMP;
        }

        internal static GMP_Message GetCompleteLastProc()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTComleteLastOpr;
            GMP.AddStandartFields();
            return GMP;
        }

        /// <summary>
        /// Convert.ToInt32 rounds the cent value to nearest with ties to even, unlike the
        /// truncating casts in GetSales: 1.005 gives 100.5, which becomes 100, and 1.015 gives
        /// 101.5, which becomes 102. A value beyond the int range throws OverflowException.
        /// </summary>
        internal static GMP_Message GetPrintCustLCD(decimal amount)
        {
            int amountInCents = Convert.ToInt32(amount * 100M);
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTPrntCustDisplay;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCCustLCDData, HexUtil.IntToBcd(amountInCents, 4), 4);
            return GMP;
        }

        /// <summary>
        /// Report type is 1 for an X report and 0 for a Z report, followed by any caller fields.
        /// </summary>
        internal static GMP_Message GetPrintZXRep(bool isXrep, List<TLV> fields)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTTakeZOrxRep;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCReportType, HexUtil.IntToBcd(isXrep ? 1 : 0, 1), 1);
            GMP.AddFields(fields);
            return GMP;
        }

        /// <summary>
        /// Delegates with HeaderPrnFmt.Normal and logo 0, so the header tag is never added on this
        /// path.
        /// </summary>
        internal static GMP_Message GetPrintInfReceipt(InfReceiptType infType, decimal dAmount, string printData)
        {
            return GetPrintInfReceipt(infType, dAmount, printData, HeaderPrnFmt.Normal, 0);
        }

        internal static GMP_Message GetPrintInfReceipt(InfReceiptType infType, decimal dAmount, string printData, HeaderPrnFmt headerFormat, int nHeaderLogoNumber)
        {
            int amountInCents = Convert.ToInt32(dAmount * 100M);
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTPrntInfReceipt;
            // The print text is encoded with TREncoding and sent at its full encoded length, with
            // no cap.
            byte[] printBytes = HexUtil.TREncoding.GetBytes(printData);
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCINFRecpData, printBytes, printBytes.Length).TAGAdd(TLV_MSGFIELDS.MF_OKCInfRecpType, new byte[] { (byte) ((int) infType & 0xff) }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCAmount, HexUtil.IntToBcd(amountInCents, 6), 6);
            if (headerFormat != HeaderPrnFmt.Normal)
            {
                // This header tag carries the low byte of the format enum as a raw byte, not BCD
                // as GetSales does, then the logo number as one BCD byte.
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCHeaderPrnSet, new byte[] { (byte) ((int) headerFormat & 0xff), HexUtil.IntToBcd(nHeaderLogoNumber, 1)[0] }, 2);
            }
            return GMP;
        }

        /// <summary>
        /// Same message as the overload above but without caller text: the print data is the fixed
        /// single byte 0x23 and no header tag is ever added.
        /// </summary>
        public static GMP_Message GetPrintInfReceipt(InfReceiptType infType, decimal dAmount)
        {
            int amountInCents = Convert.ToInt32(dAmount * 100M);
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTPrntInfReceipt;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCINFRecpData, new byte[] { 0x23 }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCInfRecpType, new byte[] { (byte) ((int) infType & 0xff) }, 1).TAGAdd(TLV_MSGFIELDS.MF_OKCAmount, HexUtil.IntToBcd(amountInCents, 6), 6);
            return GMP;
        }

        internal static GMP_Message GetLastZRep()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetLastZRep;
            GMP.AddStandartFields();
            return GMP;
        }

        /// <summary>
        /// The Z number goes here as 4 BCD bytes (8 digits), while the cancel and copy-receipt
        /// requests pack it in 2.
        /// </summary>
        internal static GMP_Message GetZReportWithZNo(int nZNo)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTZRepWithZNo;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCZNo, HexUtil.IntToBcd(nZNo, 4), 4);
            return GMP;
        }

        internal static GMP_Message GetFirmInfoMessage()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetFirmInfo;
            GMP.AddStandartFields();
            return GMP;
        }

        /// <summary>
        /// Defaults to the unfiltered application list.
        /// </summary>
        internal static GMP_Message GetAPPList()
        {
            return GetAPPList(false);
        }

        internal static GMP_Message GetAPPList(bool onlyPayApps)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTDownloadApplist;
            GMP.AddStandartFields();
            if (onlyPayApps)
            {
                // The application type tag with value 5 is added only when onlyPayApps is true;
                // otherwise no filter tag is sent.
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCAppType, new byte[] { 5 }, 1);
            }
            return GMP;
        }

        internal static GMP_Message GetGPRSStatus(int status)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGPRSStatus;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCGPRSStatus, HexUtil.IntToBcd(status, 1), 1);
            return GMP;
        }

        /// <summary>
        /// Sends any message type with standard fields plus caller fields; nMessageType is used as
        /// given, with no check.
        /// </summary>
        internal static GMP_Message GetCustomMsg(int nMessageType, List<TLV> fields)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = nMessageType;
            GMP.AddStandartFields();
            GMP.AddFields(fields);
            return GMP;
        }

        /// <summary>
        /// Z number as 2 BCD bytes and receipt number as 3, matching the receipt part of
        /// GetCancelBankTran.
        /// </summary>
        internal static GMP_Message GetPrintCopyReceipt(int nZNo, int nReceiptNo)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTPrintCopyReceipt;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCZNo, HexUtil.IntToBcd(nZNo, 2), 2).TAGAdd(TLV_MSGFIELDS.MF_OKCReceiptNo, HexUtil.IntToBcd(nReceiptNo, 3), 3);
            return GMP;
        }

        internal static GMP_Message GetLastCounters()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetOKCCounters;
            GMP.AddStandartFields();
            return GMP;
        }

        /// <summary>
        /// At most 12 departments are sent and any further entries are ignored. Each record is 28
        /// (0x1c) bytes: 1 BCD VAT rate, 20 name bytes, 1 unit type byte and 6 BCD bytes of limit
        /// in cents; 5 entries give a 140-byte tag.
        /// </summary>
        internal static GMP_Message GetUpdateKISIM(List<OKCKISIM> lstKISIM)
        {
            int count = lstKISIM.Count;
            if (count > 12)
            {
                count = 12;
            }
            ArrHelp help = new ArrHelp(0x1c * count);
            for (int i = 0; i < count; i++)
            {
                help.Copy(HexUtil.IntToBcd(lstKISIM[i].VatRate, 1), 1);
                help.Copy(HexUtil.GetBytes(lstKISIM[i].KISIMName, 0, 20), 20);
                help.Copy((byte) lstKISIM[i].UnitTypeId);
                // The limit in cents is truncated by the int cast, so 10.999 becomes 1099.
                help.Copy(HexUtil.IntToBcd((int) (lstKISIM[i].LimitValue * 100M), 6), 6);
            }
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTUpdateDEP;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCVatGroups, help.Data, help.Offset);
            return GMP;
        }

        internal static GMP_Message GetKISIMList()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetDEP;
            GMP.AddStandartFields();
            return GMP;
        }

        internal static GMP_Message GetProductGroupList()
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetPrdGrpList;
            GMP.AddStandartFields();
            return GMP;
        }

        internal static GMP_Message GetProductList(int nLastPrdId)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTGetProductList;
            // The last product id is sent as a 4-byte binary integer inside the product content
            // tag.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCPrdContent, HexUtil.Int2byte(nLastPrdId), 4);
            return GMP;
        }

        internal static GMP_Message GetUpdateProducts(List<OKCProductDef> products, int nStartIx, ref int nLastIx, bool resetBeforeUpdate)
        {
            int packedLength = 0;
            // nLastIx is passed by ref straight through to PackProductDefList, so the caller sees
            // whatever it sets; only packedLength bytes of the returned array are sent.
            byte[] productBytes = products.PackProductDefList(nStartIx, ref nLastIx, ref packedLength);
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTUpdateProdList;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCPrdContent, productBytes, packedLength);
            // The MF_OKCCMD tag with value 1 is added only when resetBeforeUpdate is true, after
            // the product content.
            if (resetBeforeUpdate)
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCCMD, new byte[] { 1 }, 1);
            }
            return GMP;
        }

        internal static GMP_Message GetUpdateProductGroup(List<OKCProductGroupDef> groupList, bool resetBeforeUpdate)
        {
            // At most 64 (0x40) groups are sent. Each takes at most 1 + 24 + 1 + 4 + 1 = 31 bytes,
            // so a full list needs 1 + 64 × 31 = 1985 bytes, within the 2048 (0x800) byte buffer.
            int count = groupList.Count;
            if (count > 0x40)
            {
                count = 0x40;
            }
            ArrHelp help = new ArrHelp(0x800);
            // The leading count byte is the capped count, so it matches the number of records that
            // follow.
            help.Copy((byte) count);
            for (int i = 0; i < count; i++)
            {
                // The name is capped at 24 (0x18) characters and prefixed by its length; a
                // 6-character name gives a length byte of 6 followed by 6 name bytes.
                int nameLength = Math.Min(0x18, groupList[i].GroupDesc.Length);
                help.Copy((byte) nameLength);
                help.Copy(HexUtil.GetBytes(groupList[i].GroupDesc, 0, nameLength), nameLength);
                help.Copy(HexUtil.IntToBcd(groupList[i].SortIx, 1), 1);
                help.Copy(HexUtil.GetBytes(groupList[i].GrCode, 0, 4), 4);
                help.Copy(HexUtil.IntToBcd(groupList[i].KISIMNo, 1), 1);
            }
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_INTUpdatePrdGrpList;
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCProductGroups, help.Data, help.Offset);
            if (resetBeforeUpdate)
            {
                GMP.TAGAdd(TLV_MSGFIELDS.MF_OKCCMD, new byte[] { 1 }, 1);
            }
            return GMP;
        }

        internal static GMP_Message GetInitMessage(string sVendorName, string sVendorModel, string sVendorSerial, byte[] randomBytes, string sDriverVersion)
        {
            GMP_Message GMP = new GMP_Message();
            // Resetting the shared counter before taking a number makes this init message start a
            // new numbering sequence for every message built after it.
            TransNo.ResetTransNo();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_EXTInitMessage;
            // Vendor name and model get their fixed LEN lengths whatever the string length, and
            // randomBytes is given LEN_RandomBytes. The driver version goes at its full string
            // length, with no MAXLEN_DriverVers cap as in the echo and unique requests.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevVendorNm, HexUtil.GetBytes(sVendorName, 0, GMP3Const.LEN_VendorName), GMP3Const.LEN_VendorName).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevModel, HexUtil.GetBytes(sVendorModel, 0, GMP3Const.LEN_VendorModel), GMP3Const.LEN_VendorModel).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(sVendorSerial, 0, GMP3Const.LEN_VendorModel), GMP3Const.LEN_VendorSerial).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevRandomBytes, randomBytes, GMP3Const.LEN_RandomBytes).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DriverVersion, HexUtil.GetBytes(sDriverVersion), sDriverVersion.Length);
            return GMP;
        }

        internal static GMP_Message GetKeyReqMessage(string sVendorName, string sVendorModel, string sVendorSerial, string sOKCVendorName, string sOKCModel, string sOKCSerial, byte[] cryptogramB, int nDeviceIndex)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_EXTKeyReqMessage;
            // Unlike the init message, each name, model and serial length is the string length
            // capped at its LEN constant, so a short string gives a short tag. The cryptogram is
            // given LEN_Cryptogram and the device index one BCD byte.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevVendorNm, HexUtil.GetBytes(sVendorName, 0, GMP3Const.LEN_VendorName), Math.Min(sVendorName.Length, GMP3Const.LEN_VendorName)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevModel, HexUtil.GetBytes(sVendorModel, 0, GMP3Const.LEN_VendorModel), Math.Min(sVendorModel.Length, GMP3Const.LEN_VendorModel)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(sVendorSerial, 0, GMP3Const.LEN_VendorModel), Math.Min(sVendorSerial.Length, GMP3Const.LEN_VendorSerial)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRVendorNm, HexUtil.GetBytes(sOKCVendorName, 0, GMP3Const.LEN_VendorName), Math.Min(sOKCVendorName.Length, GMP3Const.LEN_VendorName)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRModel, HexUtil.GetBytes(sOKCModel, 0, GMP3Const.LEN_VendorModel), Math.Min(sOKCModel.Length, GMP3Const.LEN_VendorModel)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRSeriNo, HexUtil.GetBytes(sOKCSerial, 0, GMP3Const.LEN_VendorSerial), Math.Min(sOKCSerial.Length, GMP3Const.LEN_VendorSerial)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_Cryptogram, cryptogramB, GMP3Const.LEN_Cryptogram).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex, HexUtil.IntToBcd(nDeviceIndex, 1), 1);
            return GMP;
        }

        internal static GMP_Message GetCloseMessage(string sVendorName, string sVendorModel, string sVendorSerial, string sOKCVendorName, string sOKCModel, string sOKCSerial, byte[] kcv, int nDeviceIndex, byte[] sPairUniqueValue)
        {
            GMP_Message GMP = new GMP_Message();
            GMP.TransNo = TransNo.GetNewTransNo();
            GMP.HasTPDU = false;
            GMP.MesageType = MessageTypes.MT_EXTCloseMessage;
            // Same identity tags as the key request, with the KCV in place of the cryptogram, then
            // the device index and finally the pairing value given LEN_PairUniq as its length.
            GMP.AddStandartFields().TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevVendorNm, HexUtil.GetBytes(sVendorName, 0, GMP3Const.LEN_VendorName), Math.Min(sVendorName.Length, GMP3Const.LEN_VendorName)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevModel, HexUtil.GetBytes(sVendorModel, 0, GMP3Const.LEN_VendorModel), Math.Min(sVendorModel.Length, GMP3Const.LEN_VendorModel)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ExtDevSeriNo, HexUtil.GetBytes(sVendorSerial, 0, GMP3Const.LEN_VendorModel), Math.Min(sVendorSerial.Length, GMP3Const.LEN_VendorSerial)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRVendorNm, HexUtil.GetBytes(sOKCVendorName, 0, GMP3Const.LEN_VendorName), Math.Min(sOKCVendorName.Length, GMP3Const.LEN_VendorName)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRModel, HexUtil.GetBytes(sOKCModel, 0, GMP3Const.LEN_VendorModel), Math.Min(sOKCModel.Length, GMP3Const.LEN_VendorModel)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_ECRSeriNo, HexUtil.GetBytes(sOKCSerial, 0, GMP3Const.LEN_VendorSerial), Math.Min(sOKCSerial.Length, GMP3Const.LEN_VendorSerial)).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_KCV, kcv, GMP3Const.LEN_KCV_Close).TAGAdd(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex, HexUtil.IntToBcd(nDeviceIndex, 1), 1).TAGAdd(TLV_MSGFIELDS.MF_OKCEXN_PairUniqueVal, sPairUniqueValue, GMP3Const.LEN_PairUniq);
            return GMP;
        }
    }
}
