/*
 * Drives a fiscal cash register service and a bank card terminal, both reached by JSON POSTs over
 * two HttpClients, and reports each outcome as a Result<string>. Fiscal calls all go to the fiscal
 * base address and select their operation through OperationId. They carry an access token that
 * _Login obtains and that ZReport and ZReportDateBetween clear. A receipt flows from PrintReceipt
 * through Init (login), _Ping (shift check or opening) and _SendItem, which charges or refunds the
 * card on the terminal first and then creates the fiscal document, voiding the card operation if
 * the document fails. The fields hasOpeningShift and hasPreviousDocumentFailed carry state between
 * calls: the first lets _Ping skip repeated shift checks, the second makes the next receipt look
 * for a document the service already recorded.
 */
using Extensions;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json;
using CashRegister.Abstract;
using System.Threading.Tasks;
using System.Threading;
using Utility;
using System.Xml.Linq;
using CashRegister.AzerNBA.Sale;
using CashRegister.AzerNBA;

namespace CashRegister.AzerNBA
{
    /// <summary>
    /// Keeps one fiscal session per instance; the token and both flags are plain fields shared by
    /// every method, with no locking around them.
    /// </summary>
    class AzerNba : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Client for the fiscal service; every fiscal request posts to its base address with an
        /// empty relative path.
        /// </summary>
        private readonly HttpClient _httpClientFiscal;
        /// <summary>
        /// Client for the bank terminal; bank requests authenticate only through the apikey default
        /// header set in the constructor, never with the fiscal token.
        /// </summary>
        private readonly HttpClient _httpClientBank;
        /// <summary>
        /// Token returned by the toLogin operation and copied into most fiscal requests; while it
        /// is null or empty, Init and the report methods log in again before sending.
        /// </summary>
        private string _fiscalAccessToken;
        /// <summary>
        /// True once _Ping has seen an open shift that is not overdue, after which _Ping sends no
        /// request. PrintReceipt resets it on error 503, and ZReport and ZReportDateBetween reset
        /// it after success.
        /// </summary>
        private bool hasOpeningShift;
        /// <summary>
        /// Starts true so the first receipt after construction checks the service's last document
        /// before sending anything; it becomes true again after any failed or thrown receipt.
        /// </summary>
        private bool hasPreviousDocumentFailed = true;
        /// <summary>
        /// How many 503 or 404 retries PrintReceipt is inside for the receipt in hand; at most two
        /// are made, so a service that keeps answering so ends the receipt with that failure.
        /// </summary>
        private int receiptRetries;

        public AzerNba(CashRegisterModel cashRegister) : base(cashRegister)
        {
            // Both base addresses come from the model, and new Uri throws on a null or malformed
            // value, so a bad Ip or BankIp stops construction.
            _httpClientFiscal = new HttpClient
            {
                BaseAddress = new Uri(cashRegister.Ip)
            };
            _httpClientFiscal.DefaultRequestHeaders.Add("Accept", "application/json");

            _httpClientBank = new HttpClient
            {
                BaseAddress = new Uri(cashRegister.BankIp)
            };
            _httpClientBank.DefaultRequestHeaders.Add("Accept", "application/json");
            // The bank API key is taken from the login model's SupervisorPassword and sent on
            // every bank call.
            _httpClientBank.DefaultRequestHeaders.Add("apikey", cashRegister.LoginModel.SupervisorPassword);

            hasOpeningShift = false;
        }
        #region Init
        /// <summary>
        /// Logs in only while no token is held. The loop body returns on its first pass, so one
        /// call makes at most one _Login attempt and returns that result; with a token present it
        /// returns success without any request.
        /// </summary>
        public Result<string> Init()
        {
            var i = 0;
            while (_fiscalAccessToken.ExEmpty() && i <= 5)
            {
                i++;
                return _Login();
            }
            return Result<string>.Success();
        }
        #endregion

