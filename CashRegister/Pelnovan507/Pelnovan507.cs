/*
 * Drives a fiscal cash register over HTTPS by posting JSON bodies and reading JSON replies. Init
 * pairs with the device, and PrintReceipt runs that pairing first if needed. PrintReceipt then
 * maps the receipt into the shared sale field and posts it, copying the returned financial
 * document and payments back onto the receipt. Every request wraps its payload in a
 * TransactionHandle carrying the serial number, the current time and a sequence taken from a
 * static counter. After a failed or thrown print, the next print first asks the device whether
 * that receipt's sale already completed. Many interface members only return success.
 */
using CashRegister.Abstract;
using CashRegister.Model;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;

namespace CashRegister.Pelnovan507
{
    /// <summary>
    /// Plain property bag whose lower-case property names are also the JSON names under
    /// Newtonsoft's default naming.
    /// </summary>
    public class Child
    {
        public string type { get; set; }
        public string alignment { get; set; }
        public string text { get; set; }
        public double offset { get; set; }
        public double? rightMargin { get; set; }
    }

    /// <summary>
    /// Property bag for one printable item; its children list holds nested Child entries, and the
    /// nullable numbers stay null until set.
    /// </summary>
    public class BottomPrintableItems
    {
        public string type { get; set; }
        public double height { get; set; }
        public string alignment { get; set; }
        public double? fontSize { get; set; }
        public string text { get; set; }
        public string fontWeight { get; set; }
        public double? dashWidth { get; set; }
        public string backgroundColor { get; set; }
        public string color { get; set; }
        public List<Child> children { get; set; }
    }

    public class Pelnovan : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        public Pelnovan(CashRegisterModel cashRegister) : base(cashRegister) { }

        /// <summary>
        /// Set only by a successful pairing in Init or _Pair and cleared when pairing reports an
        /// error. While true, Init returns at once without contacting the device.
        /// </summary>
        private bool isInit = false;

