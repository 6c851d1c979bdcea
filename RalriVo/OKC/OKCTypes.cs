/*
 * Turns raw X-report records read from the device into an XReport object with plain numeric,
 * decimal, date and string properties. Each field of the source record is a fixed-width BCD or
 * text buffer, and array entries are read at index times element width. Two record layouts are
 * supported. SetXRepOld fills a smaller set of fields, and any property it does not assign keeps
 * its previous value, or null on a new object. consts supplies the slot counts and field widths
 * that the decoding loops rely on.
 */
using System;
using System.Text;

namespace RalriVo.OKC
{
    public class XReport
    {
        /// <summary>
        /// Leaves every array property null until SetXRep or SetXRepOld is called.
        /// </summary>
        public XReport()
        {

        }

        internal XReport(XRep xrep)
        {
            SetXRep(xrep);
        }

        internal XReport(XRepOLD xrep)
        {
            SetXRepOld(xrep);
        }

        internal void SetXRep(XRep xrep)
        {

            // Counters are 2 or 3 BCD bytes starting at offset 0, and amounts use 6 bytes.
            XNo = HexUtil.BcdToInt(xrep.xno, 0, 2);
            ZDate = HexUtil.Bcd2DateTime(xrep.zdatetime, 0);
            ZNo = HexUtil.BcdToInt(xrep.zno, 0, 2);
            EKUNo = HexUtil.BcdToInt(xrep.ekuno, 0, 2);
            ReceiptNo = HexUtil.BcdToInt(xrep.receiptno, 0, 3);
            TotalAmount = HexUtil.BcdToAmt(xrep.totalamt, 0, 6);

            IncreaseAmt = HexUtil.BcdToAmt(xrep.increaseAmt, 0, 6);
            DiscountAmt = HexUtil.BcdToAmt(xrep.decreaseAmt, 0, 6);
            VoidAmt = HexUtil.BcdToAmt(xrep.voidAmt, 0, 6);
            RemoveAmt = HexUtil.BcdToAmt(xrep.removeAmt, 0, 6);

            IncreaseCnt = HexUtil.BcdToInt(xrep.increaseCnt, 0, 3);
            DiscountCnt = HexUtil.BcdToInt(xrep.discountCnt, 0, 3);
            VoidCnt = HexUtil.BcdToInt(xrep.voidCnt, 0, 3);
            RemoveCnt = HexUtil.BcdToInt(xrep.removeCnt, 0, 3);

            // Fresh arrays are allocated on every call, so values from an earlier fill are
            // replaced rather than merged.
            VatRates = new int[consts.VAT_CNT];
            VatTotal = new decimal[consts.VAT_CNT];
            VatCalcTotal = new decimal[consts.VAT_CNT];

            DepTotal = new decimal[consts.DEP_CNT];
            DepQuantity = new double[consts.DEP_CNT];
            DepRate = new short[consts.DEP_CNT];
            DepNames = new string[consts.DEP_CNT];
            DepUnitType = new short[consts.DEP_CNT];

            VatCumTotal = new decimal[consts.VAT_CNT];
            VatCalcCumTotal = new decimal[consts.VAT_CNT];

            // Names are decoded with Windows code page 1254 (Turkish), which must be available to
            // Encoding.GetEncoding.
            Encoding ckenc = Encoding.GetEncoding(1254);

            for (int i = 0; i < consts.VAT_CNT; i++)
            {
                // VAT slot i reads its rate from byte i*2 (2 bytes) and its totals from byte i*6
                // (6 bytes).
                VatRates[i] = HexUtil.BcdToInt(xrep.vatRate, i * 2, 2);
                VatTotal[i] = HexUtil.BcdToAmt(xrep.vatTotal, i * 6, 6);
                VatCalcTotal[i] = HexUtil.BcdToAmt(xrep.vatCalcTotal, i * 6, 6);

                VatCumTotal[i] = HexUtil.BcdToAmt(xrep.vatCumTotal, i * 6, 6);
                VatCalcCumTotal[i] = HexUtil.BcdToAmt(xrep.vatCalcCumTotal, i * 6, 6);
            }

            for (int i = 0; i < consts.DEP_CNT; i++)
            {

                DepTotal[i] = HexUtil.BcdToAmt(xrep.depTotal, i * 6, 6);
                // Quantity is stored as a count scaled by 100: a decoded 250 becomes 2.5.
                DepQuantity[i] = (HexUtil.BcdToInt(xrep.depQuantity, i * 2, 2) / 100.0);
                DepRate[i] = (short)HexUtil.BcdToInt(xrep.depRate, i, 1);
                // A slot whose first byte is zero is treated as empty and left null. Otherwise all
                // 12 bytes are decoded as they are, without trimming.
                if (xrep.depNames[i * consts.DEP_NameSize] != 0x00)
                    DepNames[i] = ckenc.GetString(xrep.depNames, i * consts.DEP_NameSize, consts.DEP_NameSize);
                DepUnitType[i] = xrep.depUnitTypes[i];
            }

            VoucherCount = HexUtil.BcdToInt(xrep.vouchercnt, 0, 3);
            InvoiceCount = HexUtil.BcdToInt(xrep.invoicecnt, 0, 3);
            VoucherAmt = HexUtil.BcdToAmt(xrep.voucheramt, 0, 6);
            InvoiceAmt = HexUtil.BcdToAmt(xrep.invoiceamt, 0, 6);

            // PayTypes[i] and PayAmounts[i] describe the same payment slot; types are 1 byte each
            // and amounts 6 bytes each.
            PayTypes = new int[consts.PAYTYPECNT];
            PayAmounts = new decimal[consts.PAYTYPECNT];
            for (int i = 0; i < consts.PAYTYPECNT; i++)
            {
                PayTypes[i] = HexUtil.BcdToInt(xrep.paytypes, i, 1);
                PayAmounts[i] = HexUtil.BcdToAmt(xrep.payamounts, i * 6, 6);
            }

            ReceiptCntFisc = HexUtil.BcdToInt(xrep.receiptCntFisc, 0, 2);
            ReceiptCntNotFisc = HexUtil.BcdToInt(xrep.receiptCntNotFisc, 0, 2);

            ForeignAmt = new decimal[consts.CURRENCY_CNT];
            ForeignName = new string[consts.CURRENCY_CNT];
            ForeignAmtTL = new decimal[consts.CURRENCY_CNT];

            // ForeignAmt, ForeignName and ForeignAmtTL are parallel per currency slot; a name slot
            // starting with zero stays null.
            for (int i = 0; i < consts.CURRENCY_CNT; i++)
            {
                ForeignAmt[i] = HexUtil.BcdToAmt(xrep.foreignAmt, i * 6, 6);
                if (xrep.foreignName[i * consts.ForeignNameSize] != 0x00)
                    ForeignName[i] = ckenc.GetString(xrep.foreignName, i * consts.ForeignNameSize, consts.ForeignNameSize);
                ForeignAmtTL[i] = HexUtil.BcdToAmt(xrep.foreignAmtTL, i * 6, 6);
            }

            InfRcpCounts = new int[consts.MAX_INFTYPE_CNT];
            InfRcpAmt = new decimal[consts.MAX_INFTYPE_CNT];

            for (int i = 0; i < consts.MAX_INFTYPE_CNT; i++)
            {
                InfRcpCounts[i] = HexUtil.BcdToInt(xrep.InfRcpCounts, i * 2, 2);
                InfRcpAmt[i] = HexUtil.BcdToAmt(xrep.InfRcpAmt, i * 6, 6);
            }

            CasierNames = new string[consts.MAX_ZCASIER_CNT];
            CasierAmounts = new decimal[consts.MAX_ZCASIER_CNT];

            // Cashier name slots are 10 bytes each and follow the same rule of leaving an empty
            // slot null.
            for (int i = 0; i < consts.MAX_ZCASIER_CNT; i++)
            {
                if (xrep.CasierNames[i * consts.CasierNameSize] != 0x00)
                    CasierNames[i] = ckenc.GetString(xrep.CasierNames, i * consts.CasierNameSize, consts.CasierNameSize);
                CasierAmounts[i] = HexUtil.BcdToAmt(xrep.CasierAmounts, i * 6, 6);
            }
        }

