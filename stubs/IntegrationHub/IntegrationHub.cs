// Stand-in for the IntegrationHub message types of the Quadanex PCPOSOKC SDK: the request tags and
// the request/response member block that the driver hands to the native SendCmdToDevice by ref.
// Only the tags and fields the CashRegister Quadanex driver uses.
using System.Runtime.InteropServices;

namespace IntegrationHub
{
    public enum Tags
    {
        msgREQ_Ping = 1,
        msgREQ_GMP3Echo,
        msgREQ_GMP3Pair,
        msgREQ_CashierLogin,
        msgREQ_ChangeEcrMode,
        msgREQ_OpenDocument,
        msgREQ_BatchTran,
        msgREQ_DoTran,
        msgREQ_DoPayment,
        msgREQ_GetReceiptTot,
        msgREQ_CloseDocument,
        msgREQ_OpenDrawer,
        msgREQ_PrintReport
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
    public struct Members
    {
        public string TranStatus;
        public string InternalErrNum;
        public string EcrMode;
        public string CashierId;
        public string CashierPwd;
        public string DocumentType;
        public string BillSerialNo;
        public string Vkn;
        public string Tckn;
        public string ReceiptNum;
        public string ZNum;
        public string BatchItemsCount;
        public string BatchItemsDetail;
        public string ProcessType;
        public string CollectionId;
        public string FreeText;
        public string PaymentType;
        public string Amount;
        public string AcquirerId;
        public string ReportType;
        public string StartDate;
        public string EndDate;
        public string StartTime;
        public string EndTime;
        public string StartZNo;
        public string EndZNo;
        public string StartRNo;
        public string EndRNo;
        public string StartPLUNo;
        public string EndPLUNo;
    }
}
