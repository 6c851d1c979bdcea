/*
 * Holds one payment entry for a sale, with the Mediator code chosen by MapPayment.
 */
namespace CashRegister.Pelnovan507
{
    public class PaymentInformation
    {
        public int Mediator { get; set; }
        public decimal Amount { get; set; }
        public decimal GivenAmount { get; set; }
    }
}