        /// <summary>
        /// Decodes the older record layout. Void and remove amounts and counts, department names
        /// and unit types, foreign currency, cashier data and InfRcpAmt are not assigned here.
        /// </summary>
        internal void SetXRepOld(XRepOLD xrep)
        {

            XNo = HexUtil.BcdToInt(xrep.xno, 0, 2);
            ZDate = HexUtil.Bcd2DateTime(xrep.zdatetime, 0);
            ZNo = HexUtil.BcdToInt(xrep.zno, 0, 2);
            EKUNo = HexUtil.BcdToInt(xrep.ekuno, 0, 2);
            ReceiptNo = HexUtil.BcdToInt(xrep.receiptno, 0, 3);
            TotalAmount = HexUtil.BcdToAmt(xrep.totalamt, 0, 6);

            IncreaseAmt = HexUtil.BcdToAmt(xrep.increaseAmt, 0, 6);
            DiscountAmt = HexUtil.BcdToAmt(xrep.decreaseAmt, 0, 6);

            VatRates = new int[consts.VAT_CNT];
            VatTotal = new decimal[consts.VAT_CNT];
            VatCalcTotal = new decimal[consts.VAT_CNT];

            // The department arrays get 12 slots, but only the first 8 are filled below, from VAT
            // data; DepNames and DepUnitType are not reallocated.
            DepTotal = new decimal[consts.DEP_CNT];
            DepQuantity = new double[consts.DEP_CNT];
            DepRate = new short[consts.DEP_CNT];

            VatCumTotal = new decimal[consts.VAT_CNT];
            VatCalcCumTotal = new decimal[consts.VAT_CNT];


            Encoding ckenc = Encoding.GetEncoding(1254);

            for (int i = 0; i < consts.VAT_CNT; i++)
            {
                VatRates[i] = HexUtil.BcdToInt(xrep.vatrate, i * 2, 2);
                VatTotal[i] = HexUtil.BcdToAmt(xrep.vattotal, i * 6, 6);
                VatCalcTotal[i] = HexUtil.BcdToAmt(xrep.calcvattotal, i * 6, 6);

                // The old layout has no department data, so each VAT slot stands in: the quantity
                // comes from 6-byte vatquantity, the rate is the slot index, and the total repeats
                // vattotal.
                DepQuantity[i] = (HexUtil.BcdToInt(xrep.vatquantity, i * 6, 6) / 100.0);
                DepRate[i] = (short)i;
                DepTotal[i] = HexUtil.BcdToAmt(xrep.vattotal, i * 6, 6);

                VatCumTotal[i] = HexUtil.BcdToAmt(xrep.vatcumtotal, i * 6, 6);
                VatCalcCumTotal[i] = HexUtil.BcdToAmt(xrep.calcvatcumtotal, i * 6, 6);
            }

            VoucherCount = HexUtil.BcdToInt(xrep.vouchercnt, 0, 3);
            InvoiceCount = HexUtil.BcdToInt(xrep.invoicecnt, 0, 3);
            VoucherAmt = HexUtil.BcdToAmt(xrep.voucheramt, 0, 6);
            InvoiceAmt = HexUtil.BcdToAmt(xrep.invoiceamt, 0, 6);

            PayTypes = new int[consts.PAYTYPECNT];
            PayAmounts = new decimal[consts.PAYTYPECNT];
            for (int i = 0; i < consts.PAYTYPECNT; i++)
            {
                PayTypes[i] = HexUtil.BcdToInt(xrep.paytypes, i, 1);
                PayAmounts[i] = HexUtil.BcdToAmt(xrep.payamounts, i * 6, 6);
            }

            ReceiptCntFisc = HexUtil.BcdToInt(xrep.receiptCntFisc, 0, 2);
            ReceiptCntNotFisc = HexUtil.BcdToInt(xrep.receiptCntNotFisc, 0, 2);

            InfRcpCounts = new int[consts.MAX_INFTYPE_CNT];
            InfRcpAmt = new decimal[consts.MAX_INFTYPE_CNT];

            // Only the receipt counts exist in this layout; InfRcpAmt is left untouched.
            for (int i = 0; i < consts.MAX_INFTYPE_CNT; i++)
            {
                InfRcpCounts[i] = HexUtil.BcdToInt(xrep.InfRcpCounts, i * 2, 2);
            }
        }

