/*
 * Plain holder of four settable address strings, each null until assigned.
 */
namespace ErpTaxFreePrc
{
    public class Address
    {
        public string street { get; set; }
        public string state { get; set; }
        public string city { get; set; }
        public string zip { get; set; }
    }
}
