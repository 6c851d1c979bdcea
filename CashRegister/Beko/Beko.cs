/*
 * Beko register driver. A receipt goes to the terminal's basket service at http://Ip:Port as a
 * Basket (BekoMapper.MapCloud); the terminal takes the payments and turns the basket into a sale.
 * The driver reads the basket back until its Sale is there, then copies the Z and receipt numbers
 * and the payments taken (BekoMapper.GetPayments) into the receipt. The basket service has no
 * report, drawer or cash in/out calls: those are done on the terminal and fail here.
 */
using CashRegister.Abstract;
using CashRegister.Beko.Cloud;
using Newtonsoft.Json;
using System;
using System.Net.Http;
using System.Text;
using System.Threading;

namespace CashRegister.Beko
{
    /// <summary>
    /// Only the basket post, read and delete and the token request reach the terminal; every other
    /// ICashRegister and ICashRegisterPrivate member answers at once without a request.
    /// </summary>
    public class Beko : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Baskets are posted to this route, and reads and deletes add the basket id after a slash.
        /// </summary>
        private const string BasketRoute = "/dtokc/integration/v1/basket";
        private const string TokenRoute = "/app-store/external/v1/auth/token";
        /// <summary>
        /// Failure message shared by the six report methods below.
        /// </summary>
        private const string NotOnDriver = "Beko: bu işlem cihaz üzerinden yapılır";
        /// <summary>
        /// Cached token set by _Login, whose AccessToken Send attaches to authorized requests; it
        /// stays null until the first successful login and becomes null again when a login answer
        /// carries no Result.
        /// </summary>
        private ResultToken _token;

        public Beko(CashRegisterModel cashRegister) : base(cashRegister)
        {
        }

        /// <summary>
        /// Built from the register model on each use, so a changed Ip or Port takes effect on the
        /// next request; it is also sent in the login request body.
        /// </summary>
        private string BaseAddress => $"http://{cashRegister.Ip}:{cashRegister.Port}";

        public Result<string> Init()
        {
            // Init only makes sure a usable token is held and sends nothing else to the terminal.
            return _Login();
        }

        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            // Logging in first replaces a missing or expired token before the basket goes out; a
            // login failure is returned unchanged.
            var rs = Init();
            if (!rs.Successful) return rs;
            var basket = BekoMapper.MapCloud(receipt);
            // The remainder by int.MaxValue keeps PosId inside int's range before the cast; a
            // PosId equal to int.MaxValue becomes 0.
            basket.CheckNumber = (int)(receipt.PosId % int.MaxValue);
            // The post's answer is only checked for success; progress is read back below through
            // the BasketID that MapCloud generated.
            var sent = Send<ApiResponse>(HttpMethod.Post, BasketRoute, basket);
            if (!sent.Successful) return Result<string>.Fail(sent.Message, sent.ErrorNumber);