        public int XNo { get; set; }
        public DateTime ZDate { get; set; }
        public int ZNo { get; set; }
        public int EKUNo { get; set; }
        public int ReceiptNo { get; set; }
        public decimal TotalAmount { get; set; }

        public decimal IncreaseAmt { get; set; }
        public decimal DiscountAmt { get; set; }
        public decimal VoidAmt { get; set; }
        public decimal RemoveAmt { get; set; }

        public int IncreaseCnt { get; set; }
        public int DiscountCnt { get; set; }
        public int VoidCnt { get; set; }
        public int RemoveCnt { get; set; }


        /// <summary>
        /// Parallel arrays with one entry per VAT slot (consts.VAT_CNT).
        /// </summary>
        public int[] VatRates { get; set; }
        public decimal[] VatTotal { get; set; }
        public decimal[] VatCalcTotal { get; set; }

        /// <summary>
        /// Parallel arrays with one entry per department slot (consts.DEP_CNT).
        /// </summary>
        public decimal[] DepTotal { get; set; }
        public double[] DepQuantity { get; set; }
        public short[] DepRate { get; set; }
        public string[] DepNames { get; set; }
        public short[] DepUnitType { get; set; }

        public decimal[] VatCumTotal { get; set; }
        public decimal[] VatCalcCumTotal { get; set; }

