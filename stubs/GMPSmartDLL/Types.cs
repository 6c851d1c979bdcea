// Stand-in for the data types of the GMPSmartDLL .NET wrapper (GMP3 fiscal printer SDK): the ST_*
// blocks, return codes and enums that the Sybeno drivers (009 SybenoDLL, 005 Sybeno) use.
namespace GMPSmartDLLNet
{
    public enum RETURN_CODE : uint
    {
        GMP_OK = 0,
        GMP_TICKET_ALREADY_OPEN = 0x0A01,
        GMP_OPEN_TICKET_EXIST = 0x0A02,
        GMP_OPEN_TICKET_PAYMENT_FOUND = 0x0A03,
        GMP_SAMEVALUE = 0x0A04,
        GMP_MF_NO_ROOM = 0x0A05,
        GMP_CARD_READING_CANCELLED = 0x0A06,
        GMP_NO_TICKET = 0x0A07,
        GMP_INVALID_HANDLE = 0x0A08
    }

    public enum TTicketType
    {
        TProcessSale = 1,
        TInvoice = 2,
        TEArchiveInvoice = 3,
        TEInvoice = 4,
        TEIrsaliye = 5,
        TCariHesap = 6,
        TYemekceki = 7,
        PRN_TICKET = TProcessSale,
        PRN_INVOICE = TInvoice
    }

    /// <summary>Payment codes; the device reports them back in ST_PAYMENT.typeOfPayment, where the
    /// drivers read them as their own TypeOfPayment (Cash 1, card 4, food card 8, open account 128).</summary>
    public enum EPaymentTypes : uint
    {
        PAY_CASH = 1,
        PAY_BONUS = 2,
        PAY_KK = 4,
        PAY_FOOD_CARD = 8,
        PAY_Koz = 32,
        PAYMENT_BANKA_KREDI_VE_DIGER_KARTLAR = 4,
        PAYMENT_YEMEK_KARTI = 8,
        PAYMENT_ACIK_HESAP = 128,
        PMT_BKM_CC = PAY_KK,
        /// <summary>The payment that carries the fixed payment name (PAY_BONUS).</summary>
        PMT_ING_POS_AIR_02 = PAY_BONUS
    }

    [System.Flags]
    public enum eOptionFlags : ulong
    {
        Print_Done = 1,
        Print_Unused = 2,
        Print_Docno = 4
    }

    /// <summary>Report functions of FP3_FunctionReports. Callers pass 3 for the X report and 2 for the
    /// Z report; 2 with a Z-number or date range is the fiscal memory report of that range.</summary>
    public enum FunctionFlags
    {
        GMP_EXT_DEVICE_FUNC_BIT_Z_RAPOR = 2,
        GMP_EXT_DEVICE_FUNC_BIT_X_RAPOR = 3,
        GMP_EXT_DEVICE_FUNC_EKU_RAPOR_SON_KOPYA = 5,
        GMP_EXT_DEVICE_FUNC_BIT_BANKA_GUN_SONU = 6
    }

    public enum eFunctions
    {
        CASH_DRAWER = 7
    }

    public enum eGMPerrRet : uint
    {
        GMP_ERROR = 0x0A10,
        /// <summary>Same code as RETURN_CODE.GMP_OPEN_TICKET_EXIST: a document is still open.</summary>
        GMP_BORDEROPEN = 0x0A02,
        GMP_FISCALIZED = 0x0A12,
        GMP_ECR_INTERNAL_ERROR = 0x0A13,
        TSM_NO_CONFIGURATION_FOUND = 0x0A14
    }

    /// <summary>Outer TLV tags of a queued command batch.</summary>
    public enum eGMPcommand : uint
    {
        FISCAL_BUFFER_CMD = 0xDF7F01,
        FISCAL_NON_BUFFER_CMD = 0xDF7F02,
        NETWORK_AWARE_FISCAL_BUFFER_CMD = 0xDF7F03,
        NETWORK_AWARE_FISCAL_NON_BUFFER_CMD = 0xDF7F04
    }

    [System.Flags]
    public enum eUserMessageFlags : uint
    {
        ADJUST_MSG_RIGHT = 0x01,
        ADJUST_FORMAT_MONEY = 0x10,
        ADJUST_FORMAT_ASCII = 0x20
    }

    public enum ItemTypes { ITEM_TYPE_NORMAL = 0, ITEM_TYPE_DEPARTMENT = 1 }
    public enum ItemSubtypes { ITEM_SUB_TYPE_NORMAL = 0 }
    public enum EItemType { ITEM = 0 }
    public enum EItemSubType { PERCENT = 1 }
    public enum EItemUnitTypes { ITEM_NUMBER = 0, ITEM_KG = 1, ITEM_LT = 2 }
    public enum ECurrency { CURRENCY_TL = 949 }
    public enum TTicketResponseCommandTypes { CMD_ATTRIBUTES_TLV = 0xFF8A89 }

    public class ST_ECHO
    {
        public uint retcode;
        public byte status;
    }

    public class ST_GMP_PAIR
    {
        public string szExternalDeviceBrand;
        public string szExternalDeviceModel;
        public string szExternalDeviceSerialNumber;
        public string szEcrSerialNumber;
        public string szProcOrderNumber;
        public string szProcDate;
        public string szProcTime;
    }

