// Stand-in for the PCPOSOKC ECR interface SDK's message types: request tags, the request/response
// member block (a structure of text fields, amounts in kuruş as 12-digit text) and its tables, the
// result codes, limits and report types that P_POS's VerifonMxMain uses.
namespace PCPOSOKC
{
    public enum Tags
    {
        Echo = 1, PairReq, ReqStatus, CshrLogin, SetMode, EcrSetups, VatRates, ModifyDeps, WriteCstmHdr,
        RcptBegin, BatchTran, TxtInf, PaymentTran, PayChkTran, ReceiptEnd, RcptCancel, PrnRprt, OpenCashDraw
    }

    public enum ECR_ERRORS { ERR_SUCCESS = 0, ECRR_OK = 0, EER_OK = 0, ERR_NOT_CONNECTED = 1, ERR_UNKNOWN_TAG = 2 }
    public enum COMMTYPE { CT_TCPIP_CLIENT = 1, COMM_UDP = 2, ctETHERNET = 3 }
    public enum ECR_RPRT_TYPS
    {
        ECR_RPRT_X = 1, ECR_RPRT_Z = 2, ECR_COPY_LAST_Z_RPRT = 3, ECR_RPRT_DTAL_PRD = 4, ECR_RPRT_SMRY_PRD = 5,
        ECR_RPRT_DTAL_Z_RANGE = 6, ECR_RPRT_SMRY_Z_RANGE = 7
    }
    public enum FIELD_WIDTH { ECR_Z_NO = 4, EDT_Z_NO = 4, MX_INT_NUM_WIDTH = 12 }
    public enum DATA_LEN { MAX_BATCH_TRAN = 64, BATCH_EXT_TRAN_ITEM_MAX_NUM = 64, EDT_BATCH_ITEM_CNT_ECR = 64 }
    public enum VFX_LIMIT { MAX_NUM_PAYMENT = 24 }
    public enum INDEX_DEFINITIONS { MAX_NUM_VAT_RATE = 8 }
    public enum PairingStatus { ECR_AUTH_RCPT_CLOSED = 0, ECR_AUTH_RCPT_CANCELED = 1, ECR_AUTH_RCPT_OPEN = 2, PIN_ENTRY_WAITING = 3, ECR_AUTH_RCPT_NOT_FOUND = 4 }
    public enum ECR_CFG_PRMS : ulong { ECR_CFG_DEP_QUIRK = 1, ECR_CFG_NEW_RECEIPT_IF_UNPAID_BAL = 2 }

    public class CommMedia
    {
        public string strServerAddr;
        public int iServerPort;
    }

    public struct BatchTranItem
    {
        public string ProcessType, DepartId, CollId, Quantity, Barcode, Rate, UnitCode, ItemName, Amount, TranId, FreeText, UnitPrice, TaxRate;
    }

    public struct PaymentSummaryTable { public string PaymentType, Amount; }
    public struct CreditPaymentResultTable { public string AcquirerId, Amount, AuthCode; }
    public struct VATGroupTotalTable { public string VatRate, Amount; }
    public struct GroupDF02 { public string TraceNo, TranDate, TranTime; }
    public struct GroupDF6F { public string VersionInfo, Kcv, status; }

    public struct Members
    {
        public string TranStatus, InternalErrNum, EcrMode, CashierId, CashierPwd, DocumentType, BillSerialNo, Vkn, Tckn, Irsaliye,
            ReceiptNum, ZNum, ProcessType, PaymentType, CurrIndex, Amount, AcquirerId, AuthCode, MerchantId, ResponseCode,
            ReferenceNumber, InstallmentCnt, FreeText, ReportType, StartDate, EndDate, StartZNo, EndZNo, EcrConfig, VatRates,
            DepartmentId, ItemName, VatGroup, DepLimitAmount, UnitCode, HeaderText, LineNum, Title, PaperStation, TranAction;
        public string BatchItemCnt;
        public int PaymentSummryCnt;
        public BatchTranItem[] BatchTranItems;
        public PaymentSummaryTable[] PaymentSummary;
        public CreditPaymentResultTable[] CreditPaymentResult;
        public VATGroupTotalTable[] VATGrpTotal;
        public GroupDF02 groupDF02;
        public GroupDF6F groupDF6F;
    }
}
