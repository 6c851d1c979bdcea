/*
 * Data shapes for device pairing: PelnovanPair is the request that PelnovanAuth.GetPelnovanPair
 * fills, and PelnovanPairResponse wraps the returned PelnovanPairData together with the Success
 * flag and Message from ResponseBase.
 */
using System;
using System.Net.Http;

namespace PelnovanCloud
{
    public class PelnovanPair
    {
        public string TargetSerialNo { get; set; }
        public string SourceFingerPrint { get; set; }
        public string ApplicationName { get; set; }
        public string SourceReference { get; set; }

    }
    public class PelnovanPairData
    {
        public int Id { get; set; }
        public string SourceFingerPrint { get; set; }
        /// <summary>
        /// Typed as object, so this and ApproveTime accept any value, including null, without a
        /// fixed type.
        /// </summary>
        public object TargetFingerPrint { get; set; }
        public string TargetSerialNo { get; set; }
        public bool IsActive { get; set; }
        public bool IsApproved { get; set; }
        public DateTime RequestTime { get; set; }
        public object ApproveTime { get; set; }
        public string PairingCode { get; set; }
        public string ApplicationName { get; set; }
        public string SourceReference { get; set; }
    }

    public class PelnovanPairResponse : ResponseBase
    {
        public PelnovanPairData Data { get; set; }
    }
}
