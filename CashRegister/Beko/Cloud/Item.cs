/*
 * Basket line and finished sale of the Beko cloud terminal's basket service. Money is in cents,
 * quantity in thousandths, taxPercent in hundredths of a percent (18% is 1800).
 */
using System.Collections.Generic;

namespace CashRegister.Beko.Cloud
{
    public class Item
    {
        public string barcode { get; set; }
        public string name { get; set; }
        public int pluNo { get; set; }
        public int price { get; set; }
        public int sectionNo { get; set; }
        public int taxPercent { get; set; }
        public string unit { get; set; }
        public int quantity { get; set; }
    }

    /// <summary>
    /// The sale the terminal made from a basket: its document type (9005 invoice, 9006 e-invoice,
    /// 9007 e-archive), Z and receipt numbers, the customer and the payments taken.
    /// </summary>
    public class Sale
    {
        public int DocumentType { get; set; }
        public int ZNo { get; set; }
        public int ReceiptNo { get; set; }
        public CustomerInfo CustomerInfo { get; set; }
        public List<PaymentItem> PaymentItems { get; set; }
    }
}
