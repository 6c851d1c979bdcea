/*
 * HuginS1 register driver: the device's PC-Link JSON service at http://Ip:Port. Every answer is a
 * HuginEnvelope (status, error) with its data; an error in it becomes a failed Result. A sale
 * opens a document (StartDocumentBody), takes the card and in-terminal food-card payments one by
 * one (EftPosPaymentBody, VoucherPosPaymentBody) and is closed by the finalize body of
 * HuginS1Mapper, whose answer carries the receipt number.
 */
using CashRegister.Abstract;
using Extensions;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Net.Http;
using System.Text;

namespace CashRegister.HuginS1
{
    /// <summary>
    /// Adds the typed data to the base envelope; Send reads every answer into this shape, checks
    /// its error first and returns data as the result.
    /// </summary>
    public class HuginEnvelope<T> : HuginEnvelope
    {
        public T data { get; set; }
    }

    public class HuginS1 : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Send logs each request line with its body, and each answer's status code with its text,
        /// through this.
        /// </summary>
        private readonly HuginDiag _diag;

        public HuginS1(CashRegisterModel cashRegister) : base(cashRegister)
        {
            _diag = new HuginDiag(cashRegister);
        }

        /// <summary>
        /// Invariant culture keeps a dot as the decimal separator whatever the machine's culture,
        /// with two decimals and no grouping: 1234.5 becomes "1234.50".
        /// </summary>
        private static string F2(decimal value) => value.ToString("F2", CultureInfo.InvariantCulture);

        /// <summary>
        /// Init only checks that the device answers a GET on /status.
        /// </summary>
        public Result<string> Init() { return _Ping(); }

        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            var rs = Init();
            if (!rs.Successful) return rs;
            // Only Expense receipts open an EXPENSE document; every other receipt type opens SALE.
            // Open first cancels any document the device still holds open.
            var doc = Open(receipt.ReceiptType == ReceiptType.Expense ? "EXPENSE" : "SALE");
            if (!doc.Successful) return doc;
            string id = doc.Data;

