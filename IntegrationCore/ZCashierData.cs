/*
 * Splits a byte array into cashier totals. Each 8-byte record holds a 2-byte cashier id and a
 * 6-byte amount with 2 decimals, and the records are read in order into the list exposed through
 * CashierTotals.
 */
using System.Collections.Generic;

namespace IntegrationCore
{
    public class CashierTotal
    {
        int cashierId;
        decimal saleAmount;

        public int CashierId
        {
            get { return cashierId; }
            set { cashierId = value; }
        }

        public decimal SaleAmount
        {
            get { return saleAmount; }
            set { saleAmount = value; }
        }
    }

    public class CreditPay
    {
        int acqId;
        decimal saleAmount;

        public int AcqId
        {
            get { return acqId; }
            set { acqId = value; }
        }

        public decimal SaleAmount
        {
            get { return saleAmount; }
            set { saleAmount = value; }
        }
    }

    public class ZCashierData
    {
        List<CashierTotal> cashierTotals = new List<CashierTotal>();

        public ZCashierData(byte[] cashierBytes)
        {
            int index = 0;
            // The loop stops once fewer than 8 bytes remain, so a trailing partial record is
            // dropped and an empty array yields an empty list; for 20 bytes, records start at 0
            // and 8, then at 16 the check 20 < 24 ends the loop.
            while (true)
            {
                if (cashierBytes.Length < index + 8)
                    break;
                CashierTotal cTotal = new CashierTotal();
                cTotal.CashierId = ParseAndMove.ConvertBcdToInt(cashierBytes, index, 2, out index);
                cTotal.SaleAmount = ParseAndMove.ConvertBcdToDecimal(cashierBytes, index, 6, 2, out index);
                cashierTotals.Add(cTotal);
            }
        }

        public List<CashierTotal> CashierTotals
        {
            get { return cashierTotals; }
            set { cashierTotals = value; }
        }
    }
}
