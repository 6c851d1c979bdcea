/*
 * Wraps the terminal's reply to a sale. Data is what GetPayment reads.
 */
namespace CashRegister.Pelnovan507
{
    public class SaleResult
    {
        public bool HasError { get; set; }
        public object Message { get; set; }
        public TransactionHandle TransactionHandle { get; set; }
        public SaleComplate Data { get; set; }
    }
}
