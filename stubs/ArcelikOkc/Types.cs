// Stand-in for the data types and enums of the Arcelik.Okc.External library (GMP3 fiscal register
// SDK) that P_POS's BekoMain uses. Only the members BekoMain reads or sets are here.
namespace Arcelik.Okc.External
{
    /// <summary>Result of every device call: 0 is success, negative values are errors (see GMP3Protocol.strerror).</summary>
    public enum ARStatus
    {
        OK = 0
    }

    public enum DeviceStatus
    {
        DEVICE_PAPER_PUSH_BUTTON_ON
    }

    public enum dispatchSelection
    {
        All
    }

    public enum AdjustmentMode
    {
        RECEIPT_ADJUSTMENT_MODE_FLAT_RATE
    }

    public enum AdjustmentType
    {
        DISCOUNT,
        SUBTOTAL_DISCOUNT
    }

    public enum PaymentType
    {
        PAYMENT_MOTIV_CASH,
        PAYMENT_MOTIV_MEALS
    }

    public enum CurrencyID
    {
        VAKID_TL
    }

    public enum InfoLineLocation
    {
        InfoLocationBtmRight
    }

    public enum InfoLineStyle
    {
        RNormalLine
    }

    public enum HeaderStyle
    {
        LeftedNormal,
        LeftedBolded
    }

    public enum SectionID
    {
        SECTION_1 = 1, SECTION_2, SECTION_3, SECTION_4, SECTION_5, SECTION_6, SECTION_7, SECTION_8
    }

    public class TerminalStatus
    {
        public DeviceStatus status;
    }

    /// <summary>One sale line sent to the basket.</summary>
    public class Item
    {
        public string descr;
        public int plu;
        public double qty;
        public double price;
        public int section;
    }

    /// <summary>statusCode: 1 begun, 3 voided, 4 items printed, 5 payment begun, 6 finished.</summary>
    public class ReceiptStatus
    {
        public int statusCode;
    }

    public class CreditItemDetails
    {
        public double amount;
        public int operator_id;
    }

    public class SaleReceiptDetails
    {
        public double net_total;
        public double payment_cash;
        public double payment_credit;
        public int credit_item_count;
        public CreditItemDetails[] credit_items = new CreditItemDetails[0];
        public int z_no;
        public int receipt_no;
    }

    public class PaymentDetails
    {
        public double amount;
        public int operator_id;
    }

    public class VatInfo
    {
        public int vatId;
        public double vatRate;
    }

    public class VatsTable
    {
        public int vat_count;
        public VatInfo[] vat = new VatInfo[0];
    }

    public class SectionInfo
    {
        public string name;
        public SectionID id;
        public int vatId;
        public double limit;
    }

    public class SectionsTable
    {
        public int section_count;
        public SectionInfo[] sections = new SectionInfo[0];
    }

    public class FiscalReportDate
    {
        public int day, month, year;

        public FiscalReportDate(int day, int month, int year)
        {
            this.day = day;
            this.month = month;
            this.year = year;
        }
    }
}
