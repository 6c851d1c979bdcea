/*
 * Holds a fixed set of integer identifiers and version numbers, each behind a plain get/set
 * property. Any int, including zero or negative, is stored without checks, and nothing ties the
 * values together.
 */
namespace IntegrationCore
{
    public class HeadBlock
    {
        /// <summary>
        /// These are the defaults when a setter is never called: the two codes start at fixed
        /// eight-digit values, and the register number and the three version fields start at 1.
        /// </summary>
        int merchantCode = 12345678;
        int terminalCode = 87654321;
        int registerNr = 1;
        int productVersion = 1;
        int sectionVersion = 1;
        int vatGrpVersion = 1;

        public int MerchantCode
        {
            get
            {
                return merchantCode;
            }
            set
            {
                merchantCode = value;
            }
        }
        public int TerminalCode
        {
            get
            {
                return terminalCode;
            }
            set
            {
                terminalCode = value;
            }
        }
        public int RegisterNumber
        {
            get
            {
                return registerNr;
            }
            set
            {
                registerNr = value;
            }
        }
        public int ProductVersion
        {
            get
            {
                return productVersion;
            }
            set
            {
                productVersion = value;
            }
        }
        public int SectionVersion
        {
            get
            {
                return sectionVersion;
            }
            set
            {
                sectionVersion = value;
            }
        }
        public int VatGrpVersion
        {
            get
            {
                return vatGrpVersion;
            }
            set
            {
                vatGrpVersion = value;
            }
        }
    }
}
