/*
 * Holds three vendor strings: serial, name and model. Each starts as an empty string rather than
 * null, and nothing is checked when a setter replaces it.
 */
namespace IntegrationCore
{
    public class InitValues
    {
        private string vendorSerial = "";
        public string VendorSerial
        {
            get { return vendorSerial; }
            set { vendorSerial = value;}
        }

        private string vendorName = "";
        public string VendorName
        {
            get { return vendorName; }
            set { vendorName = value; }
        }

        private string vendorModel = "";
        public string VendorModel
        {
            get { return vendorModel; }
            set { vendorModel = value; }
        }
    }
}