        /// <summary>
        /// Points the shared base address at this register before pairing, because Execute builds
        /// every request from that address.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit)
                return Result<string>.Success();
            _checkSetting();
            try
            {
                var res = _Pair();
                if (res.Successful) isInit = true;
                return res;
            }
            catch (Exception ex)
            {
                // If the exception chain mentions the register's IP, it is turned into a failed
                // result. Any other exception is rethrown to the caller.
                var exres = NotIsConnectionError(ex);
                if (!exres.Successful || exres.IsFail)
                {
                    return Result<string>.Fail("_EndReceipt-\n" + exres.Message);
                }
                throw ex;
            }
        }

        /// <summary>
        /// Looks for the register's IP in the messages of the first three inner exceptions, not in
        /// the outer one. It returns Fail with the first matching message, and Success when there
        /// is no inner exception or nothing matches.
        /// </summary>
        private Result<string> NotIsConnectionError(Exception ex)
        {
            if (ex.InnerException != null)
            {
                if (ex.InnerException.Message.Contains(cashRegister.Ip))
                    return Result<string>.Fail(ex.InnerException.Message);

                if (ex.InnerException.InnerException != null)
                {
                    if (ex.InnerException.InnerException.Message.Contains(cashRegister.Ip))
                        return Result<string>.Fail(ex.InnerException.InnerException.Message);


                    if (ex.InnerException.InnerException.InnerException != null && ex.InnerException.InnerException.InnerException.Message.Contains(cashRegister.Ip))
                        return Result<string>.Fail(ex.InnerException.InnerException.InnerException.Message);

                }
            }
            return Result<string>.Success();
        }


        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            try
            {
                // Lazily pairs on the first print, so callers may skip Init.
                if (!isInit)
                {
                    var resInit = Init();
                    if (!resInit.Successful) return Result<string>.Fail(resInit.Message);
                }
                // The previous print failed or threw, so the sale may already exist on the device.
                // This lookup by the receipt's PosId reports success when it finds a sale, without
                // posting it again. When the lookup fails, the code falls through to a fresh sale.
                if (!LastDocumnetIsSuccesFull)
                {
                    var openDoc = _GetOpenDocument(receipt, false);
                    if (openDoc.Successful && !openDoc.IsFail)
                    {
                        LastDocumnetIsSuccesFull = true;
                        return Result<string>.Success();
                    }
                }
                // _StartDocument fills the sale field that _EndReceipt serializes, so it has to
                // run first.
                var res = _StartDocument(receipt).Execute(_EndReceipt, receipt);
                if (res.Successful && !res.IsFail)
                {
                    LastDocumnetIsSuccesFull = true;
                }

                return res;
            }
            catch (Exception ex)
            {
                // Forces the next print to check the device for an already completed sale before
                // posting a new one.
                LastDocumnetIsSuccesFull = false;
                var exres = NotIsConnectionError(ex);
                if (!exres.Successful || exres.IsFail)
                {
                    return Result<string>.Fail("_EndReceipt-\n" + exres.Message);
                }
                throw ex;
            }
        }

        /// <summary>
        /// Starts false, so the very first print also checks the device for a completed sale.
        /// </summary>
        private bool LastDocumnetIsSuccesFull = false;

        private void _checkSetting()
        {
            // Builds the HTTPS base address from the register's host and port. It is written on
            // every Init call that gets past the isInit check.
            RouteAddresses.FlutterBaseAddress = "https://" + cashRegister.Ip + ":" + cashRegister.Port;
        }

        public Result<string> CancelReceipt(string documentID)
            => Result<string>.Success();

        public Result<string> CancelReceipt(ReceiptModel receipt)
            => Result<string>.Success();

        public Result<string> CashDrawerOpen()
            => Result<string>.Success();

        public Result<string> LoadSetting(SettingModel setting)
            => Result<string>.Success();

        public Result<string> BankReport()
            => Result<string>.Success();

        public Result<string> XReport()
        {
            // Report.X is sent as the payload, and the handle's sequence is the incremented
            // counter plus one.
            var json = JsonConvert.SerializeObject(new TransactionHandle<string>(getTransactionHandle(1), Report.X));
            return Execute("/CreateReport", json);
        }

        public Result<string> ZEndReportcopy()
            => Result<string>.Success();

        public Result<string> ZReport()
        {
            var json = JsonConvert.SerializeObject(new TransactionHandle<string>(getTransactionHandle(1), Report.Z));
            return Execute("/CreateReport", json);
        }

        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
            => Result<string>.Success();

        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
            => Result<string>.Success();

        public Result<string> _CloseDocument(ReceiptModel receipt)
            => Result<string>.Success();

        /// <summary>
        /// Static, so every Pelnovan instance shares one sequence. Interlocked keeps concurrent
        /// increments from being lost, but handles from different instances interleave.
        /// </summary>
        public static int transactionSequence = 0;

        /// <summary>
        /// Holds the sale mapped by _StartDocument until _EndReceipt posts it, and is replaced on
        /// each print.
        /// </summary>
        private Sale sale;

        /// <summary>
        /// Posts the prepared sale with null fields left out of the JSON. On success it stores the
        /// first returned financial document on the receipt and rebuilds the payments from the
        /// reply. A null deserialized reply falls through to the failure at the end.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            var json = JsonConvert.SerializeObject(new TransactionHandle<Sale>(getTransactionHandle(1), sale),
                new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore
                });
            var res = Execute("/CompleteSale", json);
            if (res.Successful && !res.IsFail)
            {
                var data = JsonConvert.DeserializeObject<SaleResult>(res.Data);
                if (data != null)
                {
                    if (data.HasError)
                    {
                        return Result<string>.Fail("_EndReceipt-\n" + data.Message?.ToString());
                    }
                    // A sale reply without a financial document counts as a failure, even though
                    // HasError is false.
                    if (data.Data.FinancialDocuments.Count == 0)
                    {
                        return Result<string>.Fail("_EndReceipt-\nFinancialDocuments.Count == 0\nBelge olusmadı");
                    }
                    receipt.FinancialDocument = data.Data.FinancialDocuments[0];
                    receipt.Payments = PelnovanMapper.GetPayment(receipt, data);
                    return Result<string>.Success();
                }
            }

            return Result<string>.Fail("_Pair-\n" + res.Message);
        }

        /// <summary>
        /// Sends one synchronous POST with a fresh handler and client per call, then reads the
        /// whole body. Any status other than 200 gives a failed result carrying the body. A 200
        /// gives a success whose Data is the raw response text, which callers deserialize
        /// themselves.
        /// </summary>
        private Result<string> Execute(string prefix, string data)
        {
            using (var handler = new HttpClientHandler())
            {
                handler.ServerCertificateCustomValidationCallback = (message, cert, chain, errors) => true;

                using (var client = new HttpClient(handler))
                {
                    client.BaseAddress = new Uri(RouteAddresses.FlutterBaseAddress);

                    var content = new StringContent(data, Encoding.UTF8, "application/json");

                    HttpResponseMessage response = client.PostAsync($"{prefix}", content).Result;


                    string responseData = response.Content.ReadAsStringAsync().Result;

                    if (response.StatusCode != System.Net.HttpStatusCode.OK)
                    {
                        return Result<string>.Fail("_EndReceipt-\n" + responseData);
                    }

                    return Result<string>.Instance(true, "", responseData);
                }
            }
        }

        /// <summary>
        /// Requests pairing with a handle whose sequence is forced to 1. On success the shared
        /// counter is reset to 1, so the next handle from getTransactionHandle(1) sends 3.
        /// </summary>
        public Result<string> _Pair()
        {

            var json = JsonConvert.SerializeObject(new TransactionHandle<string>(getTransactionHandle(0)));
            var res = Execute("/Pairing", json);
            if (res.Successful && !res.IsFail)
            {
                var data = JsonConvert.DeserializeObject<PairingResponse>(res.Data);
                if (!data.HasError)
                {
                    transactionSequence = 1;
                    isInit = true;

                    return Result<string>.Success();
                }
                else
                {
                    isInit = false;
                    return Result<string>.Fail("_Pair-\n" + data.Message);
                }
            }
            return Result<string>.Fail("_Pair-\n" + res.Message);
        }

        /// <summary>
        /// Always advances the shared counter, even when the sent value is overridden. Example: the
        /// counter is 1 after pairing, so a call with increment 1 raises it to 2 and sends 3, and
        /// the next call sends 4. An increment of 0 or less sends 1 but still raises the counter.
        /// </summary>
        public TransactionHandle getTransactionHandle(int increment)
        {
            var tH = new TransactionHandle()
            {
                SerialNumber = cashRegister.SerialNumber,
                TransactionDate = DateTime.Now,
                TransactionSequence = Interlocked.Increment(ref transactionSequence)
            };
            if (increment > 0)
            {
                tH.TransactionSequence = tH.TransactionSequence + increment;
            }
            else
            {
                tH.TransactionSequence = 1;
            }

            return tH;
        }

        public Result<string> _GetOpenDocument()
            => Result<string>.Success();

        private Result<string> _GetOpenDocument(ReceiptModel receipt, bool getSaleResult = false)
        {
            // Looks the sale up by the receipt's PosId in text form. Null fields are dropped from
            // the JSON here as well.
            var json = JsonConvert.SerializeObject(new TransactionHandle<CompleteSale>(getTransactionHandle(1), new CompleteSale(receipt.PosId.ToString())),
                new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore
                });

            Result<string> res;
            if (!getSaleResult)
            {
                res = Execute("/CompletedSale", json);
            }
            else
            {
                res = Execute("/GetSaleResult", json);
            }

            if (res.Successful && !res.IsFail)
            {
                var data = JsonConvert.DeserializeObject<SaleResult>(res.Data);
                if (data != null)
                {
                    if (data.HasError)
                    {
                        // When the completed-sale query reports an error, it retries once through
                        // /GetSaleResult. That second call passes true, so it cannot recurse
                        // again.
                        if (!getSaleResult)
                        {
                            return _GetOpenDocument(receipt, true);
                        }
                        return Result<string>.Fail("_GetOpenDocument-\n" + data.Message?.ToString());
                    }

                    if (data.Data.FinancialDocuments.Count == 0)
                    {

                        return Result<string>.Fail("_GetOpenDocument-\nFinancialDocuments.Count == 0\nBelge olusmadı");
                    }

                    // A stored sale whose gross price differs from the receipt total is rejected.
                    // PosId is bumped by one on the receipt, so the mapping that follows in
                    // PrintReceipt sees the new id.
                    if ((decimal)data.Data.GrossPrice != receipt.Total)
                    {
                        receipt.PosId += 1;
                        return Result<string>.Fail("_GetOpenDocument-\nBelge tutarlari uyusmuyor");
                    }

                    receipt.FinancialDocument = data.Data.FinancialDocuments[0];
                    receipt.Payments = PelnovanMapper.GetPayment(receipt, data);
                    return Result<string>.Success();
                }
            }

            return Result<string>.Fail("_GetOpenDocument-\n" + res.Message);
        }

        public Result<string> _HasOpenedDocumentClose()
            => Result<string>.Success();

        public Result<string> _KeyLock()
            => Result<string>.Success();

        public Result<string> _KeyUnlock()
            => Result<string>.Success();

        public Result<string> _Login()
            => Result<string>.Success();

        public Result<string> _Payment(ReceiptModel receipt)
            => Result<string>.Success();

        public Result<string> _Ping()
            => Result<string>.Success();

        public Result<string> _SendItem(ReceiptModel receipt)
            => Result<string>.Success();

        public Result<string> _SetModeSale()
            => Result<string>.Success();

        /// <summary>
        /// Resets and refills the sale field from the receipt and register settings, then always
        /// reports success.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            sale = new Sale();
            PelnovanMapper.Map(ref sale, receipt, cashRegister);
            return Result<string>.Success();
        }

    }
}
