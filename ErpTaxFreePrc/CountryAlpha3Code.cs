/*
 * Wraps a single alpha-3 country code, which starts as an empty string.
 */
namespace ErpTaxFreePrc
{
    public class CountryAlpha3Code
    {
        public string alpha3Code { get; set; }
        public CountryAlpha3Code()
        {
            alpha3Code = "";

        }

    }
}
