// Stand-in for Edata.Floppy.Floppy, the fiscal register handle of the Edata.Floppy SDK (Profilo).
// It acts as a plain connected device: it accepts every command, keeps its open documents, the
// items and payments sent to them, its receipt and Z counters, and answers success.
using System;
using System.Collections.Generic;
using System.Linq;
using Edata.CommonLibrary;
using Edata.Floppy.DataModel;

namespace Edata.Floppy
{
    public class Floppy
    {
        private class Document
        {
            public string Id;
            public int State = 2;
            public ENUM_DOCUMENT_TYPE Type;
            public int ReceiptNumber;
            public DateTime Date = DateTime.Now;
            public List<SoldItemEntry> Items = new List<SoldItemEntry>();
            public List<PaymentItemEntry> Payments = new List<PaymentItemEntry>();
            public double Discount;
            public List<string> Lines = new List<string>();
        }

        private readonly FloppySettingsEntry _settings;
        private readonly Dictionary<string, Document> _documents = new Dictionary<string, Document>();
        private Document _last;
        private int _zNumber = 1;
        private int _receiptNumber;
        private ENUM_SCREEN _screen = ENUM_SCREEN.NONE;
        private List<VatEntry> _vats = new List<VatEntry>();
        private List<DepartmentEntry> _departments = new List<DepartmentEntry>();
        private string[] _header = new string[0];
        private string[] _footer = new string[0];

        public ResponseMessage.RESPONSE_CODE xLastRESPONSE_CODE { get; private set; }

        public Floppy(FloppySettingsEntry settings)
        {
            _settings = settings;
        }

        private bool Ok()
        {
            xLastRESPONSE_CODE = ResponseMessage.RESPONSE_CODE.Success;
            return true;
        }

        private bool Fail(ResponseMessage.RESPONSE_CODE code)
        {
            xLastRESPONSE_CODE = code;
            return false;
        }

        public string strGetLastResponseDescription()
        {
            return xLastRESPONSE_CODE.ToString();
        }

        public bool bActivating(string brand, string model, string serialNumber, string key, out string deviceID, out string fiscalModuleID,
            out string signature, out string signedFiscalModuleIDOut, out string retData)
        {
            deviceID = serialNumber;
            fiscalModuleID = serialNumber;
            signature = "";
            signedFiscalModuleIDOut = "";
            retData = "";
            return Ok();
        }

        public bool bEnterSalesScreen(int id, string password) { _screen = ENUM_SCREEN.SALES; return Ok(); }
        public bool bEnterSetMode(int id, string password, string supervisorPassword) { _screen = ENUM_SCREEN.SET; return Ok(); }
        public bool bEnterXScreen(int id, string password, string supervisorPassword) { _screen = ENUM_SCREEN.X; return Ok(); }
        public bool bEnterZScreen(int id, string password, string supervisorPassword) { _screen = ENUM_SCREEN.Z; return Ok(); }

        public bool bGetScreen(ref ENUM_SCREEN screen)
        {
            screen = _screen;
            return Ok();
        }

        public bool bSetAllVats(List<VatEntry> vats) { _vats = vats ?? new List<VatEntry>(); return Ok(); }

        public bool bGetAllVats(ref List<VatEntry> vats)
        {
            vats = _vats.ToList();
            return Ok();
        }

        public bool bSetAllDepartments(List<DepartmentEntry> departments) { _departments = departments ?? new List<DepartmentEntry>(); return Ok(); }
        public bool bSetRecieptHeader(string[] lines) { _header = lines; return Ok(); }
        public bool bSetRecieptFooter(string[] lines) { _footer = lines; return Ok(); }
        public bool bOpenCashDrawer() { return Ok(); }

        public bool bStartDocument(ENUM_DOCUMENT_TYPE documentType, ENUM_SUB_DOCUMENT_TYPE subDocumentType, string tckn, string vkn,
            string invoiceSerialCode, string invoiceSerialNumber, string datetimeInvoice, string companyName, string telephoneNumber,
            decimal comissionPrice, decimal invoicePrice, out string documentNumber, out int zNumber, out int receiptNumber, out int receiptSubNumberToday)
        {
            var doc = new Document { Id = Guid.NewGuid().ToString("N"), Type = documentType, ReceiptNumber = _receiptNumber + 1 };
            _documents[doc.Id] = doc;
            documentNumber = doc.Id;
            zNumber = _zNumber;
            receiptNumber = doc.ReceiptNumber;
            receiptSubNumberToday = doc.ReceiptNumber;
            return Ok();
        }

