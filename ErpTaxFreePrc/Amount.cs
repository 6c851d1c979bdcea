/*
 * Holds gross, net and VAT amounts as decimals; the constructor starts all three at zero.
 */
namespace ErpTaxFreePrc
{
    public class Amount
    {
        public decimal grossAmount { get; set; }
        public decimal netAmount { get; set; }
        public decimal vatAmount { get; set; }
        public Amount()
        {
            grossAmount = 0;
            netAmount = 0;
            vatAmount = 0;
        }

    }
}
