// Stand-in for the data types and enums of the ImpProSimDLLNet library (bank payment terminal SDK)
// that P_POS's SybenoBankaPosManage and InterfaceData use. Only the members P_POS sets or reads are here.
namespace ImpProSimDLLNet
{
    /// <summary>What one transaction step returns: a step still in progress, or the end of the transaction.</summary>
    public enum ST_TRANS_RESULT_ECR : uint
    {
        TR_RES_COMPLETED = 0,
        TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_SEND_PARAMETERS = 1,
        TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_READ_CARD,
        TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_ASK_TO_INSERT_CARDS,
        TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_START_PREAUTH,
        TR_RES_IN_PROGRESS_SND_MESSAGE_OPEN,
        TR_RES_IN_PROGRESS_SND_MESSAGE_WAIT_TO_TAKE_CARDS,
        TR_RES_ERR_UNKNOWN = 0xFFFF
    }

    public enum ST_TRANS_RESULT_NO : byte
    {
        TR_RESULT_NONE = 0,
        TR_RESULT_APPROVED,
        TR_RESULT_DECLINED
    }

    public enum PROCESS_TYPE : uint
    {
        TR_PURCHASE = 1,
        TR_POINTGET
    }

    public enum TR_CRNCY : uint
    {
        Turkish_Lyra = 949
    }

    [System.Flags]
    public enum ST_TRANS_OPTION_FLAGS : uint
    {
        TR_OFF_CNCTN_NOTALLOWED = 1,
        TR_NO_SPARE_APP = 2,
        TR_CRD_BALANCE_NOTALLOWED = 4,
        TR_LASTTRAN_LOOKUP_BY_SZTRANSUNIQUEID = 8
    }

    public enum ST_CARD_INPUT_TYPE : byte
    {
        CARD_TYPE_NONE = 0,
        CARD_TYPE_CHIP,
        CARD_TYPE_NFC_TAG
    }

    public enum ST_POINT_USE_STATES : byte
    {
        NO_POINT_USE = 0,
        EXECUTE_ONLY_POINT_TRANS,
        EXECUTE_PURCHASE_AFTER_POINT
    }

    public enum ST_ECR_ACCEPTED_FLAGS : byte
    {
        TR_RES_NOT_ACCEPTED = 0,
        TR_RES_ACCEPTED_OPEN_BY_USER
    }

    public class ST_TERMINAL_INFO
    {
        public string szPosSerialNumber;
    }

    public class ST_INTERFACE_XML_DATA
    {
    }

    public class ST_BANK_SELECTION_INFO
    {
        public ST_CARD_INPUT_TYPE CardInputType;
    }

    public class ST_INFO
    {
        public uint Used;
    }

    public class ST_INFO_REQUEST
    {
        public byte InfoRequestCount;
        public bool IsAppPartialPointSupport;
        public ST_INFO[] InfoList = new ST_INFO[0];
    }

    public class ST_POINT_INFO
    {
        public uint Amount;
        public ushort PointTypeCode;
        public string szDescription;
    }

    public class ST_POINT
    {
        public int Count;
        public ST_POINT_INFO[] stPointInfo = new ST_POINT_INFO[0];
    }

    public class ST_DISCOUNT_INFO
    {
        public uint Amount;
        public string szDescription;
    }

    public class ST_DISCOUNT
    {
        public int Count;
        public ST_DISCOUNT_INFO[] stDiscountInfo = new ST_DISCOUNT_INFO[0];
    }

    /// <summary>One card transaction: what the register sends (amount in kuruş, unique id, register identity) and what the terminal fills in.</summary>
    public class ST_TRANS
    {
        public uint Amount;
        public PROCESS_TYPE TransType;
        public TR_CRNCY TransCurrency;
        public uint TransOptionFlags;
        public string szTransUniqueID;
        public string szCompanyName, szCompanyHash, szEcrVersion, szEcrBrand, szEcrModel, szEcrSerialNumber, szEcrSicilNo;
        public ST_ECR_ACCEPTED_FLAGS IsEcrAccepted;
        public ST_POINT_USE_STATES PointUsageScenario;
        public ST_BANK_SELECTION_INFO stBankSelectionInfo = new ST_BANK_SELECTION_INFO();
        public ST_INFO_REQUEST stInfoRequest = new ST_INFO_REQUEST();
        public ST_POINT stPoint = new ST_POINT();
        public ST_DISCOUNT stDiscount = new ST_DISCOUNT();

        public ST_TRANS_RESULT_NO TransactionResult;
        public uint AmountReceivedFromPOS, AuthorizedAmount;
        public ushort AuthorizedBankBkmID;
        public string szMerchantID, szTerminalID, szBatch, szStan, szTransactionDateTime, szPan;
        public ST_CARD_INPUT_TYPE CardInputType;
        public byte CardType;
        public uint TransactionInfoFlags, BankAppFlags, EcrPaymentType;
        public string szAuthorizationNumber, szRRN, szTransReferenceCode, szEmvResponseCode;
        public string szBankAppResponseCode, szBankAppResponseDesc;
        public ushort BankSpecificResponseCode;
        public string szBankSpecificResponseDesc;
        public string szShpCrdProductDescription, szShpCrdCampaingDescription, szShpCrdInstallmentCount, szShpCrdInterestRate, szShpCrdCampaignCode, szShpCrdProductCode;
        public string szQrMerchantVKN, szQrFastReferenceNo, szQrFastMessageQueryNo, szQrFastMessageAuthNo, szQrFastBankCodeSender, szQrFastBankCodeReceiver;
        public string szQrFastIbanSender, szQrFastIbanReceiver, szQrFastSenderName, szQrFastReceiverName, szQrFastReceiverPaticipantCode;
        public string szIDLEVersiyon;

        internal ST_TRANS Copy()
        {
            return (ST_TRANS)MemberwiseClone();
        }
    }
}
