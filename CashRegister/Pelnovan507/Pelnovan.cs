/*
 * Drives a fiscal device over HTTPS with JSON POSTs. Each public operation pairs with the device
 * through Init on first use, then wraps its request in a TransactionHandle and sends it through
 * Execute to a route on the base address that _checkSetting builds from the register's IP and
 * port. Receipts take two steps that share the sale and refundingSale fields: _StartDocument
 * builds the sale, then _EndReceipt either completes it or turns it into a partial return of an
 * earlier sale. Before printing, PrintReceipt may ask the device for a completed sale with the
 * same PosId and reuse it. A static counter, reset by pairing, numbers the requests, and
 * exceptions whose message contains the device IP become failed results.
 */
using CashRegister.Abstract;
using CashRegister.Pelnovan507.PelnovanExternalPay;
using Extensions;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;


namespace CashRegister.Pelnovan507
{
    /// <summary>
    /// Most ICashRegister members here only return Success. The working paths are pairing,
    /// receipts, refunds, external payments and the end-of-day, X and Z reports.
    /// </summary>
    public class Pelnovan : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Built by _StartDocument and read later by _sale, and by _refund for the items being
        /// returned, so _StartDocument must run before _EndReceipt.
        /// </summary>
        private Sale sale;
        /// <summary>
        /// Holds only the OrderNo of the sale to return. It is set by _StartDocument for expense
        /// receipts with an invoice number, and _refund sends it to look up the original sale.
        /// </summary>
        private Sale refundingSale;
        /// <summary>
        /// The static field is shared by every instance in the process. _Pair resets it to 1, and
        /// getTransactionHandle increments it atomically.
        /// </summary>
        public static int transactionSequence;

        public Pelnovan(CashRegisterModel cashRegister) : base(cashRegister)
        {
        }

        /// <summary>
        /// Set by a successful Init or _Pair. Each operation that talks to the device checks this
        /// flag first and calls Init while it is false.
        /// </summary>
        bool isInit = false;

