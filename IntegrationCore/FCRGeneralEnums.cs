/*
 * Names the protocol constants that FCRResponse checks replies against. Each fcrResponseTag member
 * takes its value from TransactDataTag or CrTag. FCRResponse casts it to int and compares it with
 * the tag read from the frame. fcrMsgIds does the same for the reply id, which is read from the
 * first 3 bytes of each frame. Enum members need constant initializers, so every referenced tag
 * and message value must be a compile-time constant.
 */
namespace IntegrationCore
{
    /// <summary>
    /// Tags that FCRResponse reads from the register's replies, by the tag values of UtilGMP.
    /// </summary>
    internal enum fcrResponseTag
    {
        /// <summary>
        /// ParseResponse reads these four header tags itself, so no tag handler ever receives them.
        /// </summary>
        rspTagTerminalSequence = TransactDataTag.TAG_SEQUENCE,
        rspTagTerminalNumDate = TransactDataTag.TAG_OP_DATE,
        rspTagTerminalNumDateTime = TransactDataTag.TAG_OP_TIME,
        rspTagResponseCode = TransactDataTag.TAG_RESP_CODE,

        rspTagFRFiscalAndLastDocNo = CrTag.TAG_FISCALREF_BLOCK,
        rspTagFRProductVersion = CrTag.TAG_PRODUCT_VERSION,
        rspTagFRSectionVersion = CrTag.TAG_SECTION_VERSION,
        rspTagFRVatGroupVersion = CrTag.TAG_VATGRUP_VERSION,
        rspTagFRSaleReferenceNr = CrTag.TAG_SALEREF_NUMBER,
        rspTagFRBankListVersion = CrTag.TAG_BANK_LIST,
        rspTagFRBankListVersionEx = CrTag.TAG_FOOD_APP_LIST,

        rspTagCrdInfoBankCardInfo = CrTag.TAG_BANKRSP_POINTS_BLOCK,
        rspTagCrdSrvSummaryInfo = CrTag.TAG_SEPARATED_SUMMARY,
        rspTagCrdSrvDetailInfo = CrTag.TAG_SEPARATED_SALE_ERRORS,
        rspTagCrdSrvDetailId = CrTag.TAG_TOKEN_NR,
        rspTagCrdSrvPromtRequest = CrTag.TAG_SEPARATED_PROMT,
        rspTagCrdSrvRefId = CrTag.TAG_BANK_REF_NO,
        rspTagCrdSrvBaTranExData = CrTag.TAG_BANKOP_RESPONSE_BLOCK,

        rspTagFRReceiptNr = CrTag.TAG_SALERSLT_CR_STATUS,
        rspTagFRZNr = CrTag.TAG_ZNUMBER,
        /// <summary>
        /// The exchange and other-payment tags have one layout in sale results and another in
        /// setting downloads. The handler picked for the message decides how they are read.
        /// </summary>
        rspTagFRADDExchangeTypes = CrTag.TAG_EXCHANGE_BLOCK,
        rspTagFRADDOtherPayment = CrTag.TAG_OTHER_PAY_BLOCK,
        rspTagFRADDBankPayData = CrTag.TAG_BANKPAY_EXTENTION_BLOCK,
        rspTagFRAddErrMessage = CrTag.TAG_BANKRSP_CODE_DESC,
        rspTagFRAddVatGroupDetails = CrTag.TAG_SALE_VATGRP_BLOCK,
        rspTagFRKeyLockStatus = CrTag.TAG_LOCK_KEYS,

        rspTagFRZReportInfo = CrTag.TAG_ZDETAIL_BLOCK,
        /// <summary>
        /// rspTagFRZNr and this member share CrTag.TAG_ZNUMBER. C# allows equal enum values, but
        /// they could not both be case labels in one switch, so OnSaleResultTag uses the first and
        /// OnXZReportTag uses this one.
        /// </summary>
        rspTagFRADDReportZNr = CrTag.TAG_ZNUMBER,
        rspTagFRADDZReportExtension = CrTag.TAG_EXTENDED_Z_BLOCK,
        rspTagFRADDZCashierData = CrTag.TAG_ZDET_CASHIER_BLOCK,

