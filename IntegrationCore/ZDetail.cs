/*
 * Decodes a fixed-layout block of Z report data into typed fields and lists, or leaves everything
 * at defaults when built with no arguments. The byte constructor walks one cursor through the
 * array from the given start, and each ParseAndMove call reads a fixed width and advances it, so
 * every field's position depends on the widths of all fields before it. Repeated groups such as
 * sections, exchanges and VAT lines are stored as separate lists, laid out block by block. After
 * the date field, the constructor consumes 715 bytes, 24 of which are skipped.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace IntegrationCore
{
    public class ZDetail
    {
        System.DateTime zDate;
        int receiptNo;
        int zNo;
        int eruNo;
        int surchargeEntry;
        int discountEntry;
        int voidItemEntry;
        int correctEntry;
        int fiscalRcptEntry;
        int nonFiscalRcptEntry;
        int validSaleRcptEntry;
        int voidAllRcptEntry;
        int voidSaleRcptEntry;
        int voidInvoiceEntry;
        int invoiceEntry;
        int drawerOpenEntry;
        /// <summary>
        /// The three section lists are filled by separate loops of eight, so entry i of each list
        /// comes from the i-th slot of its own block.
        /// </summary>
        List<decimal> sectionTotals = new List<decimal>();
        List<string> sectionNames = new List<string>();
        List<decimal> sectionQuantities = new List<decimal>();
        decimal surchargeTotal;
        decimal discountTotal;
        decimal allSaleAmount;
        decimal cashPayment;
        decimal creditPayment;
        decimal creditCardPayment;
        decimal cashInDrawer;
        /// <summary>
        /// These are filled like the section lists: position i in the payments, names and cash
        /// lists each comes from the i-th slot of its own block of six.
        /// </summary>
        List<decimal> exchangePayments = new List<decimal>();
        List<string> exchangeNames = new List<string>();
        List<decimal> exchangeInCash = new List<decimal>();
        decimal voidItemTotal;
        decimal voidSaleRcptTotal;
        decimal correctTotal;
        decimal invoiceTotal;
        int serviceIntCnt;
        /// <summary>
        /// The lists hold eight VAT bases, eight rates and eight VAT amounts, each filled from its
        /// own consecutive block.
        /// </summary>
        List<decimal> vatTotals = new List<decimal>();
        List<int> vatRates = new List<int>();
        List<decimal> vats = new List<decimal>();
        decimal dailyTotal;
        decimal dailyVat;
        decimal grossTotal;
        decimal grossVat;
        decimal otherPayment;

        /// <summary>
        /// Leaves all numbers at zero, zDate at DateTime's default value and every list empty,
        /// ready for the setters to fill.
        /// </summary>
        public ZDetail()
        {
        }

        public System.DateTime ZDate
        {
            get { return zDate; }
            set { zDate = value; }
        }

        public int ReceiptNo
        {
            get { return receiptNo; }
            set { receiptNo = value; }
        }

        public int ZNo
        {
            get { return zNo; }
            set { zNo = value; }
        }

        public int EruNo
        {
            get { return eruNo; }
            set { eruNo = value; }
        }

        public int SurchargeEntry
        {
            get { return surchargeEntry; }
            set { surchargeEntry = value; }
        }

        public int DiscountEntry
        {
            get { return discountEntry; }
            set { discountEntry = value; }
        }

        public int VoidItemEntry
        {
            get { return voidItemEntry; }
            set { voidItemEntry = value; }
        }

        public int CorrectEntry
        {
            get { return correctEntry; }
            set { correctEntry = value; }
        }

        public int FiscalReceiptEntry
        {
            get { return fiscalRcptEntry; }
            set { fiscalRcptEntry = value; }
        }

        public int NonFiscalReceiptEntry
        {
            get { return nonFiscalRcptEntry; }
            set { nonFiscalRcptEntry = value; }
        }

        public int ValidSaleReceiptEntry
        {
            get { return validSaleRcptEntry; }
            set { validSaleRcptEntry = value; }
        }

        public int VoidAllRcptEntry
        {
            get { return voidAllRcptEntry; }
            set { voidAllRcptEntry = value; }
        }

        public int VoidSaleRcptEntry
        {
            get { return voidSaleRcptEntry; }
            set { voidSaleRcptEntry = value; }
        }

        public int VoidInvoiceEntry
        {
            get { return voidInvoiceEntry; }
            set { voidInvoiceEntry = value; }
        }

        public int InvoiceEntry
        {
            get { return invoiceEntry; }
            set { invoiceEntry = value; }
        }

        public int DrawerOpenEntry
        {
            get { return drawerOpenEntry; }
            set { drawerOpenEntry = value; }
        }

        public List<decimal> SectionTotals
        {
            get { return sectionTotals; }
            set { sectionTotals = value; }
        }

        public List<string> SectionNames
        {
            get { return sectionNames; }
            set { sectionNames = value; }
        }

        public List<decimal> SectionQuantities
        {
            get { return sectionQuantities; }
            set { sectionQuantities = value; }
        }

        public decimal SurchargeTotal
        {
            get { return surchargeTotal; }
            set { surchargeTotal = value; }
        }

        public decimal DiscountTotal
        {
            get { return discountTotal; }
            set { discountTotal = value; }
        }

        public decimal AllSaleAmount
        {
            get { return allSaleAmount; }
            set { allSaleAmount = value; }
        }

        public decimal CashPayment
        {
            get { return cashPayment; }
            set { cashPayment = value; }
        }

        public decimal CreditPayment
        {
            get { return creditPayment; }
            set { creditPayment = value; }
        }

        public decimal CreditCardPayment
        {
            get { return creditCardPayment; }
            set { creditCardPayment = value; }
        }

        public decimal CashInDrawer
        {
            get { return cashInDrawer; }
            set { cashInDrawer = value; }
        }

        public List<decimal> ExchangePayments
        {
            get { return exchangePayments; }
            set { exchangePayments = value; }
        }

        public List<string> ExchangeNames
        {
            get { return exchangeNames; }
            set { exchangeNames = value; }
        }

        public List<decimal> ExchangeInCash
        {
            get { return exchangeInCash; }
            set { exchangeInCash = value; }
        }

        public decimal VoidItemTotal
        {
            get { return voidItemTotal; }
            set { voidItemTotal = value; }
        }

        public decimal VoidSaleRcptTotal
        {
            get { return voidSaleRcptTotal; }
            set { voidSaleRcptTotal = value; }
        }

        public decimal CorrectTotal
        {
            get { return correctTotal; }
            set { correctTotal = value; }
        }

        public decimal InvoiceTotal
        {
            get { return invoiceTotal; }
            set { invoiceTotal = value; }
        }

        public int ServiceIntCnt
        {
            get { return serviceIntCnt; }
            set { serviceIntCnt = value; }
        }

        public List<decimal> VatTotals
        {
            get { return vatTotals; }
            set { vatTotals = value; }
        }

        public List<int> VatRates
        {
            get { return vatRates; }
            set { vatRates = value; }
        }

        public List<decimal> Vats
        {
            get { return vats; }
            set { vats = value; }
        }

        public decimal DailyTotal
        {
            get { return dailyTotal; }
            set { dailyTotal = value; }
        }

        public decimal DailyVat
        {
            get { return dailyVat; }
            set { dailyVat = value; }
        }

        public decimal GrossTotal
        {
            get { return grossTotal; }
            set { grossTotal = value; }
        }

        public decimal GrossVat
        {
            get { return grossVat; }
            set { grossVat = value; }
        }

        public decimal OtherPayment
        {
            get { return otherPayment; }
            set { otherPayment = value; }
        }

        /// <summary>
        /// index is the start offset in detail and is then reused as the cursor. No length check is
        /// made first, so the array must hold the date field plus 715 more bytes from that start.
        /// </summary>
        public ZDetail(byte[] detail, int index)
        {
            // The number of bytes the date takes comes from UtilGMP.GetDateFromBcd through its out
            // value, and everything after it is read relative to that.
            zDate = UtilGMP.GetDateFromBcd(detail, index, out index);
            // Hour and minute are single bytes added onto the date; DateTime arithmetic carries a
            // value of 24 or more hours into the next day rather than rejecting it.
            zDate = zDate.AddHours(ParseAndMove.ConvertBcdToInt(detail, index, 1, out index));
            zDate = zDate.AddMinutes(ParseAndMove.ConvertBcdToInt(detail, index, 1, out index));
            // The receipt number takes 3 bytes, and the Z number and eruNo take 2 bytes each.
            receiptNo = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            zNo = ParseAndMove.ConvertBcdToInt(detail, index, 2, out index);
            eruNo = ParseAndMove.ConvertBcdToInt(detail, index, 2, out index);
            // Each of the twelve counters is a 3-byte integer, 36 bytes in all; after
            // drawerOpenEntry the cursor sits 45 bytes past the end of the date field.
            surchargeEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            discountEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            voidItemEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            correctEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            fiscalRcptEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            nonFiscalRcptEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            validSaleRcptEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            voidAllRcptEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            voidSaleRcptEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            voidInvoiceEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            invoiceEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            drawerOpenEntry = ParseAndMove.ConvertBcdToInt(detail, index, 3, out index);
            // Eight 6-byte section totals with 2 decimal places occupy 48 bytes.
            for (int i = 0; i < 8; i++)
            {
                decimal total = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
                sectionTotals.Add(total);
            }
            // Names are fixed 24-byte fields decoded as they stand, so any padding bytes stay in
            // the string; eight of them take 192 bytes.
            for (int i = 0; i < 8; i++)
            {
                string secName = ParseAndMove.GetString(detail, index, 24, out index);
                sectionNames.Add(secName);
            }
            // Quantities use 3 decimal places instead of 2, unlike the money amounts around them.
            for (int i = 0; i < 8; i++)
            {
                decimal qty = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 3, out index);
                sectionQuantities.Add(qty);
            }
            // Seven 6-byte amounts, 42 bytes in all, come in this fixed order; swapping two lines
            // would silently exchange their values.
            surchargeTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            discountTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            allSaleAmount = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            cashPayment = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            creditPayment = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            creditCardPayment = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            cashInDrawer = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            // The exchange blocks are six 6-byte amounts, six 12-byte names and six more 6-byte
            // amounts, 144 bytes in all.
            for (int i = 0; i < 6; i++)
            {
                decimal exchangePayment = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
                exchangePayments.Add(exchangePayment);
            }
            // Exchange names are 12 bytes each, half the width of section names, and like them are
            // not trimmed.
            for (int i = 0; i < 6; i++)
            {
                string exchangeName = ParseAndMove.GetString(detail, index, 12, out index);
                exchangeNames.Add(exchangeName);
            }
            for (int i = 0; i < 6; i++)
            {
                decimal exchangePay = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
                exchangeInCash.Add(exchangePay);
            }
            // Four more 2-decimal amounts follow the exchange blocks; after serviceIntCnt the
            // cursor is 549 bytes past the date.
            voidItemTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            voidSaleRcptTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            correctTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            invoiceTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            // serviceIntCnt is read as a 6-byte integer, not as a 2-decimal amount.
            serviceIntCnt = ParseAndMove.ConvertBcdToInt(detail, index, 6, out index);

            // These 24 bytes are stepped over without being read; removing this line would shift
            // every VAT and daily value that follows.
            index += 24;

            // The VAT blocks start 573 bytes past the date: eight 6-byte bases, then eight 2-byte
            // rates, then eight 6-byte VAT amounts.
            for (int i = 0; i < 8; i++)
            {
                decimal vatBase = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
                vatTotals.Add(vatBase);
            }
            for (int i = 0; i < 8; i++)
            {
                // The 2-byte raw value is divided by 100 with integer division, so 1800 becomes 18
                // and any remainder below 100 is dropped.
                int vatRate = ParseAndMove.ConvertBcdToInt(detail, index, 2, out index) / 100;
                vatRates.Add(vatRate);
            }
            // Each VAT amount shares its position with the base and rate at the same index in the
            // two lists above.
            for (int i = 0; i < 8; i++)
            {
                decimal vat = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
                vats.Add(vat);
            }

            // The last five 6-byte amounts end the layout at 715 bytes past the date; any bytes
            // after that are not read.
            dailyTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            dailyVat = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            grossTotal = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            grossVat = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
            otherPayment = ParseAndMove.ConvertBcdToDecimal(detail, index, 6, 2, out index);
        }
    }
}
