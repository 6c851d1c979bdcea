using System.Runtime.InteropServices;

namespace CashRegister.Quadanex
{
    /// <summary>
    /// PLU and R share the value 6, so turning 6 back into a name cannot tell them apart. Compare
    /// numbers, not names.
    /// </summary>
    public enum FIELD_WIDTH
    {
        BYTE = 2,
        Z = 4,
        R = 6,
        PLU = 6,
        AMOUNT = 12,
    }

    public enum DATA_LEN
    {
        MAX_BATCHITEM = 100,
        MAX_PLU_NUM = 100000,
        MAX_DISCOUNT_RATE = 10000,
        /// <summary>
        /// 20 * 1024 = 20480.
        /// </summary>
        MAX_LENGTH = 20 * 1024
    }
    /// <summary>
    /// Only ERR_OK (0) means success, and every listed failure is negative.
    /// </summary>
    public enum ECR_ERRORS
    {
        ENCRYPTION_ERR = -20,
        INVALID_CERT = -19,
        ECRVERSION_ERROR = -18,
        CERT_CHAIN_VERIFY_ERR = -17,
        EXPIRED_CERT = -16,
        ERR_NAK_RECEIVED = -15,
        CRYPTA_VERIFY_ERR = -14,
        VERIFY_ERR = -13,
        EXC_APPEND = -12,
        EXC_PARSE = -11,
        ACCESS_DENIED = -10,                                     // bad password
        DLL_REGISTR_ERR = -9,
        FRAME_TOUT = -8,
        ACK_TOUT = -7,
        COMM_PORT_NOT_OPENED = -6,                             // comm error or collide with GMPSmartCom.exe
        SYSTEM_ERR = -5,
        TOUT = -4,                                             // no respons from fiscal module for F command 20s, other commands 1s (for other ECR softs may differ on their side), normal timeouts also possible if fiscal module busy
        ERR_LRC = -3,                                          // LRC check error
        ERR_FRAME = -2,                                        // buffer problem
        ERR_NOK = -1,                                          // protocol communication error
        ERR_OK = 0,                                           // OK value
    }

    /// <summary>
    /// Only the first member is numbered, and the rest follow as 2 to 9. Inserting or reordering
    /// members shifts every later value.
    /// </summary>
    internal enum EM_TranStatus
    {
        Tran_Doc_Closed = 1,
        Tran_Doc_Voided,
        Tran_Doc_Opened,
        Tran_Doc_Wait_Close,
        Tran_Doc_Lost,
        Tran_Doc_Meal_Card,
        Tran_Doc_Car_Park,
        Tran_Doc_Advance_IC_CC,
        Tran_Doc_Payment_Remain_Amount
    }

    /// <summary>
    /// Shifting a value right by 20 gives its group: 1 X, 2 Z, 3 EJ, 4 FM, 5 bank end of day, 6
    /// device parameters, 7 slip copies. The lower bits pick the variant.
    /// </summary>
    public enum ECR_RPRT_TYPS
    {
        /// <summary>
        /// 0x1 &lt;&lt; 20 = 0x100000, so X_PLU_SALE_PP is 0x100010 and X_PLU_PRG_PP is 0x100020.
        /// </summary>
        X = 0x1 << 20,                                                  // general daily X report
        X_PLU_SALE_PP = X + 0x10,                                       // PLU X report
        X_PLU_PRG_PP = X + 0x20,                                        // PLU X report (programming)

        Z = 0x2 << 20,                                                  // general daily Z report
        Z_PLU_SALE_PP = Z + 0x10,                                       // PLU Z report
        Z_LAST_COPY = Z + 0x20,
        Z_SOFT_LAST_COPY = Z + 0x30,

        EJ_DETAIL = 0x310000,                                           // detail report for EJ(device)
        /// <summary>
        /// EJ_DETAIL + 0x10000 = 0x320000, and EJ_R_SNGL_CPY_DT below works out to 0x341001.
        /// </summary>
        EJ_Z_DETAIL = EJ_DETAIL + 0x10000,                              // detail report for EJ(device), Z report
        EJ_R_DETAIL_DT = EJ_DETAIL + 0x20001,                           // detail report for EJ(device), R report by date
        EJ_R_DETAIL_ZR = EJ_DETAIL + 0x20002,                           // detail report for EJ(device), R report by z record number
        EJ_R_SNGL_CPY_DT = EJ_DETAIL + 0x31001,                         // single copy detail report for EJ(device), R report by date
        EJ_R_SNGL_CPY_ZR = EJ_DETAIL + 0x31002,                         // single copy detail report for EJ(device), R report by z record number
        EJ_R_SNGL_CPY_DTR = EJ_DETAIL + 0x31003,                        // single copy detail report for EJ(device), R report by date range
        EJ_R_SNGL_CPY_LASTSALE = EJ_DETAIL + 0x31006,
        EJ_R_PRDC_CPY_DTDT = EJ_DETAIL + 0x32001,
        EJ_R_PRDC_CPY_ZR = EJ_DETAIL + 0x32002,
        EJ_R_PRDC_CPY_ZT = EJ_DETAIL + 0x32004,
        FM_Z_DTL_DD = 0x400101,                                          // FM detailed periodical report, range by dates, or [-1, -1] = [Z1, last Z)
        FM_Z_DTL_ZZ = 0x400105,                                          // FM detailed periodical report, range by Z record number, or [-1, -1] = [Z1, last Z)
        FM_Z_SMRY_DD = 0x400201,                                         // FM short periodical report, range by dates, or [-1, -1] = [Z1, last Z)
        FM_Z_SMRY_ZZ = 0x400205,                                         // FM short periodical report, range by Z record numbers, or [-1, -1] = [Z1, last Z)
        FM_SALE_Z = 0x400305,                                            // FM short report for single daily record by specified Z record number