        /// <summary>
        /// Returns Success at once once paired. Otherwise it sets the base address first, because
        /// Execute reads it, then pairs and chains KeyLock, which here only returns Success.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit) return Result<string>.Success();
            _checkSetting();
            try
            {
                var rs = _Pair().Execute(() => KeyLock());
                if (rs.Successful) this.isInit = true;
                return rs;
            }
            catch (Exception ex)
            {
                // Exceptions whose message, or one of up to three nested inner messages, contains
                // the device IP become a failed result. Any other exception is rethrown to the
                // caller.
                Result<string> _rs = NotIsConnectionError(ex);
                if (!_rs.Successful || _rs.IsFail) return Result<string>.Fail("_EndReceipt-\n" + _rs.Message);
                throw ex;
            }
        }

        /// <summary>
        /// False at start and after any exception. While false, the next PrintReceipt checks
        /// whether the device already completed the receipt before building a new sale.
        /// </summary>
        bool LastDocumnetIsSuccesFull = false;
        /// <summary>
        /// The PosId of the last receipt printed through the normal path. A lower PosId on a later
        /// receipt also triggers the completed-sale check.
        /// </summary>
        long _previousId = 0;

        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            try
            {
                if (!isInit)
                {
                    var rs = Init();
                    if (!rs.Successful) return Result<string>.Fail(rs.Message);
                }
                // Example: the previous call threw after the device had already finished the sale,
                // so the flag is false. This receipt's PosId is then looked up on the device, and
                // if it is found with the same total, its data fills the receipt and no second
                // sale is sent.
                if (!LastDocumnetIsSuccesFull || receipt.PosId < _previousId)
                {
                    var openDocumentResult = _GetOpenDocument(receipt);
                    if (openDocumentResult.Successful && !openDocumentResult.IsFail)
                    {
                        LastDocumnetIsSuccesFull = true;
                        return Result<string>.Success();
                    }

                }

                // _StartDocument fills the sale field, and _EndReceipt sends it as a sale or a
                // partial return. The two calls share the same receipt.
                var _rs = (_StartDocument(receipt).Execute(() => _EndReceipt(receipt)));
                if (_rs.Successful && !_rs.IsFail)
                {
                    LastDocumnetIsSuccesFull = true;
                    _previousId = receipt.PosId;
                }
                return _rs;
            }
            catch (Exception ex)
            {
                LastDocumnetIsSuccesFull = false;
                Result<string> _rs = NotIsConnectionError(ex);
                if (!_rs.Successful || _rs.IsFail) return Result<string>.Fail("_EndReceipt-\n" + _rs.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends a payment-only sale to /CurrentSale that refers to an earlier invoice through
        /// OldInvoiceNo and OldInvoiceDate, with void as the abandon option. It does not use the
        /// sale field or _StartDocument.
        /// </summary>
        public Result<string> PrintPay(ReceiptModel receipt)
        {
            try
            {
                if (!isInit)
                {
                    var rs = Init();
                    if (!rs.Successful) return Result<string>.Fail(rs.Message);
                }

                var sale = new PelnovanExternalPay.Sale
                {
                    AbandonOptions = new PelnovanExternalPay.AbandonOptions
                    {
                        IsVoid = true,
                        EnableRefundMediatorsOnVoidFailure = true
                    },

                    InvoiceData = new List<PelnovanExternalPay.InvoiceData>
                    {
                        new PelnovanExternalPay.InvoiceData
                        {
                            InvoiceNo=receipt.OldInvoiceNo,
                            InvoiceDate=receipt.OldInvoiceDate
                        }
                    }
                };
                var customerParty = new CustomerParty();
                // An 11-character tax number is sent as customer type 1 with first and family
                // names. Any other length is sent as type 2 with the company name.
                if (receipt.TaxNumber.Length == 11)
                {
                    customerParty.CustomerType = 1;
                    customerParty.FirstName = receipt.FirstName;
                    customerParty.FamilyName = receipt.LastName;
                }
                else
                {
                    customerParty.CustomerType = 2;
                    customerParty.CompanyName = receipt.CompanyName;
                }
                customerParty.TaxNumber = receipt.TaxNumber;
                customerParty.Phone = receipt.TelephoneNumber;
                customerParty.EMail = receipt.Email;
                customerParty.Address = receipt.CustomerAddress;
                customerParty.City = ".";
                customerParty.District = ".";
                // ExNotEmpty supplies "Türkiye" as the country when the receipt has none.
                customerParty.Country = receipt.CustomerCountry.ExNotEmpty("Türkiye");
                sale.CustomerParty = customerParty;
                sale.ReceiptInformation = new ReceiptInformation();
                sale.SaleReason = receipt.Description;
                // Uses a fixed default text as the sale reason when the receipt description is
                // empty.
                if (sale.SaleReason.ExEmpty())
                    sale.SaleReason = "Fatura tahsilatı";
                sale.PaymentInformations = new List<PaymentInformation>();
                sale.TotalAmount = 0m;
                var payments = new List<PaymentInformation>();
                // Every payment adds to TotalAmount, but only credit-card lines become
                // PaymentInformation entries. For example, 50 cash plus 100 by card gives
                // TotalAmount 150 with a single 100 entry.
                foreach (var item in receipt.Payments)
                {
                    sale.TotalAmount += item.Amount;
                    if (item.PaymentType.In(PaymentType.CreditCard, PaymentType.ExternalCreditCard))
                    {
                        if (cashRegister.HasBankApp)
                        {
                            // With a bank app, a BankId from 16 to 25 is sent as its own mediator
                            // and any other BankId as mediator 2. Without a bank app, mediator 9
                            // is used.
                            if (item.BankId.In(16, 17, 18, 19, 20, 21, 22, 23, 24, 25))
                            {
                                payments.Add(new PaymentInformation
                                {
                                    Mediator = item.BankId,
                                    Amount = item.Amount
                                });
                            }
                            else
                            {
                                payments.Add(new PaymentInformation
                                {
                                    Mediator = 2,
                                    Amount = item.Amount
                                });
                            }
                        }
                        else
                        {
                            payments.Add(new PaymentInformation
                            {
                                Mediator = 9,
                                Amount = item.Amount
                            });

                        }
                    }
                }
                sale.PaymentInformations = payments;
                var _rs = _externalPay(sale);
                PayResponse payResponse = null;
                // A null Data leaves payResponse null, which is reported below as a failed
                // payment.
                if (_rs.Data != null)
                    payResponse = JsonConvert.DeserializeObject<PayResponse>(_rs.Data);

                if (payResponse != null)
                {
                    _rs.Message = payResponse.Message;
                    _rs.IsFail = payResponse.HasError;
                    // The payment counts as taken only when the response lists at least one added
                    // payment and at least one financial document. Otherwise the device's message
                    // is replaced with the fixed failure text.
                    if ((payResponse.Data == null || payResponse.Data.AddedPayments == null || payResponse.Data.AddedPayments.Count == 0)
                        || (payResponse.Data.FinancialDocuments == null || payResponse.Data.FinancialDocuments.Count == 0))
                    {
                        _rs.Message = "Ödeme alınamadı";
                        _rs.IsFail = true;
                    }
                }
                else
                {
                    _rs.Message = "Ödeme alınamadı";
                    _rs.IsFail = true;
                }
                if (_rs.Successful && !_rs.IsFail)
                {
                    LastDocumnetIsSuccesFull = true;
                }
                return _rs;
            }
            catch (Exception ex)
            {
                LastDocumnetIsSuccesFull = false;
                Result<string> _rs = NotIsConnectionError(ex);
                if (!_rs.Successful || _rs.IsFail) return Result<string>.Fail("_EndReceipt-\n" + _rs.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Walks the exception and up to three levels of InnerException, checking only the inner
        /// messages, not the outer one. It returns Fail with the first message containing
        /// cashRegister.Ip, and Success when none matches, which the callers read as "rethrow".
        /// </summary>
        private Result<string> NotIsConnectionError(Exception ex)
        {
            if (ex.InnerException != null)
            {
                if (ex.InnerException.Message.Contains(cashRegister.Ip))
                {
                    return Result<string>.Fail(ex.InnerException.Message);
                }
                if (ex.InnerException.InnerException != null)
                {
                    if (ex.InnerException.InnerException.Message.Contains(cashRegister.Ip))
                    {
                        return Result<string>.Fail(ex.InnerException.InnerException.Message);
                    }
                    if (ex.InnerException.InnerException.InnerException != null)
                    {
                        if (ex.InnerException.InnerException.InnerException.Message.Contains(cashRegister.Ip))
                        {
                            return Result<string>.Fail(ex.InnerException.InnerException.InnerException.Message);
                        }
                    }
                }
            }
            return Result<string>.Success();
        }

        private void _checkSetting()
        {
            // Stores the address in a static setting, so every Execute call afterwards, from any
            // instance, posts to this device.
            RouteAddresses.FlutterBaseAddress = $"https://{cashRegister.Ip}:{cashRegister.Port}";
        }

        /// <summary>
        /// CancelReceipt, CashDrawerOpen and LoadSetting do nothing on this device and report
        /// Success.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {
            return Result<string>.Success();
        }

        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> CashDrawerOpen()
        {
            return Result<string>.Success();
        }

        public Result<string> LoadSetting(SettingModel setting)
        {
            return Result<string>.Success();
        }

        public Result<string> BankReport()
        {
            if (!isInit)
            {
                var rs = Init();
                if (!rs.Successful) return Result<string>.Fail(rs.Message);
            }

            // The end-of-day request asks for a printed summary receipt at the configured paper
            // width. It passes head and tail unmask lengths of 4 as device parameters.
            var jsonString = JsonConvert.SerializeObject(new
            {
                TransactionHandle = getTransactionHandle(1),
                PerformEOD = new
                {
                    Parameters = new
                    {
                        print = true,
                        receiptImage = true,
                        useSummary = true,
                        receiptWidth = cashRegister.MM80 ? "80mm" : "58mm",
                        headUnmaskLength = 4,
                        tailUnmaskLength = 4
                    }
                }
            });
            return Execute("/PerformEOD", jsonString);
        }

        public Result<string> XReport()
        {
            if (!isInit)
            {
                var rs = Init();
                if (!rs.Successful) return Result<string>.Fail(rs.Message);
            }

            // X and Z reports differ only in ReportType, and both post to /CreateReport.
            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), ReportType = Report.X });
            return Execute("/CreateReport", jsonString);
        }

        public Result<string> ZEndReportcopy()
        {
            return Result<string>.Success();
        }

        public Result<string> ZReport()
        {
            if (!isInit)
            {
                var rs = Init();
                if (!rs.Successful) return Result<string>.Fail(rs.Message);
            }

            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), ReportType = Report.Z });
            return Execute("/CreateReport", jsonString);
        }

        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            return Result<string>.Success();
        }

        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            return Result<string>.Success();
        }

        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Expense receipts with an invoice number are sent as a partial return of the earlier
        /// sale, and all others as a completed sale. Both answers are parsed as SaleResult.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            Result<string> _rs;
            if (receipt.ExpensAndHasInvoiceNo)
            {
                _rs = _refund();
            }
            else
            {
                _rs = _sale();
            }

            if (_rs.Successful && !_rs.IsFail)
            {
                var saleResult = JsonConvert.DeserializeObject<SaleResult>(_rs.Data);
                if (saleResult != null)
                {
                    // A transport-level success can still carry HasError from the device. A
                    // response with no financial document is also treated as failure, because no
                    // fiscal document was produced.
                    if (saleResult.HasError) return Result<string>.Fail("_EndReceipt-\n" + saleResult.Message?.ToString());
                    if (saleResult.Data.FinancialDocuments.Count == 0) return Result<string>.Fail("_EndReceipt-\nFinancialDocuments.Count == 0\nBelge olusmadı");
                    setSaleInfo(receipt, saleResult);
                    return Result<string>.Success();
                }
            }

            return Result<string>.Fail("_Pair-\n" + _rs.Message);
        }

        /// <summary>
        /// Works in two requests. /GetReturnableSale finds the original sale by
        /// refundingSale.OrderNo, then /PartialReturn sends a new sale linked to it by
        /// RelatedSaleId. If the lookup fails or cannot be parsed, that first result is returned.
        /// </summary>
        private Result<string> _refund()
        {
            Result<string> _rs;
            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), Sale = refundingSale }, new JsonSerializerSettings() { NullValueHandling = NullValueHandling.Ignore });
            _rs = Execute("/GetReturnableSale", jsonString);
            if (_rs.Successful && !_rs.IsFail)
            {
                var saleResult = JsonConvert.DeserializeObject<SaleResult>(_rs.Data);
                if (saleResult != null)
                {
                    if (saleResult.HasError || saleResult.Data == null) return Result<string>.Fail("_refund-\n" + saleResult.Message?.ToString());
                    var _newSale = new Sale();
                    _newSale.RelatedSaleId = saleResult.Data.Id;
                    _newSale.AddedSaleItems = new List<AddedSaleItem>();
                    // The Sale constructor fills defaults such as ReceiptInformation, which
                    // _StartDocument relies on. Setting these fields to null makes
                    // NullValueHandling.Ignore drop them from the return request.
                    _newSale.ReceiptInformation = null;
                    _newSale.IsVoid = null;
                    _newSale.SkipPaymentSummary = null;
                    _newSale.EnableRefundMediatorsOnVoidFailure = null;
                    _newSale.ShowCreditCardMenu = null;
                    _newSale.MainDocumentType = null;
                    _newSale.GrossPrice = null;
                    _newSale.TotalPrice = null;
                    foreach (var item in sale.AddedSaleItems)
                    {
                        AddedSaleItem addedSaleItem = new AddedSaleItem();
                        addedSaleItem.ItemQuantity = item.ItemQuantity;
                        addedSaleItem.UnitPriceAmount = item.UnitPriceAmount;
                        // Example: 2 items at 15.50 give a ReturnAmount of 31.00.
                        addedSaleItem.ReturnAmount = item.ItemQuantity * item.UnitPriceAmount;
                        addedSaleItem.RelatedSaleItemId = _getSaleItemId(saleResult, item);
                        addedSaleItem.Id = null;
                        addedSaleItem.IsGeneric = null;
                        addedSaleItem.GrossPriceAmount = null;
                        addedSaleItem.TotalPriceAmount = null;
                        _newSale.AddedSaleItems.Add(addedSaleItem);
                    }

                    var js = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), Sale = _newSale }, new JsonSerializerSettings() { NullValueHandling = NullValueHandling.Ignore });
                    _rs = Execute("/PartialReturn", js);
                    return _rs;
                }
            }
            return _rs;
        }

        /// <summary>
        /// Matches a returned item to a line of the original sale in four passes of decreasing
        /// strictness. The passes compare stock reference, name, quantity and total; then the first
        /// three; then the first two; then stock reference alone. The matched line's quantity drops
        /// by one and the line is removed at zero. For example, an original line with quantity 2
        /// matched by two identical return items at quantity 2 falls to 1 after the first, so the
        /// second item fails the quantity passes and matches by stock and name. The result is 0
        /// when nothing matches or the Id is null.
        /// </summary>
        private  long  _getSaleItemId(SaleResult saleResult, AddedSaleItem item)
        {
            var _item = saleResult.Data.AddedSaleItems.FirstOrDefault(x => x.StockReference == item.StockReference 
            && x.Name == item.Name  
            && x.ItemQuantity == item.ItemQuantity 
            && x.TotalPriceAmount == item.TotalPriceAmount);
            if (_item != null)
            {
                _item.ItemQuantity -= 1;
                if (_item.ItemQuantity <= 0)
                {
                    saleResult.Data.AddedSaleItems.Remove(_item);
                }
                return _item.Id.GetValueOrDefault();
            }

            _item = saleResult.Data.AddedSaleItems.FirstOrDefault(x => x.StockReference == item.StockReference 
            && x.Name == item.Name  
            && x.ItemQuantity == item.ItemQuantity );
            if (_item != null)
            {
                _item.ItemQuantity -= 1;
                if (_item.ItemQuantity <= 0)
                {
                    saleResult.Data.AddedSaleItems.Remove(_item);
                }
                return _item.Id.GetValueOrDefault();
                
            }
            _item = saleResult.Data.AddedSaleItems.FirstOrDefault(x => x.StockReference == item.StockReference 
            && x.Name == item.Name);
            if (_item != null)
            {
                _item.ItemQuantity -= 1;
                if (_item.ItemQuantity <= 0)
                {
                    saleResult.Data.AddedSaleItems.Remove(_item);
                }
                return _item.Id.GetValueOrDefault();
            }
            _item = saleResult.Data.AddedSaleItems.FirstOrDefault(x => x.StockReference == item.StockReference);
            if (_item != null)
            {
                _item.ItemQuantity -= 1;
                if (_item.ItemQuantity <= 0)
                {
                    saleResult.Data.AddedSaleItems.Remove(_item);
                }
                return _item.Id.GetValueOrDefault();
            }
            return 0L;
        }

        private Result<string> _sale()
        {
            // NullValueHandling.Ignore leaves unset Sale properties out of the JSON sent to
            // /CompleteSale.
            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), Sale = sale }, new JsonSerializerSettings() { NullValueHandling = NullValueHandling.Ignore });
            return Execute("/CompleteSale", jsonString);
        }

        private Result<string> _externalPay(PelnovanExternalPay.Sale sale)
        {
            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(1), Sale = sale }, new JsonSerializerSettings() { NullValueHandling = NullValueHandling.Ignore });
            return Execute("/CurrentSale", jsonString);
        }

        /// <summary>
        /// Copies the device's answer onto the receipt: the first financial document, SaleUid as
        /// DocumentID, and SaleNumber into Url. Payments are rebuilt by the mapper from the result,
        /// and SaleDate becomes the close date.
        /// </summary>
        private void setSaleInfo(ReceiptModel receipt, SaleResult saleResult)
        {
            receipt.FinancialDocument = saleResult.Data.FinancialDocuments[0];
            receipt.DocumentID = saleResult.Data.SaleUid;
            receipt.Url = saleResult.Data.SaleNumber;
            receipt.Payments = PelnovanMapper.GetPayment(receipt, saleResult);
            receipt.CloseDate = ConvertToDateTime(saleResult.Data.SaleDate);
        }

        public DateTime ConvertToDateTime(string dateStr)
        {
            try
            {
                // Keeps the first 10 characters and the 8 characters from index 11, joined by a
                // space. A value shaped like yyyy-MM-ddTHH:mm:ss.fff+03:00 loses its fractional
                // seconds and offset. Parsing uses the current culture, and any failure, including
                // null or a short string, returns DateTime.Now.
                string _str = dateStr.Substring(0, 10) + " " + dateStr.Substring(11, 8);
                return DateTime.Parse(_str);
            }
            catch (Exception)
            {
                return DateTime.Now;
            }

        }

        /// <summary>
        /// Creates and disposes a new handler and client on each call, and blocks on the async POST
        /// and read with .Result. A status other than 200 becomes Fail carrying the body. A 200
        /// becomes success with the body as Data, and callers check its HasError field. Exceptions
        /// from the request, such as an unreachable host, leave this method unhandled.
        /// </summary>
        private Result<string> Execute(string prefix, string data)
        {
            Result<string> _rs;
            using (var handler = new HttpClientHandler())
            {
                // The callback returns true for every certificate, so the connection to the device
                // proceeds whatever certificate it presents.
                handler.ServerCertificateCustomValidationCallback =
                    (httpRequestMessage, cert, cetChain, policyErrors) => true;
                using (HttpClient httpClient = new HttpClient(handler))
                {
                    // Relies on _checkSetting having set the base address, which Init does before
                    // pairing.
                    httpClient.BaseAddress = new Uri(RouteAddresses.FlutterBaseAddress);
                    StringContent contents = new StringContent(data, Encoding.UTF8, "application/json");
                    HttpResponseMessage response = httpClient.PostAsync(prefix, contents).Result;
                    string resData = response.Content.ReadAsStringAsync().Result;
                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        _rs = Result<string>.Fail("_EndReceipt-\n" + resData);
                    }
                    else
                        _rs = Result<string>.Instance(true, "", resData);
                }
            }
            return _rs;
        }

        /// <summary>
        /// Pairing is sent with getTransactionHandle(0), so its sequence is always 1. On success
        /// the shared counter restarts at 1 and the instance is marked initialised. A device-side
        /// HasError clears isInit.
        /// </summary>
        public Result<string> _Pair()
        {
            var jsonString = JsonConvert.SerializeObject(new { TransactionHandle = getTransactionHandle(0) });
            var _rs = Execute("/Pairing", jsonString);
            if (_rs.Successful && !_rs.IsFail)
            {
                var paringResult = JsonConvert.DeserializeObject<PairingResponse>(_rs.Data);
                if (!paringResult.HasError)
                {
                    transactionSequence = 1;
                    this.isInit = true;
                    return Result<string>.Success();
                }
                else
                {
                    this.isInit = false;
                    return Result<string>.Fail("_Pair-\n" + paringResult.Message);
                }
            }
            else
                return Result<string>.Fail("_Pair-\n" + _rs.Message);

        }

        /// <summary>
        /// The shared counter is incremented atomically, then the increment is added to the
        /// handle's copy only. Example: after pairing the counter is 1, and getTransactionHandle(1)
        /// raises it to 2 and sends 3, and the next call sends 4. With increment 0 the counter
        /// still advances, but the handle is sent with sequence 1.
        /// </summary>
        public TransactionHandle getTransactionHandle(int increment)
        {
            var transactionHandle = new TransactionHandle
            {
                SerialNumber = cashRegister.SerialNumber,
                TransactionDate = DateTime.Now,
                TransactionSequence = Interlocked.Increment(ref transactionSequence),
            };
            if (increment > 0)
            {
                transactionHandle.TransactionSequence += increment;
            }
            else
            {
                transactionHandle.TransactionSequence = 1;
            }
            return transactionHandle;
        }

        public Result<string> _GetOpenDocument()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Looks up a sale by OrderNo equal to the receipt's PosId, first at /CompletedSale. If the
        /// device answers with HasError, it calls itself once with getSaleResult true to ask
        /// /GetSaleResult. The second call returns its own error rather than recursing again.
        /// </summary>
        private Result<string> _GetOpenDocument(ReceiptModel receipt, bool getSaleResult = false)
        {
            var jsonString = JsonConvert.SerializeObject(
                new { TransactionHandle = getTransactionHandle(1), Sale = new { OrderNo = (receipt.PosId).ToString() } }
                , new JsonSerializerSettings() { NullValueHandling = NullValueHandling.Ignore });
            Result<string> _rs;

            if (!getSaleResult)
            {
                _rs = Execute("/CompletedSale", jsonString);
            }
            else
            {
                _rs = Execute("/GetSaleResult", jsonString);
            }
            if (_rs.Successful && !_rs.IsFail)
            {
                var saleResult = JsonConvert.DeserializeObject<SaleResult>(_rs.Data);
                if (saleResult != null)
                {

                    if (saleResult.HasError)
                    {
                        if (!getSaleResult)
                            return _GetOpenDocument(receipt, true);
                        return Result<string>.Fail("_GetOpenDocument-\n" + saleResult.Message?.ToString());
                    }
                    if (saleResult.Data.FinancialDocuments.Count == 0) return Result<string>.Fail("_GetOpenDocument-\nFinancialDocuments.Count == 0\nBelge olusmadı");
                    // A found sale whose TotalPrice differs from receipt.Total is not reused.
                    // PosId is raised by one before failing, so PrintReceipt goes on to build a
                    // new sale with the changed PosId and later records it as _previousId.
                    if ((decimal)saleResult.Data.TotalPrice.Value != receipt.Total)
                    {
                        receipt.PosId += 1;
                        return Result<string>.Fail("_GetOpenDocument-\nBelge tutarlari uyusmuyor");
                    }
                    setSaleInfo(receipt, saleResult);
                    return Result<string>.Success();
                }

            }

            return Result<string>.Fail("_GetOpenDocument-\n" + _rs.Message);
        }

        public Result<string> _HasOpenedDocumentClose()
        {
            return Result<string>.Success();
        }

        public Result<string> KeyLock()
        {
            return Result<string>.Success();
        }

        public Result<string> KeyUnlock()
        {
            return Result<string>.Success();
        }

        public Result<string> _Login()
        {
            return Result<string>.Success();
        }

        public Result<string> _Payment(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> _Ping()
        {
            return Result<string>.Success();
        }

        public Result<string> _SendItem(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> _SetModeSale()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Starts every receipt with a fresh sale, replacing the previous one. Receipt width comes
        /// from the MM80 setting before PelnovanMapper.Map fills the sale from the receipt and
        /// register.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            sale = new Sale();
            if (cashRegister.MM80)
            {
                sale.ReceiptInformation.ReceiptWidth = "80mm";
            }
            else
            {
                sale.ReceiptInformation.ReceiptWidth = "58mm";
            }

            // Only refunds set refundingSale, with the old order id as the key that _refund uses
            // to fetch the original sale. For other receipts the earlier value stays in place.
            if (receipt.ExpensAndHasInvoiceNo)
            {
                refundingSale = new Sale();
                refundingSale.OrderNo = receipt.OldOrderId;
            }

            PelnovanMapper.Map(ref sale, receipt, cashRegister);
            return Result<string>.Success();
        }

        public Result<string> GetInfo()
        {
            return Result<string>.Success();
        }
    /// <summary>
    /// Cash in, cash out and cash edit always fail with the shared not-supported message, without
    /// contacting the device.
    /// </summary>
    public Result<string> CashIn(ReceiptModel receipt)
        {
            return Result<string>.Fail(Constants.CashInOutNotSupported);
        }

        public Result<string> CashOut(ReceiptModel receipt)
        {
            return Result<string>.Fail(Constants.CashInOutNotSupported);
        }

        public Result<string> CashEdit(ReceiptModel receipt)
        {
            return Result<string>.Fail(Constants.CashInOutNotSupported);
        }
    }
}
