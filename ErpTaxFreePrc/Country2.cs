/*
 * Holds a country's alpha-2, alpha-3 and numeric codes, with no name table.
 */
namespace ErpTaxFreePrc
{
    public class Country2
    {
     
        public string alpha2Code { get; set; }
        public string alpha3Code { get; set; }
        public int numericCode { get; set; }
       
    }
}
