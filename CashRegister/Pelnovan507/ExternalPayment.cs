/*
 * Describes a payment settled outside the terminal. GetPayment joins Mediator and
 * PaymentProviderBrandId into a bank id.
 */
namespace CashRegister.Pelnovan507
{
    public class ExternalPayment
    {
        public int Type { get; set; }
        public int Mediator { get; set; }
        public int Brand { get; set; }
        public decimal Amount { get; set; }
        public string CardNo { get; set; }
        public string AuthorizationCode { get; set; }
        public int PaymentProviderBrandId { get; set; }
    }
}
