using Newtonsoft.Json;

namespace PelnovanCloud
{
    public class PelnovanCloudSale
    {
        public string TargetSerialNo { get; set; }
        /// <summary>
        /// Each default here is sent unless the caller overwrites it. ApplicationName matches the
        /// value used in GetPelnovanPair.
        /// </summary>
        public string LinkType { get; set; } = "F";
        public string TargetFingerPrint { get; set; }
        public string SourceFingerPrint { get; set; }
        public string ApplicationName { get; set; } = "ERP12";
        public string SourceTerminalReference { get; set; }
        public string PaymentLinkReference { get; set; }
        public string RequestedMethod { get; set; } = "P";
        /// <summary>
        /// A double, while receipt amounts are decimal, so callers must convert the amount.
        /// </summary>
        public double PaymentAmount { get; set; }
        public string CurrencyCode { get; set; } = "TRY";
        public Request Request { get; set; }
    }
}
