/*
 * Holds a whole-sale price change. Map sets only Type and Rate.
 */
namespace CashRegister.Pelnovan507
{
    public class PriceEffect
    {
        public int Type { get; set; }
        public decimal Rate { get; set; }
        public decimal Amount { get; set; }
    }
}
