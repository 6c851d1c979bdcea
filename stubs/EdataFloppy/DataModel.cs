// Stand-in for the Edata.Floppy SDK's data model (Edata.Floppy.DataModel): only the entries and
// enums that the CashRegister Profilo driver uses.
using System;

namespace Edata.Floppy.DataModel
{
    public enum ENUM_SCREEN { NONE = 0, SALES = 1, X = 2, Z = 3, SET = 4 }
    public enum ENUM_DOCUMENT_TYPE { SALES_INVOICE = 0, RETURN_INVOICE = 1, MEAL_CARD_P = 2 }
    public enum ENUM_SUB_DOCUMENT_TYPE { NOT_RELATED = 0, INVOICE = 1, E_INVOICE = 2, E_ARCHIVE_INVOICE = 3, INVOICE_COLLECTION = 4, INVOICE_ACCOUNT_COLLECTION = 5 }
    public enum ENUM_PAYMENT_TYPE { NOT_DEFINED = 0, CASH = 1, CREDIT_CARD = 2, MEAL_CARD = 3, MEAL_CARD_2 = 4, BONUS_CARD = 5, ODENMEYEN = 6 }

    public class ResponseMessage
    {
        public enum RESPONSE_CODE { Success = 0, Failed = 1, WrongScreen = 2, DocumentNotFound = 3, Folderstructurornonexist = 4, PaymentPending = 172 }
    }

    public class FloppySettingsEntry { }

    public class SoldItemEntry
    {
        public int iPluId;
        public string strName;
        public string strBarcode;
        public int iDepartmentId;
        public double decDiscountAmount;
        public double decPercentDiscountSurcharge;
        public double decUnitPrice;
        public double decPriceLimitation;
        public double decQuantityOfProduct;
        public double decVatRate;
        public double decPercentDiscountAmount;
        public double decPercentSurchargeAmount;
        public int xSoldItemStatus;
    }

    public class PaymentItemEntry
    {
        public ENUM_PAYMENT_TYPE enumPaymentType;
        public double decPaymentAmount;
        public int iPOSAcquirerBank;
    }

    public class OrderEntry { }

    public class DocumentEntry
    {
        public string strDocumentGUID;
        public int iDocumentState;
    }

    public class VatEntry
    {
        public int iVatId;
        public double decVatRate;
        public bool bIsUsed;
    }

    public class DepartmentEntry
    {
        public int iDepartmentId;
        public string strName;
        public double decPrice;
        public double decPriceLimitation;
        public bool bIsUsed;
        public int iVatRate;
        public int iVatId;
    }

    public class ResponseMessageEntry
    {
        public int iResponseCode;
        public string strResponseMessage;
    }

    public class DailyMemoryEntry
    {
        public int iZNumber;
        public int iReceiptCount;
        public double decTotal;
    }

    public class FiscalMemoryEntry
    {
        public int iZCount;
    }

    public class FiscalMemoryZEntry
    {
        public int iZNumber;
        public DateTime dtDate;
    }

    public class PosEndOfDayInformationEntry
    {
        public int iBankId;
    }
}
