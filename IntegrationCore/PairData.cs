/*
 * Groups a fiscal id with a device IP string and a port number. Both strings start as null, and
 * nothing is parsed or validated when a value is set.
 */
namespace IntegrationCore
{
    public class PairData
    {
        private string fiscalId;
        public string FiscalId
        {
            get { return fiscalId; }
            set { fiscalId = value; }
        }

        private int port;
        public int Port
        {
            get { return port; }
            set { port = value; }
        }

        private string deviceIp;
        public string DeviceIp
        {
            get { return deviceIp; }
            set { deviceIp = value; }
        } 
    }

    
}
