/*
 * Decodes an extension block of variable length, reading its later sections only when the array is
 * long enough, so shorter blocks leave those fields at zero and the credit list empty. A single
 * cursor starts at 0. Three fixed count-and-amount pairs take the first 27 bytes, followed by cash
 * in and out, expenses and a counted list of credit payments. The cash, expense and credit values
 * have only getters and are set solely by the constructor.
 */
using System.Collections.Generic;

namespace IntegrationCore
{
    public class ZReportExtention
    {
        int foodCheckEntry;
        decimal foodCheckTotal;
        int advanceEntry;
        decimal advanceTotal;
        int billEntry;
        decimal billTotal;
        int cashInEntry;
        decimal cashInTotal;
        int cashOutEntry;
        decimal cashOutTotal;
        int expenseEntry;
        decimal expenseTotal;

        public int FoodCheckEntry
        {
            get { return foodCheckEntry; }
            set { foodCheckEntry = value; }
        }

        public decimal FoodCheckTotal
        {
            get { return foodCheckTotal; }
            set { foodCheckTotal = value; }
        }

        public int AdvanceEntry
        {
            get { return advanceEntry; }
            set { advanceEntry = value; }
        }

        public decimal AdvanceTotal
        {
            get { return advanceTotal; }
            set { advanceTotal = value; }
        }

        public int BillEntry
        {
            get { return billEntry; }
            set { billEntry = value; }
        }

        public decimal BillTotal
        {
            get { return billTotal; }
            set { billTotal = value; }
        }

        public int CashInEntry
        {
            get { return cashInEntry; }
        }

        public decimal CashInTotal
        {
            get { return cashInTotal; }
        }

        public int CashOutEntry
        {
            get { return cashOutEntry; }
        }

        public decimal CashOutTotal
        {
            get { return cashOutTotal; }
        }

        public int ExpenseEntry
        {
            get { return expenseEntry; }
        }

        public decimal ExpenseTotal
        {
            get { return expenseTotal; }
        }

        /// <summary>
        /// The list starts empty and gains one entry per credit record parsed.
        /// </summary>
        List<CreditPay> creditPayments = new List<CreditPay>();
        public List<CreditPay> CreditPayments
        {
            get { return creditPayments; }
        }

        public ZReportExtention(byte[] extentionBytes)
        {
            int index = 0;
            foodCheckEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
            foodCheckTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
            advanceEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
            advanceTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
            billEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
            billTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
            // The cash in/out pair needs 18 more bytes past offset 27, so this condition holds for
            // arrays of 45 bytes or more.
            if (extentionBytes.Length >= index + 18)
            {
                cashInEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
                cashInTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
                cashOutEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
                cashOutTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
            }
            // The 54 and 57 limits are absolute offsets that line up with the cursor only because
            // every earlier field has a fixed width: 45 + 9 = 54 for expenses, then 54 + 3 = 57
            // for the credit count. Changing any earlier width means updating these numbers too.
            if (extentionBytes.Length >= 54)
            {
                expenseEntry = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
                expenseTotal = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
            }
            if (extentionBytes.Length >= 57)
            {
                int credCount = 0;
                // Each credit record takes 8 bytes, a 2-byte id and a 6-byte amount, and the count
                // is not checked against the bytes left; a 73-byte array with a count of 2 ends
                // exactly at 57 + 16 = 73.
                credCount = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 3, out index);
                for (int i = 0; i < credCount; i++)
                {
                    CreditPay cPay = new CreditPay();
                    cPay.AcqId = ParseAndMove.ConvertBcdToInt(extentionBytes, index, 2, out index);
                    cPay.SaleAmount = ParseAndMove.ConvertBcdToDecimal(extentionBytes, index, 6, 2, out index);
                    this.creditPayments.Add(cPay);
                }
            }
        }
    }
}
