// Stand-in for the SybenoMobil library: the data classes of the mobile-till bill service that P_POS's
// ManageSybenoMobil and UtilitiyMobileManage post and read as JSON over HTTP, and the login settings
// read from the "loginSybenoMobil" app setting. Only the members P_POS sets or reads are here.
using System.Collections.Generic;

namespace SybenoMobil
{
    /// <summary>Login settings: path is the login address, basePath the root of the bill service.</summary>
    public class LoginSybenoMobil
    {
        public string email { get; set; }
        public string password { get; set; }
        public string path { get; set; }
        public string basePath { get; set; }
    }

    /// <summary>
    /// Payment kinds as bit values. TicketRestaurant is 8 (the value P_POS's online close matches as a
    /// meal voucher); 128, 512, 1024, 2048 and 8192 are kinds P_POS matches by number only.
    /// </summary>
    public enum PaymentType
    {
        Cash = 1,
        Creditcard = 2,
        GiftCard = 4,
        TicketRestaurant = 8,
        Promotion = 16
    }

    /// <summary>A bill as sent to the service; amounts are in hundredths.</summary>
    public class BillSummary
    {
        public int BillId { get; set; }
        public int BillNr { get; set; }
        public string TableNr { get; set; }
        public string Title { get; set; }
        public long NetAmount { get; set; }
        public long TotalAmount { get; set; }
        public BillDetail Detail { get; set; }
    }

    public class BillDetail
    {
        public int TicketType { get; set; }
        public InvoiceInfo InvoiceInfo { get; set; }
        public List<SaleItem> SaleItems { get; set; }
        public List<Discount> Discounts { get; set; }
    }

    public class InvoiceInfo
    {
        public string TaxNr { get; set; }
    }

    public class SaleItem
    {
        public string Barcode { get; set; }
        public string Title { get; set; }
        public short TaxRate { get; set; }
        public int DepartmentId { get; set; }
        public int QuantityType { get; set; }
        public short Quantity { get; set; }
        public long UnitAmount { get; set; }
    }

    /// <summary>ItemIndex 65535 is a discount on the whole bill.</summary>
    public class Discount
    {
        public int ItemIndex { get; set; }
        public string Type { get; set; }
        public long Value { get; set; }
    }

    /// <summary>A bill's state as read back from the service, with the receipts the till printed for it.</summary>
    public class BillReq
    {
        public List<ReceiptsSerialized> ReceiptsSerialized_ { get; set; }
    }

    public class ReceiptsSerialized
    {
        public int ticketType { get; set; }
        public int zNo { get; set; }
        public int receiptNo { get; set; }
        public string EkuNo { get; set; }
        public ReceiptInvoice invoice { get; set; }
        public List<PaymentList> PaymentList { get; set; }
    }

    public class ReceiptInvoice
    {
        public string TCKN_VKN { get; set; }
        public int invoiceType { get; set; }
    }

    public class PaymentList
    {
        public PaymentType paymentType { get; set; }
        public decimal Amount { get; set; }
        public long BankBKMID { get; set; }
    }
}
