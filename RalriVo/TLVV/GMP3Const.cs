namespace RalriVo.TLVV
{
    /// <summary>
    /// CONST class
    /// </summary>
    class GMP3Const
    {
        /// <summary>
        /// Start of communication Prefix : Host Mode
        /// </summary>
        internal static readonly byte STX = 0x02;
        /// <summary>
        /// Final suffix
        /// </summary>
        internal static readonly byte EXT = 0x03;
        /// <summary>
        /// used while passthough. but not used in here. Cause we used passthrough true all the time.
        /// </summary>
        internal static readonly byte ACK = 0x06;
        /// <summary>
        /// not used.
        /// </summary>
        internal static readonly byte NAK = 0x15;
        /// <summary>
        /// Not Encripted;Not Override Target; Not use cleartext protocol; not use extended length
        /// </summary>
        internal static readonly byte MessageSource = 0x01;
        /// <summary>
        /// Encripted
        /// </summary>
        internal static readonly byte MessageEncripted = 0x10;
        /// <summary>
        /// Initial clear text 
        /// </summary>
        internal static readonly byte MessageClear = 0x00;

        /// <summary>
        /// wait, not used
        /// </summary>
        internal static readonly byte WAIT = 0xF9;
        /// <summary>
        /// ping, not used
        /// </summary>
        internal static readonly byte PING = 0xFA;

        /// <summary>
        /// STX length
        /// </summary>
        internal static readonly byte STX_LEN = 1;
        /// <summary>
        /// ext length
        /// </summary>
        internal static readonly byte EXT_LEN = 1;
        /// <summary>
        /// ack length
        /// </summary>
        internal static readonly byte ACK_LEN = 1;
        /// <summary>
        /// nak length
        /// </summary>
        internal static readonly byte NAK_LEN = 1;
        /// <summary>
        /// WAIT length
        /// </summary>
        internal static readonly byte WAIT_LEN = GMPConst.LEN_HDRLEN;
        /// <summary>
        /// messageclear and messageencripted  length
        /// </summary>
        internal static readonly byte MessageSource_LEN = 1;

        /// <summary>
        /// Restrict the first response time.
        /// </summary>
        internal static readonly int FirstResponseTimeOut = 1500;

        /// <summary>
        /// Fixed field sizes in bytes, used for the vendor and pairing data in the protocol.
        /// </summary>
        internal static readonly int LEN_VendorSerial = 16;
        internal static readonly int LEN_VendorName = 20;
        internal static readonly int LEN_VendorModel = 20;


        internal static readonly int LEN_RandomBytes = 16;

        /// <summary>
        /// The cryptogram field is 256 bytes.
        /// </summary>
        internal static readonly int LEN_Cryptogram = 256;

        internal static readonly int LEN_KCV_Close = 32;

        /// <summary>
        /// This is an upper limit on the field, not a fixed size.
        /// </summary>
        internal static readonly int MAXLEN_DriverVers = 128;

        internal static readonly int LEN_PairUniq= 32;
    }
}
