namespace RalriVo.TLVV
{
    class GMPConst
    {
        /// <summary>
        /// tpdu length
        /// </summary>
        internal static readonly int LEN_TPDU = 5;
        /// <summary>
        /// Length in bytes of the device serial number field.
        /// </summary>
        internal static readonly int LEN_SERIAL = 12;
      
        /// <summary>
        /// Next byte status
        /// </summary>
        internal static readonly byte MASK_NEXTBYTE = 0x80;//128
        /// <summary>
        /// lenth bytes
        /// </summary>
        internal static readonly byte MASK_LENBYTES = 0x7f;//0111 1111

        /// <summary>
        /// The lrc and hdrlen length
        /// </summary>
        internal static readonly byte LEN_LRC = 1;//LRC length
        /// <summary>
        /// The WAIT frame length in GMP3Const is taken from this value, so changing it changes that
        /// frame too.
        /// </summary>
        internal static readonly byte LEN_HDRLEN = 2;//HDRLEN Length

        /// <summary>
        /// Tag value zero serves as the empty or null tag.
        /// </summary>
        internal static readonly byte TAG_NULL = 0x00;

        /// <summary>
        /// Maximum message length
        /// </summary>
        internal static readonly int MAX_MSG_LEN = 2048;
}
}