        /// <summary>
        /// OnSettingUpload stores the block count and block number so the caller can tell which
        /// download block arrived.
        /// </summary>
        rspTagFRABlockCount = CrTag.TAG_BLOCK_COUNT,
        rspTagFRABlockNumber = CrTag.TAG_BLOCK_NR,
        rspTagFRADDProducts = CrTag.TAG_PRODUCT_BLOCK,
        rspTagFRADDSections = CrTag.TAG_SECTION_BLOCK,
        rspTagFRADDVatGroups = CrTag.TAG_VATGRP_BLOCK,
        rspTagFRADDReceiptDescription = CrTag.TAG_RCPT_HEADER_BLOCK,
        rspTagFRADDCashierData = CrTag.TAG_CASHIER_BLOCK,
        rspTagFRADDOtherSettings = CrTag.TAG_OTHER_SETTING_BLOCK
    }

    /// <summary>
    /// Reply message ids that each FCRResponse.Parse* expects, by the request it answers.
    /// </summary>
    internal enum fcrMsgIds
    {
        /// <summary>
        /// Some ids are expected by more than one parser. ParseKeyLock and ParseSettingDownload
        /// share this one, ParseOpenDrawer and ParseFastOps share rspCommandOpenDrawer, and
        /// ParseSaleRequest and ParseSaleResult share rspCommandSaleRequest. For those replies, the
        /// handler chosen decides how they are read, not the id.
        /// </summary>
        rspCommandKeyLock = RspMsgFromFCR.RSP_DOWNLOAD_SETTINGS,
        rspCommandTransmitFile = RspMsgFromFCR.RSP_TRANSACTION_FILE,
        rspCommandFiscalRef = RspMsgFromFCR.RSP_FISCAL_REFERENCE,
        rspCommandSaleRequest = RspMsgFromFCR.RSP_SALE,
        rspCommandXZReport = RspMsgFromFCR.RSP_Z_DATA,
        rspCommandSetting = RspMsgFromFCR.RSP_UPLOAD_SETTINGS,
        rspCommandPLU = RspMsgFromFCR.RSP_DOWNLOAD_PRG_FILE,
        rspCommandOpenDrawer = RspMsgFromFCR.RSP_FAST_OPERATION,
        rspCommandSlipMsg = RspMsgFromFCR.RSP_PRINT_SLIP,
        rspCommandRemoveSettings = RspMsgFromFCR.RSP_REMOVE_SETTINGS,
        rspCommandBitmap = RspMsgFromFCR.RSP_PROG_BITMAP_LOGO,
        rspCommandPaymentDevice = RspMsgFromFCR.RSP_BANK_OPTIONS,
        rspCommandCopy = RspMsgFromFCR.RSP_RETURN_RECEIPT,
        rspCommandCardInfo = RspMsgFromFCR.RSP_CARD_INFO,
        rspCommandGetERU = RspMsgFromFCR.RSP_ERU_COPY,
        rspCommandFiscalPrtr = RspMsgFromFCR.RSP_EXT_PRN_SETTINGS,
        rspCommandSetZTime = RspMsgFromFCR.RSP_SET_Z_TIME,
        rspCommandMalfunctionInfo = RspMsgFromFCR.RSP_UPLOAD_DEVICE_LOG,
        rspCommandEODReport = RspMsgFromFCR.RSP_FM_REPORT,
        rspCommandCinemeXReport = RspMsgFromFCR.RSP_CINEMA_TICKET_REPORT,
        rspCommandSeparatedSale = RspMsgFromFCR.RSP_SEPARATEDSALE
    }

    internal static class FCRGeneralEnums
    {
        /// <summary>
        /// A sale flag (ActivePassive) left Passive is not set in the sale parameters.
        /// </summary>
        internal static class MessageDataSet
        {
            internal const ActivePassive NotUsed = ActivePassive.Passive;
        }
    }
}