            // Card payments are taken on the device one at a time before finalizing; the first
            // failure cancels the document and ends the sale.
            foreach (var pay in HuginS1Mapper.CardPayments(receipt))
            {
                // installmentCount is null for zero or negative TaksitSayisi, and Send's
                // serializer drops null fields, so no installment field is sent then.
                var paid = Send<EftPaymentData>("/documents/" + id + "/eft-pos",
                    new EftPosPaymentBody { amount = F2(pay.Amount), installmentCount = pay.TaksitSayisi > 0 ? pay.TaksitSayisi : (int?)null });
                if (!paid.Successful) return Cancelled(id, paid);
                // The device's paymentId is kept as BankReferenceNo on the payment item, which
                // CancelReceipt(ReceiptModel) sends with a refund; without a paymentId it is left
                // as it was.
                if (paid.Data?.paymentId != null) pay.BankReferenceNo = paid.Data.paymentId.ToString();
            }
            // In-terminal food-card payments follow the card payments; their answer data is not
            // read.
            foreach (var pay in HuginS1Mapper.VoucherCardPayments(receipt))
            {
                var paid = Send<EftPaymentData>("/documents/" + id + "/voucher-pos", HuginS1Mapper.BuildVoucherBody(pay, receipt));
                if (!paid.Successful) return Cancelled(id, paid);
            }
            return Finalize(receipt, id, HuginS1Mapper.MapFinalize(receipt));
        }

        /// <summary>Account statement (cari tahsilat): payments only.</summary>
        public Result<string> PrintPay(ReceiptModel receipt)
        {
            // Unlike PrintReceipt, no card or voucher payments are taken on the device; everything
            // goes in the finalize body from MapChargeAccount.
            var rs = Init();
            if (!rs.Successful) return rs;
            var doc = Open("ACCOUNT_STATEMENT");
            if (!doc.Successful) return doc;
            return Finalize(receipt, doc.Data, HuginS1Mapper.MapChargeAccount(receipt));
        }

        public Result<string> CancelReceipt(string documentID)
        {
            // The cancel is a POST with no body; only success or failure is returned.
            return Plain(Send<object>("/documents/" + documentID + "/cancel", null));
        }

        /// <summary>Refunds the receipt's card payments, then cancels its document.</summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            // Refunds come first, one per card payment; the first failed refund returns here and
            // the document is not cancelled.
            foreach (var pay in HuginS1Mapper.CardPayments(receipt))
            {
                // acquirerId is omitted when BankId is zero or less, since null fields are not
                // serialized.
                var refund = Send<object>("/refund", new RefundBody { acquirerId = pay.BankId > 0 ? pay.BankId : (int?)null, bankReferenceNo = pay.BankReferenceNo, amount = F2(pay.Amount) });
                if (!refund.Successful) return Plain(refund);
            }
            // A receipt without DocumentID succeeds once its refunds are done, with no cancel
            // request.
            return receipt.DocumentID.ExEmpty() ? Result<string>.Success() : CancelReceipt(receipt.DocumentID);
        }

        public Result<string> LoadSetting(SettingModel setting) { return Result<string>.Success(); }
        /// <summary>
        /// Drawer and report calls are POSTs through Send's default method; only success or failure
        /// comes back.
        /// </summary>
        public Result<string> CashDrawerOpen() { return Plain(Send<object>("/drawer/open", null)); }
        public Result<string> XReport() { return Plain(Send<object>("/reports/x", null)); }
        public Result<string> ZReport() { return Plain(Send<object>("/reports/z", null)); }
        public Result<string> ZEndReportcopy() { return Plain(Send<object>("/reports/z/last-copy", null)); }
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            // Only the day part of each date is sent, so the time of day does not affect the
            // range.
            return Plain(Send<object>("/reports/fiscal-memory", new { from = startDate.ToString("yyyy-MM-dd"), to = endDate.ToString("yyyy-MM-dd") }));
        }
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            // The same fiscal-memory route serves both ranges; the body's field names choose Z
            // numbers instead of dates.
            return Plain(Send<object>("/reports/fiscal-memory", new { fromZNo = startZNumber, toZNo = endZNumber }));
        }
        public Result<string> BankReport() { return Plain(Send<object>("/reports/bank-end-of-day", null)); }
        public Result<string> KeyLock() { return Result<string>.Success(); }
        public Result<string> KeyUnlock() { return Result<string>.Success(); }

        /// <summary>Reads the device's applications and notes whether a bank and a food-card one are there.</summary>
        public Result<string> GetInfo()
        {
            var rs = Send<SettingsData>("/settings", null, HttpMethod.Get);
            if (!rs.Successful) return Plain(rs);
            // A missing application list counts as empty and a missing name as an empty string.
            var names = (rs.Data?.applications ?? new List<DeviceApplication>()).Select(a => a.name ?? "").ToList();
            // Matching is a case-insensitive substring test, so a name containing "Bank" anywhere
            // sets HasBankApp. Both flags are overwritten on each call and can go from true to
            // false.
            cashRegister.HasBankApp = names.Any(n => n.IndexOf("bank", StringComparison.OrdinalIgnoreCase) >= 0);
            cashRegister.HasFoodCardApp = names.Any(n => n.IndexOf("voucher", StringComparison.OrdinalIgnoreCase) >= 0);
            // The success data lists the application names joined by commas.
            return Result<string>.Success(string.Join(",", names));
        }

        public Result<string> CashIn(ReceiptModel receipt) { return CashMove("CASH_IN", receipt); }
        public Result<string> CashOut(ReceiptModel receipt) { return CashMove("CASH_OUT", receipt); }
        public Result<string> CashEdit(ReceiptModel receipt) { return Result<string>.Fail(Constants.CashInOutNotSupported); }

        private Result<string> CashMove(string category, ReceiptModel receipt)
        {
            // Opening through Open cancels a document left open on the device before the cash
            // movement starts.
            var doc = Open(category);
            if (!doc.Successful) return doc;
            var payments = HuginS1Mapper.SetPayments(receipt);
            // A cash in/out carries only its Total: it is the document's cash payment.
            if (payments.Count == 0) payments.Add(new HuginPayment { type = "CASH", amount = F2(receipt.Total) });
            // items is null, so the serializer leaves it out and only payments are sent.
            return Finalize(receipt, doc.Data, new FinalizeBody { items = null, payments = payments });
        }

        /// <summary>Pairs with the device, which must be waiting for PC-Link pairing; answers its serial number.</summary>
        public Result<string> _Pair()
        {
            // Pairing is a POST with no body.
            var rs = Send<PairData>("/pair", null);
            if (!rs.Successful) return Plain(rs);
            // The stored serial number changes only when the answer carries a non-empty one.
            if (!(rs.Data?.serialNo).ExEmpty()) cashRegister.SerialNumber = rs.Data.serialNo;
            // A successful answer without data still succeeds, with null as its data.
            return Result<string>.Success(rs.Data?.serialNo);
        }

        /// <summary>
        /// The status data is discarded; the ping only reports whether the request and envelope
        /// succeeded.
        /// </summary>
        public Result<string> _Ping() { return Plain(Send<StatusData>("/status", null, HttpMethod.Get)); }
        public Result<string> _Login() { return Result<string>.Success(); }

        /// <summary>Answers the id of the document left open on the device, if any.</summary>
        public Result<string> _GetOpenDocument()
        {
            var rs = Send<StatusData>("/status", null, HttpMethod.Get);
            if (!rs.Successful) return Plain(rs);
            // activeDocumentId wins when set; otherwise the nested activeDocument's documentId is
            // used.
            var id = rs.Data?.activeDocumentId ?? rs.Data?.activeDocument?.documentId;
            // No open document is reported as a failure, which _HasOpenedDocumentClose reads as
            // nothing to close.
            return id.ExEmpty() ? Result<string>.Fail(Constants.PaymentNotFound) : Result<string>.Success(id);
        }

        public Result<string> _HasOpenedDocumentClose()
        {
            var open = _GetOpenDocument();
            // Any failure of _GetOpenDocument, including a failed status request, counts as
            // nothing to close and gives success; otherwise the result is that of cancelling the
            // open document.
            return open.Successful ? CancelReceipt(open.Data) : Result<string>.Success();
        }

        /// <summary>
        /// These steps do nothing because PrintReceipt drives the whole document itself.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _Payment(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _SendItem(ReceiptModel receipt) { return Result<string>.Success(); }
        /// <summary>
        /// Opens a SALE document as PrintReceipt does, but the returned document id is not kept
        /// here.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receipt) { return Open("SALE"); }
        public Result<string> _CloseDocument(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _SetModeSale() { return Result<string>.Success(); }

        /// <summary>Opens a document of the category, first closing one the device still holds open.</summary>
        private Result<string> Open(string category)
        {
            // A failure to cancel a leftover document stops the open, so no second document is
            // started over it.
            var closed = _HasOpenedDocumentClose();
            if (!closed.Successful) return closed;
            var rs = Send<StartDocumentData>("/documents", new StartDocumentBody { docCategory = category });
            if (!rs.Successful) return Plain(rs);
            // Success needs Data present with a non-empty documentId: a null Data makes the
            // comparison null, which is not false, so it fails too.
            return rs.Data?.documentId.ExEmpty() != false ? Result<string>.Fail("HuginS1: belge açılamadı") : Result<string>.Success(rs.Data.documentId);
        }

        private Result<string> Finalize(ReceiptModel receipt, string documentId, FinalizeBody body)
        {
            // A failed finalize cancels the document and reports the finalize error.
            var rs = Send<FinalizeData>("/documents/" + documentId + "/finalize", body);
            if (!rs.Successful) return Cancelled(documentId, rs);
            // The receipt fields are written only after a successful finalize.
            receipt.DocumentID = documentId;
            receipt.InvoiceNo = rs.Data?.invoiceId;
            // A missing or non-numeric receiptNo leaves ReceiptNumber at 0, while the raw text is
            // still returned below.
            int.TryParse(rs.Data?.receiptNo, out int no);
            receipt.ReceiptNumber = no;
            // CloseDate is this machine's local time when the answer arrived, not a time from the
            // device.
            receipt.CloseDate = DateTime.Now;
            return Result<string>.Success(rs.Data?.receiptNo);
        }

        /// <summary>A failed step cancels the document it was on and reports that step's failure.</summary>
        private Result<string> Cancelled<T>(string documentId, Result<T> failed)
        {
            // The cancel's own result is ignored, so the original step's failure is what the
            // caller sees.
            CancelReceipt(documentId);
            return Plain(failed);
        }

        private static Result<string> Plain<T>(Result<T> rs)
        {
            // Keeps only the outcome, message and error number and drops the data.
            return rs.Successful ? Result<string>.Success() : Result<string>.Fail(rs.Message, rs.ErrorNumber);
        }

        private Result<T> Send<T>(string route, object body, HttpMethod method = null)
        {
            try
            {
                using (var client = new HttpClient { BaseAddress = new Uri($"http://{cashRegister.Ip}:{cashRegister.Port}") })
                {
                    // A null method means POST.
                    var request = new HttpRequestMessage(method ?? HttpMethod.Post, route);
                    // Null properties are left out of the JSON, so optional fields set to null are
                    // not sent at all.
                    string json = body == null ? null : JsonConvert.SerializeObject(body, new JsonSerializerSettings { NullValueHandling = NullValueHandling.Ignore });
                    if (json != null) request.Content = new StringContent(json, Encoding.UTF8, "application/json");
                    _diag.Log(request.Method + " " + route + " " + json);
                    var response = client.SendAsync(request).Result;
                    var text = response.Content.ReadAsStringAsync().Result;
                    _diag.Log((int)response.StatusCode + " " + text);
                    // An empty answer leaves envelope null; text that is not JSON throws into the
                    // catch.
                    var envelope = text.ExEmpty() ? null : JsonConvert.DeserializeObject<HuginEnvelope<T>>(text);
                    // An error in the envelope is reported before the HTTP status is looked at, so
                    // it wins even on a 2xx answer; a non-numeric error code becomes error number
                    // 0.
                    if (envelope?.error != null)
                    {
                        int.TryParse(envelope.error.code, out int code);
                        return Result<T>.Fail("HuginS1: " + (envelope.error.description ?? envelope.error.title), code);
                    }
                    if (!response.IsSuccessStatusCode)
                        return Result<T>.Fail("HuginS1: " + response.StatusCode, (int)response.StatusCode);
                    // A successful status with an empty body succeeds with default(T), which is
                    // null for reference types.
                    return Result<T>.Success(envelope == null ? default(T) : envelope.data);
                }
            }
            catch (Exception ex)
            {
                // Waiting on .Result wraps failures in AggregateException, so the inner message is
                // reported when there is one.
                return Result<T>.Fail("HuginS1: " + (ex.InnerException ?? ex).Message);
            }
        }
    }
}
