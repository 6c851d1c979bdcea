/*
 * A key/value pair of strings; both are null until set.
 */
namespace ErpTaxFreePrc
{
    public class CustomParameter
    {
        public string key { get; set; }
        public string value { get; set; }
    }
}
