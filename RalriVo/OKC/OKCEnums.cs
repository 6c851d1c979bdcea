using System;

namespace RalriVo.OKC
{
    /// <summary>
    /// Bit flags, one per status, combined with | and tested with &amp;. Bits 2 and 3 have no
    /// member. Without [Flags], ToString on a combined value prints the number.
    /// </summary>
    public enum DEVICESTATUS
    {
        DEVS_OnlyZReport = 1 << 0,
        DEVS_OtherDeviceFM = 1 << 1,                            /**< Device status - Another device using Fiscal Memory),// (bit no 1) */
        DEVS_DeviceOutOfUse = 1 << 4,                              /**< Device status - Device out of use. Device must be re-activated,// (bit no 4) */
        DEVS_GetUsed = 1 << 5,                                /**< Device status - Device used before. (Put used device to first-used for last fiscalisation),// (bit no 5) */
        DEVS_ServiceUserEntered = 1 << 6,                          /**< Device status - Service user entered the device,// (bit no 6) */
        DEVS_NoEKUInserted = 1 << 7,                            /**< Device status - EKU not inserted. (EKU is not inserted to the device),// (bit no 7) */
        DEVS_TimeChanged = 1 << 8,                              /**< Device status - Time has been changed. Z-Report is required for transaction,// (bit no 8) */
        DEVS_OtherDeviceEKU = 1 << 9,                           /**< Device status - Another device using EKU,// (bit no 9) */
        DEVS_OldEKUInserted = 1 << 10,                          /**< Device status - Old EKU inserted,// (bit no 10) */
        DEVS_EKUCOMMError = 1 << 11,                               /**< Device status - EKU communication error,// (bit no 11) */
        DEVS_DBIntegrity = 1 << 12,                              /**< Device status - DB needs initialization. (perfect integration problem),// (bit no 12) */
        DEVS_ParamIntegrity = 1 << 13,                            /**< Device status - Parameter needs initialization. (perfect integration problem),// (bit no 13) */
        DEVS_OnService = 1 << 14,                              /**< Device status - On Service,// (bit no 14) */
        DEVS_DMEraseOrIntegrity = 1 << 15,                            /**< Device status - The device's fiscal memory has been erased or an unknown perfect integration problem has occurred and requires service intervention,// (bit no 15) */
        DEVS_FMIntegrity = 1 << 16,                              /**< Device status - FM needs initialization. (perfect integration problem),// (bit no 16) */
        DEVS_ResumeRcpAndTakeZ = 1 << 17,                            /**< Device status - Power failure or line failure during invoice printing. There is a backup transaction that can be deleted and EFT can be continued if necessary. After canceling the time of Z-Report can be taken and start sales again. DEVS_ResumeRcp if set to 1) */
        DEVS_EvtDBIntegrity = 1 << 18,                            /**< Device status - devaddOn.dat file needs initialization (DB integration envet),// (bit no 18) */
        DEVS_CoversOpened = 1 << 19,                              /**< Device status - Cover open or device is damaged (any of the covers or device's card is not opened),// If this flag is set to 1, you must ensure that the flags DEVS_OtherDeviceEKU (512),// If this flag is set, you must check DEVS_OtherDeviceFM (2) flags. and DEVS_EKUCOMMError (2048),// (bit no 19) */
        DEVS_EmptyEKUInserted = 1 << 20,                            /**< Device status - EKU reporting disabled, // but device sold from the same EKU. (Real time reporting),// (bit no 20) */
    }

    /// <summary>
    /// Values come from member order (None 0, Percent 1, Const 2), so inserting a member renumbers
    /// the rest.
    /// </summary>
    public enum DiscountMethod : int
    {
        None,
        Percent,                            ///(Gider ya da İkramda 0)
        Const,                              ///(Gider ya da İkramda 0 değil ise mutlak değer girilmeli)
    }

    public enum DiscountType : int
    {
        None,
        Product,                            //(Gider ya da İkramda 1-> Captive ürün 2-> Barkodlu ürün)
        Total,                              //(Total)
    }

    public enum EndOfDayType : int
    {
        EndDay = 0,
        TimedSilent = 1,
        HandShake = 2,
        HandShakeSilent = 3,
        EndDayVersion = 4,
        EndDayManual = 5,
        EndDayAfterZFor3RD = 6,
        VersionControl = 7,
    }

    public enum HeaderPrnFmt : int
    {
        Normal = 0,                         // Logo+Fiş başlığı basılır.
        PrnLogo,                            // Logo basılır,Fiş Başlığı basılmaz.
        PrnLogoDontPrnHeader,               // Logo basılır,Fiş Başlığı basılmaz.(1. KISIM boş olsa dahi alttan Adresi satırından basar.)
    }

