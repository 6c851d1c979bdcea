using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace PelnovanCloud
{
    public class PelnovanAuth
    {
        public string AppToken { get; set; }
        public string ApiKey { get; set; }
        public string BasePath { get; set; }
        public bool OtomatikKapama { get; set; }
        public List<PelnovanDevice> SerialNumbers { get; set; }
        /// <summary>
        /// Left out when PelnovanAuth is written to JSON, and null after it is read back, so a login
        /// result is never stored with these settings.
        /// </summary>
        [JsonIgnore]
        public PelnovanAuthResponse PelnovanAuthResponse { get; set; }

        public PelnovanLoginDto GetPelnovanLoginDto()
        {
            return new PelnovanLoginDto
            {
                AppToken = AppToken,
                ApiKey = ApiKey,
            };
        }

        /// <summary>
        /// Each call makes a new GUID as SourceFingerPrint, so two pairing requests for the same
        /// serial never share a fingerprint.
        /// </summary>
        public PelnovanPair GetPelnovanPair(string serialId)
        {
            return new PelnovanPair
            {
                TargetSerialNo = serialId,
                SourceFingerPrint = Guid.NewGuid().ToString(),
                ApplicationName = "ERP12",
                SourceReference = "ERP12-POS"
            };
        }
    }
}
