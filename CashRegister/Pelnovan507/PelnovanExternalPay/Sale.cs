/*
 * Defines an amount-only sale request: a total, reasons, invoice references and payment entries,
 * but no item lines. It reuses PaymentInformation, ReceiptInformation and CustomerParty from the
 * enclosing namespace. AbandonOptions controls how an abandoned sale is handled.
 */
using System.Collections.Generic;

namespace CashRegister.Pelnovan507.PelnovanExternalPay
{
    /// <summary>
    /// Both options default to true when an instance is created.
    /// </summary>
    public class AbandonOptions
    {
        public bool IsVoid { get; set; } = true;
        public bool EnableRefundMediatorsOnVoidFailure { get; set; } = true;
    }
    
    /// <summary>
    /// Shares its name with CashRegister.Pelnovan507.Sale, so code that imports both namespaces must
    /// qualify which one it means.
    /// </summary>
    public class Sale
    {
        public string OrderNo { get; set; }
        public decimal TotalAmount { get; set; }
        public string SaleReason { get; set; }
        public List<InvoiceData> InvoiceData { get; set; }
        public bool ShowCreditCardMenu { get; set; }
        public string RefererApp { get; set; } = "ERP12";
        public string RefererAppVersion { get; set; } = "1.0.0.1";
        public bool SkipAmountCash { get; set; }
        public bool AskCustomer { get; set; }
        public bool SendPhoneNotification { get; set; } = false;
        public bool SendEMailNotification { get; set; } = false;
        public string NotificationPhone { get; set; } = "";
        public string NotificationEMail { get; set; } = "";
        /// <summary>
        /// Retrying through other mediators is on by default, while the notification flags default
        /// to off.
        /// </summary>
        public bool ReferOtherMediatorsToRetryPayment { get; set; } = true;
        public bool SendResponseBeforePrint { get; set; }
        public AbandonOptions AbandonOptions { get; set; }
        public List<PaymentInformation> PaymentInformations { get; set; }
        public ReceiptInformation ReceiptInformation { get; set; }
        public CustomerParty CustomerParty { get; set; }
    }
}
