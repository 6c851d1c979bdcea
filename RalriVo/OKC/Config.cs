/*
 * Process-wide static state for the current OKC pairing, its status, serial number and flags;
 * PackMessage3 reads CurrentOKCDet when it frames a message.
 */
using System.Xml.Serialization;

namespace RalriVo.OKC
{
    internal static class Config
    {
        internal static OKCPairDet CurrentOKCDet = null;
        internal static OKCPair CurrentOKC = null;
        internal static bool VerifyCertDate = false;
        internal static bool IsPaireSucces = false;
        internal static OKCStatus CurrentOKCStatus = null;
        internal static string OKCSerial = string.Empty;
    }
}