        private Document Find(string documentID)
        {
            Document doc;
            if (documentID != null && _documents.TryGetValue(documentID, out doc)) return doc;
            return null;
        }

        public bool bSaleBatchItems(string documentID, List<SoldItemEntry> items, double subDiscount, double subSurcharge, out int documentState,
            out int zNumber, out int receiptNumber, out double totalReceiptAmount, out double totalTax, out List<ResponseMessageEntry> response)
        {
            response = new List<ResponseMessageEntry>();
            var doc = Find(documentID);
            documentState = 0; zNumber = _zNumber; receiptNumber = 0; totalReceiptAmount = 0; totalTax = 0;
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            foreach (var item in items)
            {
                doc.Items.Add(item);
                response.Add(new ResponseMessageEntry { iResponseCode = 0, strResponseMessage = "" });
            }
            doc.Discount += subDiscount;
            documentState = doc.State;
            receiptNumber = doc.ReceiptNumber;
            totalReceiptAmount = Total(doc);
            totalTax = doc.Items.Sum(x => (x.decUnitPrice * x.decQuantityOfProduct - x.decDiscountAmount) * x.decVatRate / (100 + x.decVatRate));
            return Ok();
        }

        private static double Total(Document doc)
        {
            return Math.Round(doc.Items.Sum(x => x.decUnitPrice * x.decQuantityOfProduct - x.decDiscountAmount) - doc.Discount, 2);
        }

        public bool bFiscalReceiptFreeLine(string documentID, string line)
        {
            var doc = Find(documentID);
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            doc.Lines.Add(line);
            return Ok();
        }

        public bool bPayment(string documentID, ENUM_PAYMENT_TYPE paymentType, double amount, int bankId, int installment, List<OrderEntry> orders,
            out int documentState, out int zNumber, out int receiptNumber, out double totalReceiptAmount, out double totalPaid, out double remaining)
        {
            var doc = Find(documentID);
            documentState = 0; zNumber = _zNumber; receiptNumber = 0; totalReceiptAmount = 0; totalPaid = 0; remaining = 0;
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            doc.Payments.Add(new PaymentItemEntry { enumPaymentType = paymentType, decPaymentAmount = amount, iPOSAcquirerBank = bankId });
            documentState = doc.State;
            receiptNumber = doc.ReceiptNumber;
            totalReceiptAmount = Total(doc);
            totalPaid = doc.Payments.Sum(x => x.decPaymentAmount);
            remaining = Math.Max(0, totalReceiptAmount - totalPaid);
            return Ok();
        }

        public bool bCreditPaymentStatus(string documentID, out int documentState, out int zNumber, out int receiptNumber, out double totalReceiptAmount,
            out double totalTax, out double posRespTimeOfDay, out string posID, out int responseCode, out int vPosType, out string creditCardNo,
            out int transactionDate, out int transactionTime, out int batchNo, out string retRefNo, out string authCode, out string additionalInfo,
            out int installmentNumber)
        {
            var doc = Find(documentID);
            documentState = doc?.State ?? 0; zNumber = _zNumber; receiptNumber = doc?.ReceiptNumber ?? 0;
            totalReceiptAmount = doc == null ? 0 : Total(doc); totalTax = 0; posRespTimeOfDay = 0; posID = ""; responseCode = 0; vPosType = 0;
            creditCardNo = ""; transactionDate = int.Parse(DateTime.Now.ToString("yyyyMMdd")); transactionTime = int.Parse(DateTime.Now.ToString("HHmmss"));
            batchNo = _zNumber; retRefNo = ""; authCode = "00"; additionalInfo = ""; installmentNumber = 0;
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            return Ok();
        }

        public bool bEndDocument(string documentID, int option, out int receiptNumber, out int zNumber, out int documentState)
        {
            var doc = Find(documentID);
            receiptNumber = 0; zNumber = _zNumber; documentState = 0;
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            _documents.Remove(documentID);
            if (doc.State == 2)
            {
                _receiptNumber = doc.ReceiptNumber;
                doc.State = 3;
            }
            _last = doc;
            receiptNumber = doc.ReceiptNumber;
            documentState = doc.State;
            return Ok();
        }

        public bool bCancelReceipt(string documentID, out string retData, out int documentState, out int zNumber, out int receiptNumber,
            out double totalReceiptAmount, out double totalTax)
        {
            var doc = Find(documentID);
            retData = ""; documentState = 0; zNumber = _zNumber; receiptNumber = 0; totalReceiptAmount = 0; totalTax = 0;
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            doc.State = 4;
            _receiptNumber = doc.ReceiptNumber;
            documentState = doc.State;
            receiptNumber = doc.ReceiptNumber;
            totalReceiptAmount = Total(doc);
            return Ok();
        }

