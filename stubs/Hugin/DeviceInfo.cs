// Stand-in for Hugin.Common's DeviceInfo and IPProtocol (Hugin fiscal printer SDK): the identity that
// P_POS hands to CompactPrinter.Connect.
using System.Net;

namespace Hugin.Common
{
    public enum IPProtocol
    {
        TCP = 1
    }

    public class DeviceInfo
    {
        public string Brand { get; set; }
        public string Model { get; set; }
        public IPAddress IP { get; set; }
        public IPProtocol IPProtocol { get; set; }
        public int Port { get; set; }
        public string TerminalNo { get; set; }
        public string Version { get; set; }
        public string SerialNum { get; set; }
    }
}