        #region Kaarzzlar
        /// <summary>
        /// Before sending, it checks whether an earlier failed attempt was in fact recorded by the
        /// service. If the last document is a sale with the same total and its DocumentId is not
        /// yet stored locally, the receipt takes that document's numbers and returns success
        /// instead of creating a second document.
        /// </summary>
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            try
            {
                // Login and shift check run first; _SendItem is chained onto their combined result
                // further down.
                var result = Init().Execute(_Ping);
                if (hasPreviousDocumentFailed)
                {
                    var getLastDocument = _GetLastDocument();
                    if (getLastDocument.IsSuccess && !getLastDocument.Data.ExEmpty() && getLastDocument.Data.Data.DocType == "sale" && getLastDocument.Data.Data.Doc.Sum == receipt.Total)
                    {
                        // Apostrophes in the document ID are doubled so the value stays inside the
                        // quoted SQL literal. A row in POS_GECICI with this REFNUMBER_TEXT means
                        // the last document already belongs to a saved receipt, so it is not
                        // adopted.
                        var hasData = receipt.HasDb($"select ID from POS_GECICI WHERE REFNUMBER_TEXT = '{getLastDocument.Data.Data.DocumentId?.Replace("'", "''")}'");
                        if (!hasData)
                        {
                            receipt.DocumentID = getLastDocument.Data.Data.DocumentId;
                            receipt.ReceiptNumber = getLastDocument.Data.Data.Doc.DocNumber;
                            // PositionInShift fills ZNumber, the same slot that
                            // ShiftDocumentNumber fills in _SendItem; SortDocumentID is set to an
                            // empty string in this recovered case.
                            receipt.ZNumber = getLastDocument.Data.Data.Doc.PositionInShift;
                            receipt.SortDocumentID = "";
                            hasPreviousDocumentFailed = false;
                            return Result<string>.Success();
                        }
                    }
                }

                result = result.Execute(_SendItem, receipt);
                // Code 503 forces a fresh shift check and retries the whole receipt through a
                // recursive call; 404 instead drops the token so the retry logs in again. Each
                // retry repeats the last-document check and the card step in _SendItem; after two
                // retries the code is returned as the receipt's failure.
                if (result.ErrorNumber == 503)
                {
                    hasOpeningShift = false;
                    if (receiptRetries < 2)
                        try { receiptRetries++; return PrintReceipt(receipt); } finally { receiptRetries--; }
                }
                if (result.ErrorNumber == 404)
                {
                    _fiscalAccessToken = null;
                    if (receiptRetries < 2)
                        try { receiptRetries++; return PrintReceipt(receipt); } finally { receiptRetries--; }
                }
                // The flag mirrors this attempt, so only a receipt that follows a failure runs the
                // last-document recovery.
                if (result.IsSuccess)
                    hasPreviousDocumentFailed = false;
                else
                    hasPreviousDocumentFailed = true;
                return result;
            }
            catch (Exception ex)
            {
                // The flag is set before rethrowing so the next receipt looks for a document
                // recorded before the exception; the caught exception is kept as the inner
                // exception.
                hasPreviousDocumentFailed = true;
                throw new Exception(ex.Message, ex);
            }
        }
        #endregion




