/*
 * Describes one payment as the terminal reports it. Which sub-object is set (cash, online or
 * external) decides how PelnovanMapper.GetPayment reads it, together with the mediator id and the
 * status.
 */
namespace CashRegister.Pelnovan507
{
    public class AddedPayment
    {
        public int Id { get; set; }
        public int SaleId { get; set; }
        /// <summary>
        /// GetPayment keeps only payments with status 2 or 12.
        /// </summary>
        public int StatusId { get; set; }
        public int MerchantId { get; set; }

        /// <summary>
        /// TL cinsinden ödeme tutarı
        /// </summary>
        public decimal PaymentAmount { get; set; }

        public int PaymentTypeId { get; set; }

        /// <summary>
        /// Hangi yolla ödeme alındı tipi
        /// </summary>
        public int PaymentMediatorId { get; set; }

        /// <summary>
        /// GetPayment reads PaymentMediatorId for codes 9, 10, 27 and 29, and for the 16 to 25
        /// range.
        /// </summary>
        public int OperationTypeId { get; set; }
        public bool IsExternal { get; set; }
        public CashPayment CashPayment { get; set; }
        public string ReservedText { get; set; }
        public string AuthorizationIdResponse { get; set; }
        public OnlinePayment OnlinePayment { get; set; }
        public ExternalPayment ExternalPayment { get; set; }
    }

    /// <summary>
    /// GivenAmount is what TotalCashPayment sums. ChangeAmount is copied onto the rebuilt cash
    /// payment.
    /// </summary>
    public class CashPayment
    {
        public int Id { get; set; }
        public int PaymentId { get; set; }
        public int SaleId { get; set; }
        public decimal GivenAmount { get; set; }
        public decimal ChangeAmount { get; set; }
    }

    public class OnlinePayment
    {
        public int Id { get; set; }
        public int PaymentId { get; set; }
        public int SaleId { get; set; }
        public int PaymentMediatorId { get; set; }
        public string CardNo { get; set; }
        public string TransactionNo { get; set; }
        public string BatchNo { get; set; }
        public string AuthorizationCode { get; set; }
        public string Online { get; set; }
        public string AcquirerTransaction { get; set; }
        public string AcquirerName { get; set; }
        /// <summary>
        /// AcquirerId is text, and GetPayment parses it with ToInteger. A positive value makes the
        /// payment a CreditCard.
        /// </summary>
        public string AcquirerId { get; set; }
        /// <summary>
        /// GivenAmount is filled by SaleComplate.GetOnlinePayment from the payment amount.
        /// </summary>
        public decimal GivenAmount { get; set; }
    }
}