        BANK_EOD = 0x5 << 20,                                           // bank end of the day report
        DEVICE_PARAMS = 0x6 << 20,                                      // base device parameters

        /// <summary>
        /// The four members after this one take 0x700001 to 0x700004 in order, so their order fixes
        /// their values.
        /// </summary>
        BANK_CUSTOMER_SLIP_COPY = 0x7 << 20,                            // reprint customer  receipt :) 
        BANK_MERCHANT_SLIP_COPY,                                         // reprint merchant receipt :)
        BANK_BOTH_SLIP_COPY,                                             //  reprint both customer and merchant  receipt :)
        BANK_EOD_SLIP_COPY,
        BANK_ERROR_SLIP_COPY
    }
    /// <summary>
    /// Numbered 1 and 2, unlike ConnectionTypes and CommMedia.iSelectedMedia, which use 0 and 1.
    /// Map between them instead of casting.
    /// </summary>
    public enum COMMTYPE
    {
        RS232 = 1,
        TCPIP = 2
    }

    /// <summary>
    /// No StructLayout is given, so the default sequential layout applies and field order is the
    /// marshalled order. The default Ansi marshalling uses one byte per character.
    /// </summary>
    public struct GrupDF41
    {
        /// <summary>
        /// ByValTStr keeps room for a terminating null, so a string fills at most SizeConst - 1
        /// characters (20 allows 19, 33 allows 32). Longer text is truncated.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 20)]
        public string ExtDevVendorName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 20)]
        public string ExtDevModel;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
        public string ExtDevSerial;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 20)]
        public string EcrVendorName;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 20)]
        public string EcrModel;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
        public string EcrSerial;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 33)]
        public string EcrRandomNumReq;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 33)]
        public string EcrRandomNumRsp;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 65)]
        public string EncryptedMsg;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 33)]
        public string EncryptedUnique;
    }
    /// <summary>
    /// Same layout rules as GrupDF41. The 513 and 2048 sizes include the terminating null.
    /// </summary>
    public struct GrupDF6F
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string keyInvalidationCnt;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 513)]    // sm2.CRYPT1
        public string CryptgrmA;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 513)]    // sm2.CRYPT1
        public string CryptgrmB;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string status;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string ErrRespCode;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 513)]    // sm2.CRYPT1
        public string VendorPrivateField;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string ExtDevIndex;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 513)]    // sm2.CRYPT1
        public string OkcSign;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]
        public string VersionInfo;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 513)]    // sm2.CRYPT1
        public string DHPrime;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string DHGenerator;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 65)]
        public string Kcv;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 65)]
        public string HMACVerifyVal;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 2048)]    // sm2.CERT
        public string OkcCert;
    }

    /// <summary>
    /// Sequential fixed-width text fields, each holding one character less than its SizeConst.
    /// </summary>
    public struct GrupDF02
    {
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
        public string TermSerial;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string TraceNo;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string TranDate;
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 8)]
        public string TranTime;
    }

    /// <summary>
    /// Field order is the marshalled order. The two ints take 4 bytes each, and each 32-size string
    /// leaves 31 characters for the port or address.
    /// </summary>
    public struct CommMedia
    {
        /// <summary>
        /// The values 0 and 1 match ConnectionTypes.SerialPort and ConnectionTypes.TcpIp, not
        /// COMMTYPE.
        /// </summary>
        public int iSelectedMedia;                                         // 0 - serial port, 1 - TCP/IP (now works for OKC)
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]  // sm2.Comm_COM_port
        public string strSerialPort;                                       // COM port
        public int iServerPort;                                            // server port (for TCP/IP)
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]  // sm2.Comm_TCP_IP
        public string strServerAddr;                                       // server address (for TCP/IP)
    }
}
