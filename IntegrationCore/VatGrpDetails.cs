/*
 * Holds a VAT rate with two decimal totals for one VAT group; ResultDetails keeps a list of these.
 */
namespace IntegrationCore
{
    /// <summary>
    /// Satışların kdvlerinden bir aynı kdv değerine
    /// ait bilgileri tutar.
    /// </summary>
    public class VatGrpDetails
    {
        private int vatRate;
        private decimal vatTotal = 0.0M;
        private decimal vatGrpTotal = 0.0M;

        public int VatRate
        {
            get { return vatRate; }
            set { vatRate = value; }
        }
        public decimal VatTotal
        {
            get { return vatTotal; }
            set { vatTotal = value; }
        }
        public decimal VatGrpTotal
        {
            get { return vatGrpTotal; }
            set { vatGrpTotal = value; }
        }
        /// <summary>
        /// This is the only constructor, so every instance takes all three values here and the 0.0M
        /// field initializers are always overwritten.
        /// </summary>
        public VatGrpDetails(int vatRate, decimal vatTotal, decimal vatGrpTotal)
        {
            this.vatRate = vatRate;
            this.vatTotal = vatTotal;
            this.vatGrpTotal = vatGrpTotal;
        }
    }
}
