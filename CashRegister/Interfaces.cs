/*
 * Declares the public register operations, each returning Result<string>. It also declares the
 * internal step interface a device implementation follows while printing a receipt, and enums for
 * receipt progress, receipt kind and payment kind.
 */
using CashRegister.Abstract;
using System;

namespace CashRegister
{
    public interface ICashRegister
    {
        Result<string> Init();
        Result<string> PrintReceipt(ReceiptModel receipt);
        Result<string> PrintPay(ReceiptModel receipt);
        /// <summary>
        /// There are two cancel overloads: one takes a document id, the other the receipt itself.
        /// </summary>
        Result<string> CancelReceipt(string documentID);
        Result<string> CancelReceipt(ReceiptModel receipt);
        Result<string> LoadSetting(SettingModel setting);
        Result<string> CashDrawerOpen();
        Result<string> XReport();
        Result<string> ZReport();
        Result<string> ZEndReportcopy();
        Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate);
        Result<string> ZReportNumberBetween(int startZNumber, int endZNumber);
        Result<string> BankReport();
        Result<string> KeyLock();
        Result<string> KeyUnlock();
        Result<string> GetInfo();
        Result<string> CashIn(ReceiptModel receipt);
        Result<string> CashOut(ReceiptModel receipt);
        Result<string> CashEdit(ReceiptModel receipt);
    }

    /// <summary>
    /// The underscore-prefixed steps _StartDocument, _SendItem, _Payment and _EndReceipt share
    /// their names with ReceiptStatus values.
    /// </summary>
    public interface ICashRegisterPrivate
    {
        Result<string> _Pair();
        Result<string> _Ping();
        Result<string> _Login();
        Result<string> _GetOpenDocument();
        Result<string> _EndReceipt(ReceiptModel receipt);
        Result<string> _Payment(ReceiptModel receipt);
        Result<string> _SendItem(ReceiptModel receipt);
        Result<string> _StartDocument(ReceiptModel receipt);
        Result<string> _CloseDocument(ReceiptModel receipt);
        Result<string> _HasOpenedDocumentClose();
        Result<string> _SetModeSale();
    }
}
namespace CashRegister
{
    internal enum ReceiptStatus
    {
        None,
        StartDocument,
        SendItem,
        Payment,
        EndReceipt
    }

    public enum ReceiptType
    {
        Receipt,
        Invoice,
        EInvoice,
        EArciveInvoice,
        FoodCard,
        Expense,
        Despatch,
        EDespatch,
        EArchiveDespatch,
        Pay,
        /// <summary>
        /// A return (cancel) receipt; AzerNba and Quadanex print it against an earlier sale.
        /// </summary>
        Cancel,
        // Names the point of sale uses, each standing for the member it equals.
        SalesReceipt = Receipt,
        InvoiceReceipt = Invoice,
        EArchive = EArciveInvoice,
        EdcReceipt = FoodCard,
        CashReturn = Expense,
        WayBill = Despatch,
        EWayBill = EDespatch,
        EWayBillArchive = EArchiveDespatch
    }

    /// <summary>
    /// The values are implicit, so Cash is 0 and Other is 1; inserting a member shifts every later
    /// number.
    /// </summary>
    public enum PaymentType
    {
        Cash,
        Other,
        CreditCard,
        FoodCard,
        ExternalCreditCard,
        ExternalFoodCard,
        Qr,
        External,
        GiftCard,
        Invoiced,
        Uninvoiced,
        // Names the point of sale uses, each standing for the member it equals.
        Nakit = Cash,
        Veresiye = Other,
        OpenAccount = Other,
        KrediKarti = CreditCard,
        Yuklu = FoodCard,
        Yemekceki = ExternalFoodCard,
        Banka = ExternalCreditCard,
        SodexoYemekCeki = External,
        CouponCard = GiftCard
    }
    /// <summary>
    /// This enum is separate from PaymentType and has its own implicit numbering, so the same
    /// number in the two enums need not mean the same method.
    /// </summary>
    public enum PaymentTypeErp
    {
        Cash,
        Veresiye,
        CreditCard,
        FoodCard,
        Kupon,
        // Names the point of sale uses, each standing for the member it equals.
        Nakit = Cash,
        Cari = Veresiye,
        KrediKart = CreditCard,
        YemekCeki = FoodCard
    }
}