    public class ST_GMP_PAIR_RESP
    {
        public string szEcrBrand;
        public string szEcrModel;
        public string szEcrSerialNumber;
        public uint ErrorCode;
    }

    public class ST_BANK_PAYMENT
    {
        public ushort bankBkmId;
        public uint numberOfinstallments;
    }

    public class ST_PAYMENT
    {
        public uint typeOfPayment;
        public uint subtypeOfPayment;
        public uint payAmount;
        public ushort payAmountCurrencyCode;
        public ST_BANK_PAYMENT stBankPayment = new ST_BANK_PAYMENT();
    }

    public class ST_TICKET
    {
        public ushort ZNo;
        public ushort FNo;
        public uint TotalReceiptAmount;
        public uint TotalReceiptPayment;
        public ushort numberOfPaymentsInThis;
        public ST_PAYMENT[] stPayment = new ST_PAYMENT[24];
    }

    public class ST_INVIOCE_INFO
    {
        public byte source;
        public uint amount;
        public ushort currency;
        public byte[] no;
        public byte[] tck_no;
        public byte[] vk_no;
        public byte[] date;
        public ulong flag;
    }

    public class ST_E_IRSALIYE_BILGI
    {
        public string IrsaliyeNo;
        public string ETTN;
        public string CustomerTCKN_VKN;
        public string CustomerName;
        public string CustomerAdress;
        public string DriverTCKN_VKN;
        public string DriverName;
        public string VehiclePlate;
        /// <summary>Seconds since 1970-01-01.</summary>
        public uint TransferDate;
    }

    public class ST_ITEM
    {
        public byte type;
        public byte subType;
        public byte deptIndex;
        public uint amount;
        public ushort currency;
        public uint count;
        public byte unitType;
        public byte pluPriceIndex;
        public byte countPrecition;
        public string name;
        public string barcode;
    }

    public class ST_MULTIPLE_RETURN_CODE
    {
        public ushort indexOfSubCommand;
        public uint subCommand;
        public uint retcode;
    }

    public class ST_PAYMENT_REQUEST
    {
        public uint typeOfPayment;
        public uint subtypeOfPayment;
        public uint payAmount;
        public uint payAmountBonus;
        public ushort payAmountCurrencyCode;
        public uint bankBkmId;
        public uint numberOfinstallments;
        public uint transactionFlag;
        public string paymentName;
        public byte[] rawData = new byte[0];
        public ushort rawDataLen;
    }

    public class ST_PAYMENT_APPLICATION_INFO
    {
        public ushort u16BKMId;
        public ushort Status;
        public string name;
    }

    public class ST_USER_MESSAGE
    {
        public uint flag;
        public byte len;
        public string message;
    }

    public class ST_DATE { public byte day; public byte month; public byte year; }
    public class ST_TIME { public byte hour; public byte minute; public byte second; }

    public class ST_FUNCTION_PARAMETERS
    {
        public ST_DATE date_Start = new ST_DATE();
        public ST_DATE date_Finish = new ST_DATE();
        public ST_TIME time_Start = new ST_TIME();
        public ST_TIME time_Finish = new ST_TIME();
        public uint ZNo_Start;
        public uint ZNo_Finish;
        public byte[] supervisor = new byte[13];
        public ST_PASSWORD Password = new ST_PASSWORD();
        public ST_FUNCTION_BOUND start = new ST_FUNCTION_BOUND();
        public ST_FUNCTION_BOUND finish = new ST_FUNCTION_BOUND();
    }

    /// <summary>One end of a report range: Z number, or date and time.</summary>
    public class ST_FUNCTION_BOUND
    {
        public uint ZNo;
        public ST_DATE date = new ST_DATE();
        public ST_TIME time = new ST_TIME();
    }

    public class ST_PASSWORD { public string supervisor; }

    public class ST_TICKET_HEADER
    {
        public string szMerchName1;
        public string szMerchName2;
        public string szMerchAddr1;
        public string szMerchAddr2;
        public string szMerchAddr3;
        public string VATOffice;
        public string VATNumber;
        public string MersisNo;
        public string TicariSicilNo;
        public string WebAddress;
    }

    public class ST_TAX_RATE
    {
        public ushort taxRate;
    }

    public class ST_DEPARTMENT
    {
        public string szDeptName;
        public byte u8TaxIndex;
        public ulong u64Price;
        public ulong u64Limit;
        public ECurrency iCurrencyType;
        public EItemUnitTypes iUnitType;
    }
}

namespace GMPSmartDLLNet
{
    public enum TSetType : uint
    {
        CMD_MULTIPLE_ITEM_SALE_TO_OPEN_TICKET_TLV = 0xFF8A89,
        CMD_MULTIPLE_ITEM_SALE_TO_OPEN_TICKET_HL_BASED_TLV = 0xFF8B89
    }

    public enum TTicketRequestCommandTypes : uint
    {
        CMD_MULTIPLE_TLV = 0xFF8A80,
        CMD_TICKET_MULTIPLE_HL_BASED_TLV = 0xFF8B80
    }
}