        public int VoucherCount { get; set; }
        public int InvoiceCount { get; set; }

        public decimal VoucherAmt { get; set; }
        public decimal InvoiceAmt { get; set; }

        public int[] PayTypes { get; set; }
        public decimal[] PayAmounts { get; set; }
        public int ReceiptCntFisc { get; set; }
        public int ReceiptCntNotFisc { get; set; }

        /// <summary>
        /// Parallel arrays with one entry per currency slot (consts.CURRENCY_CNT).
        /// </summary>
        public decimal[] ForeignAmt { get; set; }
        public string[] ForeignName { get; set; }
        public decimal[] ForeignAmtTL { get; set; }

        public int[] InfRcpCounts { get; set; }
        public decimal[] InfRcpAmt { get; set; }

        public string[] CasierNames { get; set; }
        public decimal[] CasierAmounts { get; set; }
    }

    /// <summary>
    /// Fixed counts and byte widths for device records; XReport uses them as loop bounds and slot
    /// sizes, so changing a value shifts every decoded offset after it.
    /// </summary>
    public class consts
    {
        public const int TopMsg1Len = 12;
        public const int TopMsg2Len = 108;
        public const int TopMsgLen = 320;
        public const int DownMsg1Len = 160;
        public const int DownMsg2Len = 200;
        public const int InvoiceNoLen = 17;
        public const int PRODUCT_SIZE = 42;
        public const int PRODUCT_NAME_SIZE = 24;
        public const int PLU_SIZE = 10;
        public const int BARCODE_SIZE = 13;
        public const int PAYMENT_SIZE = 23;
        public const int BANKPAYMENT_SIZE = 8;
        public const int CASIER_NAME_SIZE = 11;
        public const int MAXPRODUCT_EXT_SIZE = 100;
        public const int TOTPRODUCT_EXT_SIZE = 2000;

        public const int MaxPrdCount = 150;
        public const int MaxPayCount = 3;

        /// <summary>
        /// Slot counts for the VAT, department, payment-type and currency arrays in XReport.
        /// </summary>
        public const int VAT_CNT = 8;
        public const int DEP_CNT = 12;
        public const int DEP_NameSize = 12;
        public const int PAYTYPECNT = 16;
        public const int CURRENCY_CNT = 6;

        public const int MAX_INFTYPE_CNT = 24;
        public const int MAX_MSG_LEN = 2048;
        public const int MAX_ZCASIER_CNT = 4;
        public const int ForeignNameSize = 12;
        public const int CasierNameSize = 10;
        public const int MAX_PRD_GRP_CNT =64;
    }
}