        public bool bGetAllOpenDocuments(out List<DocumentEntry> openDocuments)
        {
            openDocuments = _documents.Values
                .Select(x => new DocumentEntry { strDocumentGUID = Converter.strStrToHexString(x.Id), iDocumentState = x.State })
                .ToList();
            return Ok();
        }

        /// <summary>An empty id asks for the last closed receipt, otherwise the named document. The device's Z and receipt
        /// numbers of that receipt are the 8th and 9th out parameters, where both Profilo drivers read them.</summary>
        public bool bGetLastReceiptStatus(string documentID, out int documentState, out int receiptType, out string outDocumentID, out int cardBankId,
            out int actionCode, out string receiptContent, out int selectedPosNumber, out int zNumber, out int receiptNumber, out int orderNoInReceipt,
            out double totalReceiptAmount, out double forGibLloydRegistirationMoneyVat, out double diiigerLloydRegistirationMoneyVat,
            out double totalCash, out double totalCheck, out double totalCrdit, out List<SoldItemEntry> soldItems,
            out List<PaymentItemEntry> paymentItemEntries, out DateTime lastReceiptDateTime)
        {
            var doc = string.IsNullOrEmpty(documentID) ? _last : (Find(documentID) ?? (_last != null && _last.Id == documentID ? _last : null));
            documentState = doc?.State ?? 0;
            receiptType = doc == null ? 0 : (int)doc.Type;
            outDocumentID = doc?.Id ?? "";
            cardBankId = 0; actionCode = 0; selectedPosNumber = 0;
            zNumber = _zNumber;
            receiptNumber = doc?.ReceiptNumber ?? 0;
            orderNoInReceipt = receiptNumber;
            receiptContent = doc == null ? "" : Converter.strStrToHexString(doc.Id);
            lastReceiptDateTime = doc?.Date ?? DateTime.MinValue;
            totalReceiptAmount = doc == null ? 0 : Total(doc);
            forGibLloydRegistirationMoneyVat = 0;
            diiigerLloydRegistirationMoneyVat = 0;
            soldItems = doc?.Items.ToList() ?? new List<SoldItemEntry>();
            paymentItemEntries = doc?.Payments.ToList() ?? new List<PaymentItemEntry>();
            totalCash = paymentItemEntries.Where(x => x.enumPaymentType == ENUM_PAYMENT_TYPE.CASH).Sum(x => x.decPaymentAmount);
            totalCheck = 0;
            totalCrdit = paymentItemEntries.Where(x => x.enumPaymentType == ENUM_PAYMENT_TYPE.CREDIT_CARD).Sum(x => x.decPaymentAmount);
            if (doc == null) return Fail(ResponseMessage.RESPONSE_CODE.DocumentNotFound);
            return Ok();
        }

        public bool bXReport(out DailyMemoryEntry dailyMemoryEntry, out int documentState, out int closed)
        {
            dailyMemoryEntry = new DailyMemoryEntry { iZNumber = _zNumber, iReceiptCount = _receiptNumber };
            documentState = 0;
            closed = 0;
            return Ok();
        }

        public bool bZReport(out DailyMemoryEntry dailyMemoryEntry, out int documentState, out int closed)
        {
            dailyMemoryEntry = new DailyMemoryEntry { iZNumber = _zNumber, iReceiptCount = _receiptNumber };
            _zNumber++;
            _receiptNumber = 0;
            documentState = 0;
            closed = 1;
            return Ok();
        }

        public bool bFiscalMemoryReport(DateTime startDate, DateTime endDate, out FiscalMemoryEntry memoryReport, out List<FiscalMemoryZEntry> days)
        {
            memoryReport = new FiscalMemoryEntry { iZCount = _zNumber - 1 };
            days = new List<FiscalMemoryZEntry>();
            return Ok();
        }

        public bool bFiscalMemoryReport(int startZNumber, int endZNumber, out FiscalMemoryEntry memoryReport, out List<FiscalMemoryZEntry> days)
        {
            memoryReport = new FiscalMemoryEntry { iZCount = _zNumber - 1 };
            days = new List<FiscalMemoryZEntry>();
            return Ok();
        }

        public bool bStartEndofDay(int bankId, out List<PosEndOfDayInformationEntry> response, out int zNumber, out int receiptNumber, out int documentState)
        {
            response = new List<PosEndOfDayInformationEntry>();
            zNumber = _zNumber;
            receiptNumber = _receiptNumber;
            documentState = 0;
            return Ok();
        }
    }
}