    /// <summary>
    /// Numbering starts at 1, so Ikram_Zayi_Promosyon is 11 and NoName5 to NoName12 take 12 to 19.
    /// No member has the value 0.
    /// </summary>
    public enum InfReceiptType : int
    {
        Report=1,
        CarPark,
        UploadMoney,
        Subscription,
        Free,
        CustomZRep,
        Food,
        Avans,
        InvoiceCollect,
        Ilac_Hastane_Katilim,
        Ikram_Zayi_Promosyon,
        NoName5,
        NoName6,
        NoName7,
        NoName8,
        NoName9,
        NoName10,
        NoName11,
        NoName12,
    }
    
    /// <summary>
    /// Local failures are negative and success is 0. Device replies come instead as two-character
    /// strings in ResponseCode.
    /// </summary>
    public enum LocalErrors : int
    {
        ER_SUCCESS = 0,
        ER_COMTIMEOUT = -1,
        ER_COMREAD = -2,
        ER_COMOPEN = -3,
        ER_ACKRED = -4,
        ER_CHECKSUM = -5,
        ER_PARSE = -6,
        ER_PrnLogoLenError = -7,
        ER_Invoice_Require_TCNO_Or_VKNO = -8,
        ER_ZRepParseErr = -9,
        ER_Invoice_Require_InvoiceNo = -10,
        ER_KISIM_List_Empty = -11,
        ER_AppListParseErr = -12,
        ER_ContentSizeErr = -13,
        ER_DEPListParseErr = -14,
        ER_EXTDeviceInfMissing = -15,
        ER_FAILResponse = -16,
        ER_ECRInfMissing = -17,
        ER_InitMsgFieldMissing = -18,
        ER_RSASignatureError = -19,
        ER_OKCCertVerifyFail = -20,
        ER_GeneralErr = -21,
        ER_BankIdOrAmountNotBeZero = -22,
        ER_FieldParseErr = -23,
        ER_ProductError = -24,
        ER_SendError = -25,
        ER_RootCertVerifyFail = -26,
        ER_SubRootCertVerifyFail = -27,
    }

    /// <summary>
    /// Same names as ProductType but other numbers: Discount is 4 here and 1 there, Increase 5
    /// against 2, InfProduct 3 against 4. Only the 0 member and Cancel 128 agree, so map by name,
    /// not by cast.
    /// </summary>
    public enum OProductType : int
    {
        NormalProduct = 0,
        PLUProduct,
        BarcodeProduct,
        InfProduct,
        Discount = 4,
        Increase = 5,
        Cancel = 128,
    }

    /// <summary>
    /// Values are sparse (0 to 4, 7, 9, 25, 32). A cast from an unlisted number still succeeds and
    /// yields an unnamed value.
    /// </summary>
    public enum PAYMENT_TYPE : int
    {
        Cash = 0,
        CCard = 1,
        Credit = 2,
        Eft = 3,
        Document = 4,
        FOOD = 7,
        Point = 9,
        Other = 25,
        NONE = 32,
    }

    public enum ProcTypes : int
    {
        None = 0,
        Voucher,
        ZRep,
        XRep,
        Report,
    }

    public enum ProductType : int
    {
        Product = 0,
        Discount,
        Increase,
        InfProduct = 4,
        Cancel = 128,
    }
    /// <summary>
    /// Codes are compared as text, so "00" is not the number 0 and the leading zero matters.
    /// </summary>
    public static class ResponseCode
    {
        //################ OKC !!
        public const string RespOK = "00";
        public const string RespContinue = "88";
        public const string RespProvision = "99";
    }
    /// <summary>
    /// FisIptal uses 128 like Cancel in the product enums. Values 2, 3 and 6 have no member.
    /// </summary>
    public enum SalesTYPE : int
    {
        Fis = 0,
        Fatura = 1,
        EFatura = 4,
        EArsivFatura = 5,
        FOOD = 7,
        AVANS = 8,
        InvoiceCollect = 9,
        FisIptal = 128,
    }

    public enum AppType : int
    {
        OKC = 0x01,
        BANK = 0x05,
        OTOPARK = 0x09,
        FOOD = 0x0B,
    }

    /// <summary>
    /// Codes come from member order, Adet 0 through Porsiyon 14. Appending keeps them, while
    /// inserting shifts every later code.
    /// </summary>
    public enum UnitType : int
    {
        Adet,
        KG,
        GR,
        Litre,
        Paket,
        Kutu,
        Metre,
        Santimetre,
        Metrekup,
        Santimetrekup,
        Metrekare,
        Santimetrekare,
        Rulo,
        Set,
        Porsiyon,
    }

    /// <summary>
    /// None is 0, so a default or unset value reads as None.
    /// </summary>
    public enum UniqueIdStatus
    {
        None = 0,
        Created,
        Completed,
        Invalid,
        Ignored
    }
}
