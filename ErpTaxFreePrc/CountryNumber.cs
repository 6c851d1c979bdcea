/*
 * Wraps a single integer numeric country code, which is zero until set.
 */
namespace ErpTaxFreePrc
{
    public class CountryNumber
    {
        public int numericCode { get; set; }
    }
}
