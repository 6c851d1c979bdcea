/*
 * Declares integer-backed enumerations and three delegate signatures for the IntegrationCore
 * namespace, with no logic or state of its own. A member with no explicit value takes the previous
 * value plus one, and the first member is zero. Inserting or reordering such a member therefore
 * shifts the integer of every later member wherever these enums are cast or stored as numbers.
 * Internal enums are usable only inside this assembly, while the public enums and the delegates
 * are visible to callers outside it.
 */
namespace IntegrationCore
{
    internal enum CmdSeparatedSale
    {
        TRNS_ITEM_NONE,
        TRNS_ITEM_PLUSALE,
        TRNS_ITEM_SECSALE,
        TRNS_ITEM_DISCOUNT,
        TRNS_ITEM_SURCHARGE,
        TRNS_ITEM_VOIDSALE,
        TRNS_ITEM_CORRECTION,
        TRNS_ITEM_SUBTOTAL,
        TRNS_ITEM_CORRECTED,
        TRNS_ITEM_DISCHARGED,
        TRNS_ITEM_PAYCASH,
        TRNS_ITEM_PAYCRD,
        TRNS_ITEM_PAYEXC,
        TRNS_ITEM_PAYOTH,
        /// <summary>
        /// TRNS_ITEM_NONE through TRNS_ITEM_PAYOTH take 0 to 13 implicitly, and these two then jump
        /// to 0x21 (33) and 0x22 (34), so 14 to 32 have no member name.
        /// </summary>
        TRNS_ITEM_LINE = 0x21,
        TRNS_ITEM_TOKEN = 0x22
    }

    /// <summary>
    /// DOC_ST_NONE is 0, so default(DocumentStatus) and an unassigned field of this type both read
    /// as DOC_ST_NONE; DOC_ST_END is 4.
    /// </summary>
    internal enum DocumentStatus
    {
        DOC_ST_NONE,
        DOC_ST_SELLING,
        DOC_ST_ADJUSTED,
        DOC_ST_PAYMENT,
        DOC_ST_END
    }

    /// <summary>
    /// Numbering starts at 1 and ends with ERU_TYPE_RECEIPT_DETAIL at 5, so default(EruCopyType),
    /// which is 0, names no member.
    /// </summary>
    internal enum EruCopyType
    {
        ERU_TYPE_SUMMARY = 1,
        ERU_TYPE_ZR,
        ERU_TYPE_DATE,
        ERU_TYPE_Z_DETAIL, 
        ERU_TYPE_RECEIPT_DETAIL
    }

    /// <summary>
    /// The fifteen members take 0 to 14 in declaration order, from FAST_OP_LOGOUT at 0 to
    /// FAST_OP_CMD_PAPER_CHANGE at 14, so adding members only at the end keeps existing values
    /// unchanged.
    /// </summary>
    internal enum FastOperation
    {
        FAST_OP_LOGOUT,
        FAST_OP_LOGIN,
        FAST_OP_OPEN_DRAWER,
        FAST_OP_LOCK_KEYPAD,
        FAST_OP_UNLOCK_KEYPAD,
        FAST_OP_CASHIN,
        FAST_OP_CASHOUT,
        FAST_OP_LAST_RECEIPT_COPY,
        FAST_OP_CHANGE_PRINTER,
        FAST_OP_VATDISTRIBUTION_INSALE,
        FAST_OP_CHECK_TSM_CONNECTION,
        FAST_OP_MANAGE_DEVICE_LOG,
        FAST_OP_CMD_TOUCH_SCREEN,
        FAST_OP_CMD_REBOOT_DEVICE,
        FAST_OP_CMD_PAPER_CHANGE
    }

