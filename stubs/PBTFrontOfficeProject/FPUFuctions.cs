// Stand-in for the PBTFrontOfficeProject SDK (Olivetti PBT fiscal register): FPUFuctions.Instance,
// FPUResult and the cash-in-drawer answer. No device is reached: it acts as a plain connected
// register that accepts every command and answers ErrorCode 0, keeping its own open receipt
// (sales, discounts, payments), receipt and Z counters, and the cash in its drawer.
using System;
using System.Collections.Generic;

namespace PBTFrontOfficeProject
{
    public class FPUResult
    {
        public int ErrorCode { get; set; }
        public string ErrorMessage { get; set; } = "";
        /// <summary>The device's answer text, one line per item.</summary>
        public string Data { get; set; } = "";
        public int ReceiptNo { get; set; }
        public int ZNo { get; set; }
    }

    public class CashInDrawer
    {
        public string Cash { get; set; }
    }

    public class FPUFuctions
    {
        public static FPUFuctions Instance { get; } = new FPUFuctions();

        bool receiptOpen;
        int receiptNo, zNo = 1;
        decimal total, paid, drawer;
        public List<string> PrintedLines { get; } = new List<string>();
        public string[] Headers { get; } = new string[9];
        public string[] Footers { get; } = new string[3];

        FPUResult Ok()
        {
            return new FPUResult { ReceiptNo = receiptNo, ZNo = zNo };
        }

        public FPUResult SetModeLogin(string password) { return Ok(); }
        public FPUResult ChangeECRMode(int mode) { return Ok(); }
        public FPUResult CashierLogin(int cashier, string password) { return Ok(); }

        public FPUResult OpenFiscalReceipt(int cashier, int documentType, string password, string taxNo, string invoiceNo, int paymentType)
        {
            receiptOpen = true;
            receiptNo++;
            total = paid = 0;
            return Ok();
        }

        public FPUResult Registeringsale(string name, string name2, string barcode, string unit, int department, int group, int vat, decimal price, int priceType, decimal quantity)
        {
            total += Math.Round(price * quantity, 2);
            PrintedLines.Add(name + " " + quantity + " x " + price);
            return Ok();
        }

        /// <summary>"D" discounts (amount negative), any other type raises the total by amount.</summary>
        public FPUResult PreAndDiscount(string type, decimal amount)
        {
            total += amount;
            return Ok();
        }

        /// <summary>The amount still to pay on the open receipt.</summary>
        public decimal Subtotal()
        {
            return total - paid;
        }

        public FPUResult TotalCalculating(int paymentType, decimal amount)
        {
            paid += amount;
            if (paymentType == 0) drawer += amount;
            return Ok();
        }

        public FPUResult CloseFiscalReceipt()
        {
            receiptOpen = false;
            return Ok();
        }

        public FPUResult CancelFiscalReceipt()
        {
            receiptOpen = false;
            return Ok();
        }

        public FPUResult SpecilCancelFiscalReceipt() { return CancelFiscalReceipt(); }

        public FPUResult PrintFreeFiscalText(string text) { PrintedLines.Add(text); return Ok(); }
        public FPUResult OpenNonFiscalReceipt() { return Ok(); }
        public FPUResult PrintNonFiscalFreeText(string text) { PrintedLines.Add(text); return Ok(); }
        public FPUResult PrintMessage(int type = 0) { return Ok(); }
        public FPUResult CloseNonFiscalReceipt() { return Ok(); }
        public FPUResult WriteToDisplay(string line1, string line2) { return Ok(); }
        public FPUResult OpenDrawer() { return Ok(); }

        public CashInDrawer GetCashInDrawer()
        {
            return new CashInDrawer { Cash = drawer.ToString(System.Globalization.CultureInfo.InvariantCulture) };
        }

        /// <summary>Descriptions of operations left open on the device (an open fiscal receipt).</summary>
        public List<string> CheckOpenOperations()
        {
            var list = new List<string>();
            if (receiptOpen) list.Add("OPEN FISCAL RECEIPT PLEASE OPEN DEMO APP AFTER CLOSE FISCAL RECEIPT");
            return list;
        }

        public FPUResult XReport() { return Ok(); }

        public FPUResult ZReport()
        {
            zNo++;
            receiptNo = 0;
            drawer = 0;
            return Ok();
        }

        public FPUResult ReadFMDatailByNumber(int firstZ, int lastZ) { return Ok(); }
        public FPUResult ReadFMDatailByDate(string firstDate, string lastDate) { return Ok(); }

        public FPUResult ExpenseslipInfo(int count, int type, double total, decimal vat, decimal cash, decimal cards, decimal others, int a, int b, int c)
        {
            return Ok();
        }

        public FPUResult SettingTaxRate(double r1, double r2, double r3, double r4, double r5, double r6, double r7, double r8) { return Ok(); }
        public FPUResult SetDepartments(int no, string vatLetter, double limit, int group, string name, string barcode) { return Ok(); }
        public FPUResult SetGroup(int no, int department, string name, string text) { return Ok(); }
        public FPUResult SettingHeaderMessage(int line, string text) { Headers[line] = text; return Ok(); }
        public FPUResult SettingFootMessage(int line, string text) { Footers[line] = text; return Ok(); }
        public FPUResult DefAddPayName(int no, string name) { return Ok(); }
    }
}
