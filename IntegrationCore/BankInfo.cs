/*
 * Pairs an integer AcqId with a bank name as one entry in FiscalReference's bank list. The
 * parameterless constructor leaves 0 and an empty string, and both properties can be set
 * afterwards.
 */
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class BankInfo
    {
        public BankInfo() { }

        public BankInfo(int acqId, string bankName) {
            this.acqId = acqId;
            this.bankName = bankName;
        }

        private int acqId = 0;
        public int AcqId {
            get { return acqId; }
            set { acqId = value; }
        }

        private string bankName = "";
        public string BankName {
            get { return bankName; }
            set { bankName = value; }
        }
    }
}