    /// <summary>
    /// Values are explicit and leave gaps at 76–78, 81–90, 92–95, 97–98, 106–255 and 258–999, so
    /// casting such a code gives a value that Enum.IsDefined rejects and that ToString prints as a
    /// bare number.
    /// </summary>
    public enum FcrError
    {
        None = 0,
        SequenceNrNotReceived = 1,
        ZReportRequired = 2,
        InvalidItemsCounter = 3,
        SaleDetailBlockNotReceived = 4,
        SalesNotFound = 5,
        ReferenceNumberUsedBefore = 6,
        ExceedsReceiptLimit = 7,
        InvalidCashierId = 8,
        RequiredTagNotReceived = 9,
        TotalBlockNrNotReceived = 10,
        CurrentBlockNrNotReceived = 11,
        SectionVersionNotReceived = 12,
        VatVersionNotReceived = 13,
        PluVersionNotReceived = 14,
        SaleReferenceNumNotReceived = 15,
        SaleReferenceNumCanNotBeZero = 16,
        InvalidPluVersion = 17,
        InvalidSectionVersion = 18,
        InvalidVatVersion = 19,
        CashierIdNotReceived = 20,
        TotalBlockCounterCanNotBeZero = 21,
        CardNotRead = 22,
        MissingPackage = 23,
        SalesOfZNotExists = 24,
        InvalidPlu = 25,
        InvalidSection = 26,
        InvalidPaymentTotal = 27,
        InvalidPrice = 28,
        InvalidVatgroup = 29,
        NotEnoughStock = 30,
        InvalidItemAdjustment = 31,
        InvalidVatRate = 32,
        InvalidSurcharge = 33,
        InvalidDiscount = 34,
        LoginLogoutFailed = 35,
        SlipCouldnotPrint = 36,
        InvalidCreditAmount = 37,
        InvalidExchangeAmount = 38,
        InvalidSSN_VatNumber = 39,
        UnAuthorizedCashier = 40,
        InvalidOtherPayments = 41,
        PayItemsOverLoad = 42,
        InvalidBlockNumber = 43,
        InvalidRcptTime = 44,
        ZReportNotFound = 45,
        BankNotDefinedOnSystem = 46,
        InvalidBankOpType = 47,
        InvalidStanNo = 48,
        InvalidBatchNo = 49,
        InvalidAcqId = 50,
        InvalidBankRefNo = 51,
        BillCompanyMax = 52,
        InvalidBillFirm = 53,
        InvalidFiscalId = 54,
        InvalidZNo = 55,
        InvalidDocNo = 56,
        InvalidEruNo = 57,
        BankOperationUnsuccessfull = 58,
        InvalidInvoiceParameters = 59,
        ReturnOpAlreadyDone = 60,
        VatsCantBeSame = 61,
        CashierPasswdTooShort = 62,
        CashierLoginRequire = 63,
        InvalidAdjustmentCounter = 64,
        SaleAlreadyStarted = 65,
        InvalidSeparatedParameter = 66,
        SeparatedFailedCheckErrorCodes = 67,
        SeperatedSaleMustBeTerminate = 68,
        AnySeperatedSaleStarted = 69,
        EruCopyNotFound = 70,
        InvalidWeighablePlu = 71,
        ExtPrnConnErr = 72,
        TsmConnectionError = 73,
        DeviceLogNotActive = 74,
        FiscalReportUnsuccesful = 75,
        PrinterNeeded = 79,
        SequenceNrMismatches = 80,
        SystemBusy = 91,
        SystemError = 96,
        LicenceRequired = 99,
        CommError = 100,
        UnexpectedMessageId = 101,
        InvalidMessagePacket = 102,
        InvalidMessageLen = 103,
        InvalidBlockLen = 104,
        ZCouldNotBeParsed = 105,
        UnmanagedApiFormat = 256,
        /// <summary>
        /// A request sent before Init (XmlProcessor), next to UnmanagedApiFormat.
        /// </summary>
        ApiCallError = 257,
        /// <summary>
        /// From here the values are hexadecimal: 0x3e8 is 1000 and 0x3fd is 1021, with 1002 (0x3ea)
        /// skipped between CommTypeNotDefined and CommTimeout.
        /// </summary>
        ErrorNullParams = 0x3e8,
        CommTypeNotDefined = 0x3e9,
        CommTimeout = 0x3eb,
        OpenSocketFail = 0x3ec,
        KeyGenerationFail = 0x3ed,
        CommReceiveTimeout = 0x3ee,
        MessageTypeNotFound = 0x3ef,
        MessageTlvError = 0x3f0,
        KeyNotFound = 0x3f1,
        CommComportOpenFail = 0x3f2,
        CommComportOpenFail2 = 0x3f3,
        CommComportOpenFail3 = 0x3f4,
        CommSendFail = 0x3f5,
        LrcFail = 0x3f6,
        CrBusy = 0x3f7,
        SendMessageTooLong = 0x3f8,
        ReceiveMessageTooLong = 0x3f9,
        CfgFileNotFound = 0x3fa,
        BlockFileNotFound = 0x3fb,
        MemoryAllocationError = 0x3fc,
        IpConfigError = 0x3fd,
        /// <summary>
        /// 0xb341 to 0xb343 are 45889 to 45891, and CRBusyAfterReboot is 0xfffe, or 65534; all of
        /// these fit the default int underlying type.
        /// </summary>
        PaperNotExist = 0xb341,
        ExternalPrinterNotConnected = 0xb342,
        OKCInSeparatedSale = 0xb343,
        CRBusyAfterReboot = 0xfffe
    }