            // The terminal answers the basket at once and finishes the sale when the customer has
            // paid, so the basket is read again until it carries the sale or the time is up.
            var deadline = DateTime.Now.AddMilliseconds(receipt.TimeOutMilliseconds);
            // At least one read always happens, because the deadline is checked only after a read:
            // a TimeOutMilliseconds of zero or less gives exactly one read before failing.
            while (true)
            {
                var read = Send<BasketResponse>(HttpMethod.Get, BasketRoute + "/" + basket.BasketID, null);
                // A failed read ends the wait at once with that read's error, without retrying.
                if (!read.Successful) return Result<string>.Fail(read.Message, read.ErrorNumber);
                // Send fails on an empty answer, so Data is set here; a null Result or a Result
                // without Sale both mean the sale is not finished yet.
                var sale = read.Data.Result?.Sale;
                if (sale != null)
                {
                    receipt.ZNumber = sale.ZNo;
                    receipt.ReceiptNumber = sale.ReceiptNo;
                    // The BasketID is kept as DocumentID so that CancelReceipt(ReceiptModel) can
                    // later delete this basket.
                    receipt.DocumentID = basket.BasketID;
                    // When the sale has no payment lines, the receipt keeps the payments it was
                    // sent with.
                    if (sale.PaymentItems != null && sale.PaymentItems.Count > 0)
                        receipt.Payments = BekoMapper.GetPayments(receipt, sale.PaymentItems);
                    return Result<string>.Success(sale.ReceiptNo.ToString());
                }
                // A sale found on the last read before the deadline still succeeds.
                if (DateTime.Now >= deadline) return Result<string>.Fail("Beko: satış tamamlanmadı (zaman aşımı)");
                // Blocks the calling thread for one second between reads.
                Thread.Sleep(1000);
            }
        }

        public Result<string> PrintPay(ReceiptModel receipt) { return PrintReceipt(receipt); }

        public Result<string> CancelReceipt(string documentID)
        {
            // No login is made here: the delete uses whatever token an earlier call left in
            // _token, and without one it goes out with no Authorization header.
            var rs = Send<ApiResponse>(HttpMethod.Delete, BasketRoute + "/" + documentID, null);
            return rs.Successful ? Result<string>.Success() : Result<string>.Fail(rs.Message, rs.ErrorNumber);
        }

        public Result<string> CancelReceipt(ReceiptModel receipt) { return CancelReceipt(receipt.DocumentID); }
        public Result<string> LoadSetting(SettingModel setting) { return Result<string>.Success(); }
        public Result<string> CashDrawerOpen() { return Result<string>.Fail(Constants.HasNotCashDriverOpen); }
        public Result<string> XReport() { return Result<string>.Fail(NotOnDriver); }
        public Result<string> ZReport() { return Result<string>.Fail(NotOnDriver); }
        public Result<string> ZEndReportcopy() { return Result<string>.Fail(NotOnDriver); }
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate) { return Result<string>.Fail(NotOnDriver); }
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber) { return Result<string>.Fail(NotOnDriver); }
        public Result<string> BankReport() { return Result<string>.Fail(NotOnDriver); }
        /// <summary>
        /// Key lock, key unlock and GetInfo succeed without a request and return no data.
        /// </summary>
        public Result<string> KeyLock() { return Result<string>.Success(); }
        public Result<string> KeyUnlock() { return Result<string>.Success(); }
        public Result<string> GetInfo() { return Result<string>.Success(); }
        public Result<string> CashIn(ReceiptModel receipt) { return Result<string>.Fail(Constants.CashInOutNotSupported); }
        public Result<string> CashOut(ReceiptModel receipt) { return Result<string>.Fail(Constants.CashInOutNotSupported); }
        public Result<string> CashEdit(ReceiptModel receipt) { return Result<string>.Fail(Constants.CashInOutNotSupported); }

        public Result<string> _Pair() { return _Login(); }
        /// <summary>
        /// Answers success without a request, so it does not show whether the terminal is
        /// reachable.
        /// </summary>
        public Result<string> _Ping() { return Result<string>.Success(); }

        /// <summary>Gets a token once and again when it has expired.</summary>
        public Result<string> _Login()
        {
            // The cached token is reused while IsExpired is false and its AccessToken is
            // non-empty; if any of these checks fails, a fresh login is made.
            if (_token != null && !_token.IsExpired && !string.IsNullOrEmpty(_token.AccessToken)) return Result<string>.Success();
            // The token request is sent with authorized false, so it carries neither the
            // Authorization nor the branch-id header.
            var rs = Send<LoginResponse>(HttpMethod.Post, TokenRoute, new LoginRequest(BaseAddress, cashRegister.SerialNumber), false);
            if (!rs.Successful) return Result<string>.Fail(rs.Message, rs.ErrorNumber);
            // A successful answer without Result leaves _token null, so the next call logs in
            // again.
            _token = rs.Data.Result;
            return _token == null ? Result<string>.Fail("Beko: token alınamadı") : Result<string>.Success();
        }

        public Result<string> _GetOpenDocument() { return Result<string>.Success(); }
        public Result<string> _EndReceipt(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _Payment(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _SendItem(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _StartDocument(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _CloseDocument(ReceiptModel receipt) { return Result<string>.Success(); }
        public Result<string> _HasOpenedDocumentClose() { return Result<string>.Success(); }
        public Result<string> _SetModeSale() { return Result<string>.Success(); }

        /// <summary>
        /// Sends one request; an HTTP error, or a Status other than 0 in the answer, is a failed
        /// result carrying the service's Description and Status.
        /// </summary>
        private Result<T> Send<T>(HttpMethod method, string route, object body, bool authorized = true) where T : ApiResponse
        {
            try
            {
                // A new HttpClient is made and disposed for each request.
                using (var client = new HttpClient { BaseAddress = new Uri(BaseAddress) })
                {
                    var request = new HttpRequestMessage(method, route);
                    if (authorized && _token != null)
                        request.Headers.Add("Authorization", "Bearer " + _token.AccessToken);
                    // The serial number goes out as branch-id only on authorized requests and only
                    // when it is non-empty.
                    if (authorized && !string.IsNullOrEmpty(cashRegister.SerialNumber))
                        request.Headers.Add("branch-id", cashRegister.SerialNumber);
                    if (body != null)
                        request.Content = new StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json");
                    // Waiting on .Result blocks; a failure surfaces as an AggregateException,
                    // which is why the catch reads InnerException.
                    var response = client.SendAsync(request).Result;
                    var text = response.Content.ReadAsStringAsync().Result;
                    // The body is parsed before the status check so an error answer's Description
                    // can be reported; an empty body leaves data null, and text that is not JSON
                    // throws into the catch.
                    var data = string.IsNullOrEmpty(text) ? null : JsonConvert.DeserializeObject<T>(text);
                    // For an HTTP error the error number is the HTTP code, e.g. 404, and the
                    // message falls back to the status code name when the body has no Description.
                    if (!response.IsSuccessStatusCode)
                        return Result<T>.Fail("Beko: " + (data?.Description ?? response.StatusCode.ToString()), (int)response.StatusCode);
                    // A successful HTTP status with an empty body still counts as a failure.
                    if (data == null) return Result<T>.Fail("Beko: boş yanıt");
                    // Status 0 means success; any other value becomes the error number, with
                    // Description as the message.
                    if (data.Status != 0) return Result<T>.Fail("Beko: " + data.Description, data.Status);
                    return Result<T>.Success(data);
                }
            }
            catch (Exception ex)
            {
                return Result<T>.Fail("Beko: " + (ex.InnerException ?? ex).Message);
            }
        }
    }
}
