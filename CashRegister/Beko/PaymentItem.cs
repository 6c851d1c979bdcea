/*
 * One payment line of the Beko cloud terminal: a numeric type code (1 cash, 3 credit card, 7 food
 * card, 10 credit, 17 open account), a description, the amount in cents and the card operator
 * (BKM) id. BekoMapper builds these from the till's payments and reads them back from a sale.
 */
namespace CashRegister.Beko
{
    public class PaymentItem
    {
        public int type { get; set; }
        public string description { get; set; }
        /// <summary>Amount in cents, e.g. 12.50 is 1250.</summary>
        public decimal amount { get; set; }
        public int operatorId { get; set; }

        /// <summary>The amount in currency units: 1250 cents gives 12.50.</summary>
        public decimal getAmount()
        {
            return amount / 100m;
        }
    }
}
