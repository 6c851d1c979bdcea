/*
 * Describes the sale sent to the terminal, and through SaleComplate, the sale the terminal returns
 * with its payments and documents. SaleComplate adds helpers that total the cash handed over and
 * collect the online card payments.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace CashRegister.Pelnovan507
{
    public class Sale
    {
        public long Id { get; set; }
        public long RelatedSaleId { get; set; }
        public string SaleNumber { get; set; }
        public string OrderNo { get; set; }
        public int? MainDocumentType { get; set; }
        public double? GrossPrice { get; set; }
        public double? TotalPrice { get; set; }
        public string NotificationPhone { get; set; }
        public string NotificationEMail { get; set; }
        public List<AddedSaleItem> AddedSaleItems { get; set; }
        public CustomerParty CustomerParty { get; set; }
        public ReceiptInformation ReceiptInformation { get; set; }
        public PriceEffect PriceEffect { get; set; }
        public List<ExternalPayment> ExternalPayments { get; set; }
        public List<PaymentInformation> PaymentInformations { get; set; }
        public List<BottomPrintableItems> BottomPrintableItems { get; set; }
        public string InvoiceNo { get; set; }
        public bool? IsVoid { get; set; }
        public bool? SkipPaymentSummary { get; set; }
        public bool? EnableRefundMediatorsOnVoidFailure { get; set; }
        public string SaleDate { get; set; }
        /// <summary>
        /// The referer app name and version and both notification flags have fixed defaults that
        /// PelnovanMapper never overrides.
        /// </summary>
        public string RefererApp { get; set; } = "ERP12";
        public string RefererAppVersion { get; set; } = "1.0.0.1";
        public bool SendPhoneNotification { get; set; } = false;
        public bool SendEMailNotification { get; set; } = false;
        public bool? ShowCreditCardMenu { get; set; } = false;

        /// <summary>
        /// ReceiptInformation is always created here, so it is never null on a newly built sale.
        /// </summary>
        public Sale()
        {
            ReceiptInformation = new ReceiptInformation();
        }
    }

    /// <summary>
    /// Database de kayıtlı bir satışın detaylarla birlikte tüm bilgilerini içerir.
    /// Satış listeleme vb. durumlarda dönülür.
    /// </summary>
    public class SaleComplate : Sale
    {
        public List<AddedPayment> AddedPayments { get; set; }

        public List<FinancialDocument> FinancialDocuments { get; set; }

        public string SaleUid { get; set; }

        /// <summary>
        /// Adds up GivenAmount, not PaymentAmount, over the cash parts only. Change is therefore
        /// not subtracted. A null AddedPayments list gives 0.
        /// </summary>
        public decimal TotalCashPayment()
        {
            decimal totalCashPayment = 0;

            if (AddedPayments != null)
            {
                foreach (var payment  in AddedPayments)
                {
                    if(payment.CashPayment != null)
                        totalCashPayment += payment.CashPayment.GivenAmount;
                }
            }
            
            return totalCashPayment;
        }
        
        /// <summary>
        /// Returns the same OnlinePayment objects held in AddedPayments. Before returning them, it
        /// overwrites each one's GivenAmount with its payment amount, so the sale itself is changed
        /// by this call.
        /// </summary>
        public List<OnlinePayment> GetOnlinePayment()
        {
            var payments = new List<OnlinePayment>();
            foreach (var item in AddedPayments ?? new List<AddedPayment>())
            {
                if (item.OnlinePayment != null)
                {
                    item.OnlinePayment.GivenAmount = item.PaymentAmount;
                    payments.Add(item.OnlinePayment);
                }
            }

            return payments;
        }
    }
}
