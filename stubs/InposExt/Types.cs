// Stand-in for the data types of the Inpos.InposExt register SDK: only those the CashRegister
// Inpos driver and P_POS's InposMain use (P_POS names the enum members differently: those names are
// aliases of the same values). Amounts are in cents, quantities in thousandths, as the drivers send them.
namespace Inpos
{
    public enum InposExtError
    {
        Success = 0,
        BaslatmaHatasi = 1,
        MesajGonderemedi = 2,
        GecersizArguman = 4,
        GecersizSatisDurumu = 7,
        KagitBitmis = 9,
        MesgucMesajılıYanıtBekliyor = 100,
        EcrFisKapatilmamisParaEksik = 101,
        ButunelemanlarCikarilacakKasadaVazgecilen = 102,
        // The names P_POS's InposMain uses for the same codes.
        InposExtErrorNone = Success,
        InposExtErrorConnection = MesajGonderemedi,
        InposExtErrorInvalidEcrState = 6,
        InposExtErrorTimeout = MesgucMesajılıYanıtBekliyor,
        InposExtErrorSaleNotEnded = EcrFisKapatilmamisParaEksik,
        /// <summary>Login while the register is already in a sale; the stand-in never answers it.</summary>
        InposExtErrorSaleAlreadyStarted = 103
    }

    public enum InposExtErrorDetail { NONE = 0, UNKNOWN = 1, InposExtErrorDetailNone = NONE }
    public enum InposEcrState
    {
        StateIdle = 0, StateSale = 1, StateEcrBlaockedPaying = 2, StateInvoiceInformation = 3,
        InposExtEcrStateNone = StateIdle, InposExtEcrStateWaitInvoiceData = StateInvoiceInformation
    }
    public enum InposEcrSaleState { Closed = 0, Opened = 1, Paying = 2, InposExtEcrSaleStateNone = Closed, InposExtEcrSaleStateOpen = Opened }
    public enum InposSaleType { Satis = 0, Tahsilat = 1 }
    public enum Unit { NONE = 0, KG = 1, LT = 2, InposUnitNone = NONE, InposUnitKilogram = KG }
    public enum InvoiceType
    {
        Invoice = 0, EInvoice = 1, EArchiveInvoice = 2,
        InposInvoiceTypePaper = Invoice, InposInvoiceTypeEInvoice = EInvoice, InposInvoiceTypeEArchive = EArchiveInvoice
    }
    public enum CustomerNoType { TCKN = 0, TAXID = 1, InposCustomerTypeTCKimlik = TCKN, InposCustomerTypeVergiKimlik = TAXID }
    public enum Acquirer { NONE = 0 }

    public enum PaymentType
    {
        Cash = 0,
        CreditCard = 1,
        FoodCard = 2,
        ExternalCreditCard = 3,
        OtherCreditCard = 4,
        Voucher = 5,
        /// <summary>Name the totals use for an external card payment.</summary>
        EXTERNAL_CREDIT_CARD = ExternalCreditCard,
        /// <summary>Name the totals use for the other payment kinds.</summary>
        OTHERS = OtherCreditCard,
        InposPaymentTypeCash = Cash,
        InposPaymentTypeCreditCard = CreditCard,
        /// <summary>The meal voucher, counted in the totals' meal card payment.</summary>
        InposPaymentTypeMealVoucher = FoodCard
    }

    /// <summary>A value type: callers fill a declared item without creating it.</summary>
    public struct InposEcrSaleItem
    {
        public string name;
        public ulong unitPrice;
        public uint multiplier;
        public byte discountRate;
        public ulong discountAmount;
        public byte section;
        public Unit unit;
    }

    public class InposSaleReceipt
    {
        public uint receiptNo;
        public uint zNo;
        public uint eruNo;
        public ulong dateTime;

        public InposSaleReceipt() { }

        public InposSaleReceipt(uint receiptNo, uint zNo, uint eruNo, ulong dateTime)
        {
            this.receiptNo = receiptNo;
            this.zNo = zNo;
            this.eruNo = eruNo;
            this.dateTime = dateTime;
        }
    }

    public class InposEcrSaleTotals
    {
        public ulong totalAmount;
        public ulong totalVat;
        public ulong amountToPay;
        public ulong cashPaymentAmount;
        public ulong creditCardPaymentAmount;
        public uint itemCount;
    }

    public class AcquirerAmount
    {
        public Acquirer acquirer;
        public ulong amount;

        /// <summary>The acquirer's number.</summary>
        public int id
        {
            get { return (int)acquirer; }
            set { acquirer = (Acquirer)value; }
        }
    }

    public class CreditCardPayment
    {
        public int totalCount;
        public AcquirerAmount[] acquires = new AcquirerAmount[0];
    }

    public class MealCardPayment
    {
        public int totalCount;
        public ulong totalAmount;
    }

    public class OtherPayment
    {
        public PaymentType type;
        public ulong totalAmount;
    }

    public class InposEcrSaleTotalsExt
    {
        public uint itemCount;
        public ulong totalAmount;
        public ulong totalVat;
        public ulong amountToPay;
        public ulong cashPaymentAmount;
        public CreditCardPayment creditCardPayment = new CreditCardPayment();
        public MealCardPayment mealCardPayment = new MealCardPayment();
        public OtherPayment[] others = new OtherPayment[0];
    }

    public class InposInvoiceData
    {
        public InvoiceType invoiceType;
        public string invoiceNo;
        public CustomerNoType noType;
        public string customerNo;
        public byte slipCount;
        public byte printDeliveryNote;
    }
}