    /// <summary>
    /// Like EruCopyType, this enum starts at 1 and runs to 4, so 0 names no member.
    /// </summary>
    internal enum FMCopyType
    {
        FM_TYPE_SUMMARY_ZZ = 1,
        FM_TYPE_DETAIL_ZZ,
        FM_TYPE_SUMMARY_DATE,
        FM_TYPE_DETAIL_DATE
    }

    /// <summary>
    /// The explicit values 6, 9 and 0x11 (17) are not sequential, so any new member needs its own
    /// explicit value.
    /// </summary>
    public enum LineStyle
    {
        Normal = 6,
        Bold = 9,
        Ean13 = 0x11
    }

    /// <summary>
    /// LogNone is 0 and LogReceive is 5, in declaration order.
    /// </summary>
    public enum LogManageType
    {
        LogNone,
        LogStart,
        LogStop,
        LogClear,
        LogStatus,
        LogReceive
    }

    public enum PaperChangeCmd
    {
        None,
        ApprovedPaperChange,
        UnapprovedPaperChange
    }

    public enum RequestPromtType
    {
        REQ_NONE,
        REQ_MENU,
        REQ_BOOLEAN,
        REQ_INPUT,
        REQ_NUMERIC,
        REQ_ALPHA,
        REQ_AMOUNT,
        REQ_INFO
    }

    public enum SaleItemType
    {
        SectionSale,
        SaleByPluNo,
        NewPluSale
    }

    public enum SaleType
    {
        Default,
        Invoice,
        FoodCheck,
        Advance,
        Service,
        TaxFree,
        ReturnTicket,
        ExpenseBill
    }

    /// <summary>
    /// Each non-zero member is a single distinct bit, from 1 up to 0x400 (1024), so members can be
    /// combined with | and tested with &amp;; for example, Product | Section is 0x18 (24). Without
    /// a [Flags] attribute, ToString on that combination gives "24" and not the member names.
    /// Testing against None tells nothing, because x &amp; 0 is always 0.
    /// </summary>
    public enum SettingItem
    {
        None = 0,
        ProductVersion = 1,
        SectionVersion = 2,
        VatgroupVersion = 4,
        Product = 8,
        Section = 0x10,
        Vatgroup = 0x20,
        ReceiptHeader = 0x40,
        Cashier = 0x80,
        Exchange = 0x100,
        OtherPayments = 0x200,
        OtherSettings = 0x400
    }

    /// <summary>
    /// STRT_DOC_RECEIPT is 0 and STRT_DOC_END is 9, in declaration order.
    /// </summary>
    internal enum StartDocType
    {
        STRT_DOC_RECEIPT,
        STRT_DOC_INVOICE,
        STRT_DOC_E_INVOI,
        STRT_DOC_E_ARCHI,
        STRT_DOC_FOODCHK,
        STRT_DOC_ADVANCE,
        STRT_DOC_TP_BILL,
        STRT_DOC_RETURN_TICKET,
        STRT_DOC_EXPENSE_BILL,
        STRT_DOC_END
    }

    public enum TocuhScreenCmd
    {
        None,
        MakeActive,
        MakePassive,
        GetStatus
    }

    /// <summary>
    /// The eighteen members take 0 to 17, from Init at 0 to TrySettingsUpload at 17.
    /// </summary>
    public enum XmlCommand
    {
        Init,
        Pair,
        Login,
        Logout,
        TrySale,
        GetSaleResult,
        TrySettingDownload,
        LockedKey,
        OpenKey,
        XReport,
        ZReport,
        FiscalReference,
        ZDetail,
        RemoveSettings,
        TransFile,
        SlipInfo,
        OpenDrawer,
        TrySettingsUpload
    }

    /// <summary>
    /// A handler receives a single string and returns nothing.
    /// </summary>
    public delegate void DebugEventHandler(string debugData);

    /// <summary>
    /// A handler receives the whole list of strings in one call and returns nothing.
    /// </summary>
    public delegate void TlvEventHandler(System.Collections.Generic.List<string> lines);

    /// <summary>
    /// Unlike the two delegates above, this one returns a value, so a handler answers each
    /// RequestPrompt with a ResponsePrompt. If several handlers are combined, invoking the delegate
    /// returns only the last handler's result.
    /// </summary>
    public delegate IntegrationCore.ResponsePrompt PromtEventHandler(IntegrationCore.RequestPrompt requestPromt);
}