        /// <summary>
        /// Asks getShiftStatus only while hasOpeningShift is false. A closed shift is opened
        /// through _SetModeSale, whose result is returned without setting the flag, so the next
        /// call asks again and then finds the shift open. An open shift whose open time
        /// IsOverdueShift(24) reports as overdue returns FailZReport and leaves the flag false; any
        /// other open shift sets the flag.
        /// </summary>
        public Result<string> _Ping()
        {
            if (!hasOpeningShift)
            {
                var fiscalRequest = new FiscalRequest
                {
                    OperationId = "getShiftStatus",
                    Parameters = new
                    {
                        access_token = _fiscalAccessToken
                    }
                };

                var fiscalResponse = SendFiscalRequest<ShiftStatusData>("", fiscalRequest);
                // A nonzero service code is passed through as the result code, with the service
                // message or a fallback text after a _Ping_ prefix.
                if (fiscalResponse.Code == 0)
                {
                    if (fiscalResponse.Data?.ShiftOpen == false)
                        return _SetModeSale();
                    else if (fiscalResponse.Data.ShiftOpenTime.HasValue && fiscalResponse.Data.ShiftOpenTime.IsOverdueShift(24))
                    {
                        hasOpeningShift = false;
                        return Result<string>.FailZReport();
                    }
                    else
                        hasOpeningShift = true;
                }
                else
                    return Result<string>.Fail("_Ping_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), errorNumber: fiscalResponse.Code);
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// Sends openShift with the current token; success carries no data, and failure keeps the
        /// service code so PrintReceipt's 503 and 404 handling can react to it.
        /// </summary>
        public Result<string> _SetModeSale()
        {

            var fiscalRequest = new FiscalRequest
            {
                OperationId = "openShift",
                Parameters = new
                {
                    access_token = _fiscalAccessToken
                }
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            if (fiscalResponse.Code == 0)
            {
                return Result<string>.Success();
            }
            else
                return Result<string>.Fail("_SetModeSale_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), errorNumber: fiscalResponse.Code);
        }


        /// <summary>
        /// The card is charged or refunded before the fiscal document is created, so the document
        /// can carry the bank RRN and a fiscal failure can void that card operation. A receipt
        /// counts as a refund when ExpensAndHasOldRefNumberText is true.
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            var isRefund = receipt.ExpensAndHasOldRefNumberText;
            // Credit card and credit payment totals are added; only a sum above zero involves the
            // terminal, so a cash-only receipt skips it and rrn stays null.
            var hasBank = receipt.CreditCardPayItemsTotal() + receipt.CreditPayItemsTotal();
            string rrn = null;
            if (hasBank > 0)
            {
                var bankResult = _PayBank(hasBank, receipt, receipt.GetInstallmentIndex(), isRefund);
                // Error 76 from the terminal stops the receipt at once and goes back to
                // PrintReceipt unchanged.
                if (bankResult.ErrorNumber == 76)
                {
                    return bankResult;
                }
                if (bankResult.IsSuccess)
                {
                    // An approved payment continues only when it carries an RRN; otherwise
                    // bankResult itself is returned.
                    if (!bankResult.Data.ExEmpty())
                    {
                        var val = new List<string>{bankResult.Data};
                        rrn = val.FirstOrDefault();
                    }
                    else
                    {
                        return bankResult;
                    }
                }
            }
            // The mapped document data receives the RRN after TrimControlCharN; for a cash-only
            // receipt that is the null rrn.
            var data = Mapper.Map(receipt, rrn.TrimControlCharN());

            var parameters = new Sale.Parameters
            {
                Data = data,
                AccessToken = _fiscalAccessToken,
                DocType = "sale"
            };

            // A refund is sent as money_back, linked to the original document through
            // OldRefNumberText, with MoneyBackType 0.
            if (isRefund)
            {
                parameters.DocType = "money_back";
                data.ParentDocument = receipt.OldRefNumberText;
                data.MoneyBackType = 0;
            }

            var fiscalRequest = new FiscalRequest
            {
                OperationId = "createDocument",
                Parameters = parameters
            };

            var fiscalResponse = SendFiscalRequest<EndReceipt>("", fiscalRequest);
            // The whole service reply is stored on the receipt as JSON whether or not it
            // succeeded.
            receipt.Response = JsonConvert.SerializeObject(fiscalResponse);
            if (fiscalResponse.Code == 0)
            {
                // The service's document ID, document number, number within the shift and sort
                // number are copied onto the receipt; PrintReceipt's recovery later looks up this
                // DocumentId in POS_GECICI.
                receipt.DocumentID = fiscalResponse.Data.DocumentId;
                receipt.ReceiptNumber = fiscalResponse.Data.DocumentNumber;
                receipt.ZNumber = fiscalResponse.Data.ShiftDocumentNumber;
                receipt.SortDocumentID = fiscalResponse.Data.SortDocumentNumber;
                return Result<string>.Success();
            }
            else
            {
                var message = fiscalResponse.Code + " : " + fiscalResponse.Message;
                // When the card was charged, the HoldUp callback, when set, shows the service code
                // and message with a prompt for the card; the void then goes out with isExpense
                // true and the sale's rrn, and its result does not change the returned failure. A
                // cash-only receipt has no card operation to void.
                if (hasBank > 0)
                {
                    receipt.HoldUp?.Invoke("Qəbz tamamlanmadı. Bankın ləğv əməliyyatı üçün kartı daxil edərək bu ekranı bağlayın. <br>" + message, false);
                    _PayBank(hasBank, receipt, receipt.GetInstallmentIndex(), true, rrn);
                }
                return Result<string>.Fail("_SendItem_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), errorNumber: fiscalResponse.Code);
            }
        }
        /// <summary>
        /// Chooses the terminal operation: a sale by default; for an expense with a given rrn, a
        /// void of that RRN; for an expense without one, the RRN and Z number of receipt.OldOrderId
        /// are read through DblString, and a Z number of "0" gives void while any other gives
        /// refund. The approved RRN is returned as Data.
        /// </summary>
        public Result<string> _PayBank(decimal bankTotal, ReceiptModel receipt, int InstallmentIndex = -1, bool isExpense = false, string rrn = null)
        {
            string rrnString = null;
            string bankType = "sale";
            if (isExpense)
            {
                if (rrn == null)
                {
                    rrnString = receipt.DblString("EXEC RRN " + receipt.OldOrderId);
                    var oldZnum = receipt.DblString("EXEC ZNUM " + receipt.OldOrderId);
                    if (oldZnum == "0")
                    {
                        bankType = "void";
                    }
                    else
                    {
                        bankType = "refund";
                    }
                }
                else
                {
                    rrnString = rrn;
                    bankType = "void";
                }
            }

            // Amount is sent in hundredths as a string, and the int cast truncates, so 12.50
            // becomes 1250 and 12.345 becomes 1234; RRN stays null for a plain sale.
            var bankTransaction = new BankTransactionRequest
            {
                Type = bankType,
                Amount = ((int)(bankTotal * 100)).ExToString(),
                RRN = rrnString
            };

            // The start reply supplies the TransactionId used by every status poll; if it already
            // reports approved or not approved, no poll is made.
            var bankResult = SendBankStartRequest("/transaction/start", bankTransaction);
            var timeout = TimeSpan.FromMinutes(3);
            var startTime = DateTime.UtcNow;

            var status = new StatusRequest
            {
                InstallmentIndex = InstallmentIndex,
                TransactionId = bankResult.TransactionId

            };

            // Polls every three seconds. A failing status request is ignored and the loop keeps
            // the previous reply, and after three minutes without a final status a
            // TimeoutException reaches the caller.
            while (bankResult.Status != "approved" && bankResult.Status != "not approved")
            {
                if (DateTime.UtcNow - startTime > timeout)
                    throw new TimeoutException("Transaction approval timeout after 3 minutes");

                Thread.Sleep(3000);
                try
                {
                    bankResult = SendBankStatusRequest(status);
                }
                catch (Exception)
                {

                }
            }


            // Only an approved reply is stored on receipt.ResponseBank, and its RRN becomes the
            // result data. A refusal with response code "076" after trimming becomes error number
            // 76 with the raw reply as message; other refusals use ResponseCodeText, or the raw
            // JSON when that is null.
            if (bankResult.Status == "approved")
            {
                receipt.ResponseBank = JsonConvert.SerializeObject(bankResult);
                return Result<string>.Instance(true, "", bankResult.RRN);
            }
            else
                if (bankResult.ResponseCode?.Trim() == "076")
                return Result<string>.Fail(bankResult.Data, 76);
            else
                return Result<string>.Fail(bankResult.ResponseCodeText ?? bankResult.Data);
        }

        /// <summary>
        /// These interface members need no device step here and return success without sending
        /// anything.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> _CloseDocument(ReceiptModel receipt = null)
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Sends toLogin version 1 with the fixed user name "user", the model's password and the
        /// register serial number; the token is read dynamically from Data.access_token and is null
        /// when Data is null.
        /// </summary>
        public Result<string> _Login()
        {
            var fiscalRequest = new FiscalRequest
            {
                OperationId = "toLogin",
                Version = 1,
                Parameters = new Login.Parameters("user", cashRegister.LoginModel.Password, cashRegister.SerialNumber)
            };

            var fiscalResponse = SendFiscalRequest<dynamic>("", fiscalRequest);
            if (fiscalResponse.Code == 0)
            {
                _fiscalAccessToken = fiscalResponse.Data?.access_token;
                return Result<string>.Success();
            }
            else
                return Result<string>.Fail("_Login_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), errorNumber: fiscalResponse.Code);
        }

        /// <summary>
        /// Starts terminal settlement. Only an "initiated" reply is polled, every three seconds for
        /// up to five minutes, and "not approved" returns its ResponseCodeText at once. A first
        /// reply with any other status goes straight to the final check. An approved result carries
        /// the raw JSON reply as data, and unlike _PayBank, a failing status request ends the
        /// method with an exception.
        /// </summary>
        public Result<string> BankReport()
        {
            // A login runs when no token is held, though the settlement request itself sends only
            // the bank API key.
            if (_fiscalAccessToken.ExEmpty())
            {
                _Login();
            }

            var bankResult = SendBankStartRequest("/settlement/start", new { });
            if (bankResult.Status == "initiated")
            {
                var timeout = TimeSpan.FromMinutes(5);
                var startTime = DateTime.UtcNow;

                var status = new StatusRequest
                {
                    InstallmentIndex = 0,
                    TransactionId = bankResult.TransactionId

                };

                while (bankResult.Status != "approved")
                {
                    if (bankResult.Status == "not approved")
                    {
                        return Result<string>.Fail(bankResult.ResponseCodeText);
                    }

                    if (DateTime.UtcNow - startTime > timeout)
                        throw new TimeoutException("Transaction approval timeout after 5 minutes");

                    Thread.Sleep(3000);
                    bankResult = SendBankStatusRequest(status);
                }
            }


            if (bankResult.Status == "approved")
            {
                return Result<string>.Instance(true, "", bankResult.Data);
            }
            else
                return Result<string>.Fail(bankResult.ResponseCodeText);
        }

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

        public Result<string> KeyLock()
        {
            return Result<string>.Success();
        }

        public Result<string> KeyUnlock()
        {
            return Result<string>.Success();
        }

        public Result<string> LoadSetting(SettingModel setting)
        {
            return Result<string>.Success();
        }

        public Result<string> PrintPay(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Requests getXReport and returns the service's Data serialized back to JSON; unlike
        /// ZReport it leaves the shift flag and token as they are.
        /// </summary>
        public Result<string> XReport()
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                _Login();
            }

            var fiscalRequest = new FiscalRequest
            {
                OperationId = "getXReport",
                Parameters = new
                {
                    access_token = _fiscalAccessToken
                }
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            if (fiscalResponse?.Code == 0)
            {
                return Result<string>.Success(JsonConvert.SerializeObject(fiscalResponse.Data));
            }
            else
                return Result<string>.Fail("XReport_" + (fiscalResponse?.Message ?? "X Raporu alınamadı"), errorNumber: fiscalResponse.Code);
        }

        public Result<string> ZEndReportcopy()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Sends closeShift; on success both the shift flag and the token are cleared, so the next
        /// receipt logs in again and _Ping queries the shift and opens a new one.
        /// </summary>
        public Result<string> ZReport()
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                _Login();
            }
            var fiscalRequest = new FiscalRequest
            {
                OperationId = "closeShift",
                Parameters = new
                {
                    access_token = _fiscalAccessToken
                }
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            if (fiscalResponse.Code == 0)
            {
                hasOpeningShift = false;
                _fiscalAccessToken = null;
                return Result<string>.Success(JsonConvert.SerializeObject(fiscalResponse.Data));
            }
            else
                return Result<string>.Fail("ZReport_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), errorNumber: fiscalResponse.Code);
        }

        /// <summary>
        /// Requests getPeriodicZReport for a range and returns the formatted bounds together with
        /// the service data, so the caller sees the exact range that was sent.
        /// </summary>
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                _Login();
            }
            // Both bounds are moved back four hours and formatted without a zone suffix, so a
            // start of 10:00 is sent as 06:00 on the same day.
            var startDateFormated = startDate.AddHours(-4).ToString("yyyy-MM-dd'T'HH:mm:ss");
            var endDateFormated = endDate.AddHours(-4).ToString("yyyy-MM-dd'T'HH:mm:ss");

            var fiscalRequest = new GetPeriodicZReportRequest
            {
                operationId = "getPeriodicZReport",
                version = 1,
                parameters = new Parameters
                {
                    access_token = _fiscalAccessToken,
                    from = startDateFormated,
                    to = endDateFormated
                }
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            if (fiscalResponse.Code == 0)
            {
                // Success here also clears the shift flag and token, as in ZReport, so the next
                // fiscal call logs in and checks the shift again.
                hasOpeningShift = false;
                _fiscalAccessToken = null;
                var responseData = new
                {
                    startDate = startDateFormated,
                    endDate = endDateFormated,
                    reportData = fiscalResponse.Data
                };

                return Result<string>.Success(JsonConvert.SerializeObject(responseData));
            }
            else
                return Result<string>.Fail("ZReport_" + (fiscalResponse.Message ?? "Bilinmeyen hata"), fiscalResponse.Code);
        }

        /// <summary>
        /// Sends a NerazetLenti request built with the token and returns that request and the
        /// service Data together as JSON, with success set by the service code. Login and shift
        /// check run first only when no token is held, and their outcome does not stop the request.
        /// </summary>
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {

            if (_fiscalAccessToken.ExEmpty())
            {
                var result = Init().Execute(_Ping);
            }

            var fiscalRequest = new NerazetLenti(_fiscalAccessToken);

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            var respData = new
            {
                request = fiscalRequest,
                response = fiscalResponse.Data
            };
            return Result<string>.Instance(fiscalResponse.Code == 0, fiscalResponse.Message ?? "", JsonConvert.SerializeObject(respData));
        }

        /// <summary>
        /// Asks getLastDocument without a token and returns only its DocumentId; a nonzero code or
        /// missing data still gives success with no data.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            var fiscalRequest = new FiscalRequest
            {
                OperationId = "getLastDocument",
                Version = 1,
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            // The untyped reply is serialized and read back as SaleDocumentResponse to reach its
            // typed fields.
            var lastDocument = JsonConvert.DeserializeObject<SaleDocumentResponse>(JsonConvert.SerializeObject(fiscalResponse));
            if (fiscalResponse.Code == 0)
            {
                if (lastDocument.Data != null)
                {
                    return Result<string>.Success(lastDocument.Data.DocumentId);
                }
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// Same request as _GetOpenDocument but returns the whole typed reply; a failure or empty
        /// Data gives success with no data, which PrintReceipt treats as nothing to recover.
        /// </summary>
        public Result<SaleDocumentResponse> _GetLastDocument()
        {
            var fiscalRequest = new FiscalRequest
            {
                OperationId = "getLastDocument",
                Version = 1,
            };

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            var lastDocument = JsonConvert.DeserializeObject<SaleDocumentResponse>(JsonConvert.SerializeObject(fiscalResponse));
            if (fiscalResponse.Code == 0)
            {
                if (lastDocument.Data != null)
                {
                    return Result<SaleDocumentResponse>.Success(lastDocument);
                }
            }
            return Result<SaleDocumentResponse>.Success();
        }

        public Result<string> _Pair()
        {
            return Result<string>.Success();
        }

        public Result<string> _Payment(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        #region Helpers
        /// <summary>
        /// Posts the JSON of request, with null properties omitted, to the fiscal base address plus
        /// endpoint and waits synchronously up to 120 seconds. The HTTP status is not inspected:
        /// any non-empty body is deserialized into FiscalResponse&lt;T&gt;, and an empty body
        /// throws.
        /// </summary>
        private FiscalResponse<T> SendFiscalRequest<T>(string endpoint, object request)
        {
            string jsonRequest = JsonConvert.SerializeObject(request, new JsonSerializerSettings
            {
                NullValueHandling = NullValueHandling.Ignore
            });
            using (var content = new StringContent(jsonRequest, Encoding.UTF8, "application/json"))
            using (var cts = new CancellationTokenSource(TimeSpan.FromSeconds(120)))
            using (HttpResponseMessage response = _httpClientFiscal.PostAsync(endpoint, content, cts.Token).GetAwaiter().GetResult())
            {
                var jsonResponse = response.Content.ReadAsStringAsync().GetAwaiter().GetResult();
                if (string.IsNullOrEmpty(jsonResponse))
                {
                    throw new Exception("API yanıt döndürmedi (boş yanıt)");
                }
                return JsonConvert.DeserializeObject<FiscalResponse<T>>(jsonResponse);
            }
        }



        /// <summary>
        /// Returns true for HttpRequestException or TaskCanceledException, searching
        /// AggregateException inner exceptions and the InnerException chain recursively, so a
        /// wrapped timeout still counts.
        /// </summary>
        private static bool IsConnectionError(Exception ex)
        {
            return ex is HttpRequestException ||
                  ex is TaskCanceledException ||
                  (ex is AggregateException agg && agg.InnerExceptions.Any(e => IsConnectionError(e))) ||
                  ex?.InnerException != null && IsConnectionError(ex.InnerException);
        }

        /// <summary>
        /// Posts request to endpoint on the bank client and returns the parsed reply with the raw
        /// JSON body placed in Data, which callers use as a fallback message and as the settlement
        /// result. An AggregateException is unwrapped to its inner exception before rethrowing.
        /// </summary>
        private BankTransactionResponse SendBankStartRequest<T>(string endpoint, T request)
        {
            try
            {
                string jsonRequest = JsonConvert.SerializeObject(request, new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore
                });

                using (var content = new StringContent(jsonRequest, Encoding.UTF8, "application/json"))
                using (var response = Task.Run(async () => await _httpClientBank.PostAsync(endpoint, content)).GetAwaiter().GetResult())
                {
                    var jsonResponse = response.Content.ReadAsStringAsync().GetAwaiter().GetResult();
                    if (string.IsNullOrEmpty(jsonResponse))
                    {
                        throw new Exception("API yanıt döndürmedi (boş yanıt)");
                    }

                    var result = JsonConvert.DeserializeObject<BankTransactionResponse>(jsonResponse);
                    result.Data = jsonResponse;
                    return result;

                }
            }
            catch (AggregateException ex)
            {
                throw ex.InnerException ?? ex;
            }
        }

        /// <summary>
        /// Works like SendBankStartRequest but always posts to /transaction/status with the
        /// InstallmentIndex and TransactionId from the StatusRequest.
        /// </summary>
        private BankTransactionResponse SendBankStatusRequest(StatusRequest request)
        {
            try
            {
                string jsonRequest = JsonConvert.SerializeObject(request, new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore
                });

                using (var content = new StringContent(jsonRequest, Encoding.UTF8, "application/json"))
                using (var response = Task.Run(async () => await _httpClientBank.PostAsync("/transaction/status", content)).GetAwaiter().GetResult())
                {
                    var jsonResponse = response.Content.ReadAsStringAsync().GetAwaiter().GetResult();
                    if (string.IsNullOrEmpty(jsonResponse))
                    {
                        throw new Exception("API yanıt döndürmedi (boş yanıt)");
                    }

                    var result = JsonConvert.DeserializeObject<BankTransactionResponse>(jsonResponse);
                    result.Data = jsonResponse;
                    return result;
                }
            }
            catch (AggregateException ex)
            {
                throw ex.InnerException ?? ex;
            }
        }
        #endregion

        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> _HasOpenedDocumentClose()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Sends getInfo without a token; the dynamic Data is returned through ToString, giving
        /// null when Data is absent.
        /// </summary>
        public Result<string> GetInfo()
        {
            var fiscalRequest = new FiscalRequest
            {
                OperationId = "getInfo",
                Version = 1
            };
            var fiscalResponse = SendFiscalRequest<dynamic>("", fiscalRequest);
            return Result<string>.Instance(success: fiscalResponse.Code == 0, message: fiscalResponse.Message ?? "", data: fiscalResponse.Data?.ToString());
        }

        /// <summary>
        /// Sends a CashIn request for the receipt's cashier and Total, then returns the request and
        /// the service Data together as JSON, with success set by the service code.
        /// </summary>
        public Result<string> CashIn(ReceiptModel receipt)
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                var result = Init().Execute(_Ping);
            }
            var fiscalRequest = new CashIn(_fiscalAccessToken, receipt.cashier, receipt.Total);

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            var respData = new
            {
                request = fiscalRequest,
                response = fiscalResponse.Data
            };
            return Result<string>.Instance(fiscalResponse.Code == 0, fiscalResponse.Message ?? "", JsonConvert.SerializeObject(respData));
        }

        /// <summary>
        /// Same flow as CashIn, with a CashOut request for the receipt's cashier and Total.
        /// </summary>
        public Result<string> CashOut(ReceiptModel receipt)
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                var result = Init().Execute(_Ping);
            }
            var fiscalRequest = new CashOut(_fiscalAccessToken, receipt.cashier, receipt.Total);

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            var respData = new
            {
                request = fiscalRequest,
                response = fiscalResponse.Data
            };
            return Result<string>.Instance(fiscalResponse.Code == 0, fiscalResponse.Message ?? "", JsonConvert.SerializeObject(respData));
        }

        /// <summary>
        /// receipt.ExternalData must hold a Correction or the cast throws InvalidCastException; the
        /// current token is written into its parameters, changing that object in place before it is
        /// sent.
        /// </summary>
        public Result<string> CashEdit(ReceiptModel receipt)
        {
            if (_fiscalAccessToken.ExEmpty())
            {
                var result = Init().Execute(_Ping);
            }
            var fiscalRequest = (Correction)receipt.ExternalData;
            fiscalRequest.Parameters.AccessToken = _fiscalAccessToken;

            var fiscalResponse = SendFiscalRequest<object>("", fiscalRequest);
            var respData = new
            {
                request = fiscalRequest,
                response = fiscalResponse.Data
            };
            return Result<string>.Instance(fiscalResponse.Code == 0, fiscalResponse.Message ?? "", JsonConvert.SerializeObject(respData));
        }
    }

    /// <summary>
    /// Body of a terminal start request; null properties such as RRN on a sale are dropped by the
    /// serializer settings in SendBankStartRequest.
    /// </summary>
    public class BankTransactionRequest
    {
        [JsonProperty("type")]
        public string Type { get; set; }

        [JsonProperty("amount")]
        public string Amount { get; set; }

        /// <summary>
        /// Defaults to AZN, and nothing in this code sets it otherwise.
        /// </summary>
        [JsonProperty("currency")]
        public string Currency { get; set; } = "AZN";

        [JsonProperty("rrn")]
        public string RRN { get; set; }

        /// <summary>
        /// Always sent as false, since no code here assigns it.
        /// </summary>
        [JsonProperty("dontredirecttosale")]
        public bool DontRedirectToSale { get; set; } = false;
    }
}
